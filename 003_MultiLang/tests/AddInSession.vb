Imports System.IO
Imports System.Reflection

''' <summary>
''' Test helper: the add-in as the Visual Studio stand-in starts it, on a copy of the sample
''' solution in a temporary folder, unlicensed, with the templates beside the add-in, and with the
''' modal dialogs it shows answered by the test. A dialog or message box that no answer fits is
''' cancelled and kept in Unanswered (the error dialog among them).
''' </summary>
Friend NotInheritable Class AddInSession
    Implements IDisposable

    Public Shared ReadOnly Here As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "mltest-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Dte As New VSHost.DteImpl
    Public ReadOnly AddIn As New Connect
    Public ReadOnly Unanswered As New List(Of String)
    Private ReadOnly Answers As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private WithEvents Watch As New Timer With {.Interval = 50}
    Private ReadOnly Replied As New HashSet(Of Form)
    Private Custom As Array = New Object() {}

    Public Sub New(Optional ByVal Settings As Action(Of clsAddInSettings) = Nothing)
        FileIO.FileSystem.CopyDirectory(Path.Combine(Here, "Sample"), Folder)
        Dim s As New clsAddInSettings
        s.LicenseOwner = ""
        s.LicenseKey = ""
        s.UiLanguageMode = clsAddInSettings.enumStartupMode.UseDefaultCulture
        s.PdbTemplate = Path.Combine(Here, "Templates", "Template.mdb")
        s.VBMlStringTemplate = Path.Combine(Here, "Templates", "MlString.vb")
        s.CSMlStringTemplate = Path.Combine(Here, "Templates", "MlString.cs")
        s.CPPMlStringTemplate_cpp = Path.Combine(Here, "Templates", "MlString.cpp")
        s.CPPMlStringTemplate_h = Path.Combine(Here, "Templates", "MlString.h")
        s.PropertiesDglForNewProjects = False
        If Not Settings Is Nothing Then Settings(s)
        s.SaveToRegistry()
        Watch.Start()
        Answer(Of frmLicenseEditor)(Sub(f) f.DialogResult = DialogResult.Cancel)
        VSHost.Shell.Dte = Dte
        Dte.Solution.Open(Path.Combine(Folder, "Sample.sln"))
        AddIn.OnConnection(Dte, Extensibility.ext_ConnectMode.ext_cm_AfterStartup, New VSHost.AddInImpl(Dte, "MultiLangVS2002.Connect", AddIn), Custom)
        AddIn.OnStartupComplete(Custom)
    End Sub

    ''' <summary>The add-in's control in its tool window.</summary>
    Public ReadOnly Property Tool() As ctlToolWindow
        Get
            Return CType(CType(AddInToolWindow.Object, Control).Controls(0), ctlToolWindow)
        End Get
    End Property

    ''' <summary>
    ''' Selects the project in the tool window's list as the user does, answers the original-language
    ''' dialog of a new project database with English, and waits until the add-in has
    ''' scanned the project and enabled its window again.
    ''' </summary>
    Public Sub OpenProject(ByVal Name As String)
        Answer(Of frmOriginalLanguage)(Sub(f)
                                           f.LangList.SelectedLcId = 1033
                                           f.btOk.PerformClick()
                                       End Sub)
        Tool.cboProjects.SelectedItem = Tool.cboProjects.Items.Cast(Of Object)().First(Function(p) p.ToString() = Name)
        WaitUntil(Function() Tool.tbMain.Enabled AndAlso Not Tool.ActionTimer.Enabled, 120)
        Check()
    End Sub

    ''' <summary>Clicks a button of the tool window's toolbar as the mouse does.</summary>
    Public Sub Press(ByVal Button As ToolBarButton)
        GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Tool.tbMain, {New ToolBarButtonClickEventArgs(Button)})
    End Sub

    ''' <summary>Adds a language through the toolbar's Add language dialog and waits until the add-in is done.</summary>
    Public Sub AddLanguage(Optional ByVal Lcid As Integer = 7)
        Answer(Of frmAddLanguage)(Sub(f)
                                      f.LangList.SelectedLcId = Lcid
                                      f.btOk.PerformClick()
                                  End Sub)
        Press(Tool.tbAddLanguage)
        WaitUntil(Function() Tool.tbMain.Enabled AndAlso Not Tool.ActionTimer.Enabled)
        Check()
    End Sub

    ''' <summary>Answers the next dialog of type T.</summary>
    Public Sub Answer(Of T As Form)(ByVal Reply As Action(Of T))
        Answers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) TypeOf f Is T, Sub(f) Reply(CType(f, T))))
    End Sub

    ''' <summary>Answers the next message box whose text holds Part.</summary>
    Public Sub AnswerMessage(ByVal Part As String, ByVal Result As DialogResult)
        Answers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) If(MessageText(f), "").Contains(Part), Sub(f) f.DialogResult = Result))
    End Sub

    Private Shared Function MessageText(ByVal f As Form) As String
        Dim Field As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(Field Is Nothing, Nothing, CStr(Field.GetValue(f)))
    End Function

    Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watch.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not f.Modal OrElse Not f.Visible OrElse f.DialogResult <> DialogResult.None OrElse Replied.Contains(f) Then Continue For
            Dim i As Integer = Answers.FindIndex(Function(a) a.Key(f))
            If i >= 0 Then
                Dim Reply As Action(Of Form) = Answers(i).Value
                Answers.RemoveAt(i)
                ' Replied outside this tick: Mono fires no timer again inside its own tick, so a
                ' dialog that the reply opens could not be answered, and its owner stays open meanwhile.
                Replied.Add(f)
                f.BeginInvoke(Reply, f)
            Else
                Unanswered.Add(f.Text & ": " & If(MessageText(f), If(TypeOf f Is frmError, f.Controls(0).Text, f.GetType().Name)))
                f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    ''' <summary>Fails with the texts of the dialogs that no answer fitted.</summary>
    Public Sub Check()
        If Unanswered.Count > 0 Then Throw New Xunit.Sdk.XunitException(String.Join(vbLf, Unanswered))
    End Sub

    ''' <summary>Runs the message loop until Done holds; fails after the given seconds.</summary>
    Public Sub WaitUntil(ByVal Done As Func(Of Boolean), Optional ByVal Seconds As Integer = 30)
        Dim Limit As Date = Now.AddSeconds(Seconds)
        Do Until Done()
            If Now > Limit Then Throw New TimeoutException(String.Join(" | ", Unanswered))
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AddIn.OnBeginShutdown(Custom)
        AddIn.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, Custom)
        Watch.Dispose()
        Dte.Solution.Close(False)
        CurrentProject = Nothing
        Directory.Delete(Folder, True)
    End Sub

End Class
