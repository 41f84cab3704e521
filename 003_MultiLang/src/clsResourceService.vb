' Puts itself in place of the designer's IResourceService in a service container. Resource readers
' and writers requested by the designer are then logged, and each writer is wrapped in
' clsResWriterHook. The constructor swaps the services only if one was already registered, and
' Dispose swaps the original back, so the object must be disposed to undo the replacement. Set
' OutputPane before writers are requested, because each hook copies the pane when it is created
' and does not see later changes.
Imports System.ComponentModel.Design
Imports System.Globalization
Imports EnvDTE

Public Class clsResourceService
    Implements System.ComponentModel.Design.IResourceService
    Implements IDisposable
    ''' <summary>
    ''' Collect calls to the ResWriters.
    ''' </summary>
    Private mPreviousService As IResourceService
    Private mServiceContainer As IServiceContainer
    Private mOutputPane As OutputWindowPane

    Public Sub New(ByVal ServiceContainer As System.ComponentModel.Design.IServiceContainer)
        mServiceContainer = ServiceContainer
        mPreviousService = CType(ServiceContainer.GetService(GetType(IResourceService)), IResourceService)
        If Not mPreviousService Is Nothing Then
            mServiceContainer.RemoveService(GetType(IResourceService))
            mServiceContainer.AddService(GetType(IResourceService), Me)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The original service is restored under the same type it was taken from. Clearing
        ' mPreviousService makes any second Dispose do nothing.
        If Not mPreviousService Is Nothing Then
            mServiceContainer.RemoveService(GetType(IResourceService))
            mServiceContainer.AddService(GetType(IResourceService), mPreviousService)
            mPreviousService = Nothing
            mOutputPane = Nothing
            mServiceContainer = Nothing
        End If
    End Sub

    Function GetResourceReader(ByVal info As System.Globalization.CultureInfo) As System.Resources.IResourceReader Implements IResourceService.GetResourceReader
        If Not mOutputPane Is Nothing Then
            mOutputPane.OutputString("GetResourceReader " & info.EnglishName & vbCrLf)
        End If
        GetResourceReader = mPreviousService.GetResourceReader(info)
    End Function

    Function GetResourceWriter(ByVal info As System.Globalization.CultureInfo) As System.Resources.IResourceWriter Implements IResourceService.GetResourceWriter
        If Not mOutputPane Is Nothing Then
            mOutputPane.OutputString("GetResourceWriter " & info.EnglishName & vbCrLf)
        End If
        Dim PreviousWriter As Resources.IResourceWriter
        Dim ResWriterHook As clsResWriterHook

        PreviousWriter = mPreviousService.GetResourceWriter(info)
        ResWriterHook = New clsResWriterHook(PreviousWriter, info)
        ' The hook gets the pane as it is now; a pane set on this service later reaches only
        ' writers created after that.
        ResWriterHook.OutputPane = mOutputPane
        GetResourceWriter = ResWriterHook
    End Function

    Public Property OutputPane() As EnvDTE.OutputWindowPane
        Get
            OutputPane = mOutputPane
        End Get
        Set(ByVal NewValue As EnvDTE.OutputWindowPane)
            mOutputPane = NewValue
        End Set
    End Property
End Class
