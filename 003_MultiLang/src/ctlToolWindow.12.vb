' Drives the tool window's drop-down toolbar menus and the actions behind them: switching a
' control property in or out of translation, expanding and collapsing the two trees, rescanning,
' stepping to the next missing translation or conflict, and the resource export, import, compare
' and runtime-support tasks. Each menu is built fresh when its button is clicked, and each item
' carries a Key string. One shared handler per menu dispatches on that Key, inside a Try that
' reports any exception through frmError. Tab 0 of Tabber always means the controls tree
' (stControls); any other tab means the source tree (stSource). CurrentProject supplies the
' languages, the original language and the Pdb connection. SelectedLanguages is filled by the
' resource dialogs and reset to Nothing once each dialog is done.
Option Strict Off
Option Explicit On

Imports System.Resources
Imports EnvDTE

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Switches the row at Index between translated and not translated. The new state is stored in
    ''' the Properties table, creating a row if none exists. The tree's picture, node type and
    ''' language-column colours are updated. When a property whose column-3 text is empty is
    ''' switched off, its StringID and translations are also dropped. Finally the new node type is
    ''' written to ControlsScanResults. Node types other than the four listed leave everything
    ''' unchanged.
    ''' </summary>
    Private Sub ToggleTranslateProperty(ByVal Index As Integer)
        Dim stControl As AxSftTree.AxSftTree
        Dim Info As ControlsNodeInfo
        Dim ci As MyCultureInfo
        Dim OldNodeType As enumNodeType
        Dim NewNodeType As enumNodeType

        'Declare local variables
        Dim StringID As Integer = -1
        Dim SelectedPropertyRs As ADODB.Recordset
        Dim Selected As Boolean
        Dim Text As String

        stControl = stControls
        ' ItemData of a row holds its enumNodeType. It is read before anything changes so the
        ' Select below can pick the opposite state.
        OldNodeType = stControl.ItemData(Index)

        ' Info supplies the component name, full property name, resource name, StringID and
        ' ControlsScanID for this row, all of which are used below.
        Info = ControlsInfoArray.GetForIndex(Index)

        'Toggle node type
        '-->Leave user the option to translate even the next and
        '   subsequent projects attributes
        Select Case OldNodeType
            ' Each enabled type maps to its Disabled twin with Selected False, and each Disabled
            ' type maps back with Selected True. For example, ntStringArrayElementDisabled becomes
            ' ntStringArrayElement, to be translated.
            Case enumNodeType.ntSimpleProperty
                NewNodeType = enumNodeType.ntSimplePropertyDisabled
                Selected = False
            Case enumNodeType.ntStringArrayElement
                NewNodeType = enumNodeType.ntStringArrayElementDisabled
                Selected = False
            Case enumNodeType.ntSimplePropertyDisabled
                NewNodeType = enumNodeType.ntSimpleProperty
                Selected = True
            Case enumNodeType.ntStringArrayElementDisabled
                NewNodeType = enumNodeType.ntStringArrayElement
                Selected = True
            Case Else
                ' Any other node type jumps past all tree and database updates.
                GoTo Exit_Sub
        End Select


        '-------------------------------------------------------------
        ' Open Recordset for the current control & property
        '-------------------------------------------------------------
        SelectedPropertyRs = New ADODB.Recordset
        ' Single quotes in both names are doubled so the SQL string literals stay well formed,
        ' e.g. a name Form1's becomes Form1''s inside the quotes. The static cursor with
        ' optimistic locking lets the code call AddNew and Update on this result.
        SelectedPropertyRs.Open("SELECT *  FROM Properties WHERE Component = '" & Replace(Info.ComponentName, "'", "''") & "'   AND Name = '" & Replace(Info.FullPropName, "'", "''") & "'", CurrentProject.Pdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' With no stored row for this component and property, a new one is created with a null
        ' StringID, Hidden False and the node's resource name, so the Selected flag has somewhere
        ' to live.
        If SelectedPropertyRs.EOF Then
            SelectedPropertyRs.AddNew()
            SelectedPropertyRs.Fields("Component").Value = Info.ComponentName
            SelectedPropertyRs.Fields("Name").Value = Info.FullPropName
            SelectedPropertyRs.Fields("StringID").Value = DBNull.Value
            SelectedPropertyRs.Fields("Hidden").Value = False
            SelectedPropertyRs.Fields("ResourceName").Value = Info.ResourceName
        End If
        ' Selected is set on both new and existing rows; nothing reaches the database until Update
        ' runs after the tree is adjusted.
        SelectedPropertyRs.Fields("Selected").Value = Selected

        '---------------------------------------------------
        ' Properties are cumulated
        '---------------------------------------------------

        'Update visual tree and record
        If Selected Then
            'Property for translation

            'Update Tree control
            stControl.CellPicture(Index, 0) = mPicChecked
            ' ItemData must change too, because later toggles and the next-missing and
            ' next-conflict searches read the node type from it.
            stControl.ItemData(Index) = NewNodeType

            'Change whole item color back to white
            For Each ci In CurrentProject.Languages
                ' Every language column of the row, found through each language's ControlsColumn,
                ' is painted white to mark the row as translatable again.
                stControl.CellBackColor(Index, ci.ControlsColumn) = OLECvt.ToOleColor(System.Drawing.Color.White)
            Next

        Else
            'Do not translate this property

            Text = stControl.CellText(Index, 3)

            ' The string ID and translations are dropped only when the row's text in column 3 is
            ' empty. A property with text keeps its StringID and translations, so switching it
            ' back on shows them again.
            If Text.Length = 0 Then
                'Remove StringID from pdb and decrement usage counter if unused
                StringID = Info.StringID
                ' The old ID was copied into StringID just before, so after the record is saved it
                ' can be handed to RemoveStringIdIfUnused. The row's column 2 and Info are cleared
                ' to match the null stored here.
                SelectedPropertyRs.Fields("StringID").Value = DBNull.Value
                stControl.CellText(Index, 2) = ""
                ' -1 marks the node as having no string from now on.
                Info.StringID = -1

                ' Remove translations
                For Each ci In CurrentProject.Languages
                    ' All language cells of the row are emptied so the tree no longer shows
                    ' translations for a string it no longer references.
                    stControl.CellText(Index, ci.ControlsColumn) = ""
                Next
            End If

            'Update Tree control
            stControl.CellPicture(Index, 0) = mPicUnchecked
            stControl.ItemData(Index) = NewNodeType

            'Change whole item color because these attributes are not translated
            For Each ci In CurrentProject.Languages
                ' Light grey on every language column marks the row as excluded from translation.
                stControl.CellBackColor(Index, ci.ControlsColumn) = OLECvt.ToOleColor(System.Drawing.Color.LightGray)
            Next
        End If

        'Update db
        SelectedPropertyRs.Update()
        ' The record is saved and closed before the cleanup call, so the Properties row no longer
        ' references the released ID when RemoveStringIdIfUnused checks it.
        SelectedPropertyRs.Close()
        SelectedPropertyRs = Nothing

        ' Only true on the path that released the ID; enabling a property, or disabling one that
        ' has text, skips the cleanup.
        If StringID <> -1 Then
            RemoveStringIdIfUnused(StringID, True)
        End If
        'Store node type in pdb, thereby store expand status for later reload
        '-->Only possible if user chose to keep translate flag un/set
        CurrentProject.Pdb.Execute("UPDATE ControlsScanResults SET NodeType = " & NewNodeType & " WHERE ControlsScanID = " & Info.ControlsScanID)

        ' The UPDATE just before stores the new node type under this ControlsScanID, so a reload
        ' of the controls tree from the database keeps the toggled state.
        stControl = Nothing
' Target of the jump for node types the Select does not handle.
Exit_Sub:
    End Sub


    '==========================================================================
    ' Handle plus minus Menu
    '==========================================================================
    Private Sub PlusMinusClick()

        ' Builds the plus/minus drop-down on every click. Expand-all and collapse-all are always
        ' offered. The level items and the hidden-properties item are added only while tab 0 (the
        ' controls tree) is shown.
        Dim MenuCreator As New ContextMenu
        Dim MenuItem As ImageMenuItem
        Dim Pos As Point

        ' The new menu replaces the control's ContextMenu before it is shown.
        Me.ContextMenu = MenuCreator

        MenuItem = New ImageMenuItem(ml_string(382, "Expand all items"), ilToolbar.Images(30), New EventHandler(AddressOf ContextMenuExpandAll), 0)
        MenuItem.Key = "ExpandAll"
        MenuCreator.MenuItems.Add(MenuItem)

        MenuItem = New ImageMenuItem(ml_string(383, "Collapse all items"), ilToolbar.Images(31), New EventHandler(AddressOf ContextMenuCollapseAll), 0)
        MenuItem.Key = "CollapseAll"
        MenuCreator.MenuItems.Add(MenuItem)

        ' The level and hidden-property items act only on stControls, matching the handlers, which
        ' use stControls when SelectedIndex is 0.
        If Tabber.SelectedIndex = 0 Then

            'Create seperator
            MenuCreator.MenuItems.Add(New MenuItem("-"))

            ' All four level items share ContextMenuExpandLevels, which reads the depth from the
            ' Key set on each item, so Key strings here and there must match.
            MenuItem = New ImageMenuItem(ml_string(410, "Expand one levels"), ilToolbar.Images(37), New EventHandler(AddressOf ContextMenuExpandLevels), 0)
            MenuItem.Key = "ExpandOne"
            MenuCreator.MenuItems.Add(MenuItem)

            MenuItem = New ImageMenuItem(ml_string(411, "Expand two levels"), ilToolbar.Images(38), New EventHandler(AddressOf ContextMenuExpandLevels), 0)
            MenuItem.Key = "ExpandTwo"
            MenuCreator.MenuItems.Add(MenuItem)

            MenuItem = New ImageMenuItem(ml_string(412, "Expand three levels"), ilToolbar.Images(39), New EventHandler(AddressOf ContextMenuExpandLevels), 0)
            MenuItem.Key = "ExpandThree"
            MenuCreator.MenuItems.Add(MenuItem)

            MenuItem = New ImageMenuItem(ml_string(413, "Expand four levels"), ilToolbar.Images(40), New EventHandler(AddressOf ContextMenuExpandLevels), 0)
            MenuItem.Key = "ExpandFour"
            MenuCreator.MenuItems.Add(MenuItem)

            'Create seperator
            MenuCreator.MenuItems.Add(New MenuItem("-"))

            'Show or hide hidden properties
            If CurrentProject.ShowHiddenProperties Then
                ' The item offered is the opposite of the current ShowHiddenProperties setting,
                ' and its Key tells ContextMenuShowHideControls which way to switch.
                MenuItem = New ImageMenuItem(ml_string(414, "Hide hidden properties"), ilToolbar.Images(46), New EventHandler(AddressOf ContextMenuShowHideControls), 0)
                MenuItem.Key = "HideProperties"
                MenuCreator.MenuItems.Add(MenuItem)
            Else
                MenuItem = New ImageMenuItem(ml_string(415, "Show hidden properties"), ilToolbar.Images(48), New EventHandler(AddressOf ContextMenuShowHideControls), 0)
                MenuItem.Key = "ShowProperties"
                MenuCreator.MenuItems.Add(MenuItem)
            End If
        End If


        ' The menu is anchored at the bottom-left corner of the toolbar button so it drops down
        ' directly below it.
        Pos.X = tbPlusMinus.Rectangle.Left
        Pos.Y = tbPlusMinus.Rectangle.Bottom

        MenuCreator.Show(Me, Pos)
    End Sub

    '==========================================================================
    ' Handle plus minus Menu Select
    '==========================================================================
    Private Sub ContextMenuExpandAll(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Expands the whole tree on the active tab while keeping the user's selected row.
        Dim Pos As Integer
        Dim frmError As frmError

        Try

            If Tabber.SelectedIndex = 0 Then
                With stControls
                    ' ListIndex is saved before collapsing and restored after expanding so the
                    ' selection survives the rebuild; -1 means no row was selected, and then
                    ' nothing is restored.
                    Pos = .ListIndex
                    .Collapse(-1, True)
                    .Expand(-1, False, True)
                    If (Pos <> -1) Then .ListIndex = Pos
                End With
            Else
                With stSource
                    Pos = .ListIndex
                    .Collapse(-1, True)
                    .Expand(-1, False, True)
                    If (Pos <> -1) Then .ListIndex = Pos
                End With
            End If

        Catch e2 As Exception

            frmError = New frmError
            frmError.ShowError(e2, "Unhandled error in ContextMenuExpandAll")

        End Try
    End Sub

    '==========================================================================
    ' Handle plus minus Menu Select
    '==========================================================================
    Private Sub ContextMenuCollapseAll(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Unlike the expand handlers, this one does not save or restore ListIndex.
        Dim frmError As frmError

        Try

            If Tabber.SelectedIndex = 0 Then
                stControls.Collapse(-1, False)
            Else
                stSource.Collapse(-1, False)
            End If

        Catch e2 As Exception

            frmError = New frmError
            frmError.ShowError(e2, "Unhandled error in ContextMenuCollapseAll")

        End Try
    End Sub

    '==========================================================================
    ' Handle plus minus Menu Select
    '==========================================================================
    Private Sub ContextMenuExpandLevels(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Collapses the active tree, then expands only rows above the chosen depth, keeping the
        ' selected row as in ContextMenuExpandAll.
        Dim Pos As Long
        Dim MenuItem As ImageMenuItem
        Dim Levels As Integer
        Dim frmError As frmError

        Try

            MenuItem = CType(sender, ImageMenuItem)

            ' An unrecognised Key leaves Levels at 0, so the loop below expands no row at level 0
            ' or deeper.
            Select Case MenuItem.Key
                Case "ExpandOne"
                    Levels = 1
                Case "ExpandTwo"
                    Levels = 2
                Case "ExpandThree"
                    Levels = 3
                Case "ExpandFour"
                    Levels = 4
            End Select

            If Tabber.SelectedIndex = 0 Then
                With stControls
                    Pos = .ListIndex
                    .Collapse(-1, True)
                    ' A row is expanded when its level is below Levels. With Levels = 2, rows at
                    ' levels 0 and 1 open and deeper rows stay collapsed. The loop bound is
                    ' ListCount - 1, evaluated when the loop starts.
                    For ix As Long = 0 To .ListCount - 1
                        If .ItemLevel(ix) < Levels Then
                            .ItemExpand(ix) = True
                        End If
                    Next
                    If Pos <> -1 Then .ListIndex = Pos
                End With
            Else
                With stSource
                    Pos = .ListIndex
                    .Collapse(-1, True)
                    For ix As Long = 0 To .ListCount - 1
                        If .ItemLevel(ix) < Levels Then
                            .ItemExpand(ix) = True
                        End If
                    Next
                    If Pos <> -1 Then .ListIndex = Pos
                End With
            End If

        Catch e2 As Exception

            frmError = New frmError
            frmError.ShowError(e2, "Unhandled error in ContextMenuExpandLevels")

        End Try

    End Sub

    '==========================================================================
    ' Handle plus minus Menu Select
    '==========================================================================
    Private Sub ContextMenuShowHideControls(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Switches the display of hidden properties in the controls tree.
        Dim MenuItem As ImageMenuItem
        Dim frmError As frmError

        Try

            MenuItem = CType(sender, ImageMenuItem)

            Select Case MenuItem.Key

                Case "ShowProperties"
                    'Show hidden properties
                    CurrentProject.ShowHiddenProperties = True
                    ' Showing needs a full reload. The expand status is stored first, then
                    ' FromDbControls rebuilds the tree, which runs after the flag is set.
                    StoreControlsExpandStatus()
                    FromDbControls(True)

                Case "HideProperties"
                    'Hide hidden properties
                    CurrentProject.ShowHiddenProperties = False
                    ' Hiding works on the tree already loaded instead of reloading it.
                    HideHiddenProperties()
            End Select

        Catch e2 As Exception

            frmError = New frmError
            frmError.ShowError(e2, "Unhandled error in ContextMenuShowHideControls")

        End Try
    End Sub

    '==========================================================================
    ' Handle rescan Menu
    '==========================================================================
    Private Sub RescanClick()

        ' Builds the rescan drop-down below the refresh button; all three items route to
        ' ContextMenuRescan by Key.
        Dim MenuCreator As New ContextMenu
        Dim MenuItem As ImageMenuItem
        Dim Pos As Point

        Me.ContextMenu = MenuCreator


        MenuItem = New ImageMenuItem(ml_string(416, "Full Rescan"), ilToolbar.Images(2), New EventHandler(AddressOf ContextMenuRescan), 0)
        MenuItem.Key = "FullRescan"
        MenuCreator.MenuItems.Add(MenuItem)


        MenuItem = New ImageMenuItem(ml_string(417, "Rescan Controls"), ilToolbar.Images(32), New EventHandler(AddressOf ContextMenuRescan), 0)
        MenuItem.Key = "RescanControls"
        MenuCreator.MenuItems.Add(MenuItem)

        MenuItem = New ImageMenuItem(ml_string(418, "Rescan Source Code"), ilToolbar.Images(33), New EventHandler(AddressOf ContextMenuRescan), 0)
        MenuItem.Key = "RescanSourceCode"
        MenuCreator.MenuItems.Add(MenuItem)

        Pos.X = tbRefresh.Rectangle.Left
        Pos.Y = tbRefresh.Rectangle.Bottom

        MenuCreator.Show(Me, Pos)
    End Sub

    '==========================================================================
    ' Handle refresh Menu Select
    '     Important: Items cannot be shared between different menus,
    '                otherwise all subitems in the first menu would
    '                disappear and only subitems from the last menu
    '                would be shown. In addition shortcuts would be
    '                disabled.
    '==========================================================================
    Private Sub ContextMenuRescan(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Dispatches a rescan item by its Key. Each branch starts a different scan, and any
        ' exception is shown through frmError.
        Dim frmError As frmError
        Dim menuItem As ImageMenuItem

        Try

            menuItem = CType(sender, ImageMenuItem)

            Select Case menuItem.Key
                Case "FullRescan"
                    DoubleScanAsync(True, True)

                Case "RescanControls"
                    RescanControls()

                Case "RescanSourceCode"
                    SourceScanAsync()

                Case "ScanInitializeComponents"
                    ScanInitializeComponentsWrapper()

            End Select

        Catch e2 As Exception

            frmError = New frmError
            frmError.ShowError(e2, "Unhandled error")

        End Try
    End Sub

    ''' <summary>
    ''' Chooses the controls scan according to project type: smart-device projects go through
    ''' ScanInitializeComponentsWrapper, all others through ControlsScanAsync.
    ''' </summary>
    Private Sub RescanControls()
        'Do not call ControlsScan directly because caching could take place
        If CurrentProject.SmartDeviceProject Then
            ScanInitializeComponentsWrapper()
        Else
            ControlsScanAsync()
        End If
    End Sub

    ''' <summary>
    ''' Rescans only the component of the source-tree row under the last mouse click, taken from
    ''' MouseClickIndex rather than ListIndex. It then looks up that component's row again and
    ''' selects it and scrolls it into view.
    ''' </summary>
    Private Sub RescanSourceSingleModule(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Index As Integer
        Dim ComponentName As String
        Dim Info As SourceNodeInfo
        Dim Pit As ProjectItem
        Dim js As Integer

        With stSource

            Info = SourceInfoArray.GetForIndex(MouseClickIndex)
            ComponentName = Info.ComponentName
            Pit = GetPit(ComponentName)
            RescanSourceSingleComponent(Pit)
            ' The row index is looked up again after the rescan instead of reusing
            ' MouseClickIndex.
            IndexForComponentInSourceCodeTree(ComponentName, Index, js)
            .Selected(Index) = True
            .MakeCellVisible(Index, 0)

        End With
    End Sub

    ''' <summary>
    ''' Moves the selection in the source tree to the next row that still lacks a translation. The
    ''' search starts at the row after the current selection, or at row 0 when nothing is selected,
    ''' and does not wrap around. For example, with row 5 selected, rows 6 up to ListCount - 1 are
    ''' searched. Only enabled string rows with non-empty text in column 2 count, and the original
    ''' language's column is skipped.
    ''' </summary>
    Private Sub NextMissingTranslationSourceCode(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Col As Integer

        Dim BaseCultureInfo As MyCultureInfo
        Dim Complete As Boolean
        Dim Index As Integer
        Dim NodeType As enumNodeType
        Dim i As Integer
        Dim ci As MyCultureInfo
        Dim j As Integer
        Dim v As Integer
        Dim Value As Integer
        Dim Str As String

        BaseCultureInfo = CurrentProject.OriginalLanguage
        If BaseCultureInfo Is Nothing Then
            ' Without an original language, -1 matches no column, so every language column is
            ' checked.
            Col = -1
        Else
            Col = BaseCultureInfo.SourceColumn
        End If
        Complete = False

        With stSource

            ' ListIndex is -1 when nothing is selected, which is why -1 maps to row 0 and any
            ' other value to the next row.
            i = .ListIndex()
            If i = -1 Then
                i = 0
            Else
                i = i + 1
            End If
            For j = i To .ListCount - 1

                NodeType = .ItemData(j)
                If NodeType = enumNodeType.ntSourceCodeStringEnabled Then

                    Str = .CellText(j, 2)

                    If Str.Length > 0 Then

                        For Each ci In CurrentProject.Languages

                            v = ci.SourceColumn
                            If v <> Col Then

                                Value = .CellItemData(j, v)
                                ' Under Option Strict Off the Integer is tested as a Boolean: any
                                ' nonzero CellItemData in a language cell counts as a missing
                                ' translation.
                                If Value Then
                                    'Missing translation found
                                    ' -- >Select node
                                    .Selected(j) = True
                                    Complete = True
                                    Exit For
                                End If
                            End If
                        Next

                        ' The inner Exit For leaves only the language loop; Complete carries the
                        ' hit out so the row loop stops at the first match.
                        If Complete Then
                            'Exit for
                            Exit For
                        End If
                    End If
                End If

            Next

        End With

        If Not Complete Then
            ' Shown whenever the scan reaches the last row without a match, including when the
            ' selection was already on the last row.
            clsMessage.ShowMessage(ml_string(419, "No (more) missing translations found."), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Works like NextMissingTranslationSourceCode but on stControls: it checks enabled properties
    ''' and string-array elements, reads their text from column 3 and uses ControlsColumn for each
    ''' language. Disabled node types are never matched.
    ''' </summary>
    Private Sub NextMissingTranslationControls(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Col As Integer

        Dim BaseCultureInfo As MyCultureInfo
        Dim Complete As Boolean
        Dim Index As Integer
        Dim NodeType As enumNodeType
        Dim i As Integer
        Dim ci As MyCultureInfo
        Dim j As Integer
        Dim v As Integer
        Dim Value As Integer
        Dim Str As String

        BaseCultureInfo = CurrentProject.OriginalLanguage
        If BaseCultureInfo Is Nothing Then
            Col = -1
        Else
            Col = BaseCultureInfo.ControlsColumn
        End If
        Complete = False

        With stControls

            i = .ListIndex()
            If i = -1 Then
                i = 0
            Else
                i = i + 1
            End If
            For j = i To .ListCount - 1

                NodeType = .ItemData(j)
                ' Only the enabled node types are searched, so properties switched off by
                ' ToggleTranslateProperty are skipped.
                If NodeType = enumNodeType.ntSimpleProperty Or _
                   NodeType = enumNodeType.ntStringArrayElement Then

                    Str = .CellText(j, 3)

                    If Str.Length > 0 Then

                        For Each ci In CurrentProject.Languages

                            v = ci.ControlsColumn
                            If v <> Col Then

                                Value = .CellItemData(j, v)
                                If Value Then
                                    'Missing translation found
                                    ' -- >Select node
                                    .Selected(j) = True
                                    Complete = True
                                    Exit For
                                End If

                            End If
                        Next

                        If Complete Then
                            'Exit for
                            Exit For
                        End If
                    End If
                End If

            Next

        End With

        If Not Complete Then
            clsMessage.ShowMessage(ml_string(419, "No (more) missing translations found."), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End If

    End Sub


    ''' <summary>
    ''' Selects the next source-code string row whose text in column 2 differs from the text in the
    ''' original language's column. A row with column 2 "Cancel" and the original column "Abort" is
    ''' a conflict. It searches forward from the current selection, like the missing-translation
    ''' searches.
    ''' </summary>
    Private Sub NextConflictSourceCode(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Col As Integer

        Dim BaseCultureInfo As MyCultureInfo
        Dim Complete As Boolean
        Dim Index As Integer
        Dim NodeType As enumNodeType
        Dim i As Integer
        Dim j As Integer
        Dim Original As String
        Dim Translation As String

        BaseCultureInfo = CurrentProject.OriginalLanguage
        If BaseCultureInfo Is Nothing Then
            ' The original language is required because its SourceColumn is the column compared
            ' against; without it the search stops after the message.
            clsMessage.ShowMessage(ml_string(420, "No original language!") & vbCrLf & ml_string(421, "Cannot search for conflicts"), vbOKOnly, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Complete = False

        Col = BaseCultureInfo.SourceColumn

        With stSource

            i = .ListIndex()
            If i = -1 Then
                i = 0
            Else
                i = i + 1
            End If
            For j = i To .ListCount - 1

                NodeType = .ItemData(j)
                If NodeType = enumNodeType.ntSourceCodeStringEnabled Then

                    Original = .CellText(j, 2)
                    ' Translation here is the original language's cell, not a target language's.
                    Translation = .CellText(j, Col)

                    If Original <> Translation Then
                        ' --> Conflict found
                        .Selected(j) = True
                        Complete = True
                        Exit For
                    End If

                End If
            Next
        End With

        If Not Complete Then
            clsMessage.ShowMessage(ml_string(422, "No (more) conflicts found."), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Controls-tree twin of NextConflictSourceCode: enabled properties and string-array elements,
    ''' column 3 compared with the original language's ControlsColumn.
    ''' </summary>
    Private Sub NextConflictControls(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Col As Integer

        Dim BaseCultureInfo As MyCultureInfo
        Dim Complete As Boolean
        Dim Index As Integer
        Dim NodeType As enumNodeType
        Dim i As Integer
        Dim j As Integer
        Dim Original As String
        Dim Translation As String

        BaseCultureInfo = CurrentProject.OriginalLanguage
        If BaseCultureInfo Is Nothing Then
            clsMessage.ShowMessage(ml_string(420, "No original language!") & vbCrLf & ml_string(421, "Cannot search for conflicts"), vbOKOnly, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Complete = False

        Col = BaseCultureInfo.ControlsColumn

        With stControls

            i = .ListIndex()
            If i = -1 Then
                i = 0
            Else
                i = i + 1
            End If
            For j = i To .ListCount - 1

                NodeType = .ItemData(j)
                If NodeType = enumNodeType.ntSimpleProperty Or _
                   NodeType = enumNodeType.ntStringArrayElement Then

                    Original = .CellText(j, 3)
                    Translation = .CellText(j, Col)

                    If Original <> Translation Then

                        ' --> Conflict found
                        .Selected(j) = True
                        Complete = True
                        Exit For
                    End If
                End If
            Next
        End With

        If Not Complete Then
            clsMessage.ShowMessage(ml_string(422, "No (more) conflicts found."), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End If

    End Sub

    '==========================================================================
    ' Handle resource Menu
    '==========================================================================
    Private Sub ResourceClick()

        ' Builds the resource drop-down below the resources button; all items route to
        ' ContextMenuResource by Key.
        Dim MenuCreator As New ContextMenu
        Dim MenuItem As ImageMenuItem
        Dim Pos As Point

        Me.ContextMenu = MenuCreator


        MenuItem = New ImageMenuItem(ml_string(274, "Export resources"), ilToolbar.Images(5), New EventHandler(AddressOf ContextMenuResource), 0)
        MenuItem.Key = "ExportResources"
        MenuCreator.MenuItems.Add(MenuItem)


        MenuItem = New ImageMenuItem(ml_string(275, "Compare to resources"), ilToolbar.Images(11), New EventHandler(AddressOf ContextMenuResource), 0)
        MenuItem.Key = "CompareResources"
        MenuCreator.MenuItems.Add(MenuItem)


        MenuItem = New ImageMenuItem(ml_string(276, "Import resources"), ilToolbar.Images(0), New EventHandler(AddressOf ContextMenuResource), 0)
        MenuItem.Key = "ImportResources"
        MenuCreator.MenuItems.Add(MenuItem)

        MenuItem = New ImageMenuItem(ml_string(453, "Support for Runtime Language Switching"), ilToolbar.Images(35), New EventHandler(AddressOf ContextMenuResource), 0)
        MenuItem.Key = "RuntimeSwitching"
        MenuCreator.MenuItems.Add(MenuItem)

        MenuItem = New ImageMenuItem(ml_string(454, "Runtime Support for Smart Device projects"), ilToolbar.Images(49), New EventHandler(AddressOf ContextMenuResource), 0)
        MenuItem.Key = "AlternativeSupport"
        MenuCreator.MenuItems.Add(MenuItem)

        Pos.X = tbResources.Rectangle.Left
        Pos.Y = tbResources.Rectangle.Bottom

        MenuCreator.Show(Me, Pos)
    End Sub

    ''' <summary>
    ''' Runs the export only when CheckLicenseForRuntimeSupport passes. After the dialog returns OK,
    ''' compare mode is cleared, all strings are exported for SelectedLanguages, and then the
    ''' controls export runs, either quickly or asynchronously depending on UseNewFile as left after
    ''' the dialog call.
    ''' </summary>
    Private Sub ContextMenuExportResources()
        Dim frmExportToResX As frmExportToResX
        Dim UseNewFile As Boolean

        If CheckLicenseForRuntimeSupport() Then

            Try

                frmExportToResX = New frmExportToResX
                If frmExportToResX.ExportResx(SelectedLanguages, UseNewFile) = System.Windows.Forms.DialogResult.OK Then

                    ' Compare mode from ContextMenuCompareResources is cleared before exporting.
                    ClearCompareToResXMode()

                    ExportToResx_AllStr_SelLang(SelectedLanguages)

                    If UseNewFile Then
                        QuickExportToResxForControls()
                    Else
                        ExportToResxForControlsAsync()
                    End If

                    ' The project is marked clean as soon as both exports have been started.
                    CurrentProject.Dirty = False
                End If

            Finally
                ' The Finally clears the shared SelectedLanguages and disposes the dialog on every
                ' path, including Cancel and exceptions from the export.
                SelectedLanguages = Nothing
                frmExportToResX.Dispose()
            End Try

        End If

    End Sub


    ''' <summary>
    ''' Imports .resx data into the chosen languages. Cultures the project lacks, matched by LCID,
    ''' are first added to the project database; if any were added, the tree columns are rebuilt.
    ''' The selected entries then take their column numbers from the project's languages before the
    ''' asynchronous controls import starts.
    ''' </summary>
    Private Sub ContextMenuImportResources()
        Dim frmImportFromResX As frmImportFromResX
        Dim R As System.Windows.Forms.DialogResult
        Dim CultureAdded As Boolean
        Dim IsNew As Boolean
        Dim Info As MyCultureInfo
        Dim OldInfo As MyCultureInfo

        Try

            frmImportFromResX = New frmImportFromResX
            R = frmImportFromResX.ImportResx(SelectedLanguages)
            If R = System.Windows.Forms.DialogResult.OK Then

                ' --- Cultures, which do not already exist, are added
                IsNew = False
                CultureAdded = False
                With CurrentProject.Languages
                    For Each Info In SelectedLanguages
                        If Not .ExistsByLCID(Info.CultureInfo.LCID) Then
                            .AddToPdb(Info, CurrentProject.Pdb)
                            CultureAdded = True
                        End If
                    Next
                End With

                ' --- Reinit treeviews if new language column was added
                If CultureAdded Then
                    ' A new language needs its own tree column: reinit information is stored
                    ' first, then the language columns and tables are rebuilt in that order.
                    StoreReinitInfo()
                    InitLanguageColumns()
                    ReinitTables()
                End If

                ClearCompareToResXMode()

                ' copy column information to assure correct columns
                ' when tables are read from DB
                With CurrentProject.Languages()
                    For Each SelectedInfo As MyCultureInfo In SelectedLanguages
                        ' The project's entry with the same LCID provides ControlsColumn and
                        ' SourceColumn, so imported values land in the columns the rebuilt tree
                        ' actually uses.
                        OldInfo = .GetByLCID(SelectedInfo.CultureInfo.LCID)
                        SelectedInfo.ControlsColumn = OldInfo.ControlsColumn
                        SelectedInfo.SourceColumn = OldInfo.SourceColumn
                    Next
                End With

                ImportFromResxForControlsAsync()

            End If

        Finally
            ' As with export, SelectedLanguages is reset and the dialog disposed whatever the
            ' outcome.
            SelectedLanguages = Nothing
            frmImportFromResX.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Turns on compare mode, then compares the source-code strings and starts the controls
    ''' comparison asynchronously; export and import switch the mode off again with
    ''' ClearCompareToResXMode.
    ''' </summary>
    Private Sub ContextMenuCompareResources()
        CompareToResXMode = True
        CompareResourcesForSourceCode()
        CompareResourcesForControlsAsync()
    End Sub

    ''' <summary>
    ''' Opens the runtime language-switching dialog on the controls tree and disposes it in the
    ''' Finally.
    ''' </summary>
    Private Sub ContextMenuRuntimeSupport()
        Dim frmRuntimeSupport As frmLanguageSwitching

        Try

            frmRuntimeSupport = New frmLanguageSwitching
            frmRuntimeSupport.AddSupport(stControls)

        Finally
            frmRuntimeSupport.Dispose()
            frmRuntimeSupport = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as ContextMenuRuntimeSupport, with the dialog for smart-device runtime support.
    ''' </summary>
    Private Sub ContextMenuAlternativeSupport()
        Dim frmRuntimeSupport As frmAlternativeRuntimeSupport

        Try

            frmRuntimeSupport = New frmAlternativeRuntimeSupport
            frmRuntimeSupport.AddSupport(stControls)

        Finally
            frmRuntimeSupport.Dispose()
            frmRuntimeSupport = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches resource menu items by Key to the methods above; errors are reported through
    ''' frmError with a generic caption.
    ''' </summary>
    Private Sub ContextMenuResource(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frmError As frmError
        Dim menuItem As ImageMenuItem

        Try

            menuItem = CType(sender, ImageMenuItem)

            Select Case menuItem.Key

                Case "ExportResources"
                    ContextMenuExportResources()

                Case "CompareResources"
                    ContextMenuCompareResources()

                Case "ImportResources"
                    ContextMenuImportResources()

                Case "RuntimeSwitching"
                    ContextMenuRuntimeSupport()

                Case "AlternativeSupport"
                    ContextMenuAlternativeSupport()

                Case "TestFunction"
                    ContextMenuTestFunction()

                Case "TestFunction2"
                    ContextMenuTestFunction2()

            End Select

        Catch e2 As Exception

            frmError = New frmError
            frmError.ShowError(e2, "Unhandled error")

        End Try
    End Sub

    ''' <summary>
    ''' Reloads the controls tree from the database with the interface disabled. While
    ''' FromDbControls runs, the progress bar takes the project combo's place at the top; afterwards
    ''' the layout and interface are restored.
    ''' </summary>
    Private Sub ContextMenuTestFunction()
        EnableUserInterface(False)
        cboProjects.Visible = False
        cboProjects.Dock = DockStyle.None
        spProgress.Visible = True
        spProgress.Dock = DockStyle.Top
        StoreControlsExpandStatus()
        FromDbControls(True)
        spProgress.Visible = False
        spProgress.Dock = DockStyle.None
        cboProjects.Visible = True
        cboProjects.Dock = DockStyle.Top
        EnableUserInterface(True)
    End Sub
    ''' <summary>
    ''' Shows a fixed message and does nothing else.
    ''' </summary>
    Private Sub ContextMenuTestFunction2()
        clsMessage.ShowMessage("No function")

    End Sub

End Class
