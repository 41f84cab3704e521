' Handles mouse clicks on the Controls grid (stControls), manages the per-language columns of the
' Controls and Source grids, and reads and writes translations through two ADODB recordsets:
' rsProjProps links a component property to a string ID, and rsTexts holds one text per string ID
' and language. ItemClick records the clicked row, column and language in the shared MouseClick
' fields, and the context-menu handlers read those fields later, so the click must come before any
' menu action. InitLanguageColumns assigns each language its ControlsColumn and SourceColumn. The
' lookup by column and both display-update routines depend on those numbers, so it must run again
' whenever the language list changes.
Imports System.Globalization
Imports EnvDTE
Imports ADODB
Imports System.Reflection

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl


    'NOTE: The following declaration is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

#Region "Controls tab, variables"
#End Region

#Region "Controls tab, context menu variables"
#End Region


#Region "Context menu functions"
    ''' <summary>
    ''' Stores the click position in the shared MouseClick fields before anything else, because the
    ''' menu handlers run later and read only these fields. Button value 2 builds a context menu
    ''' based on the grid area that was hit. Button value 1 starts an edit or toggles a checkbox or
    ''' hidden state.
    ''' </summary>
    Private Sub stControls_ItemClick(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_ItemClickEvent) Handles stControls.ItemClick
        Dim CommandBar As System.Windows.Forms.ContextMenu = Nothing
        Dim MenuItem As ImageMenuItem
        Dim ItemText, ItemName As String
        Dim Where As System.Drawing.Point

        Try
            With stControls
                Dim ntItem As enumNodeType
                ' An index of -1 means no row was hit. ntItem then keeps the enum's default value,
                ' and the node-type checks below compare against that value.
                If e.index <> -1 Then
                    ntItem = .ItemData(e.index)
                End If
                MouseClickColumn = e.colNum
                MouseClickIndex = e.index
                MouseClickLang = Nothing

                ' Columns 0 to 3 are fixed. InitLanguageColumns numbers the language columns from
                ' 4 upward, so with three languages they are 4, 5 and 6. Only those columns
                ' resolve to a language, and for any other column MouseClickLang stays Nothing.
                If MouseClickColumn > 3 Then
                    ' Get language
                    MouseClickLang = CurrentProject.Languages.GetByControlsColumn(MouseClickColumn)
                End If

                If e.button = 2 Then

                    ' Right click pops up context menu
                    Select Case e.areaType

                        Case enumAreaType.AreaTextCell, _
                             enumAreaType.AreaSimpleTextColumn, _
                             enumAreaType.AreaTextEditCell

                            ' MouseClickMenuShown is set to True just before a menu is shown, so
                            ' while it is set no second menu is built.
                            If MouseClickMenuShown Then Exit Select

                            CommandBar = New System.Windows.Forms.ContextMenu()
                            ' The new menu also becomes the control's ContextMenu, replacing any
                            ' menu built by an earlier click.
                            Me.ContextMenu = CommandBar

                            ' Language-specific items need MouseClickLang, so they appear only for
                            ' language columns. Clicks on columns 0 to 3 get only the generic
                            ' items added after this block.
                            If MouseClickColumn > 3 Then
                                ' Normal language is clicked
                                If MouseClickLang IsNot CurrentProject.OriginalLanguage Then
                                    ' Do not display "Remove Language For For Original Language"
                                    MenuItem = New ImageMenuItem(ml_string(248, "Remove Language: ") & MouseClickLang.CultureInfo.DisplayName, ilToolbar.Images(15), AddressOf ContextMenuRemoveLanguage, Shortcut.None)
                                    MenuItem.Key = "RemoveLanguage"
                                    CommandBar.MenuItems.Add(MenuItem)
                                End If

                                ' Context menu "set font for ..."
                                MenuItem = New ImageMenuItem(ml_string(249, "Set Font for ") & MouseClickLang.CultureInfo.DisplayName, ilToolbar.Images(13), AddressOf ContextMenuSetFont, Shortcut.None)
                                MenuItem.Key = "SetFont_Controls"
                                CommandBar.MenuItems.Add(MenuItem)

                                ' Context menu "change language .."
                                MenuItem = New ImageMenuItem(ml_string(250, "Change Language Identification "), ilToolbar.Images(14), AddressOf ContextMenuChangeLanguage, Shortcut.None)
                                MenuItem.Key = "ChangeLanguage"
                                CommandBar.MenuItems.Add(MenuItem)

                                ' Copy and remove items make sense only for rows that carry a
                                ' translatable string: string array elements and simple
                                ' properties.
                                If ntItem = enumNodeType.ntStringArrayElement Or ntItem = enumNodeType.ntSimpleProperty Then
                                    ' Context menu "Copy to Source Text"
                                    MenuItem = New ImageMenuItem(ml_string(251, "Copy TO Current Text"), ilToolbar.Images(20), AddressOf ContextMenuCopyToCurrentControls, Shortcut.None)
                                    MenuItem.Key = "CopyToCurrent_Controls"
                                    CommandBar.MenuItems.Add(MenuItem)

                                    ' Context menu "Copy from Source Text"
                                    MenuItem = New ImageMenuItem(ml_string(252, "Copy FROM Current Text"), ilToolbar.Images(21), AddressOf ContextMenuCopyFromCurrentControls, Shortcut.None)
                                    MenuItem.Key = "CopyFromCurrent_Controls"
                                    CommandBar.MenuItems.Add(MenuItem)

                                    If CompareToResXMode Then
                                        ' Context menu "Copy from ResX"
                                        MenuItem = New ImageMenuItem(ml_string(253, "Copy FROM Resource String"), ilToolbar.Images(5), AddressOf ContextMenuCopyFromResXControls, Shortcut.None)
                                        MenuItem.Key = "CopyFromResource_Controls"
                                        CommandBar.MenuItems.Add(MenuItem)
                                    End If

                                    ' CellItemData holds the FontStyle written by
                                    ' UpdateLanguageColumnsForCtrl, where 0 means the cell shows a
                                    ' text stored for exactly this culture. Remove Translation is
                                    ' offered only then, and not for inherited or fallback text.
                                    If .CellItemData(MouseClickIndex, MouseClickColumn) = 0 Then
                                        ' Context menu "Remove Translation"
                                        MenuItem = New ImageMenuItem(ml_string(254, "Remove Translation"), ilToolbar.Images(22), AddressOf ContextMenuRemoveTransControls, Shortcut.None)
                                        MenuItem.Key = "Remove_Translation"
                                        CommandBar.MenuItems.Add(MenuItem)
                                    End If
                                End If
                            End If

                            ' Context menu "Advanced Copy"
                            MenuItem = New ImageMenuItem(ml_string(255, "Advanced Copy"), ilToolbar.Images(19), AddressOf ContextMenuCopyTexts, Shortcut.None)
                            MenuItem.Key = "CopyTexts_Controls"
                            CommandBar.MenuItems.Add(MenuItem)

                            If ntItem = enumNodeType.ntStringArrayElement Or ntItem = enumNodeType.ntSimpleProperty Then
                                ' Context menu "Select different string ID"
                                MenuItem = New ImageMenuItem(ml_string(256, "Select a different string ID"), ilToolbar.Images(16), AddressOf ContextMenuSelectStringIDControls, Shortcut.None)
                                MenuItem.Key = "Select_Different_String"
                                CommandBar.MenuItems.Add(MenuItem)
                            End If

                            MenuItem = New ImageMenuItem(ml_string(402, "Goto next missing translation"), ilToolbar.Images(36), AddressOf NextMissingTranslationControls, Shortcut.None)
                            MenuItem.Key = "NextMissingControls"
                            CommandBar.MenuItems.Add(MenuItem)

                            MenuItem = New ImageMenuItem(ml_string(403, "Goto next conflict"), ilToolbar.Images(36), AddressOf NextConflictControls, Shortcut.None)
                            MenuItem.Key = "NextConflictControls"
                            CommandBar.MenuItems.Add(MenuItem)

                        ' The checkbox menu is built only for column 0. Both items call the same
                        ' handler and differ only in their Key.
                        Case enumAreaType.AreaCheckboxLine

                            If e.colNum <> 0 Then
                                Return
                            End If

                            ' Create text for menu items
                            ItemName = .CellText(e.index, 0)

                            CommandBar = New System.Windows.Forms.ContextMenu()
                            Me.ContextMenu = CommandBar

                            ItemText = String.Format(ml_string(404, "{0}: Select everywhere"), ItemName)
                            MenuItem = New ImageMenuItem(ItemText, ilCheckBoxes.Images(0), AddressOf ContextMenuSelectOrUnselectAll, Shortcut.None)
                            MenuItem.Key = "SelectEverywhere"
                            CommandBar.MenuItems.Add(MenuItem)

                            ItemText = String.Format(ml_string(405, "{0}: Deselect everywhere"), ItemName)
                            MenuItem = New ImageMenuItem(ItemText, ilCheckBoxes.Images(1), AddressOf ContextMenuSelectOrUnselectAll, Shortcut.None)
                            MenuItem.Key = "UnselectEverywhere"
                            CommandBar.MenuItems.Add(MenuItem)

                        ' Unlike the checkbox case, this area builds its menu for any column. Both
                        ' items call the same handler and differ only in their Key.
                        Case enumAreaType.AreaHideShowColumn

                            ' Create text for menu items
                            ItemName = .CellText(e.index, 0)

                            CommandBar = New System.Windows.Forms.ContextMenu()
                            Me.ContextMenu = CommandBar

                            ItemText = String.Format(ml_string(406, "{0}: Hide everywhere"), ItemName)
                            MenuItem = New ImageMenuItem(ItemText, ilToolbar.Images(48), AddressOf ContextMenuShowOrHideAll, Shortcut.None)
                            MenuItem.Key = "HideEverywhere"
                            CommandBar.MenuItems.Add(MenuItem)

                            ItemText = String.Format(ml_string(407, "{0}: Show everywhere"), ItemName)
                            MenuItem = New ImageMenuItem(ItemText, ilToolbar.Images(46), AddressOf ContextMenuShowOrHideAll, Shortcut.None)
                            MenuItem.Key = "ShowEverywhere"
                            CommandBar.MenuItems.Add(MenuItem)

                        ' Other areas return before the menu-display step, so no menu is shown.
                        Case Else
                            Return
                    End Select


                    ' The click point is shifted by the grid's location inside this user control,
                    ' because Show positions the menu relative to Me. CancelMode is called on the
                    ' grid first.
                    If CommandBar IsNot Nothing Then
                        ' Show popup menu
                        .CancelMode()
                        MouseClickMenuShown = True
                        Where = MouseClickPoint
                        Where.X += stControls.Location.X
                        Where.Y += stControls.Location.Y
                        CommandBar.Show(Me, Where)
                    End If

                ElseIf e.button = 1 Then

                    ' Left click
                    Select Case e.areaType
                        Case enumAreaType.AreaTextEditCell, _
                             enumAreaType.AreaSimpleTextColumn

                            ' Smart device projects edit language cells (column > 3) in place. All
                            ' other projects queue designer actions and also accept column 3.
                            If CurrentProject.SmartDeviceProject Then
                                ' For some reason, multiline edit cell does not work correctly if
                                ' double-click is used; normally you have to click one cell then
                                ' click the same cell again to start edit
                                ' I found a workaround for the hanging grid problem, using single-click
                                ' now works for sure
                                If e.colNum > 3 AndAlso (ntItem = enumNodeType.ntStringArrayElement Or ntItem = enumNodeType.ntSimpleProperty) Then
                                    If AddInSettings.ShowDebugMessages Then
                                        oOutputPane.OutputString("Click in cell: Controls Tab, Row=" & CType(MouseClickIndex, String) & _
                                                                 ", Column=" & CType(MouseClickColumn, String) & vbCrLf)
                                    End If
                                    ' The edit box takes the cell's font, so text typed in a
                                    ' language column uses that language's font.
                                    .ItemEditFont = .CellFont(e.index, e.colNum)
                                    .StartEdit(e.index, e.colNum)
                                End If

                            Else

                                ' Column 3 is accepted here as well. MouseClickLang is Nothing for
                                ' that column, and that value is what the set-language action
                                ' receives.
                                If e.colNum >= 3 AndAlso (ntItem = enumNodeType.ntStringArrayElement Or ntItem = enumNodeType.ntSimpleProperty) Then
                                    ' Get information from control
                                    Dim ci As ControlsNodeInfo
                                    Dim pit As ProjectItem

                                    ' The row index is mapped to the control's node info, and its
                                    ' component name to the project item whose designer is opened.
                                    ci = ControlsInfoArray.GetForIndex(e.index)
                                    pit = GetPit(ci.ComponentName)


                                    If AddInSettings.ShowDebugMessages Then
                                        oOutputPane.OutputString("Click in cell: Controls Tab, Row=" & CType(MouseClickIndex, String) & _
                                                                 ", Column=" & CType(MouseClickColumn, String) & vbCrLf)
                                    End If

                                    ' Setup a new list of steps
                                    ActionList = New clsActionList()

                                    ' Open designer for PIT
                                    ActionList.AddNewPitAction(enumActionType.atOpenDesignerForPit, pit)


                                    ' Set the initial language
                                    ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, MouseClickLang)

                                    ' Wait for some time to let designer activate
                                    ActionList.AddNewAction(enumActionType.atDelay50ms)

                                    ' Select the control
                                    ActionList.AddNewAction(enumActionType.atSelectControl)

                                    ' Click editable cell
                                    ActionList.AddNewAction(enumActionType.atStartEdit)

                                    ' Do the stuff
                                    DoNextAction()

                                End If
                            End If

                        ' The translate flag toggles only when the click lands on the checkbox in
                        ' column 0.
                        Case enumAreaType.AreaCheckboxLine
                            If e.colNum = 0 Then
                                ' Toggle the setting
                                ToggleTranslateProperty(e.index)
                            End If
                        Case enumAreaType.AreaHideShowColumn
                            ToggleHiddenProperty(e.index)
                    End Select
                End If
            End With
        Catch ex As Exception
            ' Any exception is shown in the error form instead of escaping the grid event.
            Dim frm As frmError
            frm = New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation first. DialogResult starts as No, so if the dialog does not return Yes
    ''' the language stays. On Yes, the steps run in this order: remove the language from the
    ''' project database, rebuild the columns and tables, then delete the language's ResX file.
    ''' MouseClickLang is cleared only at the end because DeleteResX still needs its culture.
    ''' </summary>
    Private Sub ContextMenuRemoveLanguage(ByVal sender As Object, ByVal e As EventArgs)
        Dim d As frmRemoveLanguage = Nothing
        Try
            Dim DialogResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.No
            Try
                d = New frmRemoveLanguage
                DialogResult = d.RemoveLanguage(MouseClickLang.CultureInfo.DisplayName)
            Finally
                ' The dialog is disposed in Finally whether or not RemoveLanguage returned
                ' normally.
                d.Dispose()
                d = Nothing
            End Try

            If DialogResult = System.Windows.Forms.DialogResult.Yes Then

                ' Remove from PDB
                CurrentProject.Languages.RemoveFromPdb(MouseClickLang, CurrentProject.Pdb)

                ' This also updates the toolbar
                StoreReinitInfo()
                ' InitLanguageColumns clears both grids and renumbers the columns, so the removed
                ' language's column disappears and the columns after it shift down by one.
                ' ReinitTables then refills the rows.
                InitLanguageColumns()
                ReinitTables()

                ' Delete previously created ResX file, if exist
                DeleteResX(MouseClickLang.CultureInfo)

                MouseClickLang = Nothing
            End If

        Catch ex As Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' The old culture is saved before the dialog runs, because on OK MouseClickLang.CultureInfo
    ''' reflects the new identification while the old culture's ResX file still has to be deleted.
    ''' Column numbers do not change, so only the two header texts are rewritten.
    ''' </summary>
    Private Sub ContextMenuChangeLanguage(ByVal sender As Object, ByVal e As EventArgs)
        Dim dlg As frmChangeLanguage = Nothing
        Try
            Dim PreviousCulture As CultureInfo
            PreviousCulture = MouseClickLang.CultureInfo
            Dim aDialogResult As System.Windows.Forms.DialogResult
            Try
                dlg = New frmChangeLanguage
                aDialogResult = dlg.ChangeLanguage(MouseClickLang)
            Finally
                dlg.Dispose()
            End Try
            If aDialogResult = System.Windows.Forms.DialogResult.OK Then
                Dim s As String
                s = MouseClickLang.CultureInfo.DisplayName
                If MouseClickLang Is CurrentProject.OriginalLanguage Then s = s & ml_string(257, " (Original)")

                ' Each header is updated through the language's own stored column number, one in
                ' each grid.
                stControls.ColumnText(MouseClickLang.ControlsColumn) = s
                stSource.ColumnText(MouseClickLang.SourceColumn) = s

                ' Delete previously created ResX file, if exist
                DeleteResX(PreviousCulture)

            End If

        Catch ex As Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Clears and rebuilds the language columns of both grids and the language combo box. In the
    ''' Controls grid, languages start at column 4 after four fixed columns. In the Source grid they
    ''' start at column 3 after three. With two languages, for example, stControls gets 6 columns
    ''' (languages at 4 and 5) and stSource gets 5 (languages at 3 and 4). The numbers are stored on
    ''' each MyCultureInfo for later lookups.
    ''' </summary>
    Private Sub InitLanguageColumns()
        Dim Col As Integer
        Dim s As String

        Dim oLang As MyCultureInfo

        With stControls
            .Clear()
            Col = 4
            ' Columns must be set before the loop writes column properties, because the highest
            ' index used is Col + Count - 1.
            .Columns = Col + CurrentProject.Languages.Count
            For Each oLang In CurrentProject.Languages
                oLang.ControlsColumn = Col
                s = oLang.CultureInfo.DisplayName
                ' The original language is marked with a suffix in both grids, matching the header
                ' text rebuilt in ContextMenuChangeLanguage.
                If oLang Is CurrentProject.OriginalLanguage Then s = s & ml_string(257, " (Original)")
                .ColumnText(Col) = s
                .ColumnMinWidth(Col) = 40
                .ColumnWidth(Col) = 100
                .ColumnButtonRemainUp(Col) = True
                .ColumnStyle(Col) = 12
                Col = Col + 1
            Next
        End With

        With stSource
            .Clear()
            Col = 3
            .Columns = Col + CurrentProject.Languages.Count
            For Each oLang In CurrentProject.Languages
                oLang.SourceColumn = Col
                s = oLang.CultureInfo.DisplayName
                If oLang Is CurrentProject.OriginalLanguage Then s = s & ml_string(257, " (Original)")
                .ColumnText(Col) = s
                .ColumnMinWidth(Col) = 40
                .ColumnWidth(Col) = 100
                .ColumnButtonRemainUp(Col) = True
                .ColumnStyle(Col) = 12
                Col = Col + 1
            Next
        End With

        With cboLangauges.Items
            .Clear()
            For Each oLang In CurrentProject.Languages
                .Add(oLang)
            Next

            ' The invariant culture is added as the last combo entry only. It is not part of
            ' CurrentProject.Languages, so it gets no grid column.
            oLang = New MyCultureInfo(CultureInfo.InvariantCulture)
            .Add(oLang)
        End With
    End Sub

    ''' <summary>
    ''' Finds the rsProjProps row for a component property and returns its string ID, or -1 if there
    ''' is none. There are three cases: no row, a row whose ResourceName is null or different, and a
    ''' matching row. Selected and Hidden are returned by reference. Hidden is reset first, so it is
    ''' read from the row only in the matching case. Create controls whether missing IDs are made.
    ''' EmptyString lets an unselected property drop its ID.
    ''' </summary>
    Private Function GetStringID(ByVal CompName As String, ByVal PropName As String, ByVal ResourceName As String, ByRef Selected As Boolean, _
                                 ByRef Hidden As Boolean, Optional ByVal Create As Boolean = (False), Optional ByVal ContainsEscape As Boolean = False, _
                                 Optional ByVal EmptyString As Boolean = False) As Integer
        Dim StringID As Integer

        Hidden = False
        With rsProjProps
            ' Single quotes are doubled so names that contain one still form a valid filter
            ' literal. For example, O'Brien becomes 'O''Brien'.
            .Filter = "Component = '" & Replace(CompName, "'", "''") & "' AND Name = '" & Replace(PropName, "'", "''") & "'"
            If .EOF Then
                ' A new row is added only when creation is asked for and the project database is
                ' writable. The new property starts out selected for translation.
                If Create And Not CurrentProject.PdbReadOnly Then
                    StringID = CurrentProject.GetNewStringID(ContainsEscape)

                    ' Set new string ID
                    .AddNew()
                    .Fields("Component").Value = CompName
                    .Fields("Name").Value = PropName
                    .Fields("ResourceName").Value = ResourceName
                    .Fields("StringID").Value = StringID
                    .Fields("Selected").Value = True

                    .Update()

                    Selected = True

                Else
                    ' With no row and no permission to create one, the caller receives -1 and an
                    ' unselected state, and nothing is written.
                    StringID = -1
                    Selected = False
                End If

            ElseIf IsDBNull(.Fields("ResourceName").Value) OrElse .Fields("ResourceName").Value <> ResourceName Then
                ' Resource name changed, so we assign a new ID
                If Create And Not CurrentProject.PdbReadOnly Then
                    ' The same row is reused but gets a fresh ID instead of keeping the old one,
                    ' and its stored ResourceName is updated to the new name.
                    StringID = CurrentProject.GetNewStringID(ContainsEscape)

                    ' Set new string ID
                    .Fields("ResourceName").Value = ResourceName
                    .Fields("StringID").Value = StringID
                    .Fields("Selected").Value = True

                    .Update()

                    Selected = True

                Else
                    ' Do not create - Remove string
                    ' This normally happens if the string was translated to some other resource (e.g. glossary),
                    ' so this control should use this exact string
                    .Delete()
                    ' The row removed just above no longer exists, so -1 reports the property as
                    ' having no string.
                    StringID = -1
                    Selected = False
                End If


            Else
                ' Get string ID
                If IsDBNull(.Fields("StringID").Value) Then
                    ' A matching row with a null StringID gets a new ID only when Create is set.
                    ' This branch does not check PdbReadOnly.
                    If Create Then
                        StringID = CurrentProject.GetNewStringID(ContainsEscape)
                        .Fields("StringID").Value = StringID
                        .Update()
                    Else
                        StringID = -1
                    End If
                Else
                    StringID = .Fields("StringID").Value
                End If

                ' Check if we should translate this property
                If IsDBNull(.Fields("Selected").Value) Then
                    ' A null Selected value counts as selected, so older rows without the flag are
                    ' translated by default.
                    Selected = True
                Else
                    Selected = .Fields("Selected").Value
                End If

                ' Get if property is hidden
                If Not IsDBNull(.Fields("Hidden").Value) Then
                    Hidden = .Fields("Hidden").Value
                End If

                ' When reading only, for an unselected property that still has an ID, the ID is
                ' cleared to null and -1 returned only if the caller says the text is empty.
                ' Otherwise the ID is kept.
                If Not Create AndAlso Not Selected AndAlso StringID <> -1 Then
                    ' If previously we had a string ID assigned and the user chose to untranslate this,
                    ' then remove string ID information
                    If EmptyString Then
                        .Fields("StringID").Value = DBNull.Value
                        .Update()
                        StringID = -1
                    End If
                End If

            End If
        End With

        Return StringID
    End Function

    ''' <summary>
    ''' Returns the stored text for one string ID and language, or an empty string when the ID is
    ''' -1, no row exists, or the text is null. Callers therefore cannot tell a missing translation
    ''' from an empty one. LanguageID holds culture LCIDs, as in the display-update routines.
    ''' </summary>
    Private Function GetLangTextForCtrl(ByVal StringID As Integer, ByVal LangId As Integer) As String
        If StringID = -1 Then Return ""

        With rsTexts
            .Filter = "StringID = " & StringID & " AND LanguageID = " & LangId
            If .EOF OrElse IsDBNull(.Fields("LanguageText").Value) Then
                Return ""
            Else
                Return .Fields("LanguageText").Value
            End If
        End With

    End Function

    '-----------------------------------------------------------------------------------------------'
    ' Save Control's property
    '   - CompName and PropName are used to store connection of the control
    '   - ResourceName is stored too - it is id of the resource string, if control was translated
    ' if StringID is -1 then a new entry will be created if the text is not empty,
    ' the new entry will be stored at the variable itself using ByRef
    '-----------------------------------------------------------------------------------------------'
    Private Sub PutLangTextForCtrl(ByVal CompName As String, ByVal PropName As String, ByVal ResourceName As String, ByVal LangId As Integer, ByVal Text As String, ByVal ContainsEscape As Boolean, ByRef StringID As Integer)
        Dim Selected As Boolean, Hidden As Boolean

        ' With no ID and no text there is nothing to store, so empty text never creates a string
        ' ID.
        If StringID = -1 And Text = "" Then Return

        ' Creates or fetches the property's ID with Create set. The Selected and Hidden results
        ' are discarded. The ID is written back to the caller through the ByRef parameter.
        If StringID = -1 Then
            StringID = GetStringID(CompName, PropName, ResourceName, Selected, Hidden, True, ContainsEscape, False)
        End If

        With rsTexts
            .Filter = "StringID = " & StringID & " AND LanguageID = " & LangId
            ' Upsert: a missing row for this ID and language is added first, then the text is
            ' written in either case.
            If .EOF Then
                .AddNew()
                .Fields("StringID").Value = StringID
                .Fields("LanguageID").Value = LangId
            End If
            .Fields("LanguageText").Value = Text
            ' A failed Update is reported with the text's length and content but is not rethrown.
            ' The caller's StringID has already been set by this point.
            Try
                .Update()
            Catch ex As Exception
                clsMessage.ShowMessage(ml_string(258, "Error storing string in database:") & vbCrLf & _
                    ml_string(259, "Length = ") & CStr(Len(Text)) & vbCrLf & _
                    ml_string(260, "String = ") & Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End With
    End Sub
#Region "Update display functions"
    ''' <summary>
    ''' Fills every language cell of one Controls-grid row from rsTexts, which is filtered once to
    ''' this string ID. FontStyle in CellItemData records where the text came from: 0 means the
    ''' culture's own text; -1 means a neutral culture with no text; the parent's LCID means text
    ''' inherited from the neutral parent; the negated parent LCID means neither was found. For
    ''' example, German (Germany) with only a German text gets 7 and gray text. Cells without their
    ''' own text show gray text, and without parent text they fall back to the column 3 text.
    ''' </summary>
    Private Sub UpdateLanguageColumnsForCtrl(ByVal StringID As Integer, ByVal PropIndex As Integer, ByVal Selected As Boolean)
        rsTexts.Filter = "StringID = " & StringID

        Dim FontStyle As Integer
        Dim CultureColumn As Integer
        Dim ForeColor As Drawing.Color
        Dim CurInfo As MyCultureInfo
        Dim OriginalText, CellText As String
        Dim ci As CultureInfo

        With stControls
            OriginalText = .CellText(PropIndex, 3)
            For Each CurInfo In CurrentProject.Languages

                ' Get column
                CultureColumn = CurInfo.ControlsColumn

                ' Default color is black
                ForeColor = Drawing.Color.Black
                CellText = OriginalText

                ' Move to required culture
                MoveFirstAndFind(rsTexts, "LanguageID = " & CurInfo.CultureInfo.LCID)

                ' A row with a null text counts the same as no row at all, so the fallback logic
                ' below applies.
                If Not rsTexts.EOF AndAlso Not IsDBNull(rsTexts.Fields("LanguageText").Value) Then

                    CellText = rsTexts.Fields("LanguageText").Value
                    FontStyle = 0

                Else

                    If CurInfo.CultureInfo.IsNeutralCulture Then

                        ' Display neutral languages in a different way
                        FontStyle = -1

                    Else

                        ' Check if we have neutral culture info

                        ci = CurInfo.CultureInfo.Parent

                        ' A specific culture falls back to its neutral parent. FontStyle starts
                        ' negative and becomes positive only if the parent has a text.
                        MoveFirstAndFind(rsTexts, "LanguageID = " & ci.LCID)

                        FontStyle = -ci.LCID

                        If Not rsTexts.EOF AndAlso Not IsDBNull(rsTexts.Fields("LanguageText").Value) Then

                            CellText = rsTexts.Fields("LanguageText").Value
                            FontStyle = ci.LCID

                        End If

                    End If

                    ' Both neutral-culture and fallback cases are gray, which marks the cell as
                    ' not translated for this exact culture.
                    ForeColor = Drawing.Color.DarkGray

                End If

                .CellText(PropIndex, CultureColumn) = CellText
                .CellItemData(PropIndex, CultureColumn) = FontStyle
                ' The original language's cell turns red when its text differs from the column 3
                ' text. This check runs after the gray assignment, so red wins over gray.
                If CurInfo Is CurrentProject.OriginalLanguage Then
                    If CellText <> .CellText(PropIndex, 3) Then ForeColor = Drawing.Color.Red
                End If
                .CellForeColor(PropIndex, CultureColumn) = OLECvt.ToOleColor(ForeColor)

                ' The background shows the row's translate selection: white when selected, light
                ' gray when not.
                If Selected Then
                    .CellBackColor(PropIndex, CurInfo.ControlsColumn) = OLECvt.ToOleColor(Drawing.Color.White)
                Else
                    .CellBackColor(PropIndex, CurInfo.ControlsColumn) = OLECvt.ToOleColor(Drawing.Color.LightGray)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Uses the same text lookup and FontStyle scheme as UpdateLanguageColumnsForCtrl, but for the
    ''' Source grid. Column 2 holds the reference text and each language's SourceColumn is used. Row
    ''' background colors are not changed here.
    ''' </summary>
    Private Sub UpdateLanguageColumnsForSource(ByVal StringID As Integer, ByVal PropIndex As Integer)
        rsTexts.Filter = "StringID = " & StringID

        Dim FontStyle As Integer
        Dim CultureColumn As Integer
        Dim ForeColor As Drawing.Color
        Dim CurInfo As MyCultureInfo
        Dim OriginalText, CellText As String
        Dim ci As CultureInfo

        With stSource
            OriginalText = .CellText(PropIndex, 2)
            For Each CurInfo In CurrentProject.Languages

                ' Get column
                CultureColumn = CurInfo.SourceColumn

                ' Default color is black
                ForeColor = Drawing.Color.Black
                CellText = OriginalText

                ' Move to required culture
                MoveFirstAndFind(rsTexts, "LanguageID = " & CurInfo.CultureInfo.LCID)

                If Not rsTexts.EOF AndAlso Not IsDBNull(rsTexts.Fields("LanguageText").Value) Then

                    CellText = rsTexts.Fields("LanguageText").Value
                    FontStyle = 0

                Else

                    If CurInfo.CultureInfo.IsNeutralCulture Then

                        ' Display neutral languages in a different way
                        FontStyle = -1

                    Else

                        ' Check if we have neutral culture info

                        ci = CurInfo.CultureInfo.Parent

                        MoveFirstAndFind(rsTexts, "LanguageID = " & ci.LCID)

                        FontStyle = -ci.LCID

                        If Not rsTexts.EOF AndAlso Not IsDBNull(rsTexts.Fields("LanguageText").Value) Then

                            CellText = rsTexts.Fields("LanguageText").Value
                            FontStyle = ci.LCID

                        End If

                    End If


                    ForeColor = Drawing.Color.DarkGray

                End If

                .CellText(PropIndex, CultureColumn) = CellText
                .CellItemData(PropIndex, CultureColumn) = FontStyle
                If CurInfo Is CurrentProject.OriginalLanguage Then
                    If CellText <> .CellText(PropIndex, 2) Then ForeColor = Drawing.Color.Red
                End If
                .CellForeColor(PropIndex, CultureColumn) = OLECvt.ToOleColor(ForeColor)

            Next
        End With
    End Sub

#End Region


    ''' <summary>
    ''' Links a new property to a string ID and returns it through StringID. An existing ID with the
    ''' same text is reused when one is found. Otherwise the text is stored as the original-language
    ''' text, and that step creates the property row and the new ID.
    ''' </summary>
    Private Sub NewPropertyWithString(ByVal CompName As String, ByVal PropName As String, ByVal ResourceName As String, ByVal Text As String, ByRef StringID As Integer)
        ' As we don't have information, we prefer to escape this string for now
        ' This way we prevent that problems in translated UI
        ' Using this function, translated UI may need more escapings
        ' than original UI, but this strategy prevents compilation problems for people
        ' using MultiLang since its latest version
        Dim ContainsEscape As Boolean = False

        ' Initialize the stringId variable with an existing string ID
        StringID = GetExistingStringIdForText(Text, ContainsEscape)
        If StringID = -1 Then
            ' With empty text PutLangTextForCtrl returns at once, so StringID stays -1 and no row
            ' is created.
            PutLangTextForCtrl(CompName, PropName, ResourceName, CurrentProject.OriginalLanguageID, Text, ContainsEscape, StringID)
        Else
            ' Normally this should not happen, but previously it was allowed
            ' to delete a string ID while multiline string editor was open
            ' so now we just mark the property to be translated and do not
            ' create a new string ID for it
            AddPropertyWithExistingStringId(CompName, PropName, ResourceName, StringID)
        End If
    End Sub
End Class
