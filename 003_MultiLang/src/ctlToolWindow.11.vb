' Handles clicks, keys and tooltips of the source-string tree stSource, and runs the actions
' behind them: jumping to a string's code line, hiding a string, and turning translation of a
' string on or off. Each action that touches code first calls LineNumberCorrect2. It re-parses the
' stored statement and, if the row's text no longer matches, rescans the component and searches
' its rows for the string, which may move the caller's Index. Row state lives in SourceInfoArray
' entries and tree cells. Changes are written into the source through Parser2 and into the
' SourceScanResults table of CurrentProject.Pdb. ToggleHiddenProperty does the same hide toggle
' for property rows of stControls, storing the flag in the Properties table.
Option Strict Off
Option Explicit On

Imports VSLangProj
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Globalization
Imports VB = Microsoft.VisualBasic

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'These variables are used to handle the right click menu
    '   MouseClickPoint contains the coordinates in the userform
    '   MouseClickColumn contains the column number of the click (if any)
    '   MouseClickIndex contains the index of the row that was clicked (if any)
    '   MouseClickLang contains the language at the mouse click

#End Region

#Region "Images"
    'Images for picture property
#End Region

    ''' <summary>
    ''' A right click over a text, section or index area builds a new context menu whose items
    ''' depend on the clicked column and node type, then shows it in place of the tree's own popup.
    ''' A left click toggles hidden in the index indicator, toggles translation on a collapsed
    ''' section in column 0, or starts editing a text cell once its line is validated.
    ''' </summary>
    Private Sub stSource_ItemClick(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_ItemClickEvent) Handles stSource.ItemClick
        Dim NodeType As enumNodeType
        Dim res As Boolean
        Dim FinalPoint As Point
        Dim mnuItem As ImageMenuItem
        Dim rcm As ContextMenu
        Dim frm As frmError
        Try

            With stSource
                ' An index of -1 means the click hit no row, so NodeType keeps its default value
                ' and every NodeType test below is also guarded by e.index.
                If e.index <> -1 Then
                    NodeType = .ItemData(e.index)
                End If

                If e.button = 2 Then
                    'Handle right mouse button
                    Select Case e.areaType
                        'Right click is now allowed is section break line
                        'and Language Button
                        Case enumAreaType.atTextArea, enumAreaType.atSectionText, enumAreaType.atIndexArea
                            ' The menu handlers run later, after this event has returned, and read
                            ' these fields. MouseClickLang is reset so that a click outside a
                            ' language column leaves it as Nothing.
                            MouseClickColumn = e.colNum
                            MouseClickIndex = e.index
                            MouseClickLang = Nothing

                            'Dynamically build the context menu from here
                            rcm = New ContextMenu()
                            ' Each right click gives the control a new menu, replacing whatever
                            ' items the previous click added.
                            Me.ContextMenu = rcm

                            ' ToolTipColumn shows columns 0 to 2 as module/position, ID and
                            ' current text, so only columns above 2 are language columns; for
                            ' example, a click in column 4 looks up the language whose
                            ' SourceColumn is 4.
                            If MouseClickColumn > 2 Then

                                MouseClickLang = CurrentProject.Languages.GetBySourceColumn(MouseClickColumn)

                                'Similar to the code in .SectionSelected, only using TreeBase indexes
                                If Not (MouseClickLang Is CurrentProject.OriginalLanguage) Then
                                    ' The original language gets no Remove item, so only added
                                    ' languages can be removed from this menu.
                                    mnuItem = New ImageMenuItem(MLString.ml_string(248, "Remove Language: " _
                                        ) & MouseClickLang.CultureInfo.DisplayName, ilToolbar.Images(15), AddressOf Me.ContextMenuRemoveLanguage, 0)

                                    mnuItem.Key = "RemoveLanguage"
                                    rcm.MenuItems.Add(mnuItem)
                                End If

                                mnuItem = New ImageMenuItem(MLString.ml_string(249, "Set Font for ") & MouseClickLang.CultureInfo.DisplayName, ilToolbar.Images(13), AddressOf Me.ContextMenuSetFont, 0)
                                mnuItem.Key = "SetFont_Source"
                                rcm.MenuItems.Add(mnuItem)

                                mnuItem = New ImageMenuItem(MLString.ml_string(250, "Change Language Identification "), ilToolbar.Images(14), AddressOf Me.ContextMenuChangeLanguage, 0)
                                mnuItem.Key = "ChangeLanguage"
                                rcm.MenuItems.Add(mnuItem)

                                ' The copy items are only offered on an actual row whose string is
                                ' enabled, that is, one that has a string ID.
                                If e.index <> -1 AndAlso _
                                    NodeType = enumNodeType.ntSourceCodeStringEnabled Then

                                    mnuItem = New ImageMenuItem(MLString.ml_string(251, "Copy TO Current Text"), ilToolbar.Images(20), AddressOf Me.ContextMenuCopyToCurrentSource, 0)
                                    mnuItem.Key = "CopyToCurrent_Source"
                                    rcm.MenuItems.Add(mnuItem)

                                    mnuItem = New ImageMenuItem(MLString.ml_string(252, "Copy FROM Current Text"), ilToolbar.Images(21), AddressOf Me.ContextMenuCopyFromCurrentSource, 0)
                                    mnuItem.Key = "CopyFromCurrent_Source"
                                    rcm.MenuItems.Add(mnuItem)

                                    ' Remove Translation is added only when the clicked cell's
                                    ' item data is 0.
                                    If .CellItemData(MouseClickIndex, MouseClickColumn) = 0 Then
                                        mnuItem = New ImageMenuItem(MLString.ml_string(254, "Remove Translation"), ilToolbar.Images(22), AddressOf Me.ContextMenuRemoveTransSource, 0)
                                        mnuItem.Key = "Remove_Translation"
                                        rcm.MenuItems.Add(mnuItem)
                                    End If

                                End If

                            End If

                            ' The items from here down appear for every right click in these
                            ' areas, whatever the column or row.
                            mnuItem = New ImageMenuItem(MLString.ml_string(255, "Advanced Copy"), ilToolbar.Images(19), AddressOf Me.ContextMenuCopyTexts, 0)
                            mnuItem.Key = "CopyTexts_Source"
                            rcm.MenuItems.Add(mnuItem)

                            If e.index <> -1 AndAlso _
                                NodeType = enumNodeType.ntSourceCodeStringEnabled Then

                                ' Picking a different ID only makes sense for an enabled string,
                                ' so it uses the same guard as the copy items.
                                mnuItem = New ImageMenuItem(MLString.ml_string(256, "Select a different string ID"), ilToolbar.Images(16), AddressOf Me.ContextMenuSelectStringIDSource, 0)
                                mnuItem.Key = "Select_Different_String"
                                rcm.MenuItems.Add(mnuItem)

                            End If

                            mnuItem = New ImageMenuItem(MLString.ml_string(269, "Select all non-hidden strings"), ilToolbar.Images(28), AddressOf Me.SelectNonHiddenStrings, 0)
                            mnuItem.Key = "SelectNonHiddenStrings"
                            rcm.MenuItems.Add(mnuItem)


                            mnuItem = New ImageMenuItem(MLString.ml_string(408, "Rescan this module"), ilToolbar.Images(2), AddressOf Me.RescanSourceSingleModule, 0)
                            mnuItem.Key = "RescanSourceSingleModule"
                            rcm.MenuItems.Add(mnuItem)

                            mnuItem = New ImageMenuItem(MLString.ml_string(402, "Goto next missing translation"), ilToolbar.Images(36), AddressOf Me.NextMissingTranslationSourceCode, 0)
                            mnuItem.Key = "NextMissingSourceCode"
                            rcm.MenuItems.Add(mnuItem)

                            mnuItem = New ImageMenuItem(MLString.ml_string(403, "Goto next conflict"), ilToolbar.Images(36), AddressOf Me.NextConflictSourceCode, 0)
                            mnuItem.Key = "NextConflictSourceCode"
                            rcm.MenuItems.Add(mnuItem)


                            'Disable automatic popup menu from any ocx, which uses an internal contextmenu
                            .CancelMode()

                            'Let's show our own implementation instead
                            FinalPoint = MouseClickPoint
                            ' The stored click point is shifted by stControls' location so that
                            ' rcm.Show, with Me as owner, places the menu in this control's
                            ' coordinates.
                            FinalPoint.X += stControls.Location.X
                            FinalPoint.Y += stControls.Location.Y

                            rcm.Show(Me, FinalPoint)

                        'Handled context menu

                    End Select

                ElseIf e.button = 1 Then
                    ' Left clicks are handled only on real rows; a click on empty space below the
                    ' list does nothing.
                    If e.index <> -1 Then
                        '  Toggle the show/hide by clicking with the left mouse
                        '   button in the picture label column
                        If e.areaType = enumAreaType.atIndexIndicator Then
                            ToggleHidden(e.index)

                            '  Toggle the translation status when clicking in the index area
                        ElseIf e.colNum = 0 Then
                            ' In column 0, translation toggles only for a click on the
                            ' collapsed-section area, not anywhere in the cell.
                            If e.areaType = enumAreaType.atCollapsedSection Then
                                ToggleTranslate(e.index)
                            End If

                        ElseIf e.colNum >= 2 Then
                            '  Enter edit mode when clicking once on a text cell
                            Select Case e.areaType
                                Case enumAreaType.atTextArea, enumAreaType.atSectionText
                                    ' AndAlso binds tighter than OrElse, so an enabled string
                                    ' opens for editing in any column from 2 up, but a disabled
                                    ' string only in column 2. For example, a disabled row clicked
                                    ' in column 3 gives False.
                                    If NodeType = enumNodeType.ntSourceCodeStringEnabled OrElse _
                                        NodeType = enumNodeType.ntSourceCodeStringDisabled AndAlso _
                                        e.colNum = 2 Then

                                        If AddInSettings.ShowDebugMessages Then
                                            oOutputPane.OutputString("Click in cell: Source Code Tab, Row=" & CStr(e.index) & ", Column=" & CStr(e.colNum) & vbCrLf)
                                        End If

                                        ' Index is passed ByRef, so after a rescan e.index can be
                                        ' moved to the row where the string was found, and
                                        ' StartEdit then uses that row.
                                        res = LineNumberCorrect2(e.index)

                                        If res Then
                                            If AddInSettings.ShowDebugMessages Then
                                                oOutputPane.OutputString("Start edit: Source Code Tab, Row=" & CStr(e.index) & ", Column=" & CStr(e.colNum) & vbCrLf)
                                            End If

                                            ' The edit box takes the cell's own font, so a
                                            ' language column keeps its chosen font while editing.
                                            .ItemEditFont = .CellFont(e.index, e.colNum)
                                            .StartEdit(e.index, e.colNum)
                                        End If

                                    End If
                            End Select

                        End If
                        'Handled click in non-empty index
                    End If
                End If
            End With

        Catch ex As Exception
            ' Each event handler here catches every exception and reports it in frmError, so
            ' errors never propagate past the tree event.
            frm = New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Space toggles hidden when Shift is held and translation otherwise; Left and Right collapse
    ''' and expand the selected row. Setting keyCode to 0 after each case consumes the key so the
    ''' tree does not also act on it.
    ''' </summary>
    Private Sub stSource_KeyDownEvent(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_KeyDownEvent) Handles stSource.KeyDownEvent
        Dim SelectedIndex As Integer
        Dim frm As frmError
        Try
            With stSource
                SelectedIndex = .ListIndex

                Select Case e.keyCode

                    Case System.Windows.Forms.Keys.Space
                        ' e.shift is a bit set, so the Shift bit is tested with And rather than by
                        ' equality.
                        If (e.shift And SHIFT_MASK) > 0 Then
                            ToggleHidden(SelectedIndex)
                        Else
                            ToggleTranslate(SelectedIndex)
                        End If

                        e.keyCode = 0

                    Case System.Windows.Forms.Keys.Left
                        .Collapse(SelectedIndex, True)

                        e.keyCode = 0

                    Case System.Windows.Forms.Keys.Right
                        .Expand(SelectedIndex, True, False)

                        e.keyCode = 0

                End Select
            End With

        Catch ex As Exception
            frm = New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Column 0 shows the component name and line number, and column 1 notes verbatim or escaped
    ''' strings. In CompareToResXMode, language cells of enabled rows show the database text (cell
    ''' text) above the ResX text (cell item string).
    ''' </summary>
    Private Sub stSource_ToolTipCell(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_ToolTipCellEvent) Handles stSource.ToolTipCell
        Dim NodeType As enumNodeType
        Dim nic As SourceNodeInfo
        Dim frm As frmError
        Dim infoCode As SourceNodeInfo
        Try
            With stSource
                NodeType = .ItemData(e.itemIndex)

                If e.colNum = 0 Then
                    If NodeType = enumNodeType.ntSourceCodeStringDisabled OrElse _
                        NodeType = enumNodeType.ntSourceCodeStringEnabled Then

                        nic = SourceInfoArray.GetForIndex(e.itemIndex)

                        e.text = nic.ComponentName & vbCrLf & CStr(nic.LineNumber)

                    End If

                ElseIf e.colNum = 1 Then
                    If NodeType = enumNodeType.ntSourceCodeStringDisabled OrElse _
                        NodeType = enumNodeType.ntSourceCodeStringEnabled Then

                        infoCode = SourceInfoArray.GetForIndex(e.itemIndex)
                        ' Verbatim is tested first, so a verbatim string that also contains an
                        ' escape only shows "Verbatim string". If neither applies, e.text is left
                        ' unchanged.
                        If infoCode.IsVerbatim Then
                            e.text = "Verbatim string"
                        ElseIf infoCode.ContainsEscape Then
                            e.text = MLString.ml_string(409, "String contains an escape sequence")
                        End If
                    End If

                ElseIf CompareToResXMode AndAlso e.colNum >= 2 AndAlso _
                    NodeType = enumNodeType.ntSourceCodeStringEnabled Then

                    e.text = "DB:" & .CellText(e.itemIndex, e.colNum) & vbCrLf & _
                        "ResX:" & .CellItemDataString(e.itemIndex, e.colNum)

                End If

            End With

        Catch ex As Exception
            frm = New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Only the three fixed columns get a header tooltip; language columns from 3 up fall through
    ''' the Select and show none.
    ''' </summary>
    Private Sub stSource_ToolTipColumn(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_ToolTipColumnEvent) Handles stSource.ToolTipColumn
        Dim frm As frmError
        Try
            Select Case e.colNum
                Case 0
                    e.text = MLString.ml_string(270, "Name of the source module or Line and Column of text string")
                Case 1
                    e.text = MLString.ml_string(263, "ID number used for this text string")
                Case 2
                    e.text = MLString.ml_string(271, "Current text used in the source module")
            End Select

        Catch ex As Exception
            frm = New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

#Region " Goto the code line "
    ''' <summary>
    ''' Brings the string's line into view in its code window with the whole line selected, then
    ''' gives focus back to the tree. It returns the result of LineNumberCorrect2, so it returns
    ''' False for -1, for non-string rows and for strings that can no longer be found. Index is
    ''' ByRef and may be moved to the row that was found.
    ''' </summary>
    Private Function ShowSourceLine(ByRef Index As Integer) As Boolean
        ' this routine doesn't work if you open an untitled document (still must be saved)
        Dim ComponentName As String
        Dim LineNumber As Integer
        Dim IsOk As Boolean = False
        Dim PIT As EnvDTE.ProjectItem
        Dim Doc As EnvDTE.TextDocument
        Dim NodeType As enumNodeType
        Dim nic As SourceNodeInfo
        Dim Selection As EnvDTE.TextSelection
        Dim ex As Exception

        With stSource
            If Index <> -1 Then
                NodeType = .ItemData(Index)

                If NodeType = enumNodeType.ntSourceCodeStringDisabled OrElse _
                    NodeType = enumNodeType.ntSourceCodeStringEnabled Then

                    IsOk = LineNumberCorrect2(Index)

                    If IsOk Then

                        ' Read only after validation, because LineNumberCorrect2 may have pointed
                        ' Index at another row after a rescan.
                        nic = SourceInfoArray.GetForIndex(Index)
                        ComponentName = nic.ComponentName
                        LineNumber = nic.LineNumber

                        PIT = GetPit(ComponentName)

                        ShowTextWindow(PIT)

                        ' When the project item has no Document, the IDE's active document is used
                        ' instead.
                        If PIT.Document Is Nothing Then
                            Doc = CType(oDte.ActiveDocument.Object(""), EnvDTE.TextDocument)
                        Else
                            Doc = CType(PIT.Document.Object(""), EnvDTE.TextDocument)
                        End If

                        Try
                            Selection = Doc.Selection
                            ' Moving to the line, then to its end, then back to column 1 with
                            ' extend set to True selects the full line from first column to end.
                            Selection.MoveToLineAndOffset(nic.LineNumber, 0)
                            Selection.EndOfLine()
                            Selection.StartOfLine(EnvDTE.vsStartOfLineOptions.vsStartOfLineOptionsFirstColumn, True)
                            Selection = Nothing


                        Catch ex
                            ' A failed selection is only logged to the output pane; IsOk stays
                            ' True and focus is still returned to the tree.
                            oOutputPane.OutputString("Error calling TextSelection.MoveToLineAndOffset()" & vbCrLf)
                            oOutputPane.OutputString("Line: " & CStr(nic.LineNumber) & vbCrLf)
                            oOutputPane.OutputString("Name: " & ComponentName & vbCrLf)
                            oOutputPane.OutputString(ex.GetType().ToString() & vbCrLf)
                            oOutputPane.OutputString(ex.Message & vbCrLf)
                            oOutputPane.OutputString(ex.StackTrace & vbCrLf)
                        End Try

                        ' Activating the tool window and focusing stSource lets the user keep
                        ' working in the list with the keyboard.
                        AddInToolWindow.Activate()
                        stSource.Focus()

                    End If
                    'Handled actual line in code
                End If
            End If
        End With
        Return IsOk
    End Function
#End Region

#Region " Validate Sourcecode line number "
    ''' <summary>
    ''' Checks that a row still matches the code and, if not, finds it again. Fast path: when the
    ''' stored line is within the document, the statement is parsed from StartOfStatement, and the
    ''' row holds if the parse result exceeds IndexOnLine and the string at that position equals the
    ''' row's column 2 text. Otherwise the component is rescanned and its child rows are searched,
    ''' first forward from Index, then backward to the first child. A row matches by StringID, or by
    ''' text when StringID is -1. On a match, Index (ByRef) is updated, selected and scrolled into
    ''' view.
    ''' </summary>
    Private Function LineNumberCorrect2(ByRef Index As Integer) As Boolean
        Dim res As Boolean = False
        Dim ComponentName As String
        Dim EditPoint As EnvDTE.EditPoint
        Dim LineNumber, LastLine As Integer
        Dim PIT As EnvDTE.ProjectItem
        Dim nic As SourceNodeInfo
        Dim IndexAtLine, StringID As Integer
        Dim SourceText As String
        Dim CorrectedIndex As Integer
        Dim CorrectedComponentIndex, nChildren As Integer
        Dim FirstChild, LastChild As Integer
        Dim Found As Boolean
        Dim SearchIndex As Integer

        With stSource
            ' Check the line number correctness
            nic = SourceInfoArray.GetForIndex(Index)
            ComponentName = nic.ComponentName
            LineNumber = nic.LineNumber
            IndexAtLine = nic.IndexOnLine
            StringID = nic.StringID
            SourceText = .CellText(Index, 2)

            PIT = GetPit(ComponentName)

            ' Moving an edit point to the end of the document yields the last line number, which
            ' guards the stored line against a file that has since shrunk.
            EditPoint = PIT.FileCodeModel.CodeElements.Item(1).StartPoint.CreateEditPoint()
            EditPoint.EndOfDocument()
            LastLine = EditPoint.Line

            If LineNumber <= LastLine Then
                EditPoint.MoveToLineAndOffset(nic.StartOfStatement, 1)

                CorrectedIndex = Parser2.Parse(EditPoint)

                ' For example, IndexAtLine 1 needs a parse result of 2 or more and the second
                ' parsed string's text equal to the cell; a shorter result or different text falls
                ' through to the rescan.
                If CorrectedIndex > IndexAtLine AndAlso _
                    Parser2(IndexAtLine).Text = SourceText Then

                    res = True
                End If
            End If

            If Not res Then

                ' After the rescan the tree rows are rebuilt, so the component's node and range
                ' are looked up again instead of using old indexes.
                RescanSourceSingleComponent(PIT)

                'Replace IndexForComponentInTree to correct with sourceCodeTree
                IndexForComponentInSourceCodeTree(ComponentName, CorrectedComponentIndex, nChildren)
                Found = False
                If nChildren > 0 Then
                    FirstChild = .FirstDependent(CorrectedComponentIndex)
                    LastChild = .LastDependent(CorrectedComponentIndex)

                    ' If the old Index now lies past the component's last child, the forward
                    ' search starts at the last child so it stays inside the component.
                    If Index > LastChild Then
                        Index = LastChild
                    End If
                    ' The search runs forward first, so the nearest match at or after the old
                    ' position wins over an earlier one.
                    For SearchIndex = Index To LastChild
                        If StringID <> -1 Then
                            nic = SourceInfoArray.GetForIndex(SearchIndex)
                            If nic.StringID = StringID Then
                                Found = True
                                Exit For
                            End If
                        Else
                            If .CellText(SearchIndex, 2) = SourceText Then
                                Found = True
                                Exit For
                            End If
                        End If
                    Next SearchIndex

                    If Not Found Then
                        ' The backward pass starts at Index again, so that row is checked twice,
                        ' and it stops at FirstChild.
                        For SearchIndex = Index To FirstChild Step -1
                            If StringID <> -1 Then
                                nic = SourceInfoArray.GetForIndex(SearchIndex)
                                If nic.StringID = StringID Then
                                    Found = True
                                    Exit For
                                End If
                            Else
                                If .CellText(SearchIndex, 2) = SourceText Then
                                    Found = True
                                    Exit For
                                End If
                            End If
                        Next SearchIndex

                    End If
                End If

                If Found Then
                    res = True
                    ' SearchIndex holds the matching row only when Found is set, because Exit For
                    ' leaves the loop there.
                    Index = SearchIndex
                    .Selected(Index) = True
                    .MakeCellVisible(Index, 0)
                End If
            End If
        End With

        Return res
    End Function
#End Region

#Region " Toggle Hide Dependent Mode "
    ''' <summary>
    ''' Flips IsHidden on a validated string row, then copies the new state to neighbouring string
    ''' rows that share the clicked row's EndOfStatement, meaning the other strings of the same
    ''' statement. The walk goes upward, then downward, and stops at the first row that is not a
    ''' string or belongs to another statement. Sibling rows are saved by StoreSiblingHidden and the
    ''' clicked row by the UPDATE at the end. The statement is then re-parsed and QuickSetHidden
    ''' writes the state into the code.
    ''' </summary>
    Private Sub ToggleHidden(ByVal Index As Integer)
        Dim res As Boolean
        Dim NodeType As enumNodeType
        Dim oEditPoint As EnvDTE.EditPoint
        Dim CorrectedIndex As Integer
        Dim Pit As EnvDTE.ProjectItem
        Dim AddOnIndex As Boolean
        Dim nic, nic3, nic4 As SourceNodeInfo
        Dim Index2 As Integer

        With stSource

            NodeType = .ItemData(Index)

            If NodeType = enumNodeType.ntSourceCodeStringDisabled OrElse _
                NodeType = enumNodeType.ntSourceCodeStringEnabled Then

                res = LineNumberCorrect2(Index)

                If res Then

                    nic = SourceInfoArray.GetForIndex(Index)
                    nic.IsHidden = Not nic.IsHidden

                    ' Each changed row has its display level reset so the tree shows its new
                    ' hidden state.
                    SetItemLevelForHiddenMode(Index, False) 'ControlLevel for hidden

                    Index2 = Index
                    ' The upward walk copies nic.IsHidden, the already flipped value, so every
                    ' sibling ends with the clicked row's state rather than being flipped itself.
                    Do
                        Index2 -= 1
                        AddOnIndex = False
                        NodeType = .ItemData(Index2)

                        If NodeType = enumNodeType.ntSourceCodeStringEnabled _
                            OrElse NodeType = enumNodeType.ntSourceCodeStringDisabled Then

                            nic3 = SourceInfoArray.GetForIndex(Index2)

                            If nic.EndOfStatement = nic3.EndOfStatement Then
                                AddOnIndex = True
                                nic3.IsHidden = nic.IsHidden
                                SetItemLevelForHiddenMode(Index2, False)
                                StoreSiblingHidden(nic3)
                            End If
                        End If
                    Loop While AddOnIndex

                    Index2 = Index
                    Do
                        Index2 += 1
                        AddOnIndex = False
                        ' The downward walk stops at the last row, since Index2 is checked against
                        ' ListCount before ItemData is read.
                        If Index2 < .ListCount Then

                            NodeType = .ItemData(Index2)

                            If NodeType = enumNodeType.ntSourceCodeStringEnabled _
                                OrElse NodeType = enumNodeType.ntSourceCodeStringDisabled Then

                                nic4 = SourceInfoArray.GetForIndex(Index2)

                                If nic.EndOfStatement = nic4.EndOfStatement Then
                                    AddOnIndex = True
                                    nic4.IsHidden = nic.IsHidden
                                    SetItemLevelForHiddenMode(Index2, False)
                                    StoreSiblingHidden(nic4)
                                End If
                            End If
                        End If

                    Loop While AddOnIndex

                    Pit = GetPit(nic.ComponentName)

                    ' Open an edit point
                    oEditPoint = Pit.FileCodeModel.CodeElements.Item(1).StartPoint.CreateEditPoint() ' EnvDTE.EditPoint
                    ' Parsing starts at the statement's first line, so QuickSetHidden acts on the
                    ' statement that holds the clicked string.
                    oEditPoint.MoveToLineAndOffset(nic.StartOfStatement, 1)

                    ' Parse the components
                    CorrectedIndex = Parser2.Parse(oEditPoint)
                    Parser2.QuickSetHidden(nic.IsHidden)

                    ' The clicked row is stored here as 1 or 0; its siblings were already stored
                    ' during the walks.
                    CurrentProject.Pdb.Execute("UPDATE SourceScanResults SET IsHidden = " & _
                        IIf(nic.IsHidden, "1", "0") & " WHERE SourceScanID = " & _
                        CStr(nic.SourceScanID))

                End If
                'Handled actual line in code
            End If
        End With
    End Sub

    ''' <summary>
    ''' Stores the hidden state that ToggleHidden gave another string of the clicked statement.
    ''' </summary>
    Private Sub StoreSiblingHidden(ByVal Sibling As SourceNodeInfo)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = CurrentProject.Pdb
        cmd.CommandText = "UPDATE SourceScanResults SET IsHidden = ? WHERE SourceScanID = ?"
        ' The Boolean is stored as integer 1 or 0, the same encoding the clicked row gets in
        ' ToggleHidden.
        cmd.Parameters.Append(cmd.CreateParameter("IsHidden", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, IIf(Sibling.IsHidden, 1, 0)))
        cmd.Parameters.Append(cmd.CreateParameter("SourceScanID", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, Sibling.SourceScanID))
        cmd.Execute()
    End Sub

    ''' <summary>
    ''' Stores the string ID that a source row was given in its SourceScanResults row.
    ''' </summary>
    Private Sub StoreSourceStringID(ByVal Info As SourceNodeInfo)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = CurrentProject.Pdb
        cmd.CommandText = "UPDATE SourceScanResults SET StringID = ? WHERE SourceScanID = ?"
        ' StringID is written as the plain integer; unlike ToggleTranslate, -1 is not turned into
        ' NULL here.
        cmd.Parameters.Append(cmd.CreateParameter("StringID", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, Info.StringID))
        cmd.Parameters.Append(cmd.CreateParameter("SourceScanID", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, Info.SourceScanID))
        cmd.Execute()
    End Sub

    ''' <summary>
    ''' Works on stControls rows of the four property node types and leaves any other node type
    ''' alone. It flips IsHidden and writes it to the Properties row matched by component and full
    ''' property name. If no such row exists, it first adds one with a NULL StringID, Selected False
    ''' and the node's ResourceName. The label picture then shows mPicMoon for hidden and mPicSun
    ''' for visible.
    ''' </summary>
    Private Sub ToggleHiddenProperty(ByVal Index As Integer)
        Dim nic As ControlsNodeInfo
        Dim rs As ADODB.Recordset
        Dim cmd As ADODB.Command
        Dim NodeType As enumNodeType

        With stControls
            NodeType = .ItemData(Index)
            nic = ControlsInfoArray.GetForIndex(Index)

            Select Case NodeType
                Case enumNodeType.ntSimpleProperty, enumNodeType.ntStringArrayElement, enumNodeType.ntSimplePropertyDisabled, enumNodeType.ntStringArrayElementDisabled

                    nic = ControlsInfoArray.GetForIndex(Index)
                    nic.IsHidden = Not nic.IsHidden

                    cmd = New ADODB.Command
                    cmd.ActiveConnection = CurrentProject.Pdb
                    cmd.CommandText = "SELECT *  FROM Properties WHERE Component = ?   AND Name = ?"
                    ' Appending "" turns a Nothing name into an empty string, so the parameter
                    ' always receives a string value.
                    cmd.Parameters.Append(cmd.CreateParameter("Component", ADODB.DataTypeEnum.adVarWChar, _
                        ADODB.ParameterDirectionEnum.adParamInput, 255, nic.ComponentName & ""))
                    cmd.Parameters.Append(cmd.CreateParameter("Name", ADODB.DataTypeEnum.adVarWChar, _
                        ADODB.ParameterDirectionEnum.adParamInput, 255, nic.FullPropName & ""))

                    rs = New ADODB.Recordset
                    ' A dynamic cursor with optimistic locking lets the same recordset both add a
                    ' missing row and update an existing one.
                    rs.Open(cmd, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    If rs.EOF Then
                        rs.AddNew()
                        rs.Fields("Component").Value = nic.ComponentName
                        rs.Fields("Name").Value = nic.FullPropName
                        rs.Fields("StringID").Value = System.DBNull.Value
                        rs.Fields("Selected").Value = False
                        rs.Fields("ResourceName").Value = nic.ResourceName
                    End If

                    ' Hidden is set after the optional AddNew, so a new row and an existing row
                    ' are both written by the single Update.
                    rs.Fields("Hidden").Value = nic.IsHidden
                    rs.Update()
                    rs.Close()
                    rs = Nothing
                    If nic.IsHidden Then
                        .LabelPicture(Index) = mPicMoon
                    Else
                        .LabelPicture(Index) = mPicSun
                    End If
            End Select

        End With
    End Sub
#End Region

#Region " Toggle Translation Mode "
    ''' <summary>
    ''' Switches a validated string row between enabled and disabled. Enabling reuses an existing
    ''' StringID for the same text, or creates a new one unless the database is read-only. A new ID
    ''' also gets a GeneralTexts row with the original-language text. The row is then checked, its
    ''' language cells whitened and refilled with that ID's texts. Disabling unchecks the row, greys
    ''' its language cells and sets StringID to -1. In both cases the statement is re-parsed and the
    ''' ID is written into the code, and SourceScanResults gets the ID or NULL.
    ''' </summary>
    Private Sub ToggleTranslate(ByVal Index As Integer)
        Dim res As Boolean
        Dim lang As MyCultureInfo
        Dim NodeType As enumNodeType

        Dim rs As New ADODB.Recordset
        Dim StringID As Integer
        Dim oEditPoint As EnvDTE.EditPoint
        Dim nic As SourceNodeInfo
        Dim PIT As EnvDTE.ProjectItem
        Dim CorrectedIndex As Integer
        Dim NewText As String
        Dim Enumerator As MyCultureInfoCollection.MyCultureInfoEnumerator

        With stSource

            ' This first read only supplies StringID; nic is read again after validation because
            ' Index may have moved.
            nic = SourceInfoArray.GetForIndex(Index)
            NodeType = .ItemData(Index)
            StringID = nic.StringID

            If NodeType = enumNodeType.ntSourceCodeStringEnabled OrElse _
                NodeType = enumNodeType.ntSourceCodeStringDisabled Then

                res = LineNumberCorrect2(Index)
                nic = SourceInfoArray.GetForIndex(Index)

                If res Then
                    If NodeType = enumNodeType.ntSourceCodeStringDisabled Then
                        NewText = .CellText(Index, 2)
                        ' GetExistingStringIdForText returns -1 when no stored text matches; the
                        ' escape flag is passed along with the text.
                        StringID = GetExistingStringIdForText(NewText, nic.ContainsEscape)

                        If StringID = -1 Then
                            If CurrentProject.PdbReadOnly Then
                                clsMessage.ShowMessage(MLString.ml_string(272, "Project database is Read-Only.") & vbCrLf & MLString.ml_string(273, "A new StringID cannot be created"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' Leaving here changes nothing: the row, the code and the database
                                ' stay as they were.
                                Exit Sub
                            Else
                                StringID = CurrentProject.GetNewStringID(nic.ContainsEscape)
                                ' The original-language text is stored only when an original
                                ' language exists; otherwise the new ID has no GeneralTexts row
                                ' yet.
                                If Not CurrentProject.OriginalLanguage Is Nothing Then
                                    rs.Open("SELECT *  FROM GeneralTexts WHERE StringID = " & _
                                        CStr(StringID), CurrentProject.Pdb, ADODB.CursorTypeEnum.adOpenDynamic, _
                                        ADODB.LockTypeEnum.adLockOptimistic)

                                    ' An existing row for the new ID is overwritten rather than
                                    ' duplicated; otherwise a new one is added.
                                    If rs.EOF Then
                                        rs.AddNew()
                                    End If

                                    rs.Fields("StringID").Value = StringID
                                    rs.Fields("LanguageID").Value = CurrentProject.OriginalLanguageID
                                    rs.Fields("LanguageText").Value = NewText
                                    rs.Update()
                                    rs.Close()
                                    rs = Nothing

                                    .CellText(Index, CurrentProject.OriginalLanguage.SourceColumn) = NewText
                                End If
                            End If
                        End If

                        ' A StringID of -1 shows as an empty ID cell; otherwise the number is
                        ' shown.
                        .CellText(Index, 1) = IIf(StringID = -1, "", StringID)

                        nic.StringID = StringID
                        .ItemData(Index) = enumNodeType.ntSourceCodeStringEnabled
                        .CellPicture(Index, 0) = mPicChecked

                        Enumerator = CurrentProject.Languages.GetEnumerator
                        While Enumerator.MoveNext
                            lang = Enumerator.Current
                            ' White marks the language cells as active for translation; the
                            ' disable branch greys the same cells.
                            .CellBackColor(Index, lang.SourceColumn) = OLECvt.ToOleColor(Color.White)
                        End While
                        ' rsTexts is set just before UpdateLanguageColumnsForSource and cleared
                        ' right after, so it holds this StringID's texts only for the length of
                        ' that call.
                        rsTexts = CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts WHERE StringID = " & StringID)
                        UpdateLanguageColumnsForSource(StringID, Index)
                        rsTexts = Nothing


                    ElseIf NodeType = enumNodeType.ntSourceCodeStringEnabled Then
                        .ItemData(Index) = enumNodeType.ntSourceCodeStringDisabled
                        .CellPicture(Index, 0) = mPicUnchecked

                        Enumerator = CurrentProject.Languages.GetEnumerator
                        While Enumerator.MoveNext
                            lang = Enumerator.Current
                            .CellBackColor(Index, lang.SourceColumn) = OLECvt.ToOleColor(Color.LightGray)
                        End While


                        ' -1 is the marker for no ID; it reaches the code update below and becomes
                        ' NULL in the database.
                        StringID = -1
                        .CellText(Index, 1) = ""
                        nic.StringID = StringID
                    End If

                    PIT = GetPit(nic.ComponentName)

                    ' Open an edit point
                    oEditPoint = PIT.FileCodeModel.CodeElements.Item(1).StartPoint.CreateEditPoint() ' EnvDTE.EditPoint
                    ' Parsing must start at the statement's first line so that IndexOnLine selects
                    ' the right string for QuickInsertMlString.
                    oEditPoint.MoveToLineAndOffset(nic.StartOfStatement, 1)

                    ' Parse the components
                    CorrectedIndex = Parser2.Parse(oEditPoint)

                    '***  Update code   ***
                    Parser2(nic.IndexOnLine).QuickInsertMlString(StringID)

                    ' The level is reset after the code change so the row's display matches its
                    ' new state.
                    SetItemLevelForHiddenMode(Index, False)

                    ' Add the using line if necessary
                    If CurrentProject.Project.Kind = "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}" _
                        OrElse CurrentProject.Project.Kind = "{20D4826A-C6FA-45db-90F4-C717570B9F32}" Then

                        ' The using line is added only for the two project kinds matched above,
                        ' and only when an ID was set; disabling never removes it.
                        If StringID <> -1 Then
                            CheckForUsingMultiLang(PIT)
                        End If
                    End If

                    'update stringID in sourceScanResults
                    'write null if stringID is -1

                    If StringID = -1 Then
                        ' A -1 StringID is stored as NULL, so a disabled row holds no ID in
                        ' SourceScanResults.
                        CurrentProject.Pdb.Execute("UPDATE SourceScanResults SET StringID = " & _
                                                        "NULL WHERE SourceScanID = " & _
                                                        CStr(nic.SourceScanID))
                    Else
                        CurrentProject.Pdb.Execute("UPDATE SourceScanResults SET StringID = " & _
                                                        CStr(StringID) & _
                                                        " WHERE SourceScanID = " & _
                                                        CStr(nic.SourceScanID))
                    End If

                End If
            End If
        End With
    End Sub
#End Region

End Class
