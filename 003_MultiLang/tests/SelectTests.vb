' Checks what selecting a project in an AddInSession's tool window does, and the Project
' Properties and Setup dialogs. Selection covers creating or reusing the project database, adding
' the language module files and asking for the original language. Items lists the top-level item
' names of the selected project through CurrentProject. Database values are read with
' ControlsTests.Scalar. Some tests open two sessions in turn so that each case starts from its own
' copied folder.
Imports System.IO

' Selecting a project in the tool window, and the dialogs for its settings.
Public Class SelectTests

    Private Shared Function Items() As String()
        ' Only top-level items are listed, so the database and module files are looked for at the
        ' project's root.
        Return CurrentProject.Project.ProjectItems.Cast(Of EnvDTE.ProjectItem)().Select(Function(p) p.Name).ToArray()
    End Function

    <Fact>
    Public Sub SelectingAProjectCreatesItsDatabaseAtVersion9()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            ' The database is named after the project plus "_ml.mdb" and sits in the project
            ' folder.
            Assert.True(File.Exists(Path.Combine(s.Folder, "VBApp", "VBApp_ml.mdb")))
            Assert.Contains("VBApp_ml.mdb", Items())
            Assert.Equal(9, CInt(ControlsTests.Scalar("SELECT NumValue FROM GeneralAttributes WHERE Name = 'DatabaseVersion'")))
            Assert.Equal(1033, CurrentProject.OriginalLanguageID)
        End Using
    End Sub

    <Fact>
    Public Sub AnExistingDatabaseFileIsUsed()
        Using s As New AddInSession
            ' A database file is put in place before selection. The "already exists" message is
            ' answered Cancel, and the file on disk must still end up in the project.
            File.Copy(Path.Combine(AddInSession.Here, "Templates", "Template.mdb"), Path.Combine(s.Folder, "VBApp", "VBApp_ml.mdb"))
            s.AnswerMessage("already exists.", DialogResult.Cancel)
            s.OpenProject("VBApp")
            Assert.Contains("VBApp_ml.mdb", Items())
        End Using
    End Sub

    <Fact>
    Public Sub AMissingTemplateOrAReadOnlyDatabaseCancelsTheSelection()
        ' The settings hook points PdbTemplate at a file that does not exist. The selection must
        ' then be dropped entirely: no current project, no combo selection and no database file.
        Using s As New AddInSession(Sub(t) t.PdbTemplate = Path.Combine(AddInSession.Here, "NoSuch.mdb"))
            s.AnswerMessage("does not exist.", DialogResult.OK)
            s.OpenProject("VBApp")
            Assert.Null(CurrentProject)
            Assert.Null(s.Tool.cboProjects.SelectedItem)
            Assert.False(File.Exists(Path.Combine(s.Folder, "VBApp", "VBApp_ml.mdb")))
        End Using
        Using s As New AddInSession
            s.OpenProject("VBApp")
            Dim Db As String = Path.Combine(s.Folder, "CSApp", "CSApp_ml.mdb")
            ' VBApp's fresh database is copied as CSApp's and made read-only. Selecting CSApp then
            ' shows the "already exists" message and the read-only one, and OK to both leaves no
            ' current project.
            File.Copy(Path.Combine(s.Folder, "VBApp", "VBApp_ml.mdb"), Db)
            File.SetAttributes(Db, FileAttributes.ReadOnly)
            s.AnswerMessage("already exists.", DialogResult.OK)
            s.AnswerMessage("read only.", DialogResult.OK)
            s.OpenProject("CSApp")
            Assert.Null(CurrentProject)
            ' The read-only attribute is cleared before the session ends, so nothing read-only is
            ' left in the session folder.
            File.SetAttributes(Db, FileAttributes.Normal)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingACppProjectAddsTheModuleAndItsInclude()
        Using s As New AddInSession
            s.OpenProject("CppApp")
            Assert.Contains("MlString.cpp", Items())
            Assert.Contains("MlString.h", Items())
            ' stdafx.h is read from the host's text buffer rather than from disk, and its last
            ' non-blank text must be the new include.
            Assert.EndsWith("#include ""MlString.h""", VSHost.TextBuffer.For(Path.Combine(s.Folder, "CppApp", "stdafx.h")).Plain.TrimEnd())
            ' The header is copied from its template unchanged.
            Assert.Equal(File.ReadAllText(Path.Combine(AddInSession.Here, "Templates", "MlString.h")), File.ReadAllText(Path.Combine(s.Folder, "CppApp", "MlString.h")))
        End Using
    End Sub

    <Fact>
    Public Sub AModuleFileAlreadyOnDiskIsUsedRecreatedOrCancels()
        Using s As New AddInSession
            Dim ModuleFile As String = Path.Combine(s.Folder, "CSApp", "MlString.cs")
            File.WriteAllText(ModuleFile, "// old")
            ' Answering No to using the existing file must replace "// old" with the template text
            ' and still add the file to the project.
            s.AnswerMessage("Do you want to use this file?", DialogResult.No)
            s.OpenProject("CSApp")
            Assert.Contains("MlString.cs", Items())
            Assert.Equal(File.ReadAllText(Path.Combine(AddInSession.Here, "Templates", "MlString.cs")), File.ReadAllText(ModuleFile))
        End Using
        Using s As New AddInSession
            Dim ModuleFile As String = Path.Combine(s.Folder, "VBApp", "MlString.vb")
            File.WriteAllText(ModuleFile, "' old")
            ' Cancel must abort the selection and leave the old module file untouched.
            s.AnswerMessage("Do you want to use this file?", DialogResult.Cancel)
            s.OpenProject("VBApp")
            Assert.Null(CurrentProject)
            Assert.Equal("' old", File.ReadAllText(ModuleFile))
        End Using
    End Sub

    <Fact>
    Public Sub TheOriginalLanguageChosenOnFirstOpenIsStored()
        Using s As New AddInSession
            s.Answer(Of frmOriginalLanguage)(Sub(f)
                                                  ' Picks LCID 1031 (German) in place of 1033 and
                                                  ' turns off always scanning controls. The value is
                                                  ' stored in three places, checked below.
                                                  f.LangList.SelectedLcId = 1031
                                                  f.chkAlwaysScanControls.Checked = False
                                                  f.btOk.PerformClick()
                                              End Sub)
            s.OpenProject("VBApp")
            Assert.Equal(1031, CurrentProject.OriginalLanguageID)
            Assert.Equal(1031, CInt(ControlsTests.Scalar("SELECT NumValue FROM GeneralAttributes WHERE Name = 'OriginalLanguage'")))
            Assert.Equal(1031, CInt(ControlsTests.Scalar("SELECT LanguageID FROM Languages")))
            ' The unchecked box is stored as NumValue 0.
            Assert.Equal(0, CInt(ControlsTests.Scalar("SELECT NumValue FROM GeneralAttributes WHERE Name = 'AlwaysRescanControls'")))
        End Using
        Using s As New AddInSession
            s.Answer(Of frmOriginalLanguage)(Sub(f) f.btCancel.PerformClick())
            s.OpenProject("VBApp")
            ' Cancelling the prompt leaves OriginalLanguageID at -1 and the Languages table with
            ' no rows.
            Assert.Equal(-1, CurrentProject.OriginalLanguageID)
            ' EOF on a freshly opened recordset means the query returned no row.
            Assert.True(CurrentProject.Pdb.Execute("SELECT * FROM Languages").EOF)
        End Using
    End Sub

    <Fact>
    Public Sub ProjectPropertiesAreSavedToTheDatabaseOnOk()
        ' With PropertiesDglForNewProjects True, the dialog appears while the new database is set
        ' up. The first answer only records that it was shown and cancels it.
        Using s As New AddInSession(Sub(t) t.PropertiesDglForNewProjects = True)
            Dim ShownForNewDatabase As Boolean
            s.Answer(Of frmProjectProperties)(Sub(f)
                                                   ShownForNewDatabase = True
                                                   f.DialogResult = DialogResult.Cancel
                                               End Sub)
            s.OpenProject("VBApp")
            Assert.True(ShownForNewDatabase)
            ' The second answer serves the toolbar button. OK must write both the hide marker text
            ' and the cleared rescan option.
            s.Answer(Of frmProjectProperties)(Sub(f)
                                                   f.tbMlHide.Text = "NOLOC"
                                                   f.chkAlwaysScanSourceCode.Checked = False
                                                   f.DialogResult = DialogResult.OK
                                               End Sub)
            s.Press(s.Tool.tbProjectProperties)
            s.Check()
            Assert.Equal("NOLOC", ControlsTests.Scalar("SELECT TextValue FROM GeneralAttributes WHERE Name = 'MlHideCommentString'"))
            Assert.Equal(0, CInt(ControlsTests.Scalar("SELECT NumValue FROM GeneralAttributes WHERE Name = 'AlwaysRescanSource'")))
        End Using
    End Sub

    <Fact>
    Public Sub SetupSavesOnOkAndKeepsTheSettingsOnCancel()
        ' The session starts with ShowIdsInControlsTab True, so saving False through the dialog is
        ' visible.
        Using s As New AddInSession(Sub(t) t.ShowIdsInControlsTab = True)
            s.Answer(Of frmSetup)(Sub(f)
                                      f.cbShowIDsInControlsTab.Checked = False
                                      f.DialogResult = DialogResult.OK
                                  End Sub)
            s.Press(s.Tool.tbSetup)
            ' A newly created clsAddInSettings must also read False, so the OK stored the value
            ' where new instances load from, not only in memory.
            Assert.False(New clsAddInSettings().ShowIdsInControlsTab)
            ' The template path is kept before the cancelled edit so both readings can be compared
            ' with it.
            Dim Template As String = AddInSettings.PdbTemplate
            s.Answer(Of frmSetup)(Sub(f)
                                      f.fnProjectDbTamplate.FileName = "Other.mdb"
                                      f.DialogResult = DialogResult.Cancel
                                  End Sub)
            s.Press(s.Tool.tbSetup)
            s.Check()
            Assert.Equal(Template, AddInSettings.PdbTemplate)
            ' After Cancel, both the shared AddInSettings and a newly loaded instance must keep
            ' the old template path.
            Assert.Equal(Template, New clsAddInSettings().PdbTemplate)
        End Using
    End Sub

End Class
