' Manages the translation grids in the add-in's tool window: stControls holds form-control strings
' and stSource holds source-code strings, with one column per language plus an original-text
' column. DeleteResX and DeleteMatchRecursive remove a culture's .resx files through Solution
' Explorer commands, and ChangeFont sets a language's font in both grids. The context menu
' handlers depend on MouseClickIndex, MouseClickColumn and MouseClickLang, which are set before
' any handler runs. Copying is always two steps: CopyButton or ContextMenuCopyTexts shows frmCopy,
' and on OK DoCopyOperation reads the shared CopyInfo to copy one cell or a range of rows.
Option Strict Off
Option Explicit On 

Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.IO
Imports EnvDTE
Imports Microsoft.Win32
Imports MultiLanguage.MultiLanguage
Imports System.Globalization
Imports System.Resources

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl
#Region " Windows Form Designer generated code "



#End Region
    
    ''' <summary>
    ''' Deletes every item under the current project whose name ends in ".&lt;culture&gt;.resx". It
    ''' drives the Solution Explorer UI instead of the project model, so hidden files must be
    ''' visible first. The code treats a reachable "bin" item as proof that Show All Files is
    ''' already on. If "bin" cannot be found, it turns Show All Files on, runs the deletes, then
    ''' switches it back off.
    ''' </summary>
    Private Sub DeleteResX(ByVal ci As System.Globalization.CultureInfo)
        Dim ContainedInCurrentProject As Boolean
        Dim sProjectName As String
        Dim RelativePath As String
        Dim FullPath As String

        Dim ResXRegEx As Regex

        Dim ResXFileInfo As UIHierarchyItem
        Dim SolutionName As String
        SolutionName = System.IO.Path.GetFileNameWithoutExtension(oDte.Solution.FullName)

        sProjectName = CurrentProject.Project.Name
        ' UIHierarchy paths run from the solution node down, written as
        ' "SolutionName\ProjectName\". The solution node is named after the .sln file without its
        ' extension.
        RelativePath = SolutionName & "\" & sProjectName & "\"

        Dim uih1 As UIHierarchy
        ' The Solution Explorer window object is used as a UIHierarchy through late binding, which
        ' Option Strict Off permits.
        uih1 = oDte.Windows.Item(EnvDTE.Constants.vsext_wk_SProjectWindow).Object

        FullPath = RelativePath & "bin"
        Try
            ' GetItem throws when the path does not exist. The exception is the only signal that
            ' "bin" is not shown, so the Catch branch carries real logic rather than error
            ' handling.
            Dim BinFolderInfo As UIHierarchyItem = uih1.GetItem(FullPath)
            ContainedInCurrentProject = True
        Catch
            ContainedInCurrentProject = False
            ' Project.ShowAllFiles is a toggle, so running it here turns the option on.
            oDte.ExecuteCommand("Project.ShowAllFiles", "")
        End Try

        ' Example: ci.Name "de-DE" gives the pattern ".*\.de-DE\.resx". It matches
        ' "Form1.de-DE.resx" or "FORM1.DE-DE.RESX" ignoring case, but not "Form1.resx" or
        ' "Form1.de.resx".
        ResXRegEx = New Regex(".*\." & ci.Name & "\.resx", RegexOptions.IgnoreCase)
        ResXFileInfo = uih1.GetItem(RelativePath)
        DeleteMatchRecursive(ResXRegEx, ResXFileInfo.UIHierarchyItems, uih1)

        If ContainedInCurrentProject = False Then
            ' Runs the same toggle a second time, and only when this method turned it on, so the
            ' user's Show All Files setting ends as it started.
            oDte.ExecuteCommand("Project.ShowAllFiles", "")
        End If
        ' Solution Explorer was activated for each delete, so the add-in's tool window is brought
        ' back into view.
        AddInToolWindow.Visible = True
    End Sub


    ''' <summary>
    ''' Deletes matching items at this level first, then walks into children. Each delete is a UI
    ''' action: activate Solution Explorer, select the item, then run Edit.Delete. That order
    ''' matters because Edit.Delete acts on the selection in the active window. The second loop
    ''' walks the same collection again, this time after its matches were deleted, and recurses only
    ''' into items that have children.
    ''' </summary>
    Private Sub DeleteMatchRecursive(ByVal RegExResFile As Regex, ByVal Items As UIHierarchyItems, ByVal uih As UIHierarchy)
        Dim i As UIHierarchyItem

        For Each i In Items
            If RegExResFile.IsMatch(i.Name) Then
                uih.Parent.Activate()
                i.Select(vsUISelectionType.vsUISelectionTypeSelect)
                oDte.ExecuteCommand("Edit.Delete", "")
            End If
        Next

        For Each i In Items
            If Not i.UIHierarchyItems Is Nothing Then
                If i.UIHierarchyItems.Count > 0 Then
                    ' Depth-first recursion with the same pattern and hierarchy, so matches at any
                    ' depth under the project are deleted.
                    DeleteMatchRecursive(RegExResFile, i.UIHierarchyItems, uih)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Shows frmSelectFont with the language's current face and size, a sample string and the
    ''' language's display name. On OK, it builds the new font from sFaceName and lSize as they
    ''' stand after the dialog returns. It then applies the language's OleFont to that language's
    ''' column in every row of both grids.
    ''' </summary>
    Private Sub ChangeFont(ByVal mci As MyCultureInfo, ByVal SampleString As String)

        Dim sFaceName As String
        Dim frmFont As MultiLang.frmSelectFont
        Dim result As DialogResult
        Dim lSize As Integer

        Try

            sFaceName = mci.Font.Name
            ' Font.Size is a Single, and Option Strict Off converts it to Integer with banker's
            ' rounding. For example, 8.25 becomes 8 and 10.5 becomes 10, so fractional sizes are
            ' lost before the dialog opens.
            lSize = mci.Font.Size

            frmFont = New frmSelectFont
            result = frmFont.SelectFont(mci.CultureInfo.DisplayName, sFaceName, lSize, SampleString, MultiLang.MLString.ml_string(293, "For use in the Multi-Language Add-In's grid"))

            If result = DialogResult.OK Then
                ' The new font is stored on the shared MyCultureInfo, and the grid loops below
                ' read its OleFont. Other code that reads this language's font sees the change as
                ' well.
                mci.Font = New Font(sFaceName, lSize)

                'change the font in the respective language column
                Dim i As Integer
                With stControls
                    ' BulkUpdate is set before the row loop and cleared only after
                    ' RecalcHorizontalExtent. This brackets the whole batch of cell font changes,
                    ' which can alter column widths.
                    .BulkUpdate = True
                    For i = 0 To .ListCount - 1
                        .CellFont(i, mci.ControlsColumn) = mci.OleFont
                    Next
                    .RecalcHorizontalExtent()
                    .BulkUpdate = False
                End With
                With stSource
                    .BulkUpdate = True
                    For i = 0 To .ListCount - 1
                        ' Each language has separate column indices in the two grids
                        ' (ControlsColumn and SourceColumn), so the same row loop uses a different
                        ' column here.
                        .CellFont(i, mci.SourceColumn) = mci.OleFont
                    Next
                    .RecalcHorizontalExtent()
                    .BulkUpdate = False
                End With

            End If
        Finally
            ' The dialog is disposed in Finally, so it is released both on Cancel and when
            ' applying the font throws.
            frmFont.Dispose()
            frmFont = Nothing
        End Try

    End Sub


    ''' <summary>
    ''' Uses the text of the clicked cell as the font sample. The menu item's Key decides which grid
    ''' it comes from: "SetFont_Controls" means stControls, and any other key means stSource. When
    ''' MouseClickIndex is -1 (no row under the click), the sample stays empty. The font always
    ''' changes for MouseClickLang.
    ''' </summary>
    Private Sub ContextMenuSetFont(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim SampleString As String
        Try
            SampleString = ""

            Dim mi As ImageMenuItem
            mi = sender

            If MouseClickIndex <> -1 Then
                If mi.Key = "SetFont_Controls" Then
                    SampleString = stControls.CellText(MouseClickIndex, MouseClickColumn)
                Else
                    SampleString = stSource.CellText(MouseClickIndex, MouseClickColumn)
                End If
            End If
            ' Errors from ChangeFont are caught below and shown through frmError, so a failure
            ' never escapes the menu event.
            ChangeFont(MouseClickLang, SampleString)

        Catch ex As Exception
            With New frmError()
                .ShowError(ex, "Unhandled error")
            End With

        End Try

    End Sub


    'set the font for each language column in the indexed row in the controls tree
    Private Sub InitFontsInControlsTree(ByVal Index As Integer)
        Dim lang As MyCultureInfo
        With stControls
            ' The row index is the same across all language columns; only the column differs, and
            ' each language carries its own controls-grid column.
            For Each lang In modGlobal.CurrentProject.Languages
                .CellFont(Index, lang.ControlsColumn) = lang.OleFont
            Next
        End With
    End Sub

    'set the font for each language column in the indexed row in the source code tree
    Private Sub InitFontsInSourceTree(ByVal Index As Integer)
        Dim lang As MyCultureInfo

        With stSource
            ' Same as the controls version, but each language's SourceColumn is used because the
            ' source grid has a different column layout.
            For Each lang In modGlobal.CurrentProject.Languages
                .CellFont(Index, lang.SourceColumn) = lang.OleFont
            Next
        End With
    End Sub


    ''' <summary>
    ''' Collects the string on the currently focused row of the active tab and opens the copy dialog
    ''' for it. On the controls tab, only the four string-property node types qualify, and the
    ''' original text is in column 3. On the code tab, only ntSourceCodeStringEnabled qualifies, and
    ''' the original text is in column 2. The dialog gets Nothing as its language, whereas
    ''' ContextMenuCopyTexts passes the clicked language.
    ''' </summary>
    Private Sub CopyButton()

        Dim frmCopyDlg As frmCopy
        Dim iCodeOrControls As enumTabNumbers
        Dim StringID As Integer
        Dim SourcePit As ProjectItem
        Dim SourceText As String
        Dim CurrentIndex As Integer
        Dim DialogResult As DialogResult
        ' The tab index is converted straight to enumTabNumbers, so the tab order in Tabber must
        ' match the enum values.
        iCodeOrControls = Tabber.SelectedIndex

        Dim ControlsInfo As ControlsNodeInfo
        Dim SourceNodeInfo As SourceNodeInfo
        Dim ComponentName As String
        Dim ItemType As enumNodeType

        Select Case iCodeOrControls
            Case enumTabNumbers.tnControls

                'check that current (cell) focus is on controls tree, and on a string property
                With stControls
                    CurrentIndex = .ListIndex
                    If CurrentIndex <> -1 Then
                        ItemType = .ItemData(CurrentIndex)
                        Select Case ItemType
                            ' The Disabled variants are included, so a copy can start from a
                            ' property that is not selected for translation.
                            Case enumNodeType.ntSimpleProperty, enumNodeType.ntStringArrayElement, enumNodeType.ntSimplePropertyDisabled, enumNodeType.ntStringArrayElementDisabled
                                ControlsInfo = ControlsInfoArray.GetForIndex(CurrentIndex)
                                ComponentName = ControlsInfo.ComponentName
                                StringID = ControlsInfo.StringID
                                SourceText = .CellText(CurrentIndex, 3)
                                ' GetPit turns the component name into the ProjectItem that owns
                                ' the string. The dialog receives it along with the StringID.
                                SourcePit = modVSNetUtil.GetPit(ComponentName)
                        End Select
                    End If
                End With

            Case enumTabNumbers.tnCode

                'check that current (cell) focus is on source code tree
                With stSource
                    CurrentIndex = .ListIndex
                    If CurrentIndex <> -1 Then
                        ItemType = .ItemData(CurrentIndex)
                        Select Case ItemType
                            Case enumNodeType.ntSourceCodeStringEnabled
                                SourceNodeInfo = SourceInfoArray.GetForIndex(CurrentIndex)
                                ComponentName = SourceNodeInfo.ComponentName
                                StringID = SourceNodeInfo.StringID
                                SourceText = .CellText(CurrentIndex, 2)
                                SourcePit = modVSNetUtil.GetPit(ComponentName)
                        End Select
                    End If
                End With
        End Select

        Try
            frmCopyDlg = New frmCopy
            ' On OK, DoCopyOperation runs from the settings in CopyInfo. Nothing from this method
            ' is passed to it directly.
            DialogResult = frmCopyDlg.ShowCopyDialog(Nothing, SourceText, iCodeOrControls, CurrentIndex, StringID, SourcePit)

            If DialogResult = DialogResult.OK Then DoCopyOperation()

        Finally
            frmCopyDlg.Dispose()
            frmCopyDlg = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Sets the hidden flag of every string-property row that belongs to the clicked row's
    ''' component. Column 0 holds the component name. "ShowEverywhere" targets IsHidden = False and
    ''' "HideEverywhere" targets True. ToggleHiddenProperty is called only where the current value
    ''' differs, so each row ends at the target state no matter where it started. Example: with rows
    ''' hidden, shown, hidden and "ShowEverywhere", only rows 1 and 3 are toggled.
    ''' </summary>
    Private Sub ContextMenuShowOrHideAll(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim ItemType As enumNodeType
        Dim NewState As Boolean

        Try
            Dim ImageOnMenuItem As ImageMenuItem
            ImageOnMenuItem = sender
            Select Case ImageOnMenuItem.Key
                Case "ShowEverywhere"
                    NewState = False
                Case "HideEverywhere"
                    NewState = True
            End Select

            Dim CompName As String
            Dim ControlsInfo As ControlsNodeInfo
            With stControls
                ' Rows are matched by comparing their column 0 text with the clicked row's, so all
                ' rows carrying that text are affected, not only the clicked row's own
                ' descendants.
                CompName = .CellText(MouseClickIndex, 0)

                For i = 0 To .ListCount - 1
                    ItemType = .ItemData(i)
                    Select Case ItemType
                        Case enumNodeType.ntSimpleProperty, enumNodeType.ntStringArrayElement, enumNodeType.ntSimplePropertyDisabled, enumNodeType.ntStringArrayElementDisabled
                            If .CellText(i, 0) = CompName Then
                                ControlsInfo = ControlsInfoArray.GetForIndex(i)
                                If ControlsInfo.IsHidden <> NewState Then
                                    ToggleHiddenProperty(i)
                                End If
                            End If
                        Case Else
                    End Select
                Next
            End With
        Catch ex As Exception
            With New frmError
                .ShowError(ex, "Unhandled error")
            End With

        End Try
    End Sub
    ''' <summary>
    ''' Marks all string properties of the clicked row's component as translated or not.
    ''' ToggleTranslateProperty switches a row between its enabled and Disabled node types. For that
    ''' reason, "SelectEverywhere" toggles only the Disabled rows and "UnselectEverywhere" toggles
    ''' only the enabled ones, and rows already in the target state are left alone.
    ''' </summary>
    Private Sub ContextMenuSelectOrUnselectAll(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim ItemType As enumNodeType
        Dim Txt As String
        Dim NewState As Boolean
        Try
            Dim ImageOnMenuItem As ImageMenuItem
            ImageOnMenuItem = sender
            Select Case ImageOnMenuItem.Key
                Case "SelectEverywhere"
                    NewState = True
                Case "UnselectEverywhere"
                    NewState = False
            End Select


            Dim CompName As String
            With stControls
                CompName = .CellText(MouseClickIndex, 0)
                Select Case ImageOnMenuItem.Key
                    Case "SelectEverywhere"

                        For i = 0 To .ListCount - 1
                            ItemType = .ItemData(i)
                            Select Case ItemType
                                Case enumNodeType.ntSimplePropertyDisabled, enumNodeType.ntStringArrayElementDisabled
                                    Txt = .CellText(i, 0)
                                    If Txt = CompName Then
                                        ToggleTranslateProperty(i)
                                    End If
                                Case Else
                            End Select
                        Next
                    Case "UnselectEverywhere"

                        For i = 0 To .ListCount - 1
                            ItemType = .ItemData(i)
                            Select Case ItemType
                                Case enumNodeType.ntSimpleProperty, enumNodeType.ntStringArrayElement
                                    Txt = .CellText(i, 0)
                                    If Txt = CompName Then
                                        ToggleTranslateProperty(i)
                                    End If
                                Case Else
                            End Select
                        Next
                End Select
            End With
        Catch ex As Exception
            With New frmError()
                .ShowError(ex, "Unhandled error")
            End With

        End Try
    End Sub
    ''' <summary>
    ''' Opens the copy dialog for the clicked row and language. If no row was clicked
    ''' (MouseClickIndex = -1), the dialog gets an empty text, no project item and StringID -1.
    ''' Unlike CopyButton, it does not check the row's node type before reading its info.
    ''' </summary>
    Private Sub ContextMenuCopyTexts(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim frmCopyDlg As frmCopy
        Dim iCodeOrControls As enumTabNumbers
        Dim SourceText As String
        Dim SourcePit As ProjectItem
        Dim StringID As Integer

        Dim ControlsInfo As ControlsNodeInfo
        Dim SourceNodeInfo As SourceNodeInfo
        Dim ComponentName As String
        Try
            iCodeOrControls = Tabber.SelectedIndex
            SourceText = ""
            SourcePit = Nothing
            StringID = -1
            If MouseClickIndex <> -1 Then
                Select Case iCodeOrControls
                    Case enumTabNumbers.tnControls
                        With stControls
                            ' ControlsInfoArray and SourceInfoArray are indexed by grid row, so
                            ' the info must match the current row layout of each grid.
                            ControlsInfo = ControlsInfoArray.GetForIndex(MouseClickIndex)
                            ComponentName = ControlsInfo.ComponentName
                            StringID = ControlsInfo.StringID
                            SourceText = .CellText(MouseClickIndex, 3)
                            SourcePit = modVSNetUtil.GetPit(ComponentName)
                        End With

                    Case enumTabNumbers.tnCode
                        With stSource
                            SourceNodeInfo = SourceInfoArray.GetForIndex(MouseClickIndex)
                            ComponentName = SourceNodeInfo.ComponentName
                            StringID = SourceNodeInfo.StringID
                            SourceText = .CellText(MouseClickIndex, 2)
                            SourcePit = modVSNetUtil.GetPit(ComponentName)
                        End With
                End Select
            End If
            Dim dr As DialogResult

            Try
                frmCopyDlg = New frmCopy

                dr = frmCopyDlg.ShowCopyDialog(MouseClickLang, SourceText, iCodeOrControls, MouseClickIndex, StringID, SourcePit)

                If dr = DialogResult.OK Then DoCopyOperation()

            Finally
                frmCopyDlg.Dispose()
                frmCopyDlg = Nothing
            End Try


        Catch ex As Exception
            With New frmError()
                .ShowError(ex, "Unhandled error")
            End With
        End Try
    End Sub

    ''' <summary>
    ''' Runs the copy described in CopyInfo. For a single text, it reads one string s from the
    ''' source (the original-text column, or a chosen language column) and writes it to the
    ''' original, to one language, or to all languages, passing False as the last argument. For bulk
    ''' scopes, it walks a row range in the controls grid, then in the source grid, and applies the
    ''' same read and write to each eligible row with True as the last argument. Unsupported choices
    ''' raise error 513, which the calling context menu handlers catch and show.
    ''' </summary>
    Private Sub DoCopyOperation()
        Dim s As String
        Dim i As Integer, j As Integer
        Dim StartIndex As Integer, Row As Integer, EndIndex As Integer

        Dim ItemType As enumNodeType
        Dim res As DialogResult

        ' Leaves compare-to-ResX mode before any cell is read or written.
        ClearCompareToResXMode()

        If CopyInfo.Scope1 = enumCopyScope.csSingleText Then

            Select Case CopyInfo.SourceSelect
                Case enumCopySelect.ctCurrentText

                    Select Case CopyInfo.CurrentTab
                        Case enumTabNumbers.tnControls
                            s = stControls.CellText(CopyInfo.CurrentIndex, 3)
                        Case enumTabNumbers.tnCode
                            s = stSource.CellText(CopyInfo.CurrentIndex, 2)
                    End Select

                Case enumCopySelect.ctSelectedLang
                    Select Case CopyInfo.CurrentTab
                        Case enumTabNumbers.tnControls
                            s = stControls.CellText(CopyInfo.CurrentIndex, CopyInfo.SourceLang.ControlsColumn)
                        Case enumTabNumbers.tnCode
                            s = stSource.CellText(CopyInfo.CurrentIndex, CopyInfo.SourceLang.SourceColumn)
                    End Select

                Case enumCopySelect.ctAllLanguages
                    ' Copying from "all languages" has no single source value, so the copy stops
                    ' here before any cell changes.
                    Err.Raise(513, , MultiLang.MLString.ml_string(294, "Cannot copy FROM All Languages"))
                Case enumCopySelect.ctResources
                    Err.Raise(513, , "Oops! Copy from resources not yet implemented")
            End Select


            ' Destination ctResources has no Case in the single-text path, so nothing is written
            ' when it is chosen.
            Select Case CopyInfo.DestSelect
                Case enumCopySelect.ctCurrentText

                    If CopyInfo.CurrentTab = enumTabNumbers.tnControls Then
                        UpdateOriginalStringControls(CopyInfo.CurrentIndex, s)
                    Else
                        UpdateOriginalStringSource(CopyInfo.CurrentIndex, s)
                    End If

                Case enumCopySelect.ctSelectedLang

                    If CopyInfo.CurrentTab = enumTabNumbers.tnControls Then
                        UpdateLanguageStringControls(CopyInfo.CurrentIndex, CopyInfo.DestLang.ControlsColumn, s, False)
                    Else
                        UpdateLanguageStringSource(CopyInfo.CurrentIndex, CopyInfo.DestLang.SourceColumn, s, False)
                    End If

                Case enumCopySelect.ctAllLanguages

                    If CopyInfo.CurrentTab = enumTabNumbers.tnControls Then
                        UpdateAllLanguageStringsControls(CopyInfo.CurrentIndex, s, False)
                    Else
                        UpdateAllLanguageStringsSource(CopyInfo.CurrentIndex, s, False)
                    End If

            End Select

        Else

            Try

                ' During a bulk run, the UI is disabled and the progress bar takes the combo's
                ' docked slot at the top. The Finally block below reverses both changes even when
                ' Err.Raise aborts the loop.
                EnableUserInterface(False)

                With cboProjects
                    .Visible = False
                    .Dock = DockStyle.None
                End With

                With spProgress
                    .Visible = True
                    .Dock = DockStyle.Top
                End With

                ' res starts at OK so the source-code pass still runs when the controls pass is
                ' skipped. It also stays OK when the destination is ctCurrentText, which never
                ' assigns res.
                res = DialogResult.OK

                ' ApplyToAll is cleared at the start of every bulk run.
                MultiUseInfo.ApplyToAll = False

                If CopyInfo.Scope2 = enumSearchMode.smControls OrElse CopyInfo.Scope2 = enumSearchMode.smBoth Then

                    With stControls

                        If CopyInfo.Scope1 = enumCopyScope.csComponent Then
                            ' i receives the component's row index, or -1 if the component is not
                            ' in the tree. In that case the range 0 to -1 makes the loop run zero
                            ' times.
                            modControlsTreeUtil.IndexForComponentInControlsTree(CopyInfo.ComponentName, i)

                            If i = -1 Then
                                StartIndex = 0
                                EndIndex = -1
                            Else
                                ' The range covers the component row's dependents. Example:
                                ' FirstDependent 10 and LastDependent 14 give five rows and a
                                ' progress Maximum of 5.
                                StartIndex = stControls.FirstDependent(i)
                                EndIndex = stControls.LastDependent(i)
                            End If

                        Else
                            StartIndex = 0
                            EndIndex = stControls.ListCount - 1
                        End If

                        With spProgress
                            .Text = MLString.ml_string(295, "Copying strings in controls")
                            .Value = 0
                            ' Maximum equals the number of rows scanned, and Value is advanced for
                            ' every row, eligible or not, so the bar reaches its end after a full
                            ' pass.
                            .Maximum = EndIndex - StartIndex + 1
                            .Minimum = 0
                        End With

                        For Row = StartIndex To EndIndex

                            ItemType = .ItemData(Row)

                            ' Only enabled string rows are copied; Disabled rows (not selected for
                            ' translation) are skipped in bulk mode.
                            If ItemType = enumNodeType.ntSimpleProperty OrElse ItemType = enumNodeType.ntStringArrayElement Then

                                Select Case CopyInfo.SourceSelect
                                    Case enumCopySelect.ctCurrentText
                                        s = stControls.CellText(Row, 3)
                                    Case enumCopySelect.ctSelectedLang
                                        s = stControls.CellText(Row, CopyInfo.SourceLang.ControlsColumn)
                                    Case enumCopySelect.ctAllLanguages
                                        Err.Raise(513, , MultiLang.MLString.ml_string(294, "Cannot copy FROM All Languages"))
                                    Case enumCopySelect.ctResources
                                        Err.Raise(513, , "Oops! Copy from resources not yet implemented")
                                End Select

                                Select Case CopyInfo.DestSelect
                                    Case enumCopySelect.ctCurrentText
                                        UpdateOriginalStringControls(Row, s)
                                    Case enumCopySelect.ctSelectedLang
                                        res = UpdateLanguageStringControls(Row, CopyInfo.DestLang.ControlsColumn, s, True)
                                    Case enumCopySelect.ctAllLanguages
                                        res = UpdateAllLanguageStringsControls(Row, s, True)
                                    Case enumCopySelect.ctResources
                                        Err.Raise(513, , MultiLang.MLString.ml_string(353, "Cannot copy TO Resources with this function"))
                                End Select

                                ' A Cancel from a per-row update ends this loop. The check at the
                                ' end of the pass then also skips the whole source-code pass.
                                If res = DialogResult.Cancel Then
                                    Exit For
                                End If

                            End If

                            With spProgress
                                .Value += 1
                            End With

                        Next

                    End With

                End If

                If res <> DialogResult.Cancel Then

                    If CopyInfo.Scope2 = enumSearchMode.smSourceCode OrElse CopyInfo.Scope2 = enumSearchMode.smBoth Then
                        With stSource

                            If CopyInfo.Scope1 = enumCopyScope.csComponent Then
                                ' Only i, the component's row in the source tree, is used here; j
                                ' is not read afterwards.
                                IndexForComponentInSourceCodeTree(CopyInfo.ComponentName, i, j)

                                If i = -1 Then
                                    StartIndex = 0
                                    EndIndex = -1
                                Else
                                    StartIndex = stSource.FirstDependent(i)
                                    EndIndex = stSource.LastDependent(i)
                                End If

                            Else
                                StartIndex = 0
                                EndIndex = stSource.ListCount - 1
                            End If

                            With spProgress
                                .Text = MLString.ml_string(354, "Copying strings in source code")
                                .Value = 0
                                .Maximum = EndIndex - StartIndex + 1
                                .Minimum = 0
                            End With

                            For Row = StartIndex To EndIndex

                                ItemType = .ItemData(Row)

                                ' In the source grid, only enabled source-code strings take part;
                                ' the original text sits in column 2 rather than 3.
                                If ItemType = enumNodeType.ntSourceCodeStringEnabled Then

                                    Select Case CopyInfo.SourceSelect
                                        Case enumCopySelect.ctCurrentText
                                            s = stSource.CellText(Row, 2)
                                        Case enumCopySelect.ctSelectedLang
                                            s = stSource.CellText(Row, CopyInfo.SourceLang.SourceColumn)
                                        Case enumCopySelect.ctAllLanguages
                                            Err.Raise(513, , MultiLang.MLString.ml_string(294, "Cannot copy FROM All Languages"))
                                        Case enumCopySelect.ctResources
                                            Err.Raise(513, , "Oops! Copy from resources not yet implemented")
                                    End Select

                                    Select Case CopyInfo.DestSelect
                                        Case enumCopySelect.ctCurrentText
                                            UpdateOriginalStringSource(Row, s)
                                        Case enumCopySelect.ctSelectedLang
                                            res = UpdateLanguageStringSource(Row, CopyInfo.DestLang.SourceColumn, s, True)
                                        Case enumCopySelect.ctAllLanguages
                                            res = UpdateAllLanguageStringsSource(Row, s, True)
                                        Case enumCopySelect.ctResources
                                            Err.Raise(513, , MultiLang.MLString.ml_string(353, "Cannot copy TO Resources with this function"))
                                    End Select

                                    If res = DialogResult.Cancel Then
                                        Exit For
                                    End If

                                End If

                                With spProgress
                                    .Value += 1
                                End With

                            Next


                        End With
                    End If

                End If

            Finally

                ' Runs on success, Cancel or error, so the tool window never stays disabled with
                ' the progress bar showing.
                With spProgress
                    .Visible = False
                    .Dock = DockStyle.None
                End With

                With cboProjects
                    .Visible = True
                    .Dock = DockStyle.Top
                End With
                EnableUserInterface(True)
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Copies the clicked row's original source text (column 2) into the clicked language column as
    ''' a single, non-bulk update.
    ''' </summary>
    Private Sub ContextMenuCopyFromCurrentSource(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim s As String
            With stSource
                s = .CellText(MouseClickIndex, 2)
            End With
            UpdateLanguageStringSource(MouseClickIndex, MouseClickColumn, s, False)

        Catch ex As Exception
            With New frmError()
                .ShowError(ex, "Unhandled error")
            End With

        End Try
    End Sub
    ''' <summary>
    ''' Controls-grid counterpart: the original text comes from column 3 and goes into the clicked
    ''' language column.
    ''' </summary>
    Private Sub ContextMenuCopyFromCurrentControls(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim s As String
            With stControls
                s = .CellText(MouseClickIndex, 3)
            End With
            UpdateLanguageStringControls(MouseClickIndex, MouseClickColumn, s, False)

        Catch ex As Exception
            With New frmError
                .ShowError(ex, "Unhandled error")
            End With

        End Try
    End Sub
    ''' <summary>
    ''' Works only while CompareToResXMode is on. In that mode, the value read is the cell's
    ''' item-data string, not its displayed text, and it is written into the same cell's language
    ''' column. In any other mode, the command does nothing.
    ''' </summary>
    Private Sub ContextMenuCopyFromResXControls(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If CompareToResXMode = True Then
                Dim s As String
                With stControls
                    s = .CellItemDataString(MouseClickIndex, MouseClickColumn)
                End With
                UpdateLanguageStringControls(MouseClickIndex, MouseClickColumn, s, False)
            End If
        Catch ex As Exception
            With New frmError()
                .ShowError(ex, "Unhandled error")
            End With
        End Try
    End Sub

    ''' <summary>
    ''' Copies the clicked language cell back into the original source string, the reverse direction
    ''' of ContextMenuCopyFromCurrentSource.
    ''' </summary>
    Private Sub ContextMenuCopyToCurrentSource(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim s As String
            With stSource
                s = stSource.CellText(MouseClickIndex, MouseClickColumn)
            End With
            UpdateOriginalStringSource(MouseClickIndex, s)

        Catch ex As Exception
            With New frmError()
                .ShowError(ex, "Unhandled error")
            End With

        End Try
    End Sub

    ''' <summary>
    ''' Copies the clicked language cell of the controls grid back into the original control string.
    ''' </summary>
    Private Sub ContextMenuCopyToCurrentControls(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim s As String
            With stControls
                s = .CellText(MouseClickIndex, MouseClickColumn)
            End With
            UpdateOriginalStringControls(MouseClickIndex, s)

        Catch ex As Exception
            With New frmError()
                .ShowError(ex, "Unhandled error")
            End With

        End Try
    End Sub


    ''' <summary>
    ''' Lets the user pick a project in frmSelectProject, then selects the cboProjects entry that
    ''' Equals it. Changing the combo's selection is how the chosen project is applied. If no entry
    ''' matches, or the dialog is cancelled, the selection is left unchanged.
    ''' </summary>
    Private Sub ShowSelectProjectDialog()
        Dim res As DialogResult
        Dim frm As frmSelectProject
        Dim SelectedProject As clsProject
        Dim ThisProject As clsProject

        Try

            frm = New frmSelectProject
            res = frm.ShowSelectProjectDialog()

            If res = DialogResult.OK Then
                SelectedProject = frm.SelectedProject

                For Each ThisProject In cboProjects.Items
                    If ThisProject.Equals(SelectedProject) Then
                        cboProjects.SelectedItem = ThisProject
                        Exit For
                    End If
                Next
            End If

        Finally
            frm.Dispose()
            frm = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Applies add-in settings to the tool window. The ShowIdsInControlsTab setting decides whether
    ''' column 2 of the controls grid is shown.
    ''' </summary>
    Private Sub InitAccordingToSetupOptions()
        With stControls
            If AddInSettings.ShowIdsInControlsTab Then
                ' "And Not" clears only the hidden bit and keeps every other style flag on the
                ' column. Width 30 with a minimum of 20 makes the column visible again.
                .ColumnStyle(2) = .ColumnStyle(2) And (Not SftTree.SftTreeColumnStyleConstants.sftColumnStyleColumnHidden)
                .ColumnMinWidth(2) = 20
                .ColumnWidth(2) = 30
            Else
                ' Hiding sets the hidden bit and also zeroes both the minimum and the actual
                ' width, so the column takes up no space.
                .ColumnStyle(2) = .ColumnStyle(2) Or SftTree.SftTreeColumnStyleConstants.sftColumnStyleColumnHidden
                .ColumnMinWidth(2) = 0
                .ColumnWidth(2) = 0
            End If

        End With


        ' The help file name from the settings becomes the HelpProvider's namespace for the
        ' control's help requests.
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName


    End Sub


End Class
