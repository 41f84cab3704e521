' Builds and maintains the Controls tab tree (stControls) of the tool window. FromDbControls
' rebuilds the tree from the ControlsScanResults table, joining each property row with the
' Properties table for resource name, string ID and hidden flag, then sorts the rows and restores
' their expanded state. ScanControlsSingleComponent adds one designer root and its components live
' from an IDesignerHost, using ShowComponentType for class name and icon, and afterwards prunes
' control rows duplicated by child objects. HideHiddenProperties removes property rows flagged
' hidden. Each tree row gets a ControlsNodeInfo in ControlsInfoArray, which is created over
' stControls and looked up by row index.
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports ADODB
Imports System.ComponentModel.Design.Serialization
Imports System.ComponentModel
Imports System.Drawing.Design

Partial Public Class ctlToolWindow
    Inherits UserControl

#Region "Local variables"

#End Region

    ''' <summary>
    ''' ShowHidden decides whether property rows whose Properties entry is marked Hidden are
    ''' inserted at all; both recordsets are closed in the Finally block, and rs is read a second
    ''' time in the expand pass.
    ''' </summary>
    Private Sub FromDbControls(ByVal ShowHidden As Boolean)
        Dim rs As Recordset
        Dim rsProperties As Recordset
        Dim sProgID As String
        Dim cni As ControlsNodeInfo
        Dim sItemCompName As String
        Dim sItemFullPropName As String
        Dim bIsHidden As Boolean
        Dim sToolboxProgID As String
        Dim sResourceName As String
        Dim bLanguageEnabled As Boolean
        Dim sSimpleName As String
        Dim lID As Integer
        Dim pic As stdole.StdPicture
        Dim eNTy2 As enumNodeType
        Dim cni2 As ControlsNodeInfo
        Dim ll As Integer

        Dim bShowCheckBoxesInControlsTab As Boolean
        ' Read once before the loop rather than for every property row.
        bShowCheckBoxesInControlsTab = AddInSettings.ShowCheckBoxesInControlsTab

        Tabber.SelectedIndex = 0

        ' Rows arrive in scan order, and non-component rows are inserted right after the
        ' previously inserted row, so a parent row must precede its children in ControlsScanID
        ' order.
        rs = CurrentProject.Pdb.Execute("SELECT * FROM ControlsScanResults ORDER BY ControlsScanID")
        rsProperties = CurrentProject.Pdb.Execute("SELECT * FROM Properties")
        Try

        With spProgress
            .Text = ml_string(401, "Loading results of previous controls scan")
            .Value = 0
            ' The value is advanced once per record, hidden rows included, so it ends at Maximum.
            .Maximum = rs.RecordCount
            .Minimum = 0
        End With

        rsTexts = CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts")

        ' A fresh array bound to stControls replaces the old one, so its entries line up with the
        ' rows of the cleared tree.
        ControlsInfoArray = New ControlsNodeInfos(stControls, 2)
        With stControls
            .Clear()
            ' Lets the cleared tree repaint before BulkUpdate suspends drawing.
            Application.DoEvents()
            .BulkUpdate = True
            Do While Not rs.EOF
                eNTy2 = CType(rs.Fields("NodeType").Value, enumNodeType)
                sItemCompName = rs.Fields("Component").Value
                sItemFullPropName = rs.Fields("FullName").Value
                sSimpleName = rs.Fields("ShortName").Value
                sProgID = rs.Fields("ClassName").Value
                sToolboxProgID = rs.Fields("ProgID").Value

                'Defaults:
                bIsHidden = False
                ' Reset on every row so a resource name, string ID or hidden flag from the
                ' previous property row never carries over; components and controls keep these
                ' defaults.
                sResourceName = ""
                lID = -1
                bLanguageEnabled = False

                Select Case eNTy2
                    ' Components go after the last existing dependent of their type node, e.g. a
                    ' type node at row 3 with 2 dependents gives ll = 5 and an insert at row 6;
                    ' every other node type keeps ll from the previous insert.
                    Case enumNodeType.ntComponent
                        'Back to the base
                        ll = GetComponentTypeNode(stControls, sProgID)
                        'Find if there's already a dependent... if so, find the last...
                        ll = ll + .get_DependentCount(ll, 1)
                    Case enumNodeType.ntSimpleProperty, enumNodeType.ntStringArrayElement, _
                        enumNodeType.ntSimplePropertyDisabled, enumNodeType.ntStringArrayElementDisabled
                        ' We need to assign the fields for a property...

                        rsProperties.Filter = "Component = '" & Replace(sItemCompName, "'", "''") & "' AND Name = '" & Replace(sItemFullPropName, "'", "''") & "'"

                        ' Quotes in the filter are doubled; when no Properties row matches, the
                        ' row stays visible with no string ID or resource name.
                        If Not rsProperties.EOF Then
                            sResourceName = rsProperties.Fields("ResourceName").Value
                            ' A NULL StringID maps to -1, the same value used for "no string"
                            ' throughout.
                            If IsDBNull(rsProperties.Fields("StringID").Value) Then
                                lID = -1
                            Else
                                lID = rsProperties.Fields("StringID").Value
                            End If
                            bIsHidden = rsProperties.Fields("Hidden").Value
                        End If

                        ' The Disabled variants differ only in bLanguageEnabled; all other
                        ' handling is shared.
                        Select Case eNTy2
                            Case enumNodeType.ntSimpleProperty, enumNodeType.ntStringArrayElement
                                bLanguageEnabled = True
                            Case enumNodeType.ntSimplePropertyDisabled, enumNodeType.ntStringArrayElementDisabled
                                bLanguageEnabled = False
                        End Select
                End Select

                ' A skipped hidden row leaves ll unchanged, so the next row still goes right after
                ' the last visible one.
                If ShowHidden OrElse (Not bIsHidden) Then
                    ll = .InsertItem(ll + 1, sSimpleName)
                    .set_ItemData(ll, eNTy2)
                    .set_ItemLevel(ll, CType(rs.Fields("ItemLevel").Value, Short))
                    ' SortKey is kept as the row's item data string; ScanControlsSingleComponent
                    ' fills the same slot with "A"/"B" prefixed names.
                    .set_ItemDataString(ll, rs.Fields("SortKey").Value)

                    'Write the misc information needed for update
                    cni = ControlsInfoArray.AddNewForIndex(ll)
                    ' Entry is keyed by the tree index ll just returned by InsertItem.
                    With cni
                        .ComponentName = sItemCompName
                        .FullPropName = sItemFullPropName
                        .SimpleName = sSimpleName
                        .StringID = lID
                        .ArrayIndexOrCount = rs.Fields("ArrayIndexOrCount").Value
                        .ClassName = sProgID
                        .ResourceName = sResourceName
                        .ControlsScanID = rs.Fields("ControlsScanID").Value
                        .IsHidden = bIsHidden
                    End With

                    Select Case eNTy2
                        Case enumNodeType.ntComponent
                            ' Exact full type name match; other component types get no picture.
                            If sProgID = "System.Windows.Forms.Form" Then
                                .set_ItemPicture(ll, mPicForm)
                            ElseIf sProgID = "System.Windows.Forms.UserControl" Then
                                .set_ItemPicture(ll, mPicControl)
                            End If
                        ' Column 1 shows the class name; the icon comes from the cached toolbox
                        ' picture for the ProgID, falling back to mPicControl.
                        Case enumNodeType.ntControl, enumNodeType.ntChildObject
                            'Add the class name
                            .set_CellText(ll, 1, sProgID)
                            '<PERFORMANCE>
                            pic = CurrentProject.ToolboxBitmaps.ToolboxPictureFromCache(sToolboxProgID)
                            If pic Is Nothing Then
                                'There's no icon...
                                .set_ItemPicture(ll, mPicControl)
                            Else
                                .set_ItemPicture(ll, pic)
                            End If
                            '</PERFORMANCE>
                        Case enumNodeType.ntSimpleProperty, enumNodeType.ntStringArrayElement, _
                            enumNodeType.ntSimplePropertyDisabled, enumNodeType.ntStringArrayElementDisabled
                            ' Column 0 shows a checked or unchecked picture for the language flag,
                            ' only when the setting is on.
                            If bShowCheckBoxesInControlsTab Then
                                If bLanguageEnabled Then
                                    .set_CellPicture(ll, 0, mPicChecked)
                                Else
                                    .set_CellPicture(ll, 0, mPicUnchecked)
                                End If
                            End If

                            ' The label picture marks hidden (moon) versus visible (sun)
                            ' properties.
                            If cni.IsHidden Then
                                .set_LabelPicture(ll, mPicMoon)
                            Else
                                .set_LabelPicture(ll, mPicSun)
                            End If

                            ' Column 2 shows the string ID only when one exists; column 3 always
                            ' gets the original text.
                            If Not lID = -1 Then .set_CellText(ll, 2, lID)
                            .set_CellText(ll, 3, rs.Fields("OriginalText").Value)

                            Call InitFontsInControlsTree(ll)
                            Call UpdateLanguageColumnsForCtrl(lID, ll, bLanguageEnabled)
                    End Select
                End If

                ' Advanced even for rows that were skipped as hidden.
                spProgress.Value = spProgress.Value + 1
                rs.MoveNext()

            Loop

            ' Now sort the components
            '////////////////////////
            ll = .ListCount - 1
            ' Walks from the last row upward and sorts the dependents of each row that has more
            ' than one; the top-level rows are sorted afterwards.
            Do While ll >= 0
                If .get_DependentCount(ll, 0) > 1 Then
                    .SortDependents(ll, 0, SftTree.SftTreeSortTypeConstants.sftDependentOnly)
                End If
                ll = ll - 1
            Loop
            'Sort the main components

            .SortDependents(-1, 0, SftTree.SftTreeSortTypeConstants.sftTopOnly)

            'Finally, expand nodes. This apparently random order is required to
            'prevent illegal operation exceptions in the tree... Don't ask me why.
            For ll = 0 To .ListCount - 1
                ' ItemData holds the node type; ntRootComponent rows are skipped and every other
                ' row looks up its scan row.
                eNTy2 = .get_ItemData(ll)

                Select Case eNTy2
                    Case enumNodeType.ntRootComponent
                    Case Else
                        cni2 = ControlsInfoArray.GetForIndex(ll)
                        ' After sorting, row order no longer matches scan order, so the scan row
                        ' is found again by ControlsScanID; rows with no match keep their default
                        ' expansion.
                        MoveFirstAndFind(rs, "ControlsScanID = " & cni2.ControlsScanID)
                        If Not rs.EOF Then
                            .set_ItemExpand(ll, rs.Fields("Expanded").Value)
                        End If
                End Select
            Next ll

            ' Done once after all inserts, while BulkUpdate is still on.
            .RecalcHorizontalExtent()

            .BulkUpdate = False
            .Refresh()

        End With

        rsTexts = Nothing

        Finally
            ' Runs on success and on error, so both recordsets are always closed.
            rsProperties.Close()
            rs.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Walks from the last row to 0 so that removing a row never shifts the indexes still to be
    ''' visited; only property node types are checked, and dependents are deleted before the row
    ''' itself.
    ''' </summary>
    Private Sub HideHiddenProperties()
        Dim l As Integer
        Dim NTy As enumNodeType
        Dim cni As ControlsNodeInfo

        With stControls
            For l = .ListCount - 1 To 0 Step -1
                NTy = .get_ItemData(l)
                Select Case NTy
                    Case enumNodeType.ntSimpleProperty _
                            , enumNodeType.ntStringArrayElement _
                            , enumNodeType.ntSimplePropertyDisabled _
                            , enumNodeType.ntStringArrayElementDisabled

                        cni = ControlsInfoArray.GetForIndex(l)
                        If cni.IsHidden Then
                            .DeleteDependents(l)
                            .RemoveItem(l)
                        End If
                End Select
            Next l
        End With
    End Sub


    ''' <summary>
    ''' Does nothing unless CompObject is a Component; sets the short type name as ClassName and the
    ''' full name as ProgID, shows the class in column 1 and asks for the toolbox picture by
    ''' component rather than from the cache, falling back to mPicControl.
    ''' </summary>
    Private Sub ShowComponentType(ByVal Index As Integer, ByVal cni As ControlsNodeInfo, ByVal CompObject As Object)
        Dim cmp As Component
        Dim t As System.Type
        Dim oPic As stdole.StdPicture

        If TypeOf CompObject Is Component Then
            cmp = DirectCast(CompObject, Component)
            t = cmp.GetType()
            cni.ClassName = t.Name
            cni.ProgID = t.FullName
            With stControls
                .set_CellText(Index, 1, cni.ClassName)
                '<PERFORMANCE>
                oPic = CurrentProject.ToolboxBitmaps.ToolboxPicture(cmp)
                If oPic Is Nothing Then
                    .set_ItemPicture(Index, mPicControl)
                Else
                    .set_ItemPicture(Index, oPic)
                End If
                '</PERFORMANCE>
            End With
        End If
    End Sub

    ''' <summary>
    ''' Adds one designer document as a level 1 row under its type node, then one level 2 row per
    ''' component, with property rows added through AddPropertyNodes, and finally removes control
    ''' rows shadowed by child objects.
    ''' </summary>
    Private Sub ScanControlsSingleComponent(ByVal Pit As EnvDTE.ProjectItem, ByVal oHost As IDesignerHost, ByVal oDoc As EnvDTE.Document)
        Dim cni As ControlsNodeInfo
        Dim cmp As Component
        Dim sProgID As String
        Dim oComponent As Object
        Dim l As Integer
        Dim sBaseName As String

        Dim sExComponent As String, cm As Integer
        Dim NTy As enumNodeType
        Dim colRemoveTheseChildObjects As ArrayList
        Dim ctl As Integer
        Dim cBase As System.Type = GetType(System.Windows.Forms.Control)
        Dim cBaseU As System.Type = GetType(System.Windows.Forms.UserControl)
        Dim cBaseF As System.Type = GetType(System.Windows.Forms.Form)

        sBaseName = Pit.Name

        oOutputPane.OutputString(ml_string(246, "Scan controls in ") & sBaseName & vbCrLf)

        ' The root component's full type name picks the type node and the document icon.
        sProgID = oHost.RootComponent.GetType().ToString
        oOutputPane.OutputString(sProgID & vbCrLf)

        'Back to the basics
        Dim cCmp As Integer = GetComponentTypeNode(stControls, sProgID)

        With stControls
            ' Inserted directly after the type node, so the newest document comes first among its
            ' siblings until a sort runs.
            cm = .InsertItem(cCmp + 1, sBaseName)
            .set_ItemData(cm, enumNodeType.ntComponent)
            .set_ItemLevel(cm, 1)
            .set_ItemDataString(cm, sBaseName)

            'Write the misc information needed for update
            cni = ControlsInfoArray.AddNewForIndex(cm)
            With cni
                .ComponentName = sBaseName
                .FullPropName = ""
                .SimpleName = sBaseName
                .StringID = -1
                .ArrayIndexOrCount = -1
                .ClassName = sProgID
            End With
            If sProgID = "System.Windows.Forms.Form" Then
                .set_ItemPicture(cm, mPicForm)
            ElseIf sProgID = "System.Windows.Forms.UserControl" Then
                .set_ItemPicture(cm, mPicControl)
            End If

            For Each oComponent In oHost.Container.Components
                If TypeOf oComponent Is Component Then
                    cmp = CType(oComponent, Component)

                    sExComponent = cmp.Site.Name
                    If AddInSettings.ShowDetailedProgress Then spProgress.Text = sBaseName & " - " & sExComponent
                    oOutputPane.OutputString("-- " & sExComponent & vbCrLf)
                    ' Each component is inserted right after the document row, so components
                    ' appear in reverse enumeration order.
                    l = .InsertItem(cm + 1, sExComponent)
                    .set_ItemData(l, enumNodeType.ntControl)
                    .set_ItemLevel(l, 2)
                    'Write the misc information needed for update
                    cni = ControlsInfoArray.AddNewForIndex(l)

                    ' Called before the fields below are set; it fills ClassName and ProgID from
                    ' the component's runtime type.
                    Call ShowComponentType(l, cni, oComponent)

                    With cni
                        .ComponentName = sBaseName
                        .FullPropName = sExComponent
                        .SimpleName = sExComponent

                        .StringID = -1
                        .ArrayIndexOrCount = -1
                        .ResourceName = sExComponent
                    End With

                    ' The "A" prefix puts the root ahead of the "B" components when rows are
                    ' ordered by this string.
                    If oComponent Is oHost.RootComponent Then
                        .set_ItemDataString(l, "A" & sExComponent)
                    Else
                        .set_ItemDataString(l, "B" & sExComponent)
                    End If

                    'Add name=sBaseName, CompObj=oComponent, Node = l:
                    Dim FullPropNameRoot As String
                    ' Displayed names always start with the component name, but full property
                    ' names of the root start with "$this", e.g. root Form1 gives "Form1." for
                    ' display and "$this." as the full-name prefix.
                    If oComponent Is oHost.RootComponent Then
                        FullPropNameRoot = "$this"
                    Else
                        FullPropNameRoot = sExComponent
                    End If
                    AddPropertyNodes(sExComponent & ".", l, oComponent, sBaseName, FullPropNameRoot & ".")

                End If
                ' Advanced for every container entry, including ones that are not Components.
                spProgress.Value = spProgress.Value + 1
            Next oComponent

            'Now, clean up parasites: remove childobjects which also have
            'an associated .text property
            colRemoveTheseChildObjects = New ArrayList
            ' First pass collects the ResourceName of each child object whose FullPropName differs
            ' from it.
            For ctl = 0 To .ListCount - 1
                NTy = .get_ItemData(ctl)
                If NTy = enumNodeType.ntChildObject Then
                    cni = ControlsInfoArray.GetForIndex(ctl)
                    If cni.FullPropName <> cni.ResourceName Then
                        colRemoveTheseChildObjects.Add(cni.ResourceName)
                    End If
                End If
            Next ctl
            ' Second pass removes, for each collected name, the first control row whose
            ' FullPropName and ResourceName both equal it; Exit For stops the scan right after
            ' RemoveItem, because the loop bound was taken before the removal and the later rows
            ' have moved up.
            For Each sExComponent In colRemoveTheseChildObjects
                For ctl = 0 To .ListCount - 1
                    NTy = .get_ItemData(ctl)
                    Select Case NTy
                        Case enumNodeType.ntControl
                            'Compare the fullname of the object with
                            'the objectname
                            cni = ControlsInfoArray.GetForIndex(ctl)
                            If cni.FullPropName = sExComponent Then
                                'Ok, it's a control
                                If cni.ResourceName = sExComponent Then
                                    'We must remove it from the controls tree
                                    .DeleteDependents(ctl)
                                    .RemoveItem(ctl)
                                    Exit For
                                End If
                            End If
                    End Select
                Next ctl
            Next sExComponent

        End With

    End Sub

End Class
