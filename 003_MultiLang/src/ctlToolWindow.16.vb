' Handles context-menu and combo actions on the two tree grids, stControls for control properties
' and stSource for source-code strings. It removes a translation for the clicked language, binds a
' row to a different string ID and clears IDs that are no longer used, and switches the active
' designer's language. It also snapshots and rebuilds both trees, queues actions that reset every
' designer, and enables non-hidden disabled source strings. A tree row index doubles as the key
' into modGlobal.ControlsInfoArray or SourceInfoArray, and MouseClickIndex, MouseClickLang and
' MouseClickColumn describe the clicked cell. Each refresh loads rsTexts right before
' UpdateLanguageColumnsForCtrl or UpdateLanguageColumnsForSource and clears it afterwards, and
' ReinitTables consumes the arrays that StoreReinitInfo fills.
#Region "Imports"
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Reflection
Imports System.Resources
Imports System.Windows.Forms.Design
Imports System.Globalization

Imports ADODB
Imports Extensibility
Imports EnvDTE
Imports VSLangProj
Imports Microsoft.Win32
#End Region

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

#Region "Content of the tree on the controls tab"
#End Region

#Region "Content of the tree on the source code tab"
#End Region




#Region "Context menu"

#Region "Properties on the control tab"

#End Region

#Region "Label on the source code tab / Properties on the control tab"
    ''' <summary>
    ''' Drops the clicked property's text in the clicked language, then refreshes the row and the
    ''' rows that share its ID. Unless the project is a smart-device project, it also writes the
    ''' clicked cell's text to the designer.
    ''' </summary>
    Private Sub ContextMenuRemoveTransControls(ByVal sender As Object, ByVal e As EventArgs)
        Try
            With stControls
                '- Check if we are in evaluation mode
                If Not CheckLicenseOnEdit() Then
                    Exit Sub
                End If

                ' The tree row number is used directly as the index into ControlsInfoArray, so
                ' tree rows and info entries have to stay aligned.
                Dim cni As ControlsNodeInfo = modGlobal.ControlsInfoArray.GetForIndex(MouseClickIndex)
                Dim SearchedPropName As String = cni.FullPropName
                Dim SearchedControlName As String = cni.ComponentName
                Dim StringID As Integer = cni.StringID
                Dim ResourceName As String = cni.ResourceName
                ' -1 marks a property that has no string ID, so there is no text to drop.
                If StringID = -1 Then
                    Exit Sub
                End If

                ' The result is used as follows: Cancel aborts, No rebinds this property to a
                ' cloned ID first, and Yes or Retry later passes the change to the other rows that
                ' use the same ID.
                Dim Result As DialogResult = CheckForMultipleUse(StringID, True, MouseClickIndex, "", False, True)
                If Result = DialogResult.Cancel Then
                    Exit Sub
                End If
                If Result = DialogResult.No Then
                    ' The property is rebound to the ID from CloneStringId in the project store,
                    ' the node info and column 2, so the drop below targets that ID instead of the
                    ' shared one.
                    StringID = CurrentProject.CloneStringId(StringID)
                    CurrentProject.StoreStringIdForProperty(SearchedControlName, SearchedPropName, ResourceName, StringID)
                    cni.StringID = StringID
                    .set_CellText(MouseClickIndex, 2, CStr(StringID))
                End If

                ' The last DropText argument follows the project kind here, while the source-code
                ' path always passes True.
                If CurrentProject.SmartDeviceProject Then
                    CurrentProject.DropText(StringID, MouseClickLang.CultureInfo.LCID, True)
                Else
                    CurrentProject.DropText(StringID, MouseClickLang.CultureInfo.LCID, False)
                End If

                ' rsTexts holds only this ID's GeneralTexts rows while the language columns are
                ' refreshed.
                rsTexts = CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts WHERE StringID = " & StringID)

                UpdateLanguageColumnsForCtrl(StringID, MouseClickIndex, True)

                rsTexts = Nothing

                ' The clicked cell's text and item data are read after the refresh and are handed
                ' to UpdateMultipleOccurrences and StoreSingleStringToDesigner.
                Dim OldText As String = .get_CellText(MouseClickIndex, MouseClickColumn)
                Dim OldCellItemData As Integer = .get_CellItemData(MouseClickIndex, MouseClickColumn)

                If Result = DialogResult.Yes OrElse Result = DialogResult.Retry Then
                    UpdateMultipleOccurrences(StringID, True, MouseClickIndex, MouseClickLang, OldText, True, OldCellItemData)
                End If

                ' For smart-device projects nothing is written back to the designer.
                If Not CurrentProject.SmartDeviceProject Then
                    StoreSingleStringToDesigner(MouseClickIndex, MouseClickLang.CultureInfo, OldText)
                End If
            End With
        Catch ex As Exception
            ' Any exception ends up in the error form instead of leaving the menu handler.
            Dim ferror As New frmError
            ferror.ShowError(ex, "Unhandled error")
        End Try
    End Sub

#End Region

#Region "Source code"
    ''' <summary>
    ''' Follows the same flow as the controls variant, but when a cloned ID is chosen the new ID
    ''' must also be written into the code file itself.
    ''' </summary>
    Private Sub ContextMenuRemoveTransSource(ByVal sender As Object, ByVal e As EventArgs)
        Try
            With stSource
                '- Check if we are in evaluation mode
                If Not CheckLicenseOnEdit() Then
                    Exit Sub
                End If

                Dim si As SourceNodeInfo = modGlobal.SourceInfoArray.GetForIndex(MouseClickIndex)
                Dim StringID As Integer = si.StringID

                Dim Result As DialogResult = CheckForMultipleUse(StringID, False, MouseClickIndex, "", False, True)
                If Result = DialogResult.Cancel Then
                    Exit Sub
                End If
                ' On No, the new ID goes into column 1 and the node info and is saved with
                ' StoreSourceStringID before the code file is edited.
                If Result = DialogResult.No Then
                    StringID = CurrentProject.CloneStringId(StringID)
                    .set_CellText(MouseClickIndex, 1, CStr(StringID))
                    si.StringID = StringID
                    StoreSourceStringID(si)

                    Dim pit As ProjectItem
                    pit = GetPit(si.ComponentName)
                    ' The edit point starts at the file's first code element and is moved to
                    ' column 1 of line StartOfStatement. Parser2 then parses that statement so its
                    ' string at IndexOnLine can receive the new ID marker.
                    Dim ep As EditPoint = pit.FileCodeModel.CodeElements.Item(1).StartPoint.CreateEditPoint
                    ep.MoveToLineAndOffset(si.StartOfStatement, 1)
                    Dim IndexNext As Integer = Parser2.Parse(ep)
                    '- Insert the string ID at the end
                    Parser2(si.IndexOnLine).QuickInsertMlString(StringID)
                End If

                ' True is passed here regardless of the project kind.
                CurrentProject.DropText(StringID, MouseClickLang.CultureInfo.LCID, True)

                rsTexts = CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts WHERE StringID = " & StringID)

                UpdateLanguageColumnsForSource(StringID, MouseClickIndex)

                rsTexts = Nothing

                Dim OldText As String = .get_CellText(MouseClickIndex, MouseClickColumn)
                Dim OldCellItemData As Integer = .get_CellItemData(MouseClickIndex, MouseClickColumn)

                If Result = DialogResult.Yes OrElse Result = DialogResult.Retry Then
                    UpdateMultipleOccurrences(StringID, False, MouseClickIndex, MouseClickLang, OldText, True, OldCellItemData)
                End If
            End With
        Catch ex As Exception
            Dim ferror As New frmError
            ferror.ShowError(ex, "Unhandled error")
        End Try
    End Sub
#End Region

#End Region

#Region "Select another string id"
    ''' <summary>
    ''' Binds the clicked property to another existing string ID chosen in frmSelectDifferentString.
    ''' Only simple-property and string-array-element rows react; the form is disposed in the
    ''' Finally block even if the dialog call throws.
    ''' </summary>
    Private Sub ContextMenuSelectStringIDControls(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim Result As DialogResult = System.Windows.Forms.DialogResult.Cancel
            With stControls
                Dim cni As ControlsNodeInfo = modGlobal.ControlsInfoArray.GetForIndex(MouseClickIndex)
                Dim SearchedPropName As String = cni.FullPropName
                Dim SearchedControlName As String = cni.ComponentName
                Dim StringID As Integer = cni.StringID
                Dim nt As enumNodeType = .get_ItemData(MouseClickIndex)
                If nt = enumNodeType.ntStringArrayElement Or nt = enumNodeType.ntSimpleProperty Then
                    Dim NewStringID As Integer
                    Dim frm As frmSelectDifferentString
                    Try
                        frm = New frmSelectDifferentString
                        ' NewStringID starts at 0 and is read after the call, and the swap below
                        ' depends on the value it holds then.
                        Result = frm.SelectDifferentString(True, SearchedControlName, SearchedPropName, StringID, CurrentProject.OriginalLanguageID, NewStringID)
                    Finally
                        frm.Dispose()
                        frm = Nothing
                    End Try
                    If Result = DialogResult.OK Then
                        ' Nothing is swapped when -1 comes back or the chosen ID equals the
                        ' current one.
                        If NewStringID <> -1 AndAlso NewStringID <> StringID Then
                            SwapStringIdForProperty(MouseClickIndex, NewStringID)
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Dim ferror As New frmError
            ferror.ShowError(ex, "Unhandled error")
        End Try
    End Sub
    ''' <summary>
    ''' Source-code counterpart of the property picker. It reacts only to enabled source-string rows
    ''' and passes the string's text instead of a property name.
    ''' </summary>
    Private Sub ContextMenuSelectStringIDSource(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim Result As DialogResult = System.Windows.Forms.DialogResult.Cancel
            With stSource
                Dim si As SourceNodeInfo = modGlobal.SourceInfoArray.GetForIndex(MouseClickIndex)
                ' Column 0 holds the string's text as shown in the source tree.
                Dim SourceString As String = .get_CellText(MouseClickIndex, 0)
                Dim SearchedControlName As String = si.ComponentName
                Dim StringID As Integer = si.StringID
                Dim nt As enumNodeType = .get_ItemData(MouseClickIndex)
                If nt = enumNodeType.ntSourceCodeStringEnabled Then
                    Dim NewStringID As Integer
                    Dim frm As frmSelectDifferentString
                    Try
                        frm = New frmSelectDifferentString
                        Result = frm.SelectDifferentString(False, SearchedControlName, SourceString, StringID, CurrentProject.OriginalLanguageID, NewStringID)
                    Finally
                        frm.Dispose()
                        frm = Nothing
                    End Try
                    If Result = DialogResult.OK Then
                        ' -1 means no entry was chosen. Nothing is swapped when the chosen ID equals the current one.
                        If NewStringID <> -1 AndAlso NewStringID <> StringID Then
                            SwapStringIdInSourceCode(MouseClickIndex, NewStringID)
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Dim ferror As New frmError
            ferror.ShowError(ex, "Unhandled error")
        End Try
    End Sub
#End Region

#Region "Swap string ID"
    ''' <summary>
    ''' Deletes a string ID from GeneralTexts and GeneralIds once GetUsageCount reports no use. With
    ''' Strict the ID goes in any case; without it, the ID goes only if at most one text row exists.
    ''' For example, an unused ID with 3 text rows and Strict False is kept, while with 1 row it is
    ''' deleted.
    ''' </summary>
    Private Sub RemoveStringIdIfUnused(ByVal StringID As Integer, ByVal Strict As Boolean)
        Dim DisabledUsageCount As Integer
        Dim rs As ADODB.Recordset
        ' Strict alone is enough to delete; the non-strict path can still set this flag from the
        ' text-row count.
        Dim DeleteOrphaned As Boolean = Strict

        '- First check if the string ID is still used
        If GetUsageCount(StringID, DisabledUsageCount) = 0 Then
            '- It's an orphaned string ID
            If Not Strict Then
                '- If delete orphaned translations then we delete the string ID in any case
                '- If we only want to remove this string ID if there are no translations then check if there are more than one
                rs = CurrentProject.Pdb.Execute("SELECT Count(*) FROM GeneralTexts WHERE StringID = " & StringID)
                ' The count covers every language row for the ID, so more than one row means
                ' translations exist and the ID is kept.
                If rs.Fields(0).Value <= 1 Then
                    DeleteOrphaned = True
                End If
            End If
            If DeleteOrphaned Then
                ' Texts are deleted before the ID row itself.
                CurrentProject.Pdb.Execute("DELETE FROM GeneralTexts WHERE StringID = " & StringID)
                CurrentProject.Pdb.Execute("DELETE FROM GeneralIds   WHERE StringID = " & StringID)
            End If
            ' Disabled rows still list the ID even though it is no longer in use. Those tree rows
            ' must be reset.
            If DisabledUsageCount > 0 Then
                '- But the string ID has been removed from the source code
                UnusedStringIdRemoved(StringID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebinds a property row to NewId in the project store, the node info and column 2, then
    ''' refreshes its language columns from NewId's texts.
    ''' </summary>
    Private Sub SwapStringIdForProperty(ByVal Index As Integer, ByVal NewId As Integer)
        Dim OldId As Integer
        With stControls
            Dim cni As ControlsNodeInfo = modGlobal.ControlsInfoArray.GetForIndex(Index)
            ' The old ID is captured before the node info is overwritten, because it is needed for
            ' the cleanup at the end.
            OldId = cni.StringID
            CurrentProject.StoreStringIdForProperty(cni.ComponentName, cni.FullPropName, cni.ResourceName, NewId)
            cni.StringID = NewId
            .set_CellText(Index, 2, CStr(NewId))

            rsTexts = CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts WHERE StringID = " & NewId)

            UpdateLanguageColumnsForCtrl(NewId, Index, True)

            rsTexts = Nothing
        End With

        ' Cleanup runs only after the rebind, using the non-strict rule, so an old ID that still
        ' has several text rows stays in the database.
        RemoveStringIdIfUnused(OldId, False)
    End Sub

    ''' <summary>
    ''' Rebinds a source-string row to NewId in the node info, column 1, the SourceScanResults row
    ''' and the code file, then refreshes the language columns. Unlike the property swap, the old ID
    ''' is not passed to RemoveStringIdIfUnused here.
    ''' </summary>
    Private Sub SwapStringIdInSourceCode(ByVal Index As Integer, ByVal NewId As Integer)
        With stSource
            Dim si As SourceNodeInfo = modGlobal.SourceInfoArray.GetForIndex(Index)
            si.StringID = NewId
            .set_CellText(Index, 1, CStr(NewId))
            '- Update at persistence level
            CurrentProject.Pdb.Execute("UPDATE SourceScanResults SET StringID = " & NewId & " WHERE SourceScanID = " & si.SourceScanID)

            '- Update the real source code
            '- Open a new edit point
            Dim pit As ProjectItem
            pit = GetPit(si.ComponentName)
            ' Same positioning as in the remove path: column 1 of the statement's start line,
            ' counted from the file's first code element.
            Dim ep As EditPoint = pit.FileCodeModel.CodeElements.Item(1).StartPoint.CreateEditPoint
            ep.MoveToLineAndOffset(si.StartOfStatement, 1)
            '- Parse to find the current index (we can not simply pass index since we only have indexes related to mlstrings while we need an index on all strings
            Dim IndexNext As Integer = Parser2.Parse(ep)
            '- Now insert the string ID at the end of the string
            Parser2(si.IndexOnLine).QuickInsertMlString(NewId)

            rsTexts = CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts WHERE StringID = " & NewId)

            UpdateLanguageColumnsForSource(NewId, Index)

            rsTexts = Nothing
        End With
    End Sub

    ''' <summary>
    ''' Walks every source row and resets only disabled string rows that carry the given ID. Their
    ''' ID becomes -1, and column 1 and every column from 3 to the last are emptied. Column 2 and
    ''' all enabled rows are left alone.
    ''' </summary>
    Private Sub UnusedStringIdRemoved(ByVal EditedStringID As Integer)
        Dim j As Integer
        Dim i As Integer
        Dim nt As enumNodeType
        With stSource
            For i = 0 To .ListCount - 1
                nt = .get_ItemData(i)
                Select Case nt
                    Case enumNodeType.ntSourceCodeStringDisabled
                        Dim si As SourceNodeInfo = modGlobal.SourceInfoArray.GetForIndex(i)
                        If si.StringID = EditedStringID Then
                            si.StringID = -1
                            .set_CellText(i, 1, "")
                            For j = 3 To .Columns - 1
                                .set_CellText(i, j, "")
                            Next
                        End If
                End Select
            Next
        End With
    End Sub

#End Region

#Region "Set designer to another language"

    ' Activating another language for the active designer from the language combo
    Private Sub cboLangauges_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboLangauges.SelectedIndexChanged
        Try
            ' While bInternalUpdate is True, a selection change does not touch the designer.
            If bInternalUpdate Then
                'do nothing
            Else
                Dim mci As MyCultureInfo = CType(cboLangauges.SelectedItem, MyCultureInfo)

                Dim ci As CultureInfo
                If mci.CultureInfo.Equals(CultureInfo.InvariantCulture) Then
                    'setting to an empty ci is used to get back to the InvariantCulture
                    ci = Nothing
                Else
                    ci = mci.CultureInfo
                End If

                ' The designer's Language property is set through TypeDescriptor, and Nothing
                ' stands for the invariant culture.
                Dim component As System.ComponentModel.Component = GetFormOrControlComponent(iActiveDesigner)

                Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(component)("Language")
                ' If the component has no Language property, prop is Nothing and SetValue throws,
                ' which the Catch below reports.
                prop.SetValue(component, ci)


            End If

        Catch ex As Exception
            Dim ferror As New frmError
            ferror.ShowError(ex, "Unhandled error")
        End Try
    End Sub

#End Region

#Region "Reinitialize tree"
    ''' <summary>
    ''' Snapshots every row of both trees into arrays sized to ListCount so ReinitTables can rebuild
    ''' them. Control rows keep type, level, node info, picture, item data from column 2 and the
    ''' texts of columns 0, 1 and 3. Source rows keep item data from column 1 and the texts of
    ''' columns 0 and 2.
    ''' </summary>
    Private Sub StoreReinitInfo()
        Dim iRow As Integer

        With stControls
            ReDim ControlsReinitArray(.ListCount - 1)
            For iRow = 0 To .ListCount - 1
                ControlsReinitArray(iRow).NodeType = .get_ItemData(iRow)
                ControlsReinitArray(iRow).InfoIndex = .get_CellItemData(iRow, 2)
                ControlsReinitArray(iRow).Level = .get_ItemLevel(iRow)
                ControlsReinitArray(iRow).cni = modGlobal.ControlsInfoArray.GetForIndex(iRow)
                ControlsReinitArray(iRow).Name = .get_CellText(iRow, 0)
                ControlsReinitArray(iRow).Bitmap = .get_ItemPicture(iRow)
                ControlsReinitArray(iRow).ControlType = .get_CellText(iRow, 1)
                ControlsReinitArray(iRow).CurrentText = .get_CellText(iRow, 3)
            Next
        End With

        With stSource
            ReDim SourceReinitArray(.ListCount - 1)
            For iRow = 0 To .ListCount - 1
                SourceReinitArray(iRow).NodeType = .get_ItemData(iRow)
                SourceReinitArray(iRow).InfoIndex = .get_CellItemData(iRow, 1)
                SourceReinitArray(iRow).Level = .get_ItemLevel(iRow)
                SourceReinitArray(iRow).sni = modGlobal.SourceInfoArray.GetForIndex(iRow)
                SourceReinitArray(iRow).Text = .get_CellText(iRow, 0)
                SourceReinitArray(iRow).CurrentText = .get_CellText(iRow, 2)
            Next
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds both trees from the arrays StoreReinitInfo filled, with BulkUpdate on during each
    ''' loop. It then hides hidden lines and releases the arrays, so each call needs a fresh
    ''' StoreReinitInfo first.
    ''' </summary>
    Private Sub ReinitTables()
        Dim iRow As Integer
        Dim si As SourceNodeInfo
        Dim cni As ControlsNodeInfo
        Dim TranspColor As Color
        Dim i As Integer
        Dim j As Integer

        'set the resource info for all treeviews first
        rsTexts = CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts")

        ' Every GeneralTexts row is loaded once into rsTexts so that all refresh calls in both
        ' loops can use it.
        With stControls
            .BulkUpdate = True
            i = ControlsReinitArray.Length
            For iRow = 0 To i - 1
                cni = ControlsReinitArray(iRow).cni

                ' AddItem appends, and the new row is then addressed as iRow, so the loop relies
                ' on the tree being empty when it starts.
                .AddItem(ControlsReinitArray(iRow).Name)
                .set_ItemLevel(iRow, ControlsReinitArray(iRow).Level)
                .set_ItemData(iRow, ControlsReinitArray(iRow).NodeType)
                If ControlsReinitArray(iRow).Bitmap IsNot Nothing Then
                    ' The top-left pixel's colour is treated as the background and made
                    ' transparent before conversion to an OLE picture.
                    TranspColor = ControlsReinitArray(iRow).Bitmap.GetPixel(0, 0)
                    ControlsReinitArray(iRow).Bitmap.MakeTransparent(TranspColor)
                    .set_ItemPicture(iRow, OLECvt.ToOLEPic(ControlsReinitArray(iRow).Bitmap))
                End If
                .set_CellItemData(iRow, 2, ControlsReinitArray(iRow).InfoIndex)

                Select Case ControlsReinitArray(iRow).NodeType
                    Case enumNodeType.ntRootComponent, enumNodeType.ntComponent
                        'do nothing
                    Case enumNodeType.ntControl
                        .set_CellText(iRow, 1, ControlsReinitArray(iRow).ControlType)
                    ' Enabled property rows get the checked picture and pass True to the column
                    ' refresh; disabled rows below get the unchecked picture and pass False.
                    Case enumNodeType.ntSimpleProperty, enumNodeType.ntStringArrayElement
                        If AddInSettings.ShowCheckBoxesInControlsTab Then
                            .set_CellPicture(iRow, 0, mPicChecked)
                        End If
                        ' The label picture shows the moon for hidden properties and the sun for
                        ' visible ones.
                        .set_LabelPicture(iRow, IIf(cni.IsHidden, mPicMoon, mPicSun))
                        ' A row without an ID keeps column 2 empty, but its language columns are
                        ' still refreshed with -1.
                        If cni.StringID <> -1 Then
                            .set_CellText(iRow, 2, CStr(cni.StringID))
                        End If
                        .set_CellText(iRow, 3, ControlsReinitArray(iRow).CurrentText)
                        InitFontsInControlsTree(iRow)
                        UpdateLanguageColumnsForCtrl(cni.StringID, iRow, True)
                    Case enumNodeType.ntSimplePropertyDisabled, enumNodeType.ntStringArrayElementDisabled
                        If AddInSettings.ShowCheckBoxesInControlsTab Then
                            .set_CellPicture(iRow, 0, mPicUnchecked)
                        End If
                        .set_LabelPicture(iRow, IIf(cni.IsHidden, mPicMoon, mPicSun))
                        If cni.StringID <> -1 Then
                            .set_CellText(iRow, 2, CStr(cni.StringID))
                        End If
                        .set_CellText(iRow, 3, ControlsReinitArray(iRow).CurrentText)
                        InitFontsInControlsTree(iRow)
                        UpdateLanguageColumnsForCtrl(cni.StringID, iRow, False)
                End Select
            Next
            .RecalcHorizontalExtent()
            .BulkUpdate = False
        End With

        With stSource
            .BulkUpdate = True
            i = SourceReinitArray.Length
            For iRow = 0 To i - 1
                si = SourceReinitArray(iRow).sni

                .AddItem(SourceReinitArray(iRow).Text)
                .set_ItemLevel(iRow, SourceReinitArray(iRow).Level)
                .set_ItemData(iRow, SourceReinitArray(iRow).NodeType)
                .set_CellItemData(iRow, 1, SourceReinitArray(iRow).InfoIndex)
                ' Only source-string rows get text, ID, pictures and colouring; other rows keep
                ' only name, level, node type and item data.
                If SourceReinitArray(iRow).NodeType = enumNodeType.ntSourceCodeStringEnabled OrElse SourceReinitArray(iRow).NodeType = enumNodeType.ntSourceCodeStringDisabled Then
                    .set_CellText(iRow, 2, SourceReinitArray(iRow).CurrentText)
                    ' Fonts and language columns are set up only for rows that have an ID, unlike
                    ' the controls loop.
                    If si.StringID <> -1 Then
                        .set_CellText(iRow, 1, CStr(si.StringID))

                        InitFontsInSourceTree(iRow)
                        UpdateLanguageColumnsForSource(si.StringID, iRow)
                    End If
                    SetItemLevelForHiddenMode(iRow, True)
                    ' Disabled rows get grey language columns from column 3 on, and enabled rows
                    ' get white ones.
                    If SourceReinitArray(iRow).NodeType = enumNodeType.ntSourceCodeStringDisabled Then
                        .set_CellPicture(iRow, 0, mPicUnchecked)
                        For j = 3 To .Columns - 1
                            .set_CellBackColor(iRow, j, OLECvt.ToOleColor(System.Drawing.Color.LightGray))
                        Next
                    Else
                        .set_CellPicture(iRow, 0, mPicChecked)
                        For j = 3 To .Columns - 1
                            .set_CellBackColor(iRow, j, OLECvt.ToOleColor(System.Drawing.Color.White))
                        Next
                    End If
                End If
            Next
            .RecalcHorizontalExtent()
            .BulkUpdate = False
        End With

        ' Hidden lines are hidden once, after both trees are complete.
        HideHiddenLines()

        rsTexts = Nothing
        ControlsReinitArray = Nothing
        SourceReinitArray = Nothing
    End Sub

#End Region

#Region "Return all designers to neutral language"
    ''' <summary>
    ''' Locks the UI, swaps the project combo for the progress bar and queues four actions for each
    ''' project item: open its designer, set its language to Nothing, close it conditionally and
    ''' step the progress. Only the first action is started here, through DoNextAction.
    ''' </summary>
    Private Sub ReturnAllDesignersToNeutralLanguageAsync()
        Dim pit As ProjectItem

        Dim alFormPits As New clsProjectItemArray(CurrentProject.Project)

        ActionList = New clsActionList
        EnableUserInterface(False)
        cboProjects.Visible = False
        cboProjects.Dock = DockStyle.None
        spProgress.Visible = True
        spProgress.Dock = DockStyle.Top

        With spProgress
            .Text = MLString.ml_string(355, "Setting all designers back to default language")
            .Value = 0
            ' Maximum equals the number of items, so each queued progress step accounts for one
            ' item.
            .Maximum = alFormPits.Count
            .Minimum = 0
        End With

        For Each pit In alFormPits
            ActionList.AddNewPitAction(enumActionType.atOpenDesignerForPit, pit)
            ' Nothing is the same value the combo handler uses to return a designer to the
            ' invariant culture.
            ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, Nothing)
            ActionList.AddNewAction(enumActionType.atCloseConditional)
            ActionList.AddNewAction(enumActionType.atIncrementProgress)
        Next

        DoNextAction()
    End Sub
#End Region

#Region "Select nonHiddenstrings"

    ''' <summary>
    ''' Select all string that are not hidden
    ''' </summary>
    Private Sub SelectNonHiddenStrings(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iRow As Integer
        Dim si As SourceNodeInfo
        Dim nt As enumNodeType
        Try
            With stSource
                For iRow = 0 To .ListCount - 1
                    nt = .get_ItemData(iRow)
                    ' Only disabled rows are toggled, so enabled rows are never switched back off,
                    ' and hidden ones stay disabled.
                    If nt = enumNodeType.ntSourceCodeStringDisabled Then
                        si = modGlobal.SourceInfoArray.GetForIndex(iRow)
                        If Not si.IsHidden Then
                            ToggleTranslate(iRow)
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            Dim ferror As New frmError
            ferror.ShowError(ex, "Unhandled error")
        End Try
    End Sub
#End Region

End Class
