' Drives the add-in through its connection lifecycle against a simulated development host and
' checks what each stage leaves behind: the registered command and its Tools menu entry, the
' output pane, the tool window's project list and toolbar state, the licence prompt, the UI
' culture and the command's Exec path. Most tests go through an AddInSession, which can take a
' callback that edits settings before the start, queues answers for modal dialogs with Answer, and
' is ended by Dispose. ProjectNames and ToolsCaptions read the tool window's project combo and the
' Tools command bar. The tests share module-level state (CurrentProject, AddInSettings, the
' thread's UI culture), so they depend on the disabled parallelization.
Imports System.IO
Imports System.Reflection

' The add-in's start, licence, UI language, Tools command, shutdown and project list in the Visual
' Studio stand-in.
Public Class StartupTests

    ''' <summary>Opening a project shows no properties dialog whatever the user's settings say.</summary>
    Private Shared Sub NoPropertiesDialog(ByVal Settings As clsAddInSettings)
        ' Passed as the whole settings callback in the project-list test and called inside a
        ' larger callback in the Tools command test, so the project steps there are not
        ' interrupted by that dialog.
        Settings.PropertiesDglForNewProjects = False
    End Sub

    Private Shared Function ProjectNames(ByVal s As AddInSession) As String()
        ' Items are read by ToString in combo order, so an equality assert checks both which names
        ' are listed and their order.
        Return s.Tool.cboProjects.Items.Cast(Of Object)().Select(Function(p) p.ToString()).ToArray()
    End Function

    Private Shared Function ToolsCaptions(ByVal s As AddInSession) As String()
        ' DTE.CommandBars is typed as Object, so it is cast to the Office CommandBars type before
        ' the Tools bar can be looked up by name.
        Dim Tools As Microsoft.Office.Core.CommandBar = CType(s.Dte.CommandBars, Microsoft.Office.Core.CommandBars).Item("Tools")
        ' Returns the caption of every control on the bar, so comparing with a one-element array
        ' also proves there is no duplicate entry.
        Return Tools.Controls.Cast(Of Microsoft.Office.Core.CommandBarControl)().Select(Function(c) c.Caption).ToArray()
    End Function

    <Fact>
    Public Sub StartRegistersTheCommandAndFillsTheToolWindow()
        Using s As New AddInSession
            s.Check()
            ' The command's full name is the prog id given to AddInImpl plus the ML2002 suffix.
            Assert.Equal("MultiLangVS2002.Connect.ML2002", s.Dte.Commands.Item("MultiLangVS2002.Connect.ML2002").Name)
            Assert.Equal({"Multi-Language Add-In (2002)"}, ToolsCaptions(s))
            Dim Output As EnvDTE.OutputWindow = s.Dte.Windows.Item(EnvDTE.Constants.vsWindowKindOutput).Object
            Assert.NotNull(Output.OutputWindowPanes.Item("Multi-Language"))
            Assert.Equal({"VBApp", "CSApp", "CppApp"}, ProjectNames(s))
            ' At start no project has been scanned: setup and the two menus are usable while
            ' refresh, search and Excel stay disabled.
            Assert.True(s.Tool.tbSetup.Enabled And s.Tool.tbToolsMenu.Enabled And s.Tool.tbHelpMenu.Enabled)
            Assert.False(s.Tool.tbRefresh.Enabled Or s.Tool.tbSearch.Enabled Or s.Tool.tbExcel.Enabled)

            ' The next start in the same host finds its command and menu entry and reuses them.
            s.AddIn.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_UserClosed, New Object() {})
            ' The reconnect shows the licence editor again, so its Cancel answer is queued before
            ' OnConnection is called.
            s.Answer(Of frmLicenseEditor)(Sub(f) f.DialogResult = DialogResult.Cancel)
            ' A new AddInImpl with the same DTE and prog id makes the host load the same add-in a
            ' second time after startup.
            s.AddIn.OnConnection(s.Dte, Extensibility.ext_ConnectMode.ext_cm_AfterStartup, New VSHost.AddInImpl(s.Dte, "MultiLangVS2002.Connect", s.AddIn), New Object() {})
            ' Counting over all commands by name, rather than fetching one with Item, would reveal
            ' a second registration.
            Assert.Equal(1, s.Dte.Commands.Cast(Of EnvDTE.Command)().Count(Function(c) c.Name = "MultiLangVS2002.Connect.ML2002"))
            Assert.Equal({"Multi-Language Add-In (2002)"}, ToolsCaptions(s))
            ' Three entries rather than six show that the list is not filled a second time on top
            ' of the old one.
            Assert.Equal(3, ProjectNames(s).Length)
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub UiSetupRegistersTheCommandOnly()
        ' No AddInSession here: the add-in is connected once in UISetup mode, and the asserts show
        ' this mode makes the command and exactly one Tools entry but no tool window.
        Dim Dte As New VSHost.DteImpl
        Dim AddIn As New Connect
        AddIn.OnConnection(Dte, Extensibility.ext_ConnectMode.ext_cm_UISetup, New VSHost.AddInImpl(Dte, "MultiLangVS2002.Connect", AddIn), New Object() {})
        Assert.Equal("MultiLangVS2002.Connect.ML2002", Dte.Commands.Item("MultiLangVS2002.Connect.ML2002").Name)
        Assert.Single(CType(Dte.CommandBars, Microsoft.Office.Core.CommandBars).Item("Tools").Controls.Cast(Of Object)())
        Assert.DoesNotContain(Dte.Windows.Cast(Of EnvDTE.Window)(), Function(w) w.Caption = "Multi-Language Support")
    End Sub

    <Fact>
    Public Sub StartWithAWrongKeyAsksForALicenceAndRunsUnlicensed()
        Dim Keys As New List(Of String)
        Using Spy As New Timer With {.Interval = 10}
            ' The licence editor is modal and blocks the test inside the session's start, but a
            ' Windows Forms timer still ticks in the dialog's message loop; every 10 ms it records
            ' the key text of each visible editor, skipping keys already recorded.
            AddHandler Spy.Tick, Sub() Keys.AddRange(Application.OpenForms.OfType(Of frmLicenseEditor)().Where(Function(f) f.Visible AndAlso Not Keys.Contains(f.txtKey.Text)).Select(Function(f) f.txtKey.Text))
            Spy.Start()
            Using s As New AddInSession(Sub(Settings)
                                            Settings.LicenseOwner = "Jane Example"
                                            Settings.LicenseKey = "12-345"
                                        End Sub)
                s.Check()
                ' One entry means the editor appeared and showed the stored key prefilled.
                Assert.Equal({"12-345"}, Keys)
                Assert.False(IsLicensed)
                ' IsLicensed and mLicenseCount are module-level state, read directly after the
                ' rejected start.
                Assert.Equal(0, mLicenseCount)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub UiLanguageComesFromTheSettingsOrIsAsked()
        Using s As New AddInSession(Sub(Settings)
                                        Settings.UiCulture = New Globalization.CultureInfo("fr-FR")
                                        ' With UseSavedCulture the stored culture is applied to
                                        ' the current thread at start without asking.
                                        Settings.UiLanguageMode = clsAddInSettings.enumStartupMode.UseSavedCulture
                                    End Sub)
            s.Check()
            Assert.Equal("fr-FR", Threading.Thread.CurrentThread.CurrentUICulture.Name)
        End Using
        Using s As New AddInSession(Sub(Settings) Settings.UiLanguageMode = clsAddInSettings.enumStartupMode.ShowDialog)
            ' With no answer queued the language dialog stays unanswered, and the mode is left at
            ' ShowDialog rather than switched to the saved culture.
            Assert.Equal({"Language of the Multi-Language Add-In: SelectLanguage"}, s.Unanswered)
            Assert.Equal(clsAddInSettings.enumStartupMode.ShowDialog, AddInSettings.UiLanguageMode)
        End Using
    End Sub

    <Fact>
    Public Sub ChangeLanguageFromTheHelpMenuSwitchesAndRelabels()
        Using s As New AddInSession
            ' Both captions are first set to a placeholder, so the later asserts prove that the
            ' switch relabels the tool window and a dialog that already exists.
            s.Tool.tpControls.Text = "-"
            Dim Dialog As New frmRescanProject With {.Text = "-"}
            s.Answer(Of SelectLanguage)(Sub(f)
                                            ' The asserts below expect LCID 1031 to end up as
                                            ' de-DE; checking rbSaved is what makes the mode
                                            ' UseSavedCulture afterwards.
                                            f.LangList.SelectedLcId = 1031
                                            f.rbSaved.Checked = True
                                            f.btOk.PerformClick()
                                        End Sub)
            Dim Item As New ImageMenuItem("Change Language", Nothing, Nothing, Shortcut.None) With {.Key = "Switch"}
            ' HelpMenuCommonHandler is private, so it is called by reflection with a menu item
            ' keyed Switch as sender, which selects the language change.
            GetType(ctlToolWindow).GetMethod("HelpMenuCommonHandler", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(s.Tool, {Item, EventArgs.Empty})
            s.Check()
            Assert.Equal("de-DE", Threading.Thread.CurrentThread.CurrentUICulture.Name)
            ' A new settings object reads what was stored, so these asserts show the choice was
            ' saved and not only applied to the thread.
            Dim Saved As New clsAddInSettings
            Assert.Equal("de-DE", Saved.UiCulture.Name)
            Assert.Equal(clsAddInSettings.enumStartupMode.UseSavedCulture, Saved.UiLanguageMode)
            Assert.Equal("Controls", s.Tool.tpControls.Text)
            Assert.Equal("Multi-Language", Dialog.Text)
            ' The dialog was never shown, so it is disposed by hand.
            Dialog.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ToolsCommandOffersTheProjectSelectionThenTheRescan()
        Using s As New AddInSession(Sub(Settings)
                                        Settings.ShowSelectDialog = True
                                        Settings.ShowRescanDialog = True
                                        NoPropertiesDialog(Settings)
                                    End Sub)
            Const Name As String = "MultiLangVS2002.Connect.ML2002"
            Dim Status As EnvDTE.vsCommandStatus
            ' An unknown command name is reported as unsupported, while the add-in's own command
            ' is available.
            s.AddIn.QueryStatus("Foo", EnvDTE.vsCommandStatusTextWanted.vsCommandStatusTextWantedNone, Status, Nothing)
            Assert.Equal(EnvDTE.vsCommandStatus.vsCommandStatusUnsupported, Status)
            Assert.True(s.Dte.Commands.Item(Name).IsAvailable)
            Dim Handled As Boolean
            ' Answers are queued in the order the dialogs appear: index 1 of VBApp, CSApp, CppApp
            ' picks CSApp, then the original-language dialog is accepted.
            s.Answer(Of frmSelectProject)(Sub(f)
                                              f.lstProjects.SelectedIndex = 1
                                              f.btOk.PerformClick()
                                          End Sub)
            s.Answer(Of frmOriginalLanguage)(Sub(f) f.DialogResult = DialogResult.OK)
            s.AddIn.Exec(Name, EnvDTE.vsCommandExecOption.vsCommandExecOptionDoDefault, Nothing, Nothing, Handled)
            Assert.True(Handled)
            ' The scan runs after Exec returns; WaitUntil polls until the main toolbar is enabled
            ' and the action timer has stopped, with 120 as its limit.
            s.WaitUntil(Function() s.Tool.tbMain.Enabled AndAlso Not s.Tool.ActionTimer.Enabled, 120)
            Assert.Equal("CSApp", CurrentProject.Project.Name)
            Dim Info As String = Nothing
            s.Answer(Of frmRescanProject)(Sub(f)
                                              Info = f.lblInfo.Text
                                              f.DialogResult = DialogResult.Cancel
                                          End Sub)
            ' A second Exec on the already scanned project shows the rescan dialog instead; its
            ' info text is captured and the dialog cancelled.
            s.AddIn.Exec(Name, EnvDTE.vsCommandExecOption.vsCommandExecOptionDoDefault, Nothing, Nothing, Handled)
            Assert.Equal("This project has already been scanned: CSApp", Info)
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub ShutdownClosesTheToolWindow()
        ' Disposed by hand instead of with Using, so the session's tool window and DTE can still
        ' be inspected afterwards.
        Dim s As New AddInSession
        Dim Tool As ctlToolWindow = s.Tool
        s.Dispose()
        s.Check()
        Assert.Null(AddInToolWindow)
        Assert.True(Tool.IsDisposed)
        Assert.DoesNotContain(s.Dte.Windows.Cast(Of EnvDTE.Window)(), Function(w) w.Caption = "Multi-Language Support")
    End Sub

    <Fact>
    Public Sub ProjectListFollowsTheSolution()
        Using s As New AddInSession(AddressOf NoPropertiesDialog)
            Dim Sln As EnvDTE.Solution = s.Dte.Solution
            s.OpenProject("VBApp")
            ' Each solution change is asserted right away, so the list must follow renames,
            ' removals, additions, close and open at once; a rename moves the project to the end,
            ' turning VBApp, CSApp, CppApp into VBApp, CppApp, CSNew.
            Sln.Projects.Item("CSApp").Name = "CSNew"
            Assert.Equal({"VBApp", "CppApp", "CSNew"}, ProjectNames(s))
            ' Removing the project that was just opened also clears CurrentProject, disables
            ' refresh and empties the controls list.
            Sln.Remove(Sln.Projects.Item("VBApp"))
            Assert.Equal({"CppApp", "CSNew"}, ProjectNames(s))
            Assert.Null(CurrentProject)
            Assert.False(s.Tool.tbRefresh.Enabled)
            Assert.Equal(0, s.Tool.stControls.ListCount)
            Sln.AddFromFile(Path.Combine(s.Folder, "VBApp", "VBApp.vbproj"), False)
            Assert.Equal({"CppApp", "CSNew", "VBApp"}, ProjectNames(s))
            Sln.Close(False)
            Assert.Empty(ProjectNames(s))
            Sln.Open(Path.Combine(s.Folder, "Sample.sln"))
            ' After reopening, the list shows the order the host reads back from the file, not the
            ' order the edits had produced.
            Assert.Equal({"CSNew", "CppApp", "VBApp"}, ProjectNames(s))
            s.Check()
        End Using
    End Sub

    <Fact>
    Public Sub GetPitFindsFilesAtAnyDepthOfTheCurrentProject()
        ' Works on a unique temporary copy of the sample, so the shared sample folder is left
        ' unchanged and the copy is deleted afterwards.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "mlpit-" & Guid.NewGuid().ToString("N"))
        FileIO.FileSystem.CopyDirectory(Path.Combine(AddInSession.Here, "Sample"), Folder)
        Dim Dte As New VSHost.DteImpl
        Dte.Solution.Open(Path.Combine(Folder, "Sample.sln"))
        Try
            CurrentProject = New clsProject(Dte.Solution.Projects.Item("VBApp"))
            Assert.Equal("Form1.resx", GetPit("Form1.resx").Name)
            ' GetPit searches only the current project, so a file that belongs to another project
            ' gives Nothing.
            Assert.Null(GetPit("Messages.cs"))
            CurrentProject = New clsProject(Dte.Solution.Projects.Item("CSApp"))
            Assert.Equal("Messages.cs", GetPit("Messages.cs").Name)
            CurrentProject = New clsProject(Dte.Solution.Projects.Item("CppApp"))
            Assert.Equal("stdafx.h", GetPit("stdafx.h").Name)
        Finally
            ' CurrentProject is module-level state and is reset so later tests start with no
            ' project selected.
            CurrentProject = Nothing
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
