' Drives the tool window of an AddInSession the way its toolbar and menus would, answers the
' dialogs those actions open, and checks the files written to disk. Templates is handed to each
' session to point the settings at the template files beside AddInSession.Here. Handler reaches
' the window's non-public handlers by reflection, and MenuItem and AddDialog build the sender and
' event arguments passed to them. Saved runs File.SaveAll before every read, so edits still held
' by the host are on disk. Dialog and message answers are always registered before the action that
' shows them. The last test works on the runtime's static event directly and puts its subscribers
' back afterwards.
Imports System.IO
Imports System.Reflection

' Runtime support in the user's project (the Smart Device variant on the VB project)
' and the Help menu.
Public Class RuntimeTests

    ' The language-select and MLRuntime templates, which AddInSession leaves unset; and no project
    ' properties dialog for a new project database, whatever the registry holds.
    Private Shared Sub Templates(ByVal s As clsAddInSettings)
        s.PropertiesDglForNewProjects = False
        Dim t As String = Path.Combine(AddInSession.Here, "Templates")
        s.VBLangSelectTemplate = Path.Combine(t, "frmSelectLanguage.vb")
        s.CSLangSelectTemplate = Path.Combine(t, "frmSelectLanguage.cs")
        s.CPPLangSelectTemplate_cpp = Path.Combine(t, "frmSelectLanguage.cpp")
        s.CPPLangSelectTemplate_h = Path.Combine(t, "frmSelectLanguage.h")
        s.CPPLangSelectTemplate_resx = Path.Combine(t, "frmSelectLanguage.resx")
        s.CS2003MLRuntimeTemplate = Path.Combine(AddInSession.Here, "MLRuntime", "MLRuntime.csproj")
        ' The VB runtime template points at the same MLRuntime.csproj as the C# one, so both
        ' language settings name one runtime project.
        s.VB2003MLRuntimeTemplate = s.CS2003MLRuntimeTemplate
    End Sub

    ' A private handler of the tool window, called as its toolbar button or menu item calls it.
    Private Shared Sub Handler(ByVal s As AddInSession, ByVal Name As String, ByVal Sender As Object, ByVal e As EventArgs)
        ' GetMethod with NonPublic and Instance finds only instance methods declared on
        ' ctlToolWindow. An unknown name gives Nothing and ends in NullReferenceException, and an
        ' overloaded name raises AmbiguousMatchException. Exceptions thrown by the handler arrive
        ' wrapped in TargetInvocationException.
        GetType(ctlToolWindow).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(s.Tool, {Sender, e})
    End Sub

    Private Shared Sub MenuItem(ByVal s As AddInSession, ByVal Name As String, ByVal Key As String)
        ' The sender is a new menu item that carries Key both as a constructor argument and in its
        ' Key property. No image or click handler is attached, so only the reflected handler runs.
        Handler(s, Name, New ImageMenuItem(Key, Nothing, Nothing, 0) With {.Key = Key}, EventArgs.Empty)
    End Sub

    Private Shared Sub AddDialog(ByVal s As AddInSession)
        ' The sender is the toolbar itself, and the event arguments name tbAddDialog as the
        ' clicked button, matching what a real click on that button passes.
        Handler(s, "tbMain_ButtonClick", s.Tool.tbMain, New ToolBarButtonClickEventArgs(s.Tool.tbAddDialog))
    End Sub

    ' The project's files as saved.
    Private Shared Function Saved(ByVal s As AddInSession, ByVal ParamArray Parts() As String) As String
        ' SaveAll writes every open buffer first. Without it the file read from disk could lag
        ' behind the edits the add-in made in the host.
        s.Dte.ExecuteCommand("File.SaveAll")
        ' The parts are joined below the session folder. For example, ("VBApp", "Form1.vb") gives
        ' Folder\VBApp\Form1.vb.
        Return File.ReadAllText(Path.Combine(s.Folder, Path.Combine(Parts)))
    End Function

    <Theory>
    <InlineData("VBApp", "frmSelectLanguage.vb")>
    <InlineData("CppApp", "frmSelectLanguage.h|frmSelectLanguage.cpp|frmSelectLanguage.resx")>
    Public Sub LanguageSelectDialogIsAddedFromItsTemplates(ByVal Project As String, ByVal Files As String)
        ' The answer for frmAddLanguageSelect is registered first, because the add-dialog click
        ' shows that form while the handler is still running.
        Using s As New AddInSession(AddressOf Templates)
            s.OpenProject(Project)
            s.Answer(Of frmAddLanguageSelect)(Sub(f) f.btOk.PerformClick())
            AddDialog(s)
            s.Check()
            ' For CppApp the list splits into three files. Each saved file must equal its template
            ' text. The project file (.vcproj for C++, .vbproj otherwise) must mention the file's
            ' name.
            For Each f As String In Files.Split("|"c)
                Assert.Equal(File.ReadAllText(Path.Combine(AddInSession.Here, "Templates", f)), Saved(s, Project, f))
                Assert.Contains(f, Saved(s, Project, Project & If(Project = "CppApp", ".vcproj", ".vbproj")))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LanguageSelectDialogIsRefusedForAClassLibrary()
        Using s As New AddInSession(AddressOf Templates)
            Dim Prj As String = Path.Combine(s.Folder, "VBApp", "VBApp.vbproj")
            ' Rewriting OutputType in the .vbproj makes VBApp a class library on disk. The
            ' solution is then opened again, so the session reads the changed project before VBApp
            ' is selected.
            File.WriteAllText(Prj, File.ReadAllText(Prj).Replace("OutputType=""WinExe""", "OutputType=""Library"""))
            s.Dte.Solution.Open(Path.Combine(s.Folder, "Sample.sln"))
            s.OpenProject("VBApp")
            s.AnswerMessage("You can only add the Language-Selection-Dialog to Windows-Exe projects.", DialogResult.OK)
            AddDialog(s)
            s.Check()
            ' After the refusal message no dialog file may be written.
            Assert.False(File.Exists(Path.Combine(s.Folder, "VBApp", "frmSelectLanguage.vb")))
        End Using
    End Sub

    ' The language-select dialog is added first, and the controls tree takes it in: each form that
    ' gets the handler line gets its own ml_UpdateControls (the first row of the dialog is the
    ' project's Form1).
    <Theory>
    <InlineData("VBApp", ".vb", "Button1.Text = ml_string(3, ""Say hello"" )", "AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls", "Updated|Removed")>
    <InlineData("CSApp", ".cs", "this.Text = ml.ml_string(1, ""C# Sample"" ) ;", "MLRuntime.MLRuntime.LanguageChanged += new MLRuntime.MLRuntime.LanguageChangedDelegate ( ml_UpdateControls ) ;", "Updated|Removed")>
    <InlineData("CppApp", ".h", "button1->Text = ML_STRING(3, ""Close"" ) ;", "MLRuntime::MLRuntime::LanguageChanged += new MLRuntime::MLRuntime::LanguageChangedDelegate ( this, ml_UpdateControls ) ;", "Updated|Removed")>
    Public Sub RuntimeSwitchingIsAddedAndRemoved(ByVal Project As String, ByVal Ext As String, ByVal Update As String, ByVal Register As String, ByVal Method As String)
        Using s As New AddInSession(AddressOf Templates)
            s.OpenProject(Project)
            s.Answer(Of frmAddLanguageSelect)(Sub(f) f.btOk.PerformClick())
            AddDialog(s)
            ' Waits until the toolbar is enabled again and the action timer has stopped after the
            ' dialog was added, so the switching command below starts on a settled window.
            s.WaitUntil(Function() s.Tool.tbMain.Enabled AndAlso Not s.Tool.ActionTimer.Enabled)
            Dim Done As New List(Of String)
            ' The same steps run twice, first adding runtime switching and then removing it. Each
            ' artefact checked below must be present exactly when Added is True.
            For Each Added As Boolean In {True, False}
                s.Answer(Of frmLanguageSwitching)(Sub(f)
                                                     If Added Then f.btAdd.PerformClick() Else f.btRemove.PerformClick()
                                                     ' Records cells 1 and 2 of the first component row
                                                     ' and column 2 of action rows 1 and 2. On the adding
                                                     ' pass this reads like "Updated Added Added Added".
                                                     Done.Add(f.stComponents.CellText(0, 1) & " " & f.stComponents.CellText(0, 2) & " " & f.stActions.CellText(1, 2) & " " & f.stActions.CellText(2, 2))
                                                     f.Close()
                                                 End Sub)
                MenuItem(s, "ContextMenuResource", "RuntimeSwitching")
                s.Check()
                For Each Form As String In {"Form1", "frmSelectLanguage"}
                    Dim Code As String = Saved(s, Project, Form & Ext)
                    Assert.Equal(Added, Code.Contains(Register))
                    ' The pattern accepts VB's "Sub ml_UpdateControls()" as well as "void
                    ' ml_UpdateControls()" in C# and C++.
                    Assert.Equal(Added, Text.RegularExpressions.Regex.IsMatch(Code, "(Sub|void) ml_UpdateControls\(\)"))
                Next
                ' The project file name comes from the host's FullName, so one line covers
                ' .vbproj, .csproj and .vcproj.
                Dim Prj As String = Saved(s, Project, Path.GetFileName(s.Dte.Solution.Item(Project).FullName))
                Assert.Equal(Added, Saved(s, Project, "Form1" & Ext).Contains(Update))
                Assert.Equal(Added, Prj.Contains("MLRuntime"))
                ' Sample.sln must name "MLRuntime" in quotes only while the support is added.
                Assert.Equal(Added, Saved(s, "Sample.sln").Contains("""MLRuntime"""))
            Next
            Dim m() As String = Method.Split("|"c)
            ' With Method "Updated|Removed", the two recorded rows must be "Updated Added Added
            ' Added" and "Removed Removed Removed Removed".
            Assert.Equal({m(0) & " Added Added Added", m(1) & " Removed Removed Removed"}, Done.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub AlternativeSupportCallsMlUpdateControlsAndExportsPastTheTranslationLimit()
        Using s As New AddInSession(AddressOf Templates)
            s.OpenProject("VBApp")
            ' 51 strings with English and German texts: more translations than an unlicensed run may make.
            For Id As Integer = 1001 To 1051
                ' Each row holds an SQL text followed by its parameter values: one id row and two
                ' text rows (LanguageID 1033 and 7) per id. That makes 51 × 3 = 153 inserts.
                For Each Row As Object() In {New Object() {"INSERT INTO GeneralIds (StringID) VALUES (?)", Id},
                                             New Object() {"INSERT INTO GeneralTexts (StringID, LanguageID, LanguageText) VALUES (?, 1033, ?)", Id, "Text " & Id},
                                             New Object() {"INSERT INTO GeneralTexts (StringID, LanguageID, LanguageText) VALUES (?, 7, ?)", Id, "Text " & Id & " (de)"}}
                    Dim Cmd As New ADODB.Command With {.ActiveConnection = CurrentProject.Pdb, .CommandText = CStr(Row(0))}
                    ' Parameters are appended in the order of the ? placeholders. Every value, the
                    ' integer id included, is sent as an input adVarWChar parameter of size 255.
                    For Each v As Object In Row.Skip(1) : Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, v)) : Next
                    Cmd.Execute()
                Next
            Next
            ' Flags the project database as changed, so the assertion after both passes can see
            ' the flag cleared.
            CurrentProject.Dirty = True
            Dim Done As New List(Of String)
            For Each Added As Boolean In {True, False}
                s.Answer(Of frmAlternativeRuntimeSupport)(Sub(f)
                                                             If Added Then f.btAdd.PerformClick() Else f.btRemove.PerformClick()
                                                             Done.Add(f.stComponents.CellText(0, 1) & " " & f.stComponents.CellText(0, 2))
                                                             f.Close()
                                                         End Sub)
                MenuItem(s, "ContextMenuResource", "AlternativeSupport")
                s.Check()
                Dim Code As String = Saved(s, "VBApp", "Form1.vb")
                ' The exact text, with two-space indents and vbCrLf, checks that the generated
                ' method starts by setting the form's caption through ml_string with id 1.
                Assert.Equal(Added, Code.Contains("  Private Sub ml_UpdateControls()" & vbCrLf & "    Me.Text = ml_string(1, ""VB Sample"" )"))
                ' The call must come right after InitializeComponent() and directly before End
                ' Sub. Any whitespace, line breaks included, may lie between them.
                Assert.Equal(Added, Text.RegularExpressions.Regex.IsMatch(Code, "InitializeComponent\(\)\s+ml_UpdateControls\(\)\s+End Sub"))
            Next
            ' Only the two component cells are recorded here, so each pass gives two words.
            Assert.Equal({"Updated Added", "Removed Removed"}, Done.ToArray())
            Assert.False(CurrentProject.Dirty)
            ' The scan's four control texts and the 51 strings, in the original language.
            Assert.Equal(55, Text.RegularExpressions.Regex.Matches(Saved(s, "VBApp", "MultiLang.ResX"), "<data name=""\d+""").Count)
        End Using
    End Sub

    ' Help itself opens the help viewer, and the web page and feedback items the browser and mail
    ' program: none of them is run here.
    <Fact>
    Public Sub HelpMenuShowsTheAboutBoxAndTheLanguageChoice()
        Using s As New AddInSession(AddressOf Templates)
            Dim Shown As New List(Of String)
            ' Both answers are registered before either menu item is used. The About box is closed
            ' directly and the language dialog is cancelled, so neither changes anything.
            s.Answer(Of frmAbout)(Sub(f)
                                      Shown.Add(f.lblLicense.Text)
                                      f.Close()
                                  End Sub)
            s.Answer(Of SelectLanguage)(Sub(f)
                                            Shown.Add(f.Text)
                                            f.DialogResult = DialogResult.Cancel
                                        End Sub)
            MenuItem(s, "HelpMenuCommonHandler", "About")
            MenuItem(s, "HelpMenuCommonHandler", "Switch")
            s.Check()
            ' The list order follows the order of the two menu clicks.
            Assert.Equal({"Unlicensed", "Language of the Multi-Language Add-In"}, Shown.ToArray())
        End Using
    End Sub

    ' In a narrow tool window the toolbar wraps: the designer-language combo goes over the
    ' placeholder buttons on their row and leaves the Add Dialog and Help buttons free.
    <Fact>
    Public Sub LanguageComboCoversNoToolbarButton()
        Using s As New AddInSession(AddressOf Templates)
            s.Tool.Width = 330
            s.WaitUntil(Function() True)
            ' Moves the combo's bounds into toolbar coordinates by subtracting the toolbar's Left
            ' and Top, the space the button Rectangles use. For example, a combo at (120, 30) on a
            ' toolbar at (0, 25) gives (120, 5).
            Dim Combo As New Drawing.Rectangle(s.Tool.cboLangauges.Left - s.Tool.tbMain.Left, s.Tool.cboLangauges.Top - s.Tool.tbMain.Top, s.Tool.cboLangauges.Width, s.Tool.cboLangauges.Height)
            ' At width 330 the Add Dialog button must sit on a higher row than Help, which shows
            ' the toolbar has wrapped.
            Assert.True(s.Tool.tbAddDialog.Rectangle.Top < s.Tool.tbHelpMenu.Rectangle.Top)
            Assert.False(Combo.IntersectsWith(s.Tool.tbAddDialog.Rectangle) OrElse Combo.IntersectsWith(s.Tool.tbHelpMenu.Rectangle))
        End Using
    End Sub

    ' The hub the built program's forms subscribe to; the add-in's own dialogs are set
    ' aside while it runs.
    <Fact>
    Public Sub BroadcastCallsEverySubscriberInOrder()
        ' The event's subscribers are reached through a non-public static field named
        ' LanguageChanged.
        Dim Field As FieldInfo = GetType(MLRuntime.MLRuntime).GetField("LanguageChanged", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim Others As Object = Field.GetValue(Nothing)
        ' Current subscribers are saved and cleared, so the test sees only its own handlers. The
        ' Finally block puts them back even when an assertion fails.
        Field.SetValue(Nothing, Nothing)
        Try
            ' A broadcast with no subscribers must return without throwing.
            MLRuntime.MLRuntime.BroadcastLanguageChanged()
            Dim Called As New List(Of Integer)
            AddHandler MLRuntime.MLRuntime.LanguageChanged, Sub() Called.Add(1)
            AddHandler MLRuntime.MLRuntime.LanguageChanged, Sub() Called.Add(2)
            MLRuntime.MLRuntime.BroadcastLanguageChanged()
            ' The two handlers must run in the order they were added.
            Assert.Equal({1, 2}, Called.ToArray())
        Finally
            Field.SetValue(Nothing, Others)
        End Try
    End Sub

End Class
