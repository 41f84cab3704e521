' Drives the tool window's Excel wizard from start to finish in an add-in session and checks the
' .xls workbooks it writes and reads with NPOI. RunWizard queues the wizard's answers, presses the
' toolbar button that opens the wizard, and returns the progress text. WriteXls and Sheet build
' input workbooks directly, and Text reads a stored translation back from GeneralTexts. The tests
' cover the export layout, importing an edited cell, choosing languages from a foreign sheet, the
' unlicensed string limit, and exporting into a file that already exists.
Imports System.Globalization
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

' Excel export and import through frmExcel as the tool window's Excel button opens
' it, on .xls files in the session's folder; the tests write and read those files with NPOI.
Public Class ExcelTests

    ''' <summary>
    ''' Clicks the toolbar's Excel button and goes through the wizard to Start and Finish, with
    ''' Languages run on the language step. Returns the progress text.
    ''' </summary>
    Private Shared Function RunWizard(ByVal s As AddInSession, ByVal Import As Boolean, ByVal Xls As String, Optional ByVal Languages As Action(Of frmExcel) = Nothing) As String
        ' Progress is read inside the answer, before Finish is clicked, so the text is taken while
        ' the wizard form is still open.
        Dim Progress As String = Nothing
        ' The clicks follow the wizard's pages in order: direction, then file name, then one more
        ' page, then the language step where the optional Languages hook runs, then a last Next to
        ' the page with Start.
        s.Answer(Of frmExcel)(Sub(f)
                                 If Import Then f.optImport.Checked = True Else f.optExport.Checked = True
                                 f.btNext.PerformClick()
                                 f.txtFilename.Text = Xls
                                 f.btNext.PerformClick()
                                 f.btNext.PerformClick()
                                 If Languages IsNot Nothing Then Languages(f)
                                 f.btNext.PerformClick()
                                 f.btStart.PerformClick()
                                 Progress = f.spProgress.Text
                                 f.btFinish.PerformClick()
                             End Sub)
        ' The answer is queued first, and this press then opens the wizard that the answer works
        ' through.
        s.Press(s.Tool.tbExcel)
        s.Check()
        Return Progress
    End Function

    ''' <summary>Writes an .xls file: per sheet, rows of cells (Nothing leaves a cell out).</summary>
    Private Shared Sub WriteXls(ByVal Xls As String, ByVal ParamArray Sheets As KeyValuePair(Of String, Object()())())
        ' Only String and Integer values become cells. Integers are written through CDbl because
        ' NPOI's numeric cells hold Double, and Nothing or any other type creates no cell. So
        ' {Nothing, 1036} gives a row whose first cell is missing and whose second cell is the
        ' number 1036.
        Dim wb As New HSSFWorkbook
        For Each Sh In Sheets
            Dim ws As ISheet = wb.CreateSheet(Sh.Key)
            For r As Integer = 0 To Sh.Value.Length - 1
                Dim Row As IRow = ws.CreateRow(r)
                For c As Integer = 0 To Sh.Value(r).Length - 1
                    If TypeOf Sh.Value(r)(c) Is String Then Row.CreateCell(c).SetCellValue(CStr(Sh.Value(r)(c)))
                    If TypeOf Sh.Value(r)(c) Is Integer Then Row.CreateCell(c).SetCellValue(CDbl(Sh.Value(r)(c)))
                Next
            Next
        Next
        ' File.Create replaces any existing file of the same name.
        Using fs As FileStream = File.Create(Xls)
            wb.Write(fs)
        End Using
    End Sub

    ''' <summary>
    ''' Pairs a sheet name with its rows so that WriteXls can take several sheets through its
    ''' ParamArray.
    ''' </summary>
    Private Shared Function Sheet(ByVal Name As String, ByVal ParamArray Rows As Object()()) As KeyValuePair(Of String, Object()())
        Return New KeyValuePair(Of String, Object()())(Name, Rows)
    End Function

    ''' <summary>
    ''' Reads one stored translation by string ID and LCID; the tests expect Nothing where no such
    ''' row exists.
    ''' </summary>
    Private Shared Function Text(ByVal Id As Integer, ByVal Lcid As Integer) As Object
        Return ControlsTests.Scalar("SELECT LanguageText FROM GeneralTexts WHERE StringID = ? AND LanguageID = ?", Id, Lcid)
    End Function

    <Fact>
    Public Sub ExportWritesTheProjectsStringsAndImportStoresAChangedCopy()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            ' German is added as a second language and gets texts for IDs 2 and 4 only. The text
            ' of ID 4 starts with "=" so the test can check that the export writes it as a plain
            ' string cell and not as a formula.
            CurrentProject.Languages.AddToPdb(New MyCultureInfo(New CultureInfo(1031)), CurrentProject.Pdb)
            CurrentProject.StoreText(2, 1031, "Willkommen")
            CurrentProject.StoreText(4, 1031, "=Gruß")
            Dim Xls As String = Path.Combine(s.Folder, "VBApp.xls")

            Assert.Equal("Export complete", RunWizard(s, False, Xls))

            Dim wb As HSSFWorkbook
            Using fs As FileStream = File.OpenRead(Xls)
                wb = New HSSFWorkbook(fs)
            End Using
            Dim ws As ISheet = wb.GetSheet("VBApp")
            ' Converts the 1-based row and column used below to NPOI's 0-based indexes, so Cell(1,
            ' 2) reads row 0, column 1.
            Dim Cell As Func(Of Integer, Integer, ICell) = Function(r, c) ws.GetRow(r - 1).GetCell(c - 1)
            ' Row 1 holds the language display names and row 2 their LCIDs as numbers, with
            ' English in column 2 and German in column 3; from row 3 on, column 1 holds the string
            ' IDs 1 to 4.
            Assert.Equal(New CultureInfo(1033).DisplayName, Cell(1, 2).StringCellValue)
            Assert.Equal(New CultureInfo(1031).DisplayName, Cell(1, 3).StringCellValue)
            Assert.Equal({1033.0, 1031.0}, {Cell(2, 2).NumericCellValue, Cell(2, 3).NumericCellValue})
            Assert.Equal({1.0, 2.0, 3.0, 4.0}, Enumerable.Range(3, 4).Select(Function(r) Cell(r, 1).NumericCellValue))
            ' In the German column, IDs 2 and 4 show the texts stored above.
            Assert.Equal({"VB Sample", "Willkommen", "Say hello", "=Gruß"}, Enumerable.Range(3, 4).Select(Function(r) Cell(r, 3).StringCellValue))
            Assert.Equal(CellType.String, Cell(6, 3).CellType)

            ' Cell (4, 3) is the German text of ID 2; it is changed and the workbook is written
            ' back, so the import has exactly one differing cell.
            Cell(4, 3).SetCellValue("Willkommen im Beispiel")
            Using fs As FileStream = File.Create(Xls)
                wb.Write(fs)
            End Using
            Assert.Equal("Import complete", RunWizard(s, True, Xls))
            ' Only the edited German text changes; the untouched German text and the English text
            ' of the same ID stay as they were.
            Assert.Equal("Willkommen im Beispiel", Text(2, 1031))
            Assert.Equal("=Gruß", Text(4, 1031))
            Assert.Equal("Welcome to the sample.", Text(2, 1033))
        End Using
    End Sub

    <Fact>
    Public Sub ImportTakesTheTickedLanguagesOfASheetWrittenElsewhere()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            Dim Xls As String = Path.Combine(s.Folder, "Other.xls")
            ' The "Notes" column carries the text "none" where an LCID belongs, and French appears
            ' in both sheets, so the language list must be built across all sheets.
            WriteXls(Xls, Sheet("VBApp", {Nothing, "Français", "Notes", "Español"}, {Nothing, 1036, "none", 3082}, {2, "Bienvenue", "x", "Bienvenido"}, {9999, "Inconnu", Nothing, "Desconocido"}),
                     Sheet("More", {Nothing, "Italiano", "Français"}, {Nothing, 1040, 1036}))
            Dim Rows As String() = Nothing, Ticks As Boolean() = Nothing
            ' With No to this question, the row with ID 9999, which the project lacks, is not
            ' imported.
            s.AnswerMessage("String IDs not used", DialogResult.No)
            RunWizard(s, True, Xls, Sub(f)
                                        With f.stLanguages
                                            ' Each row is read as its text and LCID, and
                                            ' ItemDataTag gives its tick state.
                                            Rows = Enumerable.Range(0, .ListCount).Select(Function(i) .CellText(i, 0) & " " & .ItemData(i)).ToArray()
                                            .PerformItemClick(1, 0, enumAreaType.AreaCheckboxLine)
                                            .PerformItemClick(2, 0, enumAreaType.AreaCheckboxLine)
                                            Ticks = Enumerable.Range(0, .ListCount).Select(Function(i) CBool(.ItemDataTag(i))).ToArray()
                                        End With
                                    End Sub)
            ' The list skips the column without a numeric LCID, lists French once although both
            ' sheets name it, and follows sheet order; after the check boxes of rows 1 and 2 are
            ' clicked, only French is ticked.
            Assert.Equal({"Français 1036", "Español 3082", "Italiano 1040"}, Rows)
            Assert.Equal({True, False, False}, Ticks)
            ' Only the ticked language is added to the project and receives texts.
            Assert.True(CurrentProject.Languages.ExistsByLCID(1036))
            Assert.False(CurrentProject.Languages.ExistsByLCID(3082))
            Assert.Equal("Bienvenue", Text(2, 1036))
            Assert.Null(Text(9999, 1036))
            Assert.Equal(0, CInt(CurrentProject.Pdb.Execute("SELECT Count(*) FROM GeneralIds WHERE StringID = 9999").Fields(0).Value))
        End Using
    End Sub

    <Fact>
    Public Sub UnlicensedImportStopsAfterFiftyStrings()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            Dim Xls As String = Path.Combine(s.Folder, "VBApp.xls")
            ' Two header rows naming French (1036) are followed by 60 rows with IDs 1001 to 1060;
            ' New Object() makes the literals form an Object()() array.
            WriteXls(Xls, Sheet("VBApp", {New Object() {Nothing, "Français"}, New Object() {Nothing, 1036}}.Concat(Enumerable.Range(1001, 60).Select(Function(i) New Object() {i, "Texte " & i})).ToArray()))
            ' Yes here lets the import create IDs the project does not have yet.
            s.AnswerMessage("String IDs not used", DialogResult.Yes)
            Assert.Equal("Limited to 50 strings in the unlicensed version", RunWizard(s, True, Xls))
            ' The count pins where the import stops: IDs 1001 to 1051 get a French text, 51 in
            ' all, and the later rows get none.
            Assert.Equal(51, CInt(CurrentProject.Pdb.Execute("SELECT Count(*) FROM GeneralTexts WHERE LanguageID = 1036").Fields(0).Value))
            ' An ID created by the import is marked as a source code string.
            Assert.True(CBool(CurrentProject.Pdb.Execute("SELECT SourceCodeString FROM GeneralIds WHERE StringID = 1001").Fields(0).Value))
            Assert.Equal("Texte 1051", Text(1051, 1036))
        End Using
    End Sub

    <Fact>
    Public Sub ExportIntoAnExistingFileAddsOrClearsTheProjectsSheetOnly()
        Using s As New AddInSession
            s.OpenProject("VBApp")
            Dim Xls As String = Path.Combine(s.Folder, "Book.xls")
            ' The file starts with one unrelated sheet that both exports must leave untouched.
            WriteXls(Xls, Sheet("Notes", {"keep"}))
            RunWizard(s, False, Xls)
            Dim Read As Func(Of HSSFWorkbook) = Function()
                                                    Using fs As FileStream = File.OpenRead(Xls)
                                                        Return New HSSFWorkbook(fs)
                                                    End Using
                                                End Function
            Dim wb As HSSFWorkbook = Read()
            ' A row far below the exported ones is added to the project's sheet, at 0-based index
            ' 40.
            wb.GetSheet("VBApp").CreateRow(40).CreateCell(0).SetCellValue("stale")
            Using fs As FileStream = File.Create(Xls)
                wb.Write(fs)
            End Using

            RunWizard(s, False, Xls)

            wb = Read()
            ' The project's sheet stays after "Notes" and is not added a second time, and its
            ' stale row is gone: LastRowNum 5 means rows 0 to 5, which are two header rows and
            ' four IDs.
            Assert.Equal({"Notes", "VBApp"}, {wb.GetSheetName(0), wb.GetSheetName(1)})
            Assert.Equal("keep", wb.GetSheet("Notes").GetRow(0).GetCell(0).StringCellValue)
            Assert.Equal(5, wb.GetSheet("VBApp").LastRowNum)
            Assert.Equal("Formal greeting", wb.GetSheet("VBApp").GetRow(5).GetCell(1).StringCellValue)
        End Using
    End Sub

End Class
