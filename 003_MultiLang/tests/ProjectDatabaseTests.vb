' Checks how clsProject opens, converts and edits a project database on the VBApp sample.
' OpenTemplateCopy copies the shipped template .mdb into the project folder and can seed old rows
' through a separate ADO connection. It then adds the file to the project and opens and
' version-checks it through a new current clsProject. The tests cover conversion to version 9,
' text and ID operations, dropping conflicting old texts, the 50-translation licence checks
' reached by reflection, and the message shown for a file that is not a database. Each test closes
' the database before its session ends.
Imports System.Globalization
Imports System.IO
Imports System.Reflection

' The project database through clsProject, on a sample project opened by the Visual Studio stand-in.
Public Class ProjectDatabaseTests

    ''' <summary>
    ''' Makes VBApp the current project with a copy of the shipped template as its database, opened and
    ''' converted by clsProject as selecting the project does, without the scan. OldRows are written
    ''' into the copy before it is opened.
    ''' </summary>
    Friend Shared Sub OpenTemplateCopy(ByVal s As AddInSession, ByVal ParamArray OldRows() As String)
        ' The database sits in the project folder, named after the project with "_ml.mdb".
        Dim Db As String = Path.Combine(s.Folder, "VBApp", "VBApp_ml.mdb")
        File.Copy(Path.Combine(AddInSession.Here, "Templates", "Template.mdb"), Db)
        ' The seed rows go in through a separate connection that is closed before clsProject opens
        ' the file, so the opening and the conversion both see them.
        Dim Old As New ADODB.Connection
        Old.Open(MakeConnectString(Db))
        For Each Sql As String In OldRows
            Old.Execute(Sql)
        Next
        Old.Close()
        ' The first project of the solution becomes the current project, and the database file
        ' joins its items before it is opened.
        CurrentProject = New clsProject(s.Dte.Solution.Projects.Item(1))
        CurrentProject.Project.ProjectItems.AddFromFile(Db)
        Assert.True(CurrentProject.OpenExistingDatabase())
        ' CheckDatabaseVersion converts the template; the next test checks the result as version
        ' 9.
        CurrentProject.CheckDatabaseVersion()
    End Sub

    <Fact>
    Public Sub TheTemplateIsConvertedToVersion9AndKeepsTextsAndIds()
        Using s As New AddInSession
            OpenTemplateCopy(s)
            Assert.Equal(9, CInt(ControlsTests.Scalar("SELECT NumValue FROM GeneralAttributes WHERE Name = 'DatabaseVersion'")))
            For Each Table As String In {"SourceScanResults", "ControlsScanResults", "ToolboxBitmapCache"}
                Assert.Equal(0, CInt(ControlsTests.Scalar("SELECT COUNT(*) FROM " & Table)))
            Next
            CurrentProject.Languages.AddToPdb(New MyCultureInfo(New CultureInfo(1031)), CurrentProject.Pdb)
            Assert.Equal("German (Germany)", ControlsTests.Scalar("SELECT LanguageName FROM Languages WHERE LanguageID = 1031"))

            ' An ID requested with True is marked as containing escapes, and an ID requested with
            ' False is not.
            Dim Id As Integer = CurrentProject.GetNewStringID(True)
            Assert.True(CurrentProject.IdContainsEscape(Id))
            Assert.False(CurrentProject.IdContainsEscape(CurrentProject.GetNewStringID(False)))
            CurrentProject.StoreText(Id, 1031, "Hallo")
            ' Storing again for the same ID and language replaces the text, so the clone made next
            ' carries "Hallo Welt".
            CurrentProject.StoreText(Id, 1031, "Hallo Welt")
            CurrentProject.StoreStringIdForProperty("Form1.vb", "Button1.Text", "Button1.Text", Id)
            Dim Copy As Integer = CurrentProject.CloneStringId(Id)
            ' Dropping the original's text leaves the clone's copy in place, and the property
            ' still points at the original ID.
            CurrentProject.DropText(Id, 1031)
            Assert.Equal("Hallo Welt", ControlsTests.Scalar("SELECT LanguageText FROM GeneralTexts WHERE StringID = ?", Copy))
            Assert.Null(ControlsTests.Scalar("SELECT LanguageText FROM GeneralTexts WHERE StringID = ?", Id))
            Assert.Equal(Id, CInt(ControlsTests.Scalar("SELECT StringID FROM Properties WHERE Name = 'Button1.Text'")))

            CurrentProject.CloseDatabase()
            ' Reopening the database succeeds and leaves the project marked Dirty.
            Assert.True(CurrentProject.OpenExistingDatabase())
            Assert.True(CurrentProject.Dirty)
            CurrentProject.CloseDatabase()
        End Using
    End Sub

    ' A version 2 database with a property and, for German, two texts that each stand in another
    ' language: opening drops both, and the conversion keeps the property selected.
    <Fact>
    Public Sub AnOldDatabaseOpensWithoutItsDuplicateTextsAndKeepsItsPropertySelected()
        Using s As New AddInSession
            OpenTemplateCopy(s, "INSERT INTO Properties VALUES ('Form1.vb', 'Button1.Text', 1)",
                             "INSERT INTO GeneralTexts VALUES (1, 1031, 'A')", "INSERT INTO GeneralTexts VALUES (1, 1031, 'B')",
                             "INSERT INTO GeneralTexts VALUES (1, 1033, 'A')", "INSERT INTO GeneralTexts VALUES (1, 1036, 'B')")
            ' Both German rows are gone; neither of them is kept.
            Assert.Equal(0, CInt(ControlsTests.Scalar("SELECT COUNT(*) FROM GeneralTexts WHERE LanguageID = 1031")))
            Assert.True(CBool(ControlsTests.Scalar("SELECT Selected FROM Properties")))
            CurrentProject.CloseDatabase()
        End Using
    End Sub

    <Fact>
    Public Sub UnlicensedEditsStopAt50Translations()
        Using s As New AddInSession
            OpenTemplateCopy(s)
            s.Answer(Of frmOriginalLanguage)(Sub(f)
                                                  f.LangList.SelectedLcId = 1033
                                                  f.btOk.PerformClick()
                                              End Sub)
            ' InitAttributes runs after the original-language answer is queued, so English is the
            ' original language.
            CurrentProject.InitAttributes()
            ' Both checks are private members of the tool window, so they are found by reflection
            ' and invoked on the session's tool window.
            Dim OnEdit As MethodInfo = GetType(ctlToolWindow).GetMethod("CheckLicenseOnEdit", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim ForRuntime As MethodInfo = GetType(ctlToolWindow).GetMethod("CheckLicenseForRuntimeSupport", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' IDs 1 to 50 get an English text and IDs 1 to 49 a German one, so the project holds
            ' 49 translations at first.
            For Id As Integer = 1 To 50
                CurrentProject.StoreText(Id, 1033, "Text")
                If Id < 50 Then CurrentProject.StoreText(Id, 1031, "Text")
            Next
            ' At 49 translations, editing is allowed.
            Assert.True(CBool(OnEdit.Invoke(s.Tool, Nothing)))
            CurrentProject.StoreText(50, 1031, "Text")
            s.AnswerMessage("limited to 50 translations", DialogResult.OK)
            ' At 50 translations the edit check refuses with a message while the runtime check
            ' still passes; at 51 the runtime check refuses too.
            Assert.False(CBool(OnEdit.Invoke(s.Tool, Nothing)))
            Assert.True(CBool(ForRuntime.Invoke(s.Tool, Nothing)))
            CurrentProject.StoreText(51, 1031, "Text")
            s.AnswerMessage("The current number of translations is", DialogResult.OK)
            Assert.False(CBool(ForRuntime.Invoke(s.Tool, Nothing)))
            s.Check()
            CurrentProject.CloseDatabase()
        End Using
    End Sub

    <Fact>
    Public Sub AFileThatIsNoDatabaseFailsToOpenWithTheCodesMessage()
        Using s As New AddInSession
            Dim Db As String = Path.Combine(s.Folder, "VBApp", "VBApp_ml.mdb")
            ' Plain text is written under the database's name so that opening it fails.
            File.WriteAllText(Db, "no database")
            CurrentProject = New clsProject(s.Dte.Solution.Projects.Item(1))
            CurrentProject.Project.ProjectItems.AddFromFile(Db)
            s.AnswerMessage("Failed to open project Database", DialogResult.OK)
            Assert.False(CurrentProject.OpenExistingDatabase())
            s.Check()
            CurrentProject.CloseDatabase()
        End Using
    End Sub

End Class
