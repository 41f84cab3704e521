' Wraps another IResourceWriter so that every resource added is echoed to an output pane and then
' passed on unchanged. Each of the three AddResource overloads logs a line naming the culture and
' the resource, then forwards the call. Close, Dispose and Generate forward without logging.
' Logging starts only once OutputPane has been set, because the pane begins as Nothing.
Imports System.Resources
Imports System.Globalization
Imports EnvDTE

Public Class clsResWriterHook
    Implements System.Resources.IResourceWriter
    ''' <summary>
    ''' Every call ends in this writer, so the hook changes nothing that is written.
    ''' </summary>
    Private mPreviousWriter As IResourceWriter
    Private mOutputPane As OutputWindowPane
    ''' <summary>
    ''' Used only to put the culture's English name into the log lines.
    ''' </summary>
    Private mInfo As CultureInfo

    Public Sub New(ByVal Hookit As IResourceWriter, ByVal info As CultureInfo)
        mPreviousWriter = Hookit
        mInfo = info
    End Sub

    Public Sub AddResource(ByVal name As String, ByVal value As Object) Implements Resources.IResourceWriter.AddResource
        If Not mOutputPane Is Nothing Then
            ' String values are appended to the log line; any other object is logged by its name
            ' alone.
            If TypeOf value Is String Then
                mOutputPane.OutputString("AddResource(" & mInfo.EnglishName & ") " & name & " (object) " & value & vbCrLf)
            Else
                mOutputPane.OutputString("AddResource(" & mInfo.EnglishName & ") " & name & " (object) " & vbCrLf)
            End If
        End If
        mPreviousWriter.AddResource(name, value)
    End Sub

    ''' <summary>
    ''' Implements the byte-array overload of IResourceWriter.AddResource; the local method name
    ''' differs from the interface member it maps to.
    ''' </summary>
    Public Sub AddResource2(ByVal name As String, ByVal value() As Byte) Implements Resources.IResourceWriter.AddResource
        If Not mOutputPane Is Nothing Then
            mOutputPane.OutputString("AddResource(" & mInfo.EnglishName & ") " & name & " (byte array)" & vbCrLf)
        End If
        mPreviousWriter.AddResource(name, value)
    End Sub

    Public Sub AddResource3(ByVal name As String, ByVal value As String) Implements Resources.IResourceWriter.AddResource
        If Not mOutputPane Is Nothing Then
            mOutputPane.OutputString("AddResource(" & mInfo.EnglishName & ") " & name & " (string)" & value & vbCrLf)
        End If
        mPreviousWriter.AddResource(name, value)
    End Sub

    Public Sub Close() Implements Resources.IResourceWriter.Close
        mPreviousWriter.Close()
    End Sub

    Public Sub Dispose() Implements Resources.IResourceWriter.Dispose
        mPreviousWriter.Dispose()
    End Sub

    Public Sub Generate() Implements Resources.IResourceWriter.Generate
        mPreviousWriter.Generate()
    End Sub

    Public Property OutputPane() As EnvDTE.OutputWindowPane
        Get
            OutputPane = mOutputPane
        End Get
        Set(ByVal NewValue As EnvDTE.OutputWindowPane)
            mOutputPane = NewValue
        End Set
    End Property

End Class
