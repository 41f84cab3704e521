' Handles edits in the source-strings grid (stSource) of a tool window and keeps a shared string
' ID consistent across that grid, the controls grid (stControls), the project database and the
' source files. Each grid row index maps to an info object through SourceInfoArray or
' ControlsInfoArray, and rows that use the same StringID share one set of translations.
' stSource_AfterEdit sends an edited cell to one of the update routines by column: column 2 holds
' the original text, and later columns hold languages. Those routines may ask CheckForMultipleUse
' whether to share or split the ID, then write through Parser2 and an EnvDTE edit point, the Pdb
' queries or StoreText, and the grid cells. When two kinds of usage must separate, CloneStringId
' gives a new ID and the matching rows are moved onto it.
Option Strict Off
Option Explicit On

Imports EnvDTE
Imports System.IO
Imports System.Resources
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Splits a string ID when verbatim/property rows and non-verbatim source rows share it.
    ''' IsPropOrVerbatim says which kind the edited row is, and the function looks for the opposite
    ''' kind. Returns the ID the rows of that opposite kind end up with: a fresh clone if any were
    ''' found, otherwise EditedStringID unchanged.
    ''' </summary>
    Private Function CheckForMixedUsage(ByVal EditedStringID As Integer, ByVal IsPropOrVerbatim As Boolean) As Integer
        Dim FoundEditedStringID As Boolean
        Dim FoundMultipleUsage As Boolean
        Dim SimilarPropOrVerbatim As Boolean
        Dim ConvertedStringID As Integer
        Dim a As Integer
        Dim SourceInfo As SourceNodeInfo
        Dim ControlsInfo As ControlsNodeInfo
        Dim Nodetype As enumNodeType

        FoundMultipleUsage = False
        SimilarPropOrVerbatim = False
        FoundEditedStringID = False
        With stSource
            ' When the edited row is a property or verbatim string, the only conflicting users are
            ' enabled non-verbatim source strings. Disabled source rows are never checked in
            ' either branch.
            If IsPropOrVerbatim Then
                For a = 0 To .ListCount - 1
                    Nodetype = .ItemData(a)
                    If Nodetype = enumNodeType.ntSourceCodeStringEnabled Then
                        SourceInfo = SourceInfoArray.GetForIndex(a)
                        If Not SourceInfo.IsVerbatim Then
                            If SourceInfo.StringID = EditedStringID Then
                                FoundMultipleUsage = True
                                Exit For
                            End If
                        End If
                    End If
                Next
            Else
                ' Not IsPropOrVerbatim
                For a = 0 To .ListCount - 1
                    Nodetype = .ItemData(a)
                    If Nodetype = enumNodeType.ntSourceCodeStringEnabled Then
                        SourceInfo = SourceInfoArray.GetForIndex(a)
                        If SourceInfo.IsVerbatim Then
                            If (SourceInfo.StringID = EditedStringID) Then
                                FoundMultipleUsage = True
                                Exit For
                            End If
                        End If
                    End If
                Next
                If Not FoundMultipleUsage Then
                    For a = 0 To stControls.ListCount - 1
                        Nodetype = stControls.ItemData(a)
                        If Nodetype = enumNodeType.ntSimpleProperty OrElse Nodetype = enumNodeType.ntStringArrayElement Then
                            ControlsInfo = ControlsInfoArray.GetForIndex(a)
                            If (ControlsInfo.StringID = EditedStringID) Then
                                FoundMultipleUsage = True
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
        End With

        If FoundMultipleUsage Then

            ' The clone takes over the rows of the opposite kind from the edited one, and the
            ' edited kind keeps EditedStringID.
            ConvertedStringID = CurrentProject.CloneStringId(EditedStringID)

            With stSource
                If IsPropOrVerbatim Then

                    ' Change the other (non-verbatim) text to verbatim
                    CurrentProject.Pdb.Execute("UPDATE GeneralIDs SET SourceCodeString = 0 WHERE StringID = " & ConvertedStringID)

                    ' update in Controls treeview
                    With stControls
                        ' Column 2 of the controls grid shows the string ID, so it is rewritten to
                        ' keep the display in step with ControlsInfo.
                        For a = 0 To .ListCount - 1
                            Nodetype = .ItemData(a)
                            If Nodetype = enumNodeType.ntSimpleProperty OrElse Nodetype = enumNodeType.ntStringArrayElement Then
                                ControlsInfo = ControlsInfoArray.GetForIndex(a)
                                If (ControlsInfo.StringID = EditedStringID) Then
                                    ControlsInfo.StringID = ConvertedStringID
                                    .CellText(a, 2) = CStr(ConvertedStringID)
                                End If
                            End If
                        Next
                    End With

                    ' Update all (converted) items
                    With stSource
                        ' Verbatim source rows with the old ID are moved to the clone and flagged
                        ' ContainsEscape. Column 1 of the source grid shows the ID.
                        For a = 0 To .ListCount - 1
                            Nodetype = .ItemData(a)
                            If Nodetype = enumNodeType.ntSourceCodeStringEnabled Then
                                SourceInfo = SourceInfoArray.GetForIndex(a)
                                If SourceInfo.IsVerbatim Then
                                    If SourceInfo.StringID = EditedStringID Then
                                        SourceInfo.StringID = ConvertedStringID
                                        SourceInfo.ContainsEscape = True
                                        .CellText(a, 1) = CStr(ConvertedStringID)
                                    End If
                                End If
                            End If
                        Next
                    End With

                Else
                    ' update in properties database
                    CurrentProject.Pdb.Execute("UPDATE GeneralIDs SET SourceCodeString = -1 WHERE StringID = " & ConvertedStringID)

                    ' update in Source treeview
                    With stSource
                        For a = 0 To .ListCount - 1
                            Nodetype = .ItemData(a)
                            If Nodetype = enumNodeType.ntSourceCodeStringEnabled Then
                                SourceInfo = SourceInfoArray.GetForIndex(a)
                                If Not SourceInfo.IsVerbatim Then
                                    If SourceInfo.StringID = EditedStringID Then
                                        SourceInfo.StringID = ConvertedStringID
                                        SourceInfo.ContainsEscape = True
                                        .CellText(a, 1) = CStr(ConvertedStringID)
                                        .CellPicture(a, 1) = mPicEscape
                                    End If
                                End If
                            End If
                        Next
                    End With
                End If

                CheckForMixedUsage = ConvertedStringID
            End With

        Else
            ' With no conflict, a non-verbatim edit still marks its own ID with SourceCodeString =
            ' -1. A property or verbatim edit changes nothing in the database.
            If Not IsPropOrVerbatim Then
                CurrentProject.Pdb.Execute("UPDATE GeneralIDs SET SourceCodeString = -1 WHERE StringID = " & EditedStringID)
            End If
            CheckForMixedUsage = EditedStringID
        End If
    End Function

    ''' <summary>
    ''' Returns how many enabled rows in both grids use EditedStringID. Disabled source rows are
    ''' counted only into DisabledUsageCount, and disabled control rows are not counted at all.
    ''' Example: two enabled source rows, one disabled source row and one enabled property give 3,
    ''' with DisabledUsageCount = 1.
    ''' </summary>
    Private Function GetUsageCount(ByVal EditedStringID As Integer, ByRef DisabledUsageCount As Integer) As Integer
        Dim i As Integer
        Dim SourceInfo As SourceNodeInfo
        Dim ControlsInfo As ControlsNodeInfo
        Dim Nodetype As enumNodeType
        Dim cnt As Integer

        cnt = 0
        DisabledUsageCount = 0

        With stSource
            For i = 0 To .ListCount - 1
                Nodetype = .ItemData(i)

                ' The info object is fetched for every row, whatever its node type, but it is only
                ' read for the two source-string types.
                SourceInfo = SourceInfoArray.GetForIndex(i)
                If Nodetype = enumNodeType.ntSourceCodeStringEnabled Then
                    If SourceInfo.StringID = EditedStringID Then
                        cnt = cnt + 1
                    End If
                ElseIf Nodetype = enumNodeType.ntSourceCodeStringDisabled Then
                    If SourceInfo.StringID = EditedStringID Then
                        DisabledUsageCount = DisabledUsageCount + 1
                    End If
                End If
            Next
        End With

        With stControls
            For i = 0 To .ListCount - 1
                Nodetype = .ItemData(i)
                Select Case Nodetype
                    Case enumNodeType.ntSimpleProperty, enumNodeType.ntStringArrayElement
                        ControlsInfo = ControlsInfoArray.GetForIndex(i)
                        If ControlsInfo.StringID = EditedStringID Then
                            cnt = cnt + 1
                        End If

                End Select
            Next
        End With
        Return cnt
    End Function

    ''' <summary>
    ''' Copies NewString into the EditedLang column of every other row, in either grid, that has
    ''' EditedStringID, including disabled rows. The edited row is skipped in the grid it belongs
    ''' to. IsProperty says which grid that is, and EditedIndex is its row.
    ''' </summary>
    Private Sub UpdateMultipleOccurrences(ByVal EditedStringID As Integer, ByVal IsProperty As Boolean, ByVal EditedIndex As Integer, ByVal EditedLang As MyCultureInfo, ByVal NewString As String, Optional ByVal TranslationRemoved As Boolean = False, Optional ByVal CellItemData As Integer = 0)
        Dim i As Integer
        Dim LangCol As Integer
        Dim Nodetype As enumNodeType
        Dim SourceInfo As SourceNodeInfo
        Dim ControlsInfo As ControlsNodeInfo

        ' Each language has its own column index in each grid, so the column is looked up again
        ' before the controls loop.
        LangCol = EditedLang.SourceColumn

        With stSource
            For i = 0 To .ListCount - 1
                ' For a source-grid edit (IsProperty False), every source row except EditedIndex
                ' is updated. For a property edit, all source rows are updated.
                If IsProperty Or (i <> EditedIndex) Then
                    Nodetype = .ItemData(i)
                    Select Case Nodetype
                        Case enumNodeType.ntSourceCodeStringEnabled, enumNodeType.ntSourceCodeStringDisabled
                            SourceInfo = SourceInfoArray.GetForIndex(i)
                            If SourceInfo.StringID = EditedStringID Then
                                .CellText(i, LangCol) = NewString
                                .CellItemData(i, LangCol) = CellItemData
                                ' DarkGray marks a removed translation and Black a normal one. Red
                                ' is laid over either in the original-language column when the
                                ' text differs from the source grid's column 2.
                                If TranslationRemoved Then
                                    .CellForeColor(i, LangCol) = OLECvt.ToOleColor(Color.DarkGray)
                                Else
                                    .CellForeColor(i, LangCol) = OLECvt.ToOleColor(Color.Black)
                                End If
                                If (EditedLang Is CurrentProject.OriginalLanguage) Then
                                    ' The comparison uses the cell text before this call changes
                                    ' it, because column 2 is not written here.
                                    If NewString <> .CellText(i, 2) Then
                                        .CellForeColor(i, LangCol) = OLECvt.ToOleColor(Color.Red)
                                    End If
                                End If
                            End If
                    End Select
                End If
            Next
        End With

        LangCol = EditedLang.ControlsColumn
        With stControls
            For i = 0 To .ListCount - 1
                ' Not binds tighter than Or, so for a source edit all control rows are updated,
                ' and for a property edit every row except EditedIndex is.
                If Not IsProperty Or (i <> EditedIndex) Then
                    Nodetype = .ItemData(i)
                    Select Case Nodetype
                        Case enumNodeType.ntSimpleProperty, enumNodeType.ntStringArrayElement, enumNodeType.ntSimplePropertyDisabled, enumNodeType.ntStringArrayElementDisabled
                            ControlsInfo = ControlsInfoArray.GetForIndex(i)
                            If ControlsInfo.StringID = EditedStringID Then
                                .CellText(i, LangCol) = NewString
                                .CellItemData(i, LangCol) = CellItemData
                                If TranslationRemoved Then
                                    .CellForeColor(i, LangCol) = OLECvt.ToOleColor(Color.DarkGray)
                                Else
                                    .CellForeColor(i, LangCol) = OLECvt.ToOleColor(Color.Black)
                                End If
                                If (EditedLang Is CurrentProject.OriginalLanguage) Then
                                    ' In the controls grid the original text is in column 3, not
                                    ' column 2.
                                    If NewString <> .CellText(i, 3) Then
                                        .CellForeColor(i, LangCol) = OLECvt.ToOleColor(Color.Red)
                                    End If
                                End If
                            End If
                    End Select
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Writes new original text for source row Index in three places: the source file through
    ''' Parser2, the grid, and the SourceScanResults row.
    ''' </summary>
    Private Sub UpdateOriginalStringSource(ByVal Index As Integer, ByVal NewText As String)
        ' Updates the original string that is in the source -code file.
        Dim c As Integer
        Dim bIsOriginal As Boolean
        Dim i As Integer
        Dim LangCol As Integer
        Dim orgText As String
        Dim Pit As EnvDTE.ProjectItem
        Dim SourceInfo As SourceNodeInfo
        Dim res As Integer
        Dim ep As EnvDTE.EditPoint

        With stSource
            SourceInfo = SourceInfoArray.GetForIndex(Index)
            Pit = GetPit(SourceInfo.ComponentName)
            ' An edit point is created from the file's first code element and moved to column 1 of
            ' the statement's first line. Parser2 then parses that statement, and IndexOnLine
            ' selects which of its strings is replaced.
            ep = Pit.FileCodeModel.CodeElements.Item(1).StartPoint.CreateEditPoint
            If AddInSettings.ShowDebugMessages Then
                oOutputPane.OutputString("Update original string in source code" & vbCrLf)
                oOutputPane.OutputString("File: " & SourceInfo.ComponentName & vbCrLf)
                oOutputPane.OutputString("Line: " & SourceInfo.LineNumber & vbCrLf)
            End If
            ep.MoveToLineAndOffset(SourceInfo.StartOfStatement, 1)
            res = Parser2.Parse(ep)

            Parser2(SourceInfo.IndexOnLine).QuickUpdateString(NewText)

            ' update source screen
            ' change color and foreground text in the cell we're editing
            LangCol = CurrentProject.OriginalLanguage.SourceColumn
            ' This is computed before column 2 is overwritten. So the original-language cell stays
            ' black only when the new text matches what that cell already showed, and otherwise
            ' turns red.
            bIsOriginal = (NewText = .CellText(Index, LangCol))
            .CellForeColor(Index, LangCol) = DirectCast(IIf(bIsOriginal, OLECvt.ToOleColor(System.Drawing.Color.Black), OLECvt.ToOleColor(System.Drawing.Color.Red)), UInteger)
            .CellText(Index, 2) = NewText

            ' change foreground text in all other cells
            ' backgroundcolor doesn't need to change
            For i = 3 To .Columns - 1
                ' Language cells with negative item data have their text replaced by the new
                ' original text. Other language cells keep their own text.
                c = .CellItemData(Index, i)
                If c < 0 Then .CellText(Index, i) = NewText
            Next i

            ' Single quotes are doubled so the text can sit inside the quoted SQL literal.
            orgText = Replace(NewText, "'", "''")
            ' Update database
            CurrentProject.Pdb.Execute("UPDATE SourceScanResults SET OriginalText = '" & orgText & "' WHERE SourceScanID = " & SourceInfo.SourceScanID)

        End With
    End Sub

    ''' <summary>
    ''' Stores NewText as the translation in language column Column for source row Index. Returns
    ''' the DialogResult from CheckForMultipleUse, or Cancel when the license check fails, so that
    ''' the caller can undo the grid edit.
    ''' </summary>
    Private Function UpdateLanguageStringSource(ByVal Index As Integer, ByVal Column As Integer, ByVal NewText As String, Optional ByVal AllowPersistent As Boolean = False) As DialogResult
        Dim CultureInfo As MyCultureInfo
        Dim res As DialogResult
        Dim SourceInfo As SourceNodeInfo
        Dim c As Integer
        Dim i As Integer
        Dim col As Integer
        Dim Pit As EnvDTE.ProjectItem
        Dim ep As EditPoint
        Dim LCID As Integer


        With stSource
            SourceInfo = SourceInfoArray.GetForIndex(Index)
            CultureInfo = CurrentProject.Languages.GetBySourceColumn(Column)

            If Not CheckLicenseOnEdit() Then
                Return DialogResult.Cancel
            End If

            ' The result decides the path. Cancel aborts, No gives this row its own cloned ID, and
            ' Yes or Retry store the text and copy it to the other rows that share the ID.
            res = CheckForMultipleUse(SourceInfo.StringID, False, Index, NewText, AllowPersistent, False)

            If AddInSettings.ShowDebugMessages Then
                oOutputPane.OutputString("CheckForMultipleUse() returns " & res.ToString & vbCrLf)
            End If

            If res = DialogResult.Cancel Then
                Return DialogResult.Cancel
            End If

            ' A clone changes three stores that must agree: the ID cell (column 1),
            ' SourceScanResults.StringID, and the string call in the source file, which
            ' QuickInsertMlString rewrites to use the new ID.
            If res = DialogResult.No Then
                ' It's a copy created by the user. Add new stringid
                SourceInfo.StringID = CurrentProject.CloneStringId(SourceInfo.StringID)

                .CellText(Index, 1) = CStr(SourceInfo.StringID)

                ' Update database
                CurrentProject.Pdb.Execute("UPDATE SourceScanResults SET StringID = " & SourceInfo.StringID & " WHERE SourceScanID = " & SourceInfo.SourceScanID)

                ' Update sourcelines database
                Pit = GetPit(SourceInfo.ComponentName)

                ' Update source code
                ep = Pit.FileCodeModel.CodeElements.Item(1).StartPoint.CreateEditPoint
                ep.MoveToLineAndOffset(SourceInfo.StartOfStatement, 1)
                ' The parse result in c is not read afterwards, and the parse is done so that
                ' Parser2 can be indexed by IndexOnLine.
                c = Parser2.Parse(ep)
                Parser2(SourceInfo.IndexOnLine).QuickInsertMlString(SourceInfo.StringID)

            End If

            If AddInSettings.ShowDebugMessages Then
                oOutputPane.OutputString("Store string in project database" & vbCrLf)
                oOutputPane.OutputString("StringID: " & SourceInfo.StringID & vbCrLf)
                oOutputPane.OutputString("LocaleID: " & CultureInfo.CultureInfo.LCID & vbCrLf)
                oOutputPane.OutputString("Text: " & NewText & vbCrLf)
            End If

            ' Store the value, if cancel is pressed then undo the edit
            CurrentProject.StoreText(SourceInfo.StringID, CultureInfo.CultureInfo.LCID, NewText, True)

            ' update data in other cells
            If res = DialogResult.Yes Or res = DialogResult.Retry Then
                UpdateMultipleOccurrences(SourceInfo.StringID, False, Index, CultureInfo, NewText)
            End If

            ' change color and foreground text in the cell we're editing
            .CellText(Index, Column) = NewText
            ' Item data 0 marks the cell as holding its own text rather than text filled in from
            ' another language.
            .CellItemData(Index, Column) = 0
            .CellForeColor(Index, Column) = OLECvt.ToOleColor(System.Drawing.Color.Black)

            ' in original language check for modifications
            If (CultureInfo Is CurrentProject.OriginalLanguage) Then
                ' Show if the modified text is still the same as the original text shown in the left column
                If (NewText <> .CellText(Index, 2)) Then
                    .CellForeColor(Index, Column) = OLECvt.ToOleColor(Color.Red)
                End If
            End If


            ' remove similar text assignents when neccessary
            If CultureInfo.CultureInfo.IsNeutralCulture Then
                ' For a neutral culture, other columns whose item data is LCID or -LCID were
                ' filled from this language, so they get the new text too. Their item data becomes
                ' the positive LCID.
                LCID = CultureInfo.CultureInfo.LCID
                For col = 3 To .Columns - 1
                    i = .CellItemData(Index, col)
                    If i = LCID OrElse i = -LCID Then
                        ' in this cell we assigned text from CultureInfo to another column. Attention: this text may
                        ' originated from the specific language, or from an other neutral language!
                        .CellText(Index, col) = NewText
                        ' asignment to -LCID has no function, but originally column type also contains transfer lost information
                        .CellItemData(Index, col) = LCID
                    End If
                Next
            End If
        End With

        UpdateLanguageStringSource = res
    End Function

    ''' <summary>
    ''' Same as UpdateLanguageStringSource, but NewText is stored for every project language. No
    ''' stores the cloned ID in the source code and in the SourceScanResults row.
    ''' </summary>
    Private Function UpdateAllLanguageStringsSource(ByVal Index As Integer, ByVal NewText As String, Optional ByVal AllowPersistent As Boolean = False) As DialogResult
        ' Unlike the single-language version, this does not refill other columns from a neutral
        ' culture. Each language cell of the row ends with item data 0.
        Dim CultureInfo As MyCultureInfo
        Dim res As DialogResult
        Dim SourceInfo As SourceNodeInfo
        Dim c As Integer
        Dim Pit As EnvDTE.ProjectItem
        Dim ep As EnvDTE.EditPoint
        Dim match As Boolean
        Dim i As MyCultureInfoCollection.MyCultureInfoEnumerator

        With stSource
            SourceInfo = SourceInfoArray.GetForIndex(Index)

            If Not CheckLicenseOnEdit() Then
                Return DialogResult.Cancel
            End If

            ' The same share-or-split decision as in UpdateLanguageStringSource is made once, and
            ' its result applies to every language in the loop below.
            res = CheckForMultipleUse(SourceInfo.StringID, False, Index, NewText, AllowPersistent, False)

            If res = DialogResult.Cancel Then
                Return DialogResult.Cancel
            End If

            If res = DialogResult.No Then
                ' It's a copy created by the user. Add new stringid
                SourceInfo.StringID = CurrentProject.CloneStringId(SourceInfo.StringID)

                .CellText(Index, 1) = CStr(SourceInfo.StringID)

                ' Update database
                StoreSourceStringID(SourceInfo)

                ' Update sourcelines database
                Pit = GetPit(SourceInfo.ComponentName)

                ' Update source code
                ep = Pit.FileCodeModel.CodeElements.Item(1).StartPoint.CreateEditPoint
                ep.MoveToLineAndOffset(SourceInfo.StartOfStatement, 1)
                c = Parser2.Parse(ep)
                Parser2(SourceInfo.IndexOnLine).QuickInsertMlString(SourceInfo.StringID)
            End If

            ' Store the value, if cancel is pressed then undo the edit
            i = CurrentProject.Languages.GetEnumerator()

            ' Each iteration stores NewText under the row's ID for one language, colors the cell,
            ' propagates the text if the ID is shared, and then writes the cell. Every language
            ' gets identical text.
            While i.MoveNext()
                CultureInfo = i.Current


                CurrentProject.StoreText(SourceInfo.StringID, CultureInfo.CultureInfo.LCID, NewText, True)
                .CellForeColor(Index, CultureInfo.SourceColumn) = OLECvt.ToOleColor(System.Drawing.Color.Black)

                If CultureInfo Is CurrentProject.OriginalLanguage Then
                    ' Only the original-language cell can turn red, and only when NewText differs
                    ' from column 2.
                    match = (NewText = .CellText(Index, 2))
                    .CellForeColor(Index, CultureInfo.SourceColumn) = DirectCast(IIf(match, OLECvt.ToOleColor(System.Drawing.Color.Black), OLECvt.ToOleColor(System.Drawing.Color.Red)), UInteger)
                End If

                ' update data in other cells
                If res = DialogResult.Yes Or res = DialogResult.Retry Then
                    UpdateMultipleOccurrences(SourceInfo.StringID, False, Index, CultureInfo, NewText)
                End If

                ' change color and foreground text in the cell we're editing
                .CellText(Index, CultureInfo.SourceColumn) = NewText
                .CellItemData(Index, CultureInfo.SourceColumn) = 0

            End While
        End With

        UpdateAllLanguageStringsSource = res

    End Function

    ''' <summary>
    ''' Runs when an in-place cell edit in the source grid is committed. It reads the old cell text
    ''' and item data before deciding anything, because e.newString is what will be shown once the
    ''' handler returns.
    ''' </summary>
    Private Sub stSource_AfterEdit(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_AfterEditEvent) Handles stSource.AfterEdit
        Dim EditedRow As Integer
        Dim Itemdata As Integer
        Dim OldText As String
        Dim res As DialogResult
        Dim SourceInfo As SourceNodeInfo
        Dim containsEscapes As Boolean
        Dim code As String
        Try

            EditedRow = e.index

            With stSource
                OldText = .CellText(EditedRow, e.colNum)
                Itemdata = .CellItemData(EditedRow, e.colNum)
                If AddInSettings.ShowDebugMessages Then
                    oOutputPane.OutputString("After edit: Source Code Tab, Row=" & CStr(e.index) & ", Column=" & CStr(e.colNum) & vbCrLf)
                    oOutputPane.OutputString("Old text: " & OldText & vbCrLf)
                    oOutputPane.OutputString("New text: " & e.newString & vbCrLf)
                End If

                ' Work is done if the text changed, or if the cell had non-zero item data.
                ' Example: accepting the text filled in from another language unchanged still
                ' stores it as this cell's own text.
                If Itemdata <> 0 OrElse OldText <> e.newString Then
                    SourceInfo = SourceInfoArray.GetForIndex(EditedRow)
                    ' Escape checking is done only for rows not yet flagged ContainsEscape, and
                    ' only for the two project kinds listed. For any other kind, containsEscapes
                    ' stays False.
                    If Not SourceInfo.ContainsEscape Then
                        code = CurrentProject.Project.Kind
                        If code = "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" _
                            OrElse code = "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}" Then
                            containsEscapes = ContainsEscapeCharacter(e.newString)
                        Else
                            containsEscapes = False
                        End If
                        If containsEscapes Then
                            ' New escape characters may make this row's usage clash with other
                            ' rows of the same ID, so CheckForMixedUsage may move one group of
                            ' rows onto a cloned ID before the update below runs.
                            CheckForMixedUsage(SourceInfo.StringID, SourceInfo.IsVerbatim)
                        End If
                    End If
                    ' Column 2 is the original source text, and any later column is a language
                    ' column.
                    If e.colNum = 2 Then
                        UpdateOriginalStringSource(EditedRow, e.newString)
                    Else
                        res = UpdateLanguageStringSource(EditedRow, e.colNum, e.newString)
                        If res = DialogResult.Cancel Then
                            ' Setting e.newString back to OldText makes the grid keep its old
                            ' value when the user cancels.
                            e.newString = OldText
                        End If
                    End If

                End If

            End With

        Catch ex As Exception
            ' Any exception is shown in an error form instead of escaping the grid event.
            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub stSource_CEKeyDown(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_CEKeyDownEvent) Handles stSource.CEKeyDown
        ' pressing enter or arrow up/down accepts the change, the return code offers
        ' a little problem wit two line edit cells, is resolved by TreeView NewLine.

        Dim col As Integer
        ' [Continue] is set only when the key should move to another cell: Up or Down found an
        ' enabled source string row, Tab found a column in range, or Return was pressed.
        Dim [Continue] As Boolean
        Dim EditedRow As Integer
        Dim ret As Boolean
        Dim Nodetype As enumNodeType
        Dim ShownFlag As Boolean

        Try

            With stSource

                EditedRow = e.index
                col = e.colNum
                [Continue] = False

                ' Up or Down walks through the shown rows, skipping group and disabled rows, until
                ' an enabled source string row is found. If the list edge is reached first (-1),
                ' [Continue] stays False and nothing is committed by this handler.
                If e.key = Keys.Up Or e.key = Keys.Down Then
                    ' find next item with text, not groups
                    Do While Not EditedRow = -1 And Not [Continue]
                        If e.key = Keys.Up Then
                            EditedRow = .GetPrevShown(EditedRow)
                        Else
                            EditedRow = .GetNextShown(EditedRow)
                        End If
                        If EditedRow <> -1 Then
                            Nodetype = .ItemData(EditedRow)
                            If Nodetype = enumNodeType.ntSourceCodeStringEnabled Then
                                [Continue] = True
                            End If
                        End If
                    Loop
                    ' Setting e.key to 0 swallows the key so the edit control does not handle it
                    ' as well.
                    e.key = 0
                ElseIf e.key = Keys.Tab Then
                    ' Shift+Tab stops at column 2, the first editable column. Tab stops at the
                    ' last column. Example: Tab in the last column gives col = Columns, so no move
                    ' happens.
                    If (e.Shift And SHIFT_MASK) <> 0 Then
                        col = e.colNum - 1
                        If col >= 2 Then
                            [Continue] = True
                        End If
                    Else
                        col = e.colNum + 1
                        If col < .Columns Then
                            [Continue] = True
                        End If
                    End If

                    e.key = 0
                ElseIf e.key = Keys.Return Then
                    ' Return commits the edit and reopens the editor in the same row and column.
                    [Continue] = True
                    e.key = 0
                End If


                If [Continue] Then


                    If AddInSettings.ShowDebugMessages Then
                        oOutputPane.OutputString("Call EndEdit() in stSource_CEKeyDown()" & vbCrLf)
                    End If

                    ' The editor reopens only if EndEdit succeeds and ShowSourceLine returns True
                    ' for the target row. Otherwise the edit just ends.
                    ret = .EndEdit(True)
                    If ret = True Then

                        ShownFlag = ShowSourceLine(EditedRow)

                        If ShownFlag Then
                            ' The edit font is set to the target cell's font before StartEdit so
                            ' that the editor matches that cell.
                            .ItemEditFont = .CellFont(EditedRow, col)
                            .StartEdit(EditedRow, col)
                        End If

                    End If

                End If
            End With
        Catch ex As Exception
            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub stSource_ClickEvent(ByVal sender As Object, ByVal e As EventArgs) Handles stSource.ClickEvent

        Try
            ' ListIndex is -1 when no row is selected, and in that case no source line is shown.
            Dim index As Integer = stSource.ListIndex
            If index <> -1 Then
                ShowSourceLine(index)
            End If
        Catch ex As Exception
            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub stSource_MouseDownEvent(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_MouseDownEvent) Handles stSource.MouseDownEvent
        ' Store the mouse coordinates so that the popup menu can be shown in the right location
        Try
            ' The coordinates are kept in MouseClickPoint so that a popup menu opened later can be
            ' placed where the click happened.
            MouseClickPoint.X = e.x
            MouseClickPoint.Y = e.y
        Catch ex As Exception
            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")
        End Try
    End Sub
End Class
