' Moves translated strings between the project's string database and an Excel worksheet laid out
' with string IDs in column 1 from row 3 down, and one column per language holding its name in row
' 1, its LCID in row 2 and its texts below. DoImport reads the checked languages' columns into the
' project, adding missing languages and, if the user agrees, unknown string IDs. DoExport rebuilds
' the sheet from the GeneralTexts table, optionally filling gaps from the parent culture and then
' the original language. Both work on state shared across the form: ExcelWorkbook, the sheet name
' in cboWorksheet, the checked tags in stLanguages and the spProgress bar. Both lock the wizard
' buttons while they run and restore them in Finally. Clicking a language checkbox toggles the
' selection both methods read.
#Region " Imports "

Imports EnvDTE
Imports System
Imports System.Collections
Imports System.Globalization
Imports System.IO
Imports Microsoft.Office.Core
Imports MultiLanguage

Imports ADODB
Imports System.Windows.Forms

Imports System.Runtime.InteropServices
Imports Microsoft.VisualStudio.VCCodeModel

Imports VB = Microsoft.VisualBasic

#End Region

Partial Public Class frmExcel
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Member variables "

#End Region

#Region " Import and Export "

    ''' <summary>
    ''' Imports every checked language column of the worksheet named in cboWorksheet into the
    ''' current project; ExcelWorkbook must already reference an open workbook, and any error is
    ''' passed back to the caller.
    ''' </summary>
    Private Sub DoImport()

        Dim xlWorksheet As Object 'Excel.Worksheet
        Dim intMaxRow As Int32
        Dim intMaxCol As Int32
        Dim blnAskUser As Boolean

        ' Holds the single answer to the unknown-ID question; it starts as Ignore, which counts as
        ' "no", and once asked it is reused for every later unknown ID in every column.
        Dim intTempAnswer As DialogResult = DialogResult.Ignore

        ' The wizard buttons stay disabled for the whole import so the user cannot navigate or
        ' start a second run; the Finally block re-enables them even on error or early exit.
        Cursor = Cursors.WaitCursor
        btCancel.Enabled = False
        btHelp.Enabled = False
        btNext.Enabled = False
        btBack.Enabled = False
        btFinish.Enabled = False
        btStart.Enabled = False


        Try
            Dim intRow As Int32, intCol As Int32, intCounter2 As Integer
            Dim strText As String, intStringID As Integer
            Dim strLanguage As String, intLCID As Int32
            Dim rsStrings As Recordset
            Dim intCount As Int32, intLanguages As Int32
            Dim aMyCultureInfo As MyCultureInfo
            Dim bInsertString As Boolean
            Dim intLanguageIndex As Int32
            Dim xlRange As Object 'Excel.Range

            ' Looking up a sheet name that does not exist raises an error, which reaches the Catch
            ' below and is rethrown.
            xlWorksheet = ExcelWorkbook.Worksheets.Item(cboWorksheet.Text)

            ' Determine the number of rows and columns in the workheet
            xlRange = xlWorksheet.UsedRange
            ' UsedRange sizes are taken as absolute row and column numbers, so the layout expects
            ' the data to start in cell A1.
            intMaxRow = xlRange.Rows.Count
            intMaxCol = xlRange.Columns.Count

            intCounter2 = 0
            blnAskUser = True
            intCount = 0
            ' This is the last valid index of the language list, not its count, hence the <= in
            ' the loop below.
            intLanguages = stLanguages.ListCount - 1

            With spProgress

                ' Calculate number of selected languages and initialise progress bar
                intLanguageIndex = 0
                ' Only languages whose tag is True (checked) are counted; the count sizes the
                ' progress bar.
                Do While intLanguageIndex <= intLanguages
                    If stLanguages.ItemDataTag(intLanguageIndex) = True Then
                        intCount += 1
                    End If
                    intLanguageIndex += 1
                Loop

                ' With no language checked nothing is read and the bar goes straight to the
                ' completion text.
                If intCount > 0 Then

                    .Text = ml_string(333, "Importing")   ' Importing
                    .Value = 0
                    ' Rows 1 and 2 are headers, so each language contributes intMaxRow - 2 steps;
                    ' for example 3 checked languages and 102 used rows give 3 * 100 = 300 steps.
                    .Maximum = intCount * (intMaxRow - 2)
                    .Minimum = 0

                    ' Loop through the columns looking for languages
                    For intCol = 2 To intMaxCol

                        ' Check to see if column contains a valid LCID
                        strLanguage = xlRange.Cells(2, intCol).Text
                        ' Row 2 must hold a number for the column to count as a language; any
                        ' other column, such as a notes column with text in row 2, is skipped.
                        If IsNumeric(strLanguage) Then

                            ' Value is read here rather than Text so the LCID comes as the cell's
                            ' number, while row 1 supplies the display name for the progress bar.
                            intLCID = xlRange.Cells(2, intCol).Value
                            strLanguage = xlRange.Cells(1, intCol).Value

                            ' The LCID is mapped back to its row in the language list so that only
                            ' columns the user checked are imported.
                            intLanguageIndex = stLanguages.FindItemData(0, intLCID)

                            ' Check to see if language has been selected
                            If stLanguages.ItemDataTag(intLanguageIndex) = True Then

                                .Text = strLanguage

                                With CurrentProject.Languages
                                    ' A language present in the sheet but not in the project is
                                    ' created from its culture and written to the project database
                                    ' before its strings are stored.
                                    If Not .ExistsByLCID(intLCID) Then
                                        aMyCultureInfo = New MyCultureInfo( _
                                            New CultureInfo(intLCID))
                                        .AddToPdb(aMyCultureInfo, _
                                            CurrentProject.Pdb)
                                        ' Records that the project's language list was changed by
                                        ' this import.
                                        mLangAdded = True
                                    End If
                                End With

                                ' Loop through the rows looking for strings to import
                                For intRow = 3 To intMaxRow

                                    ' Get the string ID and text
                                    intStringID = xlRange.Cells(intRow, 1).Value
                                    ' Text returns the cell as Excel displays it, so numeric or
                                    ' formatted entries are stored exactly as they appear on
                                    ' screen.
                                    strText = xlRange.Cells(intRow, intCol).Text

                                    ' Verify that the project contains the stringid
                                    bInsertString = False
                                    ' A count above zero means the ID is already known in
                                    ' GeneralIds.
                                    rsStrings = CurrentProject.Pdb.Execute( _
                                        "SELECT Count(*) " & _
                                        "FROM GeneralIds " & _
                                        "WHERE StringID = " & _
                                        CStr(intStringID))

                                    If rsStrings.Fields(0).Value > 0 Then
                                        bInsertString = True
                                    Else
                                        ' Only ask once
                                        If blnAskUser Then
                                            ' Clearing the flag before showing the box keeps the
                                            ' question to one prompt per import, across all
                                            ' language columns.
                                            blnAskUser = False

                                            ' No, then ask the user if the string should be added
                                            intTempAnswer = clsMessage.ShowMessage( _
                                                ml_string(334, "The Excel file contains String IDs not used in this project.") & _
                                                    vbCrLf & _
                                                ml_string(335, "Do you want to import these unknown string IDs into the project database?"), _
                                                MessageBoxButtons.YesNo, _
                                                MessageBoxIcon.Question _
                                            )

                                        End If

                                        ' Should it be added?
                                        If (intTempAnswer = DialogResult.Yes) Then

                                            ' Yes, then insert stringid
                                            ' into database
                                            CurrentProject.Pdb.Execute( _
                                                "INSERT INTO GeneralIds " & _
                                                    "(StringID, DontTranslate," & _
                                                    "SourceCodeString) " & _
                                                "    VALUES (" & _
                                                    CStr(intStringID) & _
                                                    ", 0, 1 )" _
                                                )
                                            ' New IDs are added with DontTranslate 0 and
                                            ' SourceCodeString 1, then their text is stored like
                                            ' any known ID.
                                            bInsertString = True

                                        Else
                                            ' Get next String ID
                                            bInsertString = False
                                        End If

                                    End If

                                    ' Insert the string into the project
                                    If bInsertString Then
                                        CurrentProject.StoreText(intStringID, _
                                            intLCID, _
                                            strText, _
                                            True)
                                        ' Only stored strings count toward the limit; rows skipped
                                        ' because the user declined unknown IDs do not.
                                        intCounter2 += 1
                                    End If

                                    ' Update the progress bar
                                    .Value = .Value + 1

                                    ' The check follows StoreText, so the exit comes right after
                                    ' the counter reaches 51; Exit Sub still runs the Finally
                                    ' block, and the bar keeps the limit message instead of the
                                    ' completion text.
                                    If Not mIsLicensed And intCounter2 > 50 Then
                                        .Text = ml_string(336, "Limited to 50 strings in the unlicensed version") ' Limited to 50 strings in the unlicensed version
                                        Exit Sub
                                    End If

                                Next

                            End If

                        End If

                    Next

                End If

                .Text = ml_string(337, "Import complete") ' Import complete

            End With

        Catch excError As Exception
            ' Errors are rethrown to the caller after the Finally block has restored the buttons
            ' and cursor.
            Throw excError

        Finally

            btCancel.Enabled = True
            btHelp.Enabled = True
            ' Next stays disabled after an import, unlike the other buttons.
            btNext.Enabled = False
            btBack.Enabled = True
            btFinish.Enabled = True
            btStart.Enabled = True

            Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Writes every checked language into the worksheet named in cboWorksheet, creating a workbook
    ''' when NewFile is set and otherwise reusing or adding the sheet, then saves the workbook.
    ''' </summary>
    Private Sub DoExport()

        Dim xlWorksheet As Object 'Excel.Worksheet
        Dim intMaxRow As Int32
        Dim intMaxCol As Int32
        ' Maps each string ID to its worksheet row so every language column places its texts on
        ' the same rows as column 1.
        Dim colStringIDs As Hashtable = New Hashtable

        Dim intSelected As Integer
        Dim intColumn As Int32
        Dim intRow As Int32
        Dim rsStrings As Recordset
        Dim rsStringsFallback As Recordset
        ' Starts as Nothing so the original-language fallback is skipped whenever ExportFallback
        ' is off or no original language is set.
        Dim rsStringsOriginal As Recordset = Nothing
        Dim rsOwnerStrings As Recordset
        Dim intCounter As Int32
        Dim strLanguage As String
        Dim strText As String
        Dim intLCID As Int32

        Cursor = Cursors.WaitCursor
        btCancel.Enabled = False
        btHelp.Enabled = False
        btNext.Enabled = False
        btBack.Enabled = False
        btFinish.Enabled = False
        btStart.Enabled = False

        Try
            Dim intStringId As Integer
            Dim culture As CultureInfo
            Dim blnFallbackText As Boolean

            If AddInSettings.ShowDebugMessages Then
                mOutputPane.OutputString("frmExport.DoExport" & vbCrLf)
            End If

            intSelected = 0

            ' Count the number of languages which need to be exported
            For intColumn = 0 To stLanguages.ListCount - 1
                If stLanguages.ItemDataTag(intColumn) = True Then
                    intSelected += 1
                End If
            Next intColumn

            ' With no language checked the sheet is left untouched, but the save step below still
            ' runs.
            If intSelected > 0 Then

                If AddInSettings.ShowDebugMessages Then
                    mOutputPane.OutputString( _
                        CStr(intSelected) & " Languages" & vbCrLf)
                End If

                ' Is this a new file?
                If NewFile Then
                    ' Yes, create a new Excel spreadsheet
                    If AddInSettings.ShowDebugMessages Then
                        mOutputPane.OutputString("Create new Excel worksheet" & vbCrLf)
                    End If
                    ExcelWorkbook = ExcelApp.Workbooks.Add(-4167) 'xlWorksheet
                    xlWorksheet = ExcelWorkbook.ActiveSheet
                    xlWorksheet.Name = cboWorksheet.Text
                Else
                    ' No, try to add the language to an existing Excel spreadsheet
                    Try
                        If AddInSettings.ShowDebugMessages Then
                            mOutputPane.OutputString("Try to open existing worksheet: " & cboWorksheet.Text & vbCrLf)
                        End If
                        ' Does the sheet already exist?
                        xlWorksheet = ExcelWorkbook.Worksheets.Item(cboWorksheet.Text)
                        ' An existing sheet is cleared completely, so columns of languages no
                        ' longer selected do not survive the export.
                        xlWorksheet.Cells.Clear()
                    Catch
                        If AddInSettings.ShowDebugMessages Then
                            mOutputPane.OutputString("Add new worksheet: " & cboWorksheet.Text & vbCrLf)
                        End If
                        ' No, then add a worksheet
                        xlWorksheet = ExcelWorkbook.Worksheets.Add
                        ' Set name to the selected worksheet name
                        xlWorksheet.Name = cboWorksheet.Text
                    End Try
                End If

                ' Sets one horizontal alignment for every cell of the sheet before data is
                ' written.
                xlWorksheet.Cells.HorizontalAlignment = -4131

                If AddInSettings.ShowDebugMessages Then
                    mOutputPane.OutputString("Write string IDs to first column" & vbCrLf)
                End If
                ' Store all string ids sorted in the spreadsheet
                rsOwnerStrings = CurrentProject.Pdb.Execute( _
                    "SELECT DISTINCT StringID " & _
                    "FROM GeneralTexts " & _
                    "ORDER BY StringID")

                'Store the row index for each string id
                intRow = 3
                colStringIDs.Clear()
                Do Until rsOwnerStrings.EOF
                    intStringId = rsOwnerStrings.Fields("StringId").Value
                    ' DISTINCT keeps keys unique, which Hashtable.Add requires; rows are numbered
                    ' from 3, e.g. the third ID lands on row 5.
                    colStringIDs.Add(intStringId, intRow)
                    xlWorksheet.Cells(intRow, 1) = intStringId
                    intRow += 1
                    rsOwnerStrings.MoveNext()
                Loop

                If AddInSettings.ShowDebugMessages Then
                    mOutputPane.OutputString("Initialise the progress bar" & vbCrLf)
                End If
                ' Setup progress bar
                intMaxRow = rsOwnerStrings.RecordCount

                With spProgress
                    .Text = ml_string(338, "Exporting") '  Exporting
                    .Value = 0
                    ' Each checked language adds one step per string ID; for example 200 IDs and 2
                    ' languages give a maximum of 400.
                    .Maximum = intMaxRow * intSelected
                    .Minimum = 0
                End With

                'Read all strings which need to be exported
                If ExportFallback Then


                    If CurrentProject.OriginalLanguage Is Nothing Then
                        rsStringsOriginal = Nothing
                    Else
                        If AddInSettings.ShowDebugMessages Then
                            mOutputPane.OutputString("Read strings in original language for resource fallback: " & CurrentProject.OriginalLanguage.CultureInfo.EnglishName & vbCrLf)
                        End If
                        ' The original-language texts are read once here and reused as the last
                        ' fallback for every exported language.
                        rsStringsOriginal = CurrentProject.Pdb.Execute( _
                            "SELECT * FROM GeneralTexts WHERE LanguageID = " & CurrentProject.OriginalLanguageID & " ORDER BY StringID")
                    End If
                End If

                ' Tracks the worksheet column of the next exported language; column 1 holds the
                ' IDs, so languages start at column 2.
                intCounter = 2
                For intColumn = 0 To stLanguages.ListCount - 1

                    If stLanguages.ItemDataTag(intColumn) = True Then

                        intLCID = stLanguages.ItemData(intColumn)
                        strLanguage = stLanguages.CellText(intColumn, 0)
                        spProgress.Text = strLanguage

                        If AddInSettings.ShowDebugMessages Then
                            mOutputPane.OutputString("Start export: " & strLanguage & vbCrLf)
                        End If
                        ' Language name to row 1
                        xlWorksheet.Cells(1, intCounter) = strLanguage

                        ' Language LCID to row 2
                        xlWorksheet.Cells(2, intCounter) = intLCID

                        ' Store texts from table to spreadsheet
                        rsStrings = CurrentProject.Pdb.Execute( _
                            "SELECT * FROM GeneralTexts WHERE LanguageID = " & CStr(intLCID) & " ORDER BY StringID")

                        If ExportFallback Then

                            If AddInSettings.ShowDebugMessages Then
                                mOutputPane.OutputString("Export with resource fallback" & vbCrLf)
                            End If

                            ' A neutral culture has no parent to fall back on; a specific culture
                            ' such as de-DE falls back to its parent de.
                            culture = New CultureInfo(intLCID)
                            If culture.IsNeutralCulture Then
                                rsStringsFallback = Nothing
                            Else
                                If AddInSettings.ShowDebugMessages Then
                                    mOutputPane.OutputString("Read strings for resource fallback: " & culture.Parent.EnglishName & vbCrLf)
                                End If

                                rsStringsFallback = CurrentProject.Pdb.Execute( _
                                        "SELECT * FROM GeneralTexts WHERE LanguageID = " & CStr(culture.Parent.LCID) & " ORDER BY StringID")
                            End If

                            blnFallbackText = False
                            ' Hashtable keys come back in no particular order, which is harmless
                            ' because each text's row is looked up from the same table.
                            For Each intStringId In colStringIDs.Keys
                                strText = ""
                                ' Both values are reset per ID so a text or flag from the previous
                                ' ID cannot leak into this one.
                                blnFallbackText = False

                                'start searching in the current-language table
                                MoveFirstAndFind(rsStrings, "StringID = " & CStr(intStringId))
                                If Not rsStrings.EOF Then
                                    strText = rsStrings.Fields("LanguageText").Value
                                    ' Despite its name the flag means a text has been found; it
                                    ' stops the parent and original lookups below.
                                    blnFallbackText = True

                                    If AddInSettings.ShowDebugMessages Then
                                        mOutputPane.OutputString("StringID: " & CStr(intStringId) & " - " & strText & vbCrLf)
                                    End If
                                End If

                                'If no string found, search in the parent-language table (if it is not a neutral culture)
                                If Not blnFallbackText AndAlso Not rsStringsFallback Is Nothing Then
                                    MoveFirstAndFind(rsStringsFallback, "StringID = " & CStr(intStringId))
                                    If Not rsStringsFallback.EOF Then

                                        strText = rsStringsFallback.Fields("LanguageText").Value
                                        blnFallbackText = True

                                        If AddInSettings.ShowDebugMessages Then
                                            mOutputPane.OutputString("StringID: " & CStr(intStringId) & " - (Fallback to neutral) - " & strText & vbCrLf)
                                        End If
                                    End If
                                End If

                                ' The original language is the last resort; if it has no text
                                ' either, an empty string is written for this ID.
                                If Not blnFallbackText AndAlso Not rsStringsOriginal Is Nothing Then
                                    MoveFirstAndFind(rsStringsOriginal, "StringID = " & CStr(intStringId))
                                    If Not rsStringsOriginal.EOF Then

                                        strText = rsStringsOriginal.Fields("LanguageText").Value

                                        If AddInSettings.ShowDebugMessages Then
                                            mOutputPane.OutputString("StringID: " & CStr(intStringId) & " - (Fallback to original) - " & strText & vbCrLf)
                                        End If
                                    End If
                                End If

                                'Add leading ' if the cell begins with "' or "="
                                If strText.Length > 0 Then
                                    Select Case strText.Chars(0)
                                        Case "'"c, "="c
                                            strText = "'" & strText
                                            If AddInSettings.ShowDebugMessages Then
                                                mOutputPane.OutputString("Leading inverted comma added for Excel" & vbCrLf)
                                            End If
                                    End Select
                                End If

                                intRow = colStringIDs(intStringId)

                                ' Store the String ID against the column
                                xlWorksheet.Cells(intRow, intCounter) = strText

                                ' Update the progress bar
                                With spProgress
                                    .Value = .Value + 1
                                End With
                            Next

                        Else

                            If AddInSettings.ShowDebugMessages Then
                                mOutputPane.OutputString("Export without resource fallback" & vbCrLf)
                            End If

                            ' Without fallback only IDs that have text in this language are
                            ' written; their other rows in the column stay empty.
                            Do Until rsStrings.EOF

                                ' Store the String ID against the column
                                intStringId = rsStrings.Fields("StringId").Value

                                ' Store the string against the column
                                strText = rsStrings.Fields("LanguageText").Value

                                If AddInSettings.ShowDebugMessages Then
                                    mOutputPane.OutputString("StringID: " & CStr(intStringId) & " - " & strText & vbCrLf)
                                End If

                                'Add leading ' if the cell begins with "' or "="
                                If strText.Length > 0 Then
                                    Select Case strText.Chars(0)
                                        Case "'"c, "="c
                                            strText = "'" & strText
                                            If AddInSettings.ShowDebugMessages Then
                                                mOutputPane.OutputString("Leading inverted comma added for Excel" & vbCrLf)
                                            End If
                                    End Select
                                End If
                                ' The lookup always finds the ID, since both this recordset and
                                ' the ID list come from GeneralTexts.
                                intRow = colStringIDs(intStringId)
                                xlWorksheet.Cells(intRow, intCounter) = strText

                                ' Update the progress bar
                                With spProgress
                                    .Value = .Value + 1
                                End With

                                rsStrings.MoveNext()

                            Loop

                            With spProgress
                                ' Because this loop may step fewer times than there are IDs, the
                                ' bar is set to the end of this language's share; e.g. the second
                                ' language (column 3) with 100 IDs sets it to 200.
                                .Value = (intCounter - 1) * intMaxRow
                            End With

                        End If

                        intCounter = intCounter + 1

                    End If

                Next intColumn

            End If

            ' The sheet reference is dropped before the workbook is saved.
            xlWorksheet = Nothing

            ' A new workbook is saved under the file name typed by the user; an existing one is
            ' saved in place.
            If NewFile Then
                ExcelWorkbook.SaveAs(txtFilename.Text)
            Else
                ExcelWorkbook.Save()
            End If

            ' Set progress bar text
            spProgress.Text = "Export complete"

        Finally
            ' There is no Catch here, so errors reach the caller once the cursor and buttons are
            ' restored, with Next left disabled.
            Cursor = Cursors.Default

            btCancel.Enabled = True
            btHelp.Enabled = True
            btNext.Enabled = False
            btBack.Enabled = True
            btFinish.Enabled = True
            btStart.Enabled = True

        End Try

    End Sub

#End Region

#Region " stLanguages clicks "

    ''' <summary>
    ''' Toggles a language only for a click on a real row's checkbox in column 0 with button value
    ''' 1; clicks elsewhere in the tree are ignored.
    ''' </summary>
    Private Sub stLanguages_ItemClick(ByVal sender As System.Object, ByVal e As AxSftTree._DSftTreeEvents_ItemClickEvent) Handles stLanguages.ItemClick
        Try
            With stLanguages
                ' An index of -1 means the click hit no row.
                If e.index <> -1 _
                AndAlso e.button = 1 Then
                    Select Case e.areaType
                        Case enumAreaType.AreaCheckboxLine
                            If e.colNum = 0 Then
                                ToggleLanguage(e.index)
                            End If
                    End Select
                End If
            End With

        Catch excError As Exception

            ' The error is shown to the user here rather than passed on, since it occurs inside a
            ' control event handler.
            Dim frmError As New frmError()
            frmError.ShowError(excError, "Unhandled error")

        End Try
    End Sub

#End Region


End Class
