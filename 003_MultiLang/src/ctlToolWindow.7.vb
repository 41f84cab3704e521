' Part of a tool-window control that shows the localizable texts of designer components in the
' stControls tree, links each text to a string ID, and fills the language columns of that tree and
' of the stSource tree. AddPropertyNodes walks a component's properties recursively, inserting
' tree rows and recording per-row data in ControlsInfoArray keyed by row index; the node type
' stored in ItemData later tells DoubleReloadLanguageColumns which rows to refresh. The designer
' helpers open a project item's designer through EnvDTE, get its IDesignerHost, and can switch the
' root component's Language property. The remaining members run the add-language dialog, find or
' create an output pane, and lay out the trees over the selected tab page.
#Const TRANSLATE_THIS_FILE = False

Option Explicit On

#Const TABS_IN_STATUS = False

Imports AxSftTree
Imports EnvDTE
Imports System.Windows.Forms
Imports ADODB
Imports MultiLang.MLHelpers
Imports System.Resources
Imports System.ComponentModel
Imports System.Reflection
Imports System.ComponentModel.Design

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Builds child rows under ParentIndex for one object. A localizable String property gets one
    ''' leaf, a localizable String() gets a parent row plus one row per element, and a browsable
    ''' property serialized by content becomes a child-object row that is filled by recursion.
    ''' ControlNameDot prefixes the full property name and ShortNameDot prefixes the resource name,
    ''' so a prefix "Button1." with property "Text" gives "Button1.Text".
    ''' </summary>
    Private Sub AddPropertyNodes(ByVal ControlNameDot As String, _
                                 ByVal ParentIndex As Integer, _
                                 ByVal Ctrl As Object, _
                                 ByVal CompName As String, _
                                 ByVal ShortNameDot As String)

        Dim ParentLevel As Integer
        Dim ParentTypeNode As Integer
        Dim val As String
        Dim KeyIsMissing As Boolean
        Dim StringID As Integer
        Dim InLanguage As Boolean
        Dim nci As ControlsNodeInfo

        Dim tree As AxSftTree.AxSftTree

        tree = stControls

        ' New property rows sit at ParentLevel + 1, and array elements sit at ParentLevel + 2.
        ParentLevel = tree.ItemLevel(ParentIndex)

        Dim prop As PropertyDescriptor
        Dim ControlNameDotNameResx As String
        Dim ControlNameDotNameResx2 As String
        Dim PropName As String
        Dim PropType As Type

        For Each prop In TypeDescriptor.GetProperties(Ctrl)

            PropType = prop.PropertyType
            PropName = prop.Name
            ControlNameDotNameResx = ControlNameDot & PropName
            ControlNameDotNameResx2 = ShortNameDot & PropName

            If prop.IsLocalizable Then

                ' Inserting at ParentIndex + DependentCount + 1 appends the row after every
                ' existing descendant of the parent, so rows keep the order of enumeration; a
                ' parent at 5 with 3 descendants gets its new child at 9.
                ParentTypeNode = ParentIndex + tree.DependentCount(ParentIndex)

                If PropType Is GetType(String) Then
                    ParentTypeNode = tree.InsertItem(ParentTypeNode + 1, PropName)
                    tree.ItemLevel(ParentTypeNode) = ParentLevel + 1S
                    tree.ItemDataString(ParentTypeNode) = PropName

                    ' StringID -1 marks a row with no linked string yet, and ArrayIndexOrCount -1
                    ' marks a scalar property rather than an array or an element.
                    nci = ControlsInfoArray.AddNewForIndex(ParentTypeNode)
                    With nci
                        .ComponentName = CompName
                        .FullPropName = ControlNameDotNameResx
                        .SimpleName = PropName
                        .StringID = -1
                        .ArrayIndexOrCount = -1
                        .ResourceName = ControlNameDotNameResx2
                    End With

                    InitFontsInControlsTree(ParentTypeNode)

                    ' A getter that throws leaves red "Error" text in column 3, and the row is
                    ' typed as disabled further down.
                    Try
                        val = CType(prop.GetValue(Ctrl), String)
                        KeyIsMissing = False

                    Catch ex As Exception
                        val = ml_string(247, "Error")
                        KeyIsMissing = True
                    End Try

                    tree.CellText(ParentTypeNode, 3) = val
                    If KeyIsMissing Then
                        tree.CellForeColor(ParentTypeNode, 3) = OLECvt.ToOleColor(Color.Red)
                        InLanguage = False
                    Else
                        ' A return of -1 means no string entry was found for the full or short
                        ' name; the last argument tells the lookup whether the value is empty.
                        StringID = GetStringID(CompName, ControlNameDotNameResx, ControlNameDotNameResx2, InLanguage, nci.IsHidden, False, False, val = "")
                        ' Neue Einträge nur für OL anlegen
                        If StringID = -1 AndAlso Not CurrentProject.OriginalLanguage Is Nothing AndAlso val <> "" Then
                            NewPropertyWithString(CompName, ControlNameDotNameResx, ControlNameDotNameResx2, val, StringID)
                            InLanguage = True
                        End If
                        ' StringID is read after NewPropertyWithString, so the row keeps whatever
                        ' ID that call leaves in it.
                        nci.StringID = StringID
                        ' Column 2 shows the ID only for linked rows.
                        If StringID <> -1 Then
                            tree.CellText(ParentTypeNode, 2) = CStr(StringID)
                        End If

                        ' state picture
                        If AddInSettings.ShowCheckBoxesInControlsTab Then
                            If InLanguage Then
                                tree.CellPicture(ParentTypeNode, 0) = mPicChecked
                            Else
                                tree.CellPicture(ParentTypeNode, 0) = mPicUnchecked
                            End If
                        End If

                        ' visibility picture
                        If nci.IsHidden Then
                            tree.LabelPicture(ParentTypeNode) = mPicMoon
                        Else
                            tree.LabelPicture(ParentTypeNode) = mPicSun
                        End If


                        UpdateLanguageColumnsForCtrl(StringID, ParentTypeNode, InLanguage)

                    End If

                    ' The node type chosen here is what DoubleReloadLanguageColumns later uses to
                    ' decide whether to refresh the row as enabled or disabled.
                    If InLanguage Then
                        tree.ItemData(ParentTypeNode) = enumNodeType.ntSimpleProperty
                    Else
                        tree.ItemData(ParentTypeNode) = enumNodeType.ntSimplePropertyDisabled
                    End If

                ElseIf PropType Is GetType(String()) Then
                    Dim val2() As String

                    ParentTypeNode = tree.InsertItem(ParentTypeNode + 1, PropName)
                    tree.ItemLevel(ParentTypeNode) = ParentLevel + 1S
                    tree.ItemData(ParentTypeNode) = enumNodeType.ntStringArrayObject
                    tree.ItemDataString(ParentTypeNode) = PropName

                    nci = ControlsInfoArray.AddNewForIndex(ParentTypeNode)
                    With nci
                        .ComponentName = CompName
                        .FullPropName = ControlNameDotNameResx
                        .SimpleName = PropName
                        .StringID = -1
                        .ArrayIndexOrCount = -1
                        .ResourceName = ControlNameDotNameResx2
                    End With

                    Try
                        val2 = CType(prop.GetValue(Ctrl), String())
                        KeyIsMissing = False

                        ' A Nothing array makes Length throw, which is handled by the Catch below.
                        Dim Count As Integer = val2.Length
                        nci.ArrayIndexOrCount = Count

                        Dim ArrayIndex As Integer
                        For ArrayIndex = 0 To Count - 1
                            Dim ArrayElement As String

                            ' Element names use the project's bracket strings; with "(" and ")",
                            ' property Items and index 2 give "Items(2)", and that name is
                            ' appended to both prefixes.
                            ArrayElement = PropName & CurrentProject.LeftBracket & ArrayIndex & CurrentProject.RightBracket
                            ControlNameDotNameResx = ControlNameDot & ArrayElement
                            ControlNameDotNameResx2 = ShortNameDot & ArrayElement

                            ' ParentTypeNode now points at the row just inserted, so each element
                            ' goes directly after the previous one and the elements stay in order
                            ' 0 to Count - 1.
                            ParentTypeNode = tree.InsertItem(ParentTypeNode + 1, ArrayElement)
                            tree.ItemLevel(ParentTypeNode) = ParentLevel + 2S
                            Dim sImagePropType As String = String.Format("{0}({1:0000})", PropName, ArrayIndex)
                            tree.ItemDataString(ParentTypeNode) = ArrayElement

                            InitFontsInControlsTree(ParentTypeNode)

                            nci = ControlsInfoArray.AddNewForIndex(ParentTypeNode)
                            With nci
                                .ComponentName = CompName
                                .FullPropName = ControlNameDotNameResx
                                .SimpleName = PropName
                                .StringID = -1
                                ' For element rows, ArrayIndexOrCount holds the element's own
                                ' index.
                                .ArrayIndexOrCount = ArrayIndex
                                .ResourceName = ControlNameDotNameResx2
                            End With

                            val = val2(ArrayIndex)


                            tree.CellText(ParentTypeNode, 3) = val

                            Dim bEmpty As Boolean = (val = "")

                            StringID = GetStringID(CompName, ControlNameDotNameResx, ControlNameDotNameResx2, InLanguage, nci.IsHidden, False, False, bEmpty)
                            ' This uses the same creation rule as the scalar case; And evaluates
                            ' all three conditions instead of stopping early.
                            If StringID = -1 And (Not CurrentProject.OriginalLanguage Is Nothing) And (val <> "") Then
                                NewPropertyWithString(CompName, ControlNameDotNameResx, ControlNameDotNameResx2, val, StringID)
                                InLanguage = True
                            End If
                            nci.StringID = StringID
                            If StringID <> -1 Then
                                tree.CellText(ParentTypeNode, 2) = CStr(StringID)
                            End If

                            ' state picture
                            If AddInSettings.ShowCheckBoxesInControlsTab Then
                                If InLanguage Then
                                    tree.CellPicture(ParentTypeNode, 0) = mPicChecked
                                Else
                                    tree.CellPicture(ParentTypeNode, 0) = mPicUnchecked
                                End If
                            End If

                            If InLanguage Then
                                tree.ItemData(ParentTypeNode) = enumNodeType.ntStringArrayElement
                            Else
                                tree.ItemData(ParentTypeNode) = enumNodeType.ntStringArrayElementDisabled
                            End If

                            ' visibility picture
                            If nci.IsHidden Then
                                tree.LabelPicture(ParentTypeNode) = mPicMoon
                            Else
                                tree.LabelPicture(ParentTypeNode) = mPicSun
                            End If

                            UpdateLanguageColumnsForCtrl(StringID, ParentTypeNode, InLanguage)

                        Next

                    Catch ex As Exception
                        tree.CellText(ParentTypeNode, 3) = ml_string(247, "Error")
                        tree.CellForeColor(ParentTypeNode, 3) = OLECvt.ToOleColor(Color.Red)
                    End Try

                End If
            End If
            ' This test is independent of localizability; properties the designer serializes by
            ' content are walked as nested objects or collections.
            If prop.SerializationVisibility = System.ComponentModel.DesignerSerializationVisibility.Content Then
                If prop.IsBrowsable Then

                    ' Each collection entry becomes its own child-object row, named by index
                    ' unless a matching string key is found.
                    If GetType(ICollection).IsAssignableFrom(PropType) Then
                        Dim vs As System.Collections.ICollection = CType(prop.GetValue(Ctrl), System.Collections.ICollection)
                        ' VB array bounds are upper bounds, so this allocates Count + 1 slots; the
                        ' loop reads only the first Count.
                        Dim objects(vs.Count) As Object
                        Dim obj As Object
                        Try
                            vs.CopyTo(objects, 0)
                            Dim iead As Integer
                            Dim s As String
                            Dim collectionEntryPoint As String
                            For iead = 0 To vs.Count - 1
                                collectionEntryPoint = PropName & CurrentProject.LeftBracket & iead & CurrentProject.RightBracket
                                s = ControlNameDotNameResx & CurrentProject.LeftBracket & iead & CurrentProject.RightBracket

                                obj = objects(iead)
                                If obj Is Nothing Then
                                    If AddInSettings.ShowDebugMessages Then
                                        oOutputPane.OutputString(s & " is Nothing/Null" & vbCrLf)
                                    End If
                                Else
                                    Try
                                        Dim ectListProps As PropertyDescriptorCollection = TypeDescriptor.GetProperties(obj)
                                        ' Find with True ignores case, so a property named "Key"
                                        ' also matches.
                                        Dim ectKeyProp As PropertyDescriptor = ectListProps.Find("key", True)

                                        'list entry has key
                                        If Not ectKeyProp Is Nothing Then
                                            Select Case ectKeyProp.PropertyType
                                                Case GetType(String)
                                                    Dim key As String = CStr(ectKeyProp.GetValue(obj))

                                                    ' The late-bound Item(key) call through Object is
                                                    ' used, and the key name applies only if it returns
                                                    ' this same entry, so duplicate keys fall back to
                                                    ' the index name. With key "File" and brackets "("
                                                    ' and ")", the entry becomes Items("File").
                                                    Dim vsObject As Object = vs
                                                    Dim maybeObj As Object = vsObject.Item(key)
                                                    If maybeObj Is obj Then
                                                        collectionEntryPoint = PropName & CurrentProject.LeftBracket & """" & key & """" & CurrentProject.RightBracket
                                                        s = ControlNameDotNameResx & CurrentProject.LeftBracket & """" & key & """" & CurrentProject.RightBracket
                                                    End If
                                            End Select
                                        End If

                                    Catch
                                    End Try

                                    ' The insertion point is recomputed for each entry because
                                    ' earlier entries and their recursion have increased the
                                    ' parent's descendant count.
                                    ParentTypeNode = ParentIndex + tree.DependentCount(ParentIndex)
                                    ParentTypeNode = tree.InsertItem(ParentTypeNode + 1, collectionEntryPoint)
                                    tree.ItemLevel(ParentTypeNode) = ParentLevel + 1S
                                    tree.ItemData(ParentTypeNode) = enumNodeType.ntChildObject

                                    ' ItemDataString for entry rows holds the property name plus a
                                    ' four-digit index, such as "Items(0003)" for index 3.
                                    Dim sImagePropType As String = String.Format("{0}({1:0000})", PropName, iead)
                                    tree.ItemDataString(ParentTypeNode) = sImagePropType

                                    ' name of compound component
                                    Dim CompoundName As String
                                    ' The entry's site name is preferred as the resource prefix;
                                    ' an entry without a usable Site throws and falls back to the
                                    ' short prefix plus the entry name.
                                    Try
                                        CompoundName = CStr(obj.Site.Name)
                                    Catch
                                        CompoundName = ShortNameDot & collectionEntryPoint
                                    End Try

                                    ' The recursion inserts the entry's own properties under the
                                    ' new row, using the full path plus "." and the compound name
                                    ' plus "." as prefixes.
                                    AddPropertyNodes(s & ".", ParentTypeNode, obj, CompName, CompoundName & ".")

                                    ' The row is kept only if the recursion added something, and
                                    ' the info entry is created only for kept rows.
                                    If tree.DependentCount(ParentTypeNode) = 0 Then
                                        'Do not show type for visual child element with no children itself.
                                        tree.RemoveItem(ParentTypeNode)
                                    Else
                                        nci = ControlsInfoArray.AddNewForIndex(ParentTypeNode)

                                        ' ShowComponentType receives nci before its fields below
                                        ' are filled.
                                        ShowComponentType(ParentTypeNode, nci, obj)

                                        With nci
                                            .ComponentName = CompName
                                            .FullPropName = s
                                            .SimpleName = collectionEntryPoint
                                            .StringID = -1
                                            .ArrayIndexOrCount = -1
                                            .ResourceName = CompoundName
                                        End With
                                    End If
                                End If

                            Next iead

                        Catch e As Exception
                            ' A failure stops the loop for the whole collection; rows inserted for
                            ' earlier entries remain in the tree.
                            oOutputPane.OutputString("Error reading collection: " & ControlNameDotNameResx & vbCrLf)
                        End Try

                    Else
                        ' For a non-collection content property, a getter that throws is treated
                        ' the same as a Nothing value, and no row is added.
                        Dim vo As Object
                        Try
                            vo = prop.GetValue(Ctrl)
                        Catch
                            vo = Nothing
                        End Try

                        If Not vo Is Nothing Then
                            'Cause property added to control.
                            ParentTypeNode = ParentIndex + tree.DependentCount(ParentIndex)
                            ParentTypeNode = tree.InsertItem(ParentTypeNode + 1, PropName)
                            tree.ItemLevel(ParentTypeNode) = ParentLevel + 1S
                            tree.ItemData(ParentTypeNode) = enumNodeType.ntChildObject

                            tree.ItemDataString(ParentTypeNode) = PropName

                            ' A nested object's properties are listed under its row, using this
                            ' property's full and short names plus "." as the new prefixes.
                            AddPropertyNodes(ControlNameDotNameResx & ".", ParentTypeNode, vo, CompName, ControlNameDotNameResx2 & ".")

                            If tree.DependentCount(ParentTypeNode) = 0 Then
                                'Do not show type for visual child element with no children itself.
                                tree.RemoveItem(ParentTypeNode)
                            Else
                                nci = ControlsInfoArray.AddNewForIndex(ParentTypeNode)
                                ShowComponentType(ParentTypeNode, nci, vo)

                                With nci
                                    .ComponentName = CompName
                                    .FullPropName = ControlNameDotNameResx
                                    .SimpleName = PropName
                                    .StringID = -1
                                    .ArrayIndexOrCount = -1
                                    .ResourceName = ControlNameDotNameResx2
                                End With
                            End If
                        End If
                    End If
                End If
            End If
        Next

        tree = Nothing

    End Sub

    ''' <summary>
    ''' Re-fills the language columns of both trees from the GeneralTexts records. rsTexts is opened
    ''' before the Try, stays open through both passes, and is closed in Finally even when a pass
    ''' fails.
    ''' </summary>
    Private Sub DoubleReloadLanguageColumns()

        rsTexts = CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts")
        Try

        Dim sp As AxSftTree.AxSftTree
        Dim nci As ControlsNodeInfo

        Dim i As Integer

        sp = stControls
        sp.BulkUpdate = True

        For i = 0 To sp.ListCount - 1
            ' Only string rows are refreshed: enabled types pass True and disabled types pass
            ' False. The types come from ItemData set in AddPropertyNodes, and every other row
            ' type is skipped.
            Select Case CType(sp.ItemData(i), enumNodeType)
                Case enumNodeType.ntSimpleProperty, enumNodeType.ntStringArrayElement
                    nci = ControlsInfoArray.GetForIndex(i)
                    UpdateLanguageColumnsForCtrl(nci.StringID, i, True)
                Case enumNodeType.ntSimplePropertyDisabled, enumNodeType.ntStringArrayElementDisabled
                    nci = ControlsInfoArray.GetForIndex(i)
                    UpdateLanguageColumnsForCtrl(nci.StringID, i, False)
            End Select

        Next

        ' BulkUpdate is cleared only after the horizontal extent is recalculated for the new
        ' column contents.
        sp.RecalcHorizontalExtent()
        sp.BulkUpdate = False

        sp = Nothing

        Dim ni As SourceNodeInfo

        sp = stSource
        sp.BulkUpdate = True

        For i = 0 To sp.ListCount - 1
            Select Case CType(sp.ItemData(i), enumNodeType)
                ' Source rows are refreshed the same way whether enabled or disabled; only their
                ' string ID is passed.
                Case enumNodeType.ntSourceCodeStringEnabled, enumNodeType.ntSourceCodeStringDisabled
                    ni = SourceInfoArray.GetForIndex(i)
                    UpdateLanguageColumnsForSource(ni.StringID, i)
            End Select

        Next

        sp.RecalcHorizontalExtent()
        sp.BulkUpdate = False

        sp = Nothing

        Finally
            ' The field is cleared as well as closed, so later code sees Nothing rather than a
            ' closed recordset.
            If Not rsTexts Is Nothing Then rsTexts.Close()
            rsTexts = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Scans the top-level siblings from row 0 for one whose column 0 text equals RootName and
    ''' returns its index. If no row matches, including when the tree is empty, a new row tagged
    ''' ntRootComponent is appended and returned.
    ''' </summary>
    Private Function GetComponentTypeNode(ByVal Stree As AxSftTree.AxSftTree, ByVal RootName As String) As Integer

        Dim Node As Integer = -1

        With Stree
            If .ListCount > 0 Then
                Node = 0
                Do
                    If .CellText(Node, 0) = RootName Then
                        Exit Do
                    End If
                    Node = .NextSibling(Node)
                Loop While Node <> -1
            End If
            If Node = -1 Then
                Node = .AddItem(RootName)
                .ItemData(Node) = enumNodeType.ntRootComponent
                .ItemDataString(Node) = RootName
            End If
        End With

        Return Node

    End Function

    ''' <summary>
    ''' Opens the designer for a project item and returns its window, document and IDesignerHost
    ''' through ByRef arguments, which are reset first. For projects whose Kind equals the fixed
    ''' GUID, the item must have a code model and the View.ViewDesigner command must be available
    ''' after the item is selected in Solution Explorer. Other projects require the SubType property
    ''' to be one of four designer kinds.
    ''' </summary>
    Private Sub GetDesignerWindow(ByVal Pit As ProjectItem, _
                                  ByRef IDH As IDesignerHost, _
                                  ByRef Doc As Document, _
                                  ByRef Wnd As Window, _
                                  ByRef HasDesigner As Boolean, _
                                  ByRef WasOpen As Boolean _
                                  )
        HasDesigner = False
        WasOpen = False
        IDH = Nothing
        Wnd = Nothing
        Doc = Nothing

        If CurrentProject.Project.Kind = "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" Then

            If Pit.FileCodeModel Is Nothing Then
            Else
                ' WasOpen is read before opening so the close step below touches only windows this
                ' call opened.
                WasOpen = Pit.IsOpen(EnvDTE.Constants.vsViewKindDesigner)
                Dim NodeObject As UIHierarchyItem = SolutionExplorerNode(Pit)
                NodeObject.Select(vsUISelectionType.vsUISelectionTypeSelect)
                If oDte.Commands.Item("View.ViewDesigner").IsAvailable Then
                    Wnd = Nothing
                    Try
                        Wnd = Pit.Open(EnvDTE.Constants.vsViewKindDesigner)
                    Catch
                        Wnd = Nothing
                    End Try
                    If Not Wnd Is Nothing Then
                        Wnd.Activate()
                        Doc = Wnd.Document
                        Try
                            ' A window whose Object is not a designer host leaves HasDesigner
                            ' False.
                            IDH = CType(Wnd.Object, IDesignerHost)
                        Catch
                            IDH = Nothing
                        End Try
                        If Not IDH Is Nothing Then
                            HasDesigner = True
                        End If
                    End If
                End If
            End If
        Else
            WasOpen = Pit.IsOpen(EnvDTE.Constants.vsViewKindDesigner)
            Dim SubType As String = CStr(Pit.Properties.Item("SubType").Value)

            If SubType = "Form" OrElse SubType = "Component" OrElse SubType = "UserControl" OrElse SubType = "Designer" Then
                Wnd = Nothing
                Try
                    Wnd = Pit.Open(EnvDTE.Constants.vsViewKindDesigner)
                Catch
                    Wnd = Nothing
                End Try

                If Not Wnd Is Nothing Then
                    Wnd.Activate()
                    Doc = Wnd.Document
                    Try
                        IDH = CType(Wnd.Object, IDesignerHost)
                    Catch
                        IDH = Nothing
                    End Try
                    If Not IDH Is Nothing Then
                        HasDesigner = True
                    End If
                End If
            End If
        End If

        ' Only Form and UserControl roots are kept; the empty Then branch keeps them.
        If HasDesigner Then
            If TypeOf IDH.RootComponent Is System.Windows.Forms.Form OrElse TypeOf IDH.RootComponent Is System.Windows.Forms.UserControl Then
            Else
                If Not WasOpen Then
                    ' Any other designer is saved and closed if it was not open before, and every
                    ' output is reset.
                    Doc.Close(vsSaveChanges.vsSaveChangesYes)
                    Wnd.Close(vsSaveChanges.vsSaveChangesYes)
                End If

                IDH = Nothing
                Doc = Nothing
                Wnd = Nothing
                HasDesigner = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the designer again and refreshes the caller's references; unlike GetDesignerWindow, it
    ''' has no error handling, so failures reach the caller.
    ''' </summary>
    Private Sub ReopenDesignerWindow(ByVal Pit As ProjectItem, _
                                      ByRef IDH As IDesignerHost, _
                                      ByRef Doc As Document, _
                                      ByRef Wnd As Window _
                                      )
        Wnd = Nothing
        Wnd = Pit.Open(EnvDTE.Constants.vsViewKindDesigner)
        Wnd.Activate()
        Doc = Wnd.Document
        IDH = CType(Wnd.Object, IDesignerHost)
    End Sub

    ''' <summary>
    ''' Opens the designer, then switches the root component's Language property to Culture if it
    ''' differs, with Nothing on either side treated as invariant. A current language of "de-DE"
    ''' with Culture Nothing compares against invariant, differs, and is set back to Nothing,
    ''' because the invariant culture is always written as Nothing. With Immediate, the window is
    ''' saved, closed and reopened so the returned references point at the reloaded designer.
    ''' </summary>
    Private Sub GetCultureSpecificDesignerWindow(ByVal Pit As ProjectItem, _
                                  ByRef IDH As IDesignerHost, _
                                  ByRef Doc As Document, _
                                  ByRef Wnd As Window, _
                                  ByRef HasDesigner As Boolean, _
                                  ByRef WasOpen As Boolean, _
                                  ByVal Culture As System.Globalization.CultureInfo, _
                                  Optional ByVal Immediate As Boolean = False _
                                  )

        GetDesignerWindow(Pit, IDH, Doc, Wnd, HasDesigner, WasOpen)

        If HasDesigner Then
            Dim Comp As System.ComponentModel.Component = GetFormOrControlComponent(IDH)

            ' Try to set a new culture for this form
            ' Find out if we need to change at all
            Dim pLanguage As PropertyDescriptor = TypeDescriptor.GetProperties(Comp)("Language")
            Dim Language As System.Globalization.CultureInfo = CType(pLanguage.GetValue(Comp), System.Globalization.CultureInfo)
            If Language Is Nothing Then Language = System.Globalization.CultureInfo.InvariantCulture
            If Culture Is Nothing Then Culture = System.Globalization.CultureInfo.InvariantCulture

            If Not Language.Equals(Culture) Then
                If Culture.Equals(System.Globalization.CultureInfo.InvariantCulture) Then
                    Culture = Nothing
                End If
                ' Setting the value of a culture property will cause
                ' the designer to save the form and then reload it with
                ' the new culture.
                pLanguage.SetValue(Comp, Culture)
                If Immediate Then
                    Wnd.Close(vsSaveChanges.vsSaveChangesYes)
                    ReopenDesignerWindow(Pit, IDH, Doc, Wnd)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the item's first file as text through the File.OpenFile command with the path quoted,
    ''' but only when the item has a code model.
    ''' </summary>
    Private Sub ShowTextWindow(ByVal Pit As ProjectItem)
        If Pit.FileCodeModel Is Nothing Then
        Else
            Dim s As String = Pit.FileNames(0)
            oDte.ExecuteCommand("File.OpenFile """ & s & """", "")
        End If
    End Sub

    ''' <summary>
    ''' Shows the add-language dialog and disposes it in Finally. On OK, it stores the reinit info,
    ''' rebuilds the language columns and reinitializes the tables in that order, then copies the
    ''' current texts into the new language unless the dialog returned lcid -1.
    ''' </summary>
    Private Sub AddNewLanguage()
        Dim frm As frmAddLanguage
        Dim lcid As Integer

        Dim dlgres As DialogResult = System.Windows.Forms.DialogResult.Cancel
        Try
            frm = New frmAddLanguage
            dlgres = frm.AddLanguage(CurrentProject, lcid)
        Finally
            frm.Dispose()
        End Try

        If dlgres = DialogResult.OK Then
            StoreReinitInfo()
            InitLanguageColumns()
            ReinitTables()
            If lcid <> -1 Then
                CopyCurrentToLanguage(CurrentProject.Languages.GetByLCID(lcid))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the named pane of the Output window, showing the window unless show is False.
    ''' Looking up a missing pane throws, so the Catch adds a pane with that name, and the pane is
    ''' activated before it is returned.
    ''' </summary>
    Public Function GetOutputWindoWPane(ByVal Name As String, Optional ByVal show As Boolean = True) As EnvDTE.OutputWindowPane
        Dim win As EnvDTE.Window
        Dim win2 As EnvDTE.OutputWindow
        Dim pane As EnvDTE.OutputWindowPane

        win = oDte.Windows.Item(EnvDTE.Constants.vsWindowKindOutput)
        If show Then win.Visible = True
        win2 = DirectCast(win.Object, EnvDTE.OutputWindow)
        Try
            pane = win2.OutputWindowPanes.Item(Name)
        Catch ex As Exception
            pane = win2.OutputWindowPanes.Add(Name)
        End Try
        pane.Activate()
        Return pane
    End Function

    Private Sub AddError(ByVal Msg As String)
        oOutputPane.OutputString(Msg & vbCrLf)
    End Sub

    ''' <summary>
    ''' Places both trees over the client area of the selected tab page. Their position is
    ''' Tabber.Location plus the page's Location, so a Tabber at (0, 30) with a page at (4, 22) puts
    ''' the trees at (4, 52), and their height is 2 less than the page's. The language combo spans
    ''' from PlaceHolderStart to PlaceHolderEnd on tbMain.
    ''' </summary>
    Private Sub ResizeOrLayout()
        Try
            Dim idx As Integer = Tabber.SelectedIndex

            Dim p As Point = Tabber.Location
            p.X = p.X + Tabber.TabPages.Item(idx).Location.X
            p.Y = p.Y + Tabber.TabPages.Item(idx).Location.Y

            Dim s As Size = Tabber.TabPages.Item(idx).Size
            s.Height = s.Height - 2

            With stControls
                .Location = p
                .Size = s
                .BringToFront()
            End With

            With stSource
                .Location = p
                .Size = s
                .BringToFront()
            End With

            With cboLangauges
                .Top = tbMain.Top + PlaceHolderStart.Rectangle.Top
                .Left = PlaceHolderStart.Rectangle.Left
                .Width = PlaceHolderEnd.Rectangle.Right - .Left
                .BringToFront()
            End With

        Catch ex As Exception
            Dim fe As New frmError
            fe.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' There is no Handles clause here, so this runs only where it is attached with AddHandler.
    ''' </summary>
    Private Sub ctlToolWindow_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        ResizeOrLayout()
    End Sub

    ''' <summary>
    ''' Tab 0 shows the controls tree and tab 1 the source tree; any other index hides both, and
    ''' each "idx = n" is a comparison.
    ''' </summary>
    Private Sub Tabber_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabber.SelectedIndexChanged
        Try
            Dim idx As Integer = Tabber.SelectedIndex
            stControls.Visible = idx = 0
            stSource.Visible = idx = 1
        Catch ex As Exception
            Dim fe As New frmError
            fe.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Records the press position in MouseClickPoint and clears MouseClickMenuShown on each mouse
    ''' press in the controls tree.
    ''' </summary>
    Private Sub stControls_MouseDownEvent(ByVal sender As Object, ByVal e As AxSftTree._DSftTreeEvents_MouseDownEvent) Handles stControls.MouseDownEvent
        Try
            MouseClickPoint.X = e.x
            MouseClickPoint.Y = e.y
            MouseClickMenuShown = False
        Catch ex As Exception
            Dim fe As New frmError
            fe.ShowError(ex, "Unhandled error")
        End Try
    End Sub


End Class
