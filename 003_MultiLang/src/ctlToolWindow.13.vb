Option Strict Off
Option Explicit On

Imports EnvDTE
Imports System.Globalization
Imports System.Collections.ObjectModel
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Microsoft.VisualStudio.VCCodeModel
Imports System.Drawing
Imports System.ComponentModel.Design
Imports System.Collections
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Configuration
Imports System.IO
Imports VSLangProj
Imports Microsoft.Office.Core
Imports System.Globalization.CultureInfo
Imports System.Resources

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

#Region " Export to ResX controls "

    ''' <summary>
    ''' Queues the quick export of every database component as designer actions and starts them.
    ''' Nothing is written here; DoNextAction works through the list after it is built, and it is
    ''' called even when no action was queued.
    ''' </summary>
    Private Sub QuickExportToResxForControls()

        Me.ActionList = New clsActionList

        'Disable userinterface
        Me.EnableUserInterface(False)
        Me.cboProjects.Visible = False
        Me.cboProjects.Dock = DockStyle.None
        Me.spProgress.Visible = True
        Me.spProgress.Dock = DockStyle.Top
        ' Lets the hidden combo box and the shown progress bar repaint before the database query
        ' and tree walk run.
        System.Windows.Forms.Application.DoEvents()

        'First count the number of components that´ve properties in the database
        Dim rsComponents As ADODB.Recordset
        Dim lCount As Integer
        rsComponents = modGlobal.CurrentProject.Pdb.Execute("SELECT DISTINCT Component FROM Properties")
        ' The maximum is the sum of the nodes under each component found in the controls tree,
        ' times the selected cultures. For example, components with 10, 5 and 0 nodes and 2
        ' cultures give 30. This function leaves the recordset at EOF, which is why MoveFirst is
        ' called again before the loop.
        lCount = Me.ProgressMaxForResXForControls(rsComponents)
        'don´t forget the number of selected cultures...
        lCount *= Me.SelectedLanguages.Count

        ' lCount is zero when no culture is selected, because of the multiplication above. So
        ' SelectedLanguages.Item(0) is only reached with at least one culture selected. It is also
        ' zero when no database component is in the controls tree.
        If lCount > 0 Then
            'Set progres limit
            With Me.spProgress
                .Text = ml_string(277, "Exporting Properties")
                .Value = 0
                .Maximum = lCount
                .Minimum = 0
            End With

            Dim CompName As String
            Dim VBPITem As ProjectItem
            Dim lci As MyCultureInfo

            'Moveto first
            modDbUtil.MoveFirst(rsComponents)
            'Iterate through all components
            Do While Not rsComponents.EOF

                CompName = CStr(rsComponents.Fields("Component").Value)
                VBPITem = modVSNetUtil.GetPit(CompName)
                ' Components that GetPit cannot resolve get no actions, but their nodes still
                ' count toward the progress maximum.
                If Not VBPITem Is Nothing Then
                    'Select projectitem
                    Me.ActionList.AddNewPitAction(enumActionType.atOpenDesignerForPit, VBPITem)
                    'Set language to neutral
                    Me.ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, Nothing)
                    'Get designer host
                    Me.ActionList.AddNewAction(enumActionType.atHookFilterService)
                    'Activate base class
                    Me.ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, Me.SelectedLanguages.Item(0))

                    ' All cultures are written while the filter service stays hooked. The language
                    ' is reset to neutral only after it is unhooked.
                    For Each lci In Me.SelectedLanguages
                        'Store the single property with the actual langugage
                        Me.ActionList.AddNewLanguageAction(enumActionType.atQuickExportProperties, lci)
                    Next

                    'Unhook filterservice
                    Me.ActionList.AddNewAction(enumActionType.atUnhookFilterService)
                    'Reset language to neutral
                    Me.ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, Nothing)
                    'close conditional
                    Me.ActionList.AddNewAction(enumActionType.atCloseConditional)

                End If
                rsComponents.MoveNext()
            Loop
        End If
        rsComponents.Close()

        'Do the job
        Me.DoNextAction()

    End Sub

    ''' <summary>
    ''' Same queueing as the quick export, but each culture is activated in the designer and its
    ''' properties are set through the designer. Here the language is reset to neutral before the
    ''' filter service is released.
    ''' </summary>
    Private Sub ExportToResxForControlsAsync()

        Me.ActionList = New clsActionList

        'Disable userinterface
        Me.EnableUserInterface(False)
        Me.cboProjects.Visible = False
        Me.cboProjects.Dock = DockStyle.None
        Me.spProgress.Visible = True
        Me.spProgress.Dock = DockStyle.Top
        System.Windows.Forms.Application.DoEvents()

        'First count the number of components that´ve properties in the database
        Dim rsComponents As ADODB.Recordset
        Dim lCount As Integer
        rsComponents = modGlobal.CurrentProject.Pdb.Execute("SELECT DISTINCT Component FROM Properties")
        lCount = Me.ProgressMaxForResXForControls(rsComponents)
        'don´t forget the number of selected cultures...
        lCount *= Me.SelectedLanguages.Count

        If lCount > 0 Then
            'Set progres limit
            With Me.spProgress
                .Text = ml_string(277, "Exporting Properties")
                .Value = 0
                .Maximum = lCount
                .Minimum = 0
            End With

            Dim CompName As String
            Dim VBPITem As ProjectItem
            Dim lci As MyCultureInfo

            'Moveto first
            modDbUtil.MoveFirst(rsComponents)
            'Iterate through all components
            Do While Not rsComponents.EOF

                CompName = CStr(rsComponents.Fields("Component").Value)
                VBPITem = modVSNetUtil.GetPit(CompName)
                If Not VBPITem Is Nothing Then
                    'Select projectitem
                    Me.ActionList.AddNewPitAction(enumActionType.atOpenDesignerForPit, VBPITem)
                    'Get designer host
                    Me.ActionList.AddNewAction(enumActionType.atHookFilterService)
                    ' Each culture gets a language switch followed by an export, so every export
                    ' runs against the culture just activated.
                    For Each lci In Me.SelectedLanguages
                        'Activate the culture
                        Me.ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, lci)
                        'Store control properties
                        Me.ActionList.AddNewAction(enumActionType.atExportProperties)
                    Next
                    'Reset language to neutral
                    Me.ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, Nothing)
                    'release filterservice
                    Me.ActionList.AddNewAction(enumActionType.atUnhookFilterService)
                    'close conditional
                    Me.ActionList.AddNewAction(enumActionType.atCloseConditional)

                End If
                rsComponents.MoveNext()
            Loop
        End If
        rsComponents.Close()

        'Do the job
        Me.DoNextAction()

    End Sub

    ''' <summary>
    ''' Writes the text of every simple property and string array element node under the component
    ''' into the resource writer for Language. The text comes from column LangColumn of the controls
    ''' tree. Other node types are skipped but still advance the progress.
    ''' </summary>
    Private Sub QuickExportToResxSingleCulture(ByVal LangColumn As Integer, ByVal CompName As String, ByVal oHost As IDesignerHost, ByVal Language As System.Globalization.CultureInfo)

        Dim oRS As IResourceService
        Dim oWriter As IResourceWriter
        oRS = CType(DirectCast(oHost, IServiceContainer).GetService(GetType(IResourceService)), IResourceService)
        ' A writer is taken from the designer's resource service for this one culture, so each
        ' call covers exactly one culture.
        oWriter = oRS.GetResourceWriter(Language)

        'The main purpose of this Sub is to enumerate the properties of an control
        'and write them to the resx file
        Dim CompNodeIndex As Integer
        Dim Z As Integer
        Dim NodeType As enumNodeType

        With stControls
            'get node index of component object
            modControlsTreeUtil.IndexForComponentInControlsTree(CompName, CompNodeIndex)

            Dim ControlsNodeInfo As ControlsNodeInfo
            Dim strNewText As String

            If CompNodeIndex <> -1 Then
                ' Walks the nodes that follow the component node, as many as DependentCount
                ' reports. This is the same count ProgressMaxForResXForControls adds up.
                For Z = CompNodeIndex + 1 To CompNodeIndex + .DependentCount(CompNodeIndex, 1)

                    'Get node type
                    NodeType = .ItemData(Z)
                    If NodeType = enumNodeType.ntSimpleProperty OrElse _
                        NodeType = enumNodeType.ntStringArrayElement Then
                        'Get node info
                        ControlsNodeInfo = ControlsInfoArray.GetForIndex(Z)
                        'Get text from neutral culture column
                        strNewText = .CellText(Z, LangColumn)
                        'we add the resource with the resource name - strings are stored as plain texts
                        oWriter.AddResource(ControlsNodeInfo.ResourceName, strNewText)
                    End If

                    'update progress
                    spProgress.Value += 1

                Next
            End If
        End With

        'Tidy up
        oWriter.Generate()
        ' Close comes after Generate, which writes out the resources added above.
        oWriter.Close()

    End Sub

    ''' <summary>
    ''' Visits the direct children of the component node. Each child's FullPropName is looked up as
    ''' a component in the designer container, and its subtree is handed to ExportPropertyNodes.
    ''' </summary>
    Private Sub ExportToResxForControlsSingleCulture(ByVal LangColumn As Integer, ByVal CompName As String, ByVal oHost As IDesignerHost, ByVal Language As System.Globalization.CultureInfo)

        'The main purpose of this Sub is to enumerate the properties of an control
        'and write called directly by the property browser
        Dim CompNodeIndex As Integer
        Dim NI As Integer
        Dim NodeType As enumNodeType
        Dim CI As ControlsNodeInfo
        Dim oObj As Object
        Dim strFullPropertyName As String

        With stControls
            'get node index of component object
            modControlsTreeUtil.IndexForComponentInControlsTree(CompName, CompNodeIndex)

            If CompNodeIndex <> -1 Then

                'process all properties of object
                NI = .FirstDependent(CompNodeIndex)
                Do Until NI = -1

                    'Get node type
                    NodeType = .ItemData(NI)
                    CI = ControlsInfoArray.GetForIndex(NI)
                    'First retrieve reference to component
                    strFullPropertyName = CI.FullPropName
                    ' A child that is missing from the container is logged and skipped. The walk
                    ' goes on with its next sibling.
                    oObj = oHost.Container.Components(strFullPropertyName)
                    If oObj Is Nothing Then
                        AddError("Failed to get control object for " & strFullPropertyName)
                    Else
                        Me.oOutputPane.OutputString("Write properties for: " & strFullPropertyName & vbNewLine)
                        'Now process its properties
                        Me.ExportPropertyNodes(NI, LangColumn, oObj)
                    End If

                    'update progress
                    spProgress.Value += 1

                    NI = .NextSibling(NI)
                Loop
            End If
        End With

    End Sub

    ''' <summary>
    ''' Sets each node's text from column LangColumn onto Ctrl through property descriptors,
    ''' recursing into child objects. Failures are logged and the loop goes on.
    ''' </summary>
    Private Sub ExportPropertyNodes(ByVal ParentIndex As Integer, ByVal LangColumn As Integer, ByVal Ctrl As Object)

        Dim Count As Integer
        Dim Z As Integer
        Dim CI As ControlsNodeInfo
        Dim NodeType As enumNodeType
        Dim strNewText As String
        Dim PD As PropertyDescriptor
        Dim ex As Exception
        Dim LoopC2 As Integer
        Dim strNewEntry As String
        Dim PDSpecial As PropertyDescriptor
        Dim Index As Integer
        Dim ex2 As Exception

        With stControls
            'now process the control properties
            Count = .DependentCount(ParentIndex, 1)
            ' In a VB For loop the end value is evaluated once, so reassigning Count below does
            ' not change the range. Assignments to Z inside the loop do take effect, and Next then
            ' adds 1.
            For Z = ParentIndex + 1 To ParentIndex + Count

                NodeType = .ItemData(Z)
                CI = ControlsInfoArray.GetForIndex(Z)
                Select Case NodeType

                    Case enumNodeType.ntSimpleProperty
                        'Get text from neutral culture column
                        strNewText = .CellText(Z, LangColumn)
                        ' The value is set through the property descriptor of the designed object
                        ' rather than by writing the resource directly.
                        PD = TypeDescriptor.GetProperties(Ctrl)(CI.SimpleName)
                        If PD Is Nothing Then
                            AddError(ml_string(278, "Failed to get property descriptor for ") & CI.FullPropName)
                        Else
                            Try
                                'retrieving or setting the value should raise the changingcomponent event
                                PD.SetValue(Ctrl, strNewText)
                            Catch ex
                                AddError(ml_string(279, "Failed to update property ") & CI.FullPropName)
                            End Try
                        End If

                    Case enumNodeType.ntStringArrayObject
                        'The next step is to get the content of the
                        'node children (the elements are verbose) and put
                        'then into a stringarray, the get the property descriptor
                        'and set the value
                        Count = CI.ArrayIndexOrCount
                        PDSpecial = TypeDescriptor.GetProperties(Ctrl)(CI.SimpleName)
                        If PDSpecial Is Nothing Then
                            AddError(ml_string(278, "Failed to get property descriptor for ") & CI.FullPropName)
                        Else
                            Try
                                'retrieving or setting the value should raise the changingcomponent event
                                Dim arrStrings() As String
                                ' The element nodes are the Count rows right after the array node.
                                ' With Count = 0 this ReDim gives an empty array.
                                ReDim arrStrings(Count - 1)
                                For LoopC2 = 0 To Count - 1
                                    'now we read the verbose strings
                                    Index = Z + 1 + LoopC2
                                    strNewEntry = .CellText(Index, LangColumn)
                                    arrStrings(LoopC2) = strNewEntry
                                Next
                                'Now set property
                                PDSpecial.SetValue(Ctrl, arrStrings)
                            Catch ex2
                                AddError(ml_string(279, "Failed to update property ") & CI.FullPropName)
                            End Try
                        End If
                        'Adjust both progresses and node counter
                        Z = Z + Count
                        ' Example: an array node at Z = 10 with 3 elements reads rows 11 to 13. Z
                        ' becomes 13, Next moves to 14, and progress rises by 3 + 1 for the 4
                        ' rows.
                        spProgress.Value += Count

                    Case enumNodeType.ntChildObject
                        'It´s the child object of a complex findexmanager
                        Dim NewCtrl As Object
                        ' On success the child's subtree is processed by recursion and then
                        ' skipped here. This way its rows are not visited twice in this loop.
                        NewCtrl = GetChildViaPropertyDescriptor(Ctrl, CI.SimpleName)

                        If NewCtrl Is Nothing Then
                            AddError(ml_string(280, "Failed to get child object") & CI.FullPropName)
                            Z = Z + .DependentCount(Z, 1)
                        Else
                            '*** now process the complex findexmanager ***
                            Me.ExportPropertyNodes(Z, LangColumn, NewCtrl)
                            'Adjust loop counter to this complex findexmanager
                            Z = Z + .DependentCount(Z, 1)
                        End If

                End Select

                'update progress
                spProgress.Value += 1

            Next
        End With
    End Sub

    ''' <summary>
    ''' Counts the tree nodes that the export and compare loops will step through. Components not
    ''' found in the tree add nothing. The recordset is left at EOF.
    ''' </summary>
    Private Function ProgressMaxForResXForControls(ByVal rsComponents As ADODB.Recordset) As Integer

        'This function calculates the total number of nodes to be
        'enumerated when exporting to resx
        Dim CompName As String
        Dim CompIdx As Integer

        Dim lSum As Integer = 0
        With Me.stControls
            'Moveto first
            MoveFirst(rsComponents)
            'Iterate through all components
            Do While Not rsComponents.EOF
                CompName = CStr(rsComponents.Fields("Component").Value)
                'Get the property node
                IndexForComponentInControlsTree(CompName, CompIdx)
                If CompIdx <> -1 Then
                    'Simply add the count of dependent nodes to the total value
                    lSum += .DependentCount(CompIdx, 1)
                End If
                rsComponents.MoveNext()
            Loop
        End With

        Return lSum

    End Function

    ''' <summary>
    ''' Returns the child object named by SimplePropName, or Nothing on any failure, including a
    ''' missing descriptor. Callers treat Nothing as an error.
    ''' </summary>
    Private Function GetChildViaPropertyDescriptor(ByVal Ctrl As Object, ByVal SimplePropName As String) As Object

        'Return value
        Dim oRet As Object = Nothing
        Try

            Dim PD As PropertyDescriptor
            ' A name without the left bracket is a plain property. Otherwise it is a collection
            ' property followed by a bracketed index.
            If SimplePropName.IndexOf(modGlobal.CurrentProject.LeftBracket) = -1 Then
                'get child object directly
                PD = TypeDescriptor.GetProperties(Ctrl)(SimplePropName)
                If PD Is Nothing Then Exit Try
                'retrieving or setting the value should raise the changingcomponent event
                oRet = PD.GetValue(Ctrl)
            Else
                'get child object by value of its collection property
                Dim astrProps() As String
                astrProps = SimplePropName.Split(modGlobal.CurrentProject.DelimiterBrackets)
                'should be an collection
                PD = TypeDescriptor.GetProperties(Ctrl)(astrProps(0))
                If PD Is Nothing Then Exit Try
                'should be a collection object
                Dim objColl As Object
                objColl = PD.GetValue(Ctrl)
                'is it a string or integer indexed property?
                Dim strIndex As String
                Dim iIndex As Integer
                If astrProps(1).Chars(0) = """"c Then
                    ' A quoted index is a string key. For a part like "Key" with its quotes,
                    ' Substring(1, Length - 2) gives Key.
                    strIndex = astrProps(1).Substring(1, astrProps(1).Length - 2)
                    'retrieve control value
                    oRet = objColl.Item(strIndex)
                Else 'int-indexed property
                    iIndex = Convert.ToInt32(astrProps(1))
                    Try
                        ' Item is called late bound, which works under Option Strict Off. If it
                        ' throws, the collection is read through ICollection instead.
                        oRet = objColl.Item(iIndex)
                    Catch
                        'The collection classes don´t support the item method, so we must resort to indexed properties
                        'first get the count
                        Dim C2 As System.Collections.ICollection
                        C2 = objColl
                        ' The size in a VB array declaration is the upper bound, so arrObj has
                        ' Count + 1 slots. CopyTo fills them from index 0.
                        Dim arrObj(C2.Count) As Object
                        'just copy it to an array
                        C2.CopyTo(arrObj, 0)
                        'now get the correct item
                        oRet = arrObj(iIndex)
                    End Try
                End If
            End If

        Catch
            oRet = Nothing
        End Try

        Return oRet

    End Function

    ''' <summary>
    ''' Writes one text into the designer of the node's component for Culture, where Nothing means
    ''' neutral. The object path is resolved from FullPropName.
    ''' </summary>
    Private Sub StoreSingleStringToDesigner(ByVal Index As Integer, ByVal Culture As System.Globalization.CultureInfo, ByVal NewText As String)

        Dim CNI As ControlsNodeInfo = modGlobal.ControlsInfoArray.GetForIndex(Index)
        Dim CompName As String = CNI.ComponentName

        Dim oObj As Object

        Dim VBPITem As ProjectItem = modVSNetUtil.GetPit(CompName)
        Dim NodeType As enumNodeType = stControls.ItemData(Index)

        'Moveto the property
        Dim PD As PropertyDescriptor
        Dim strFullPropertyName As String
        Dim strPropertyParts() As String
        strFullPropertyName = CNI.FullPropName
        'Split it into single parts
        strPropertyParts = strFullPropertyName.Split(Me.DelimiterDot)
        If AddInSettings.ShowDebugMessages Then
            Me.oOutputPane.OutputString("Store text to property: " & strFullPropertyName & vbNewLine)
            If Culture Is Nothing Then
                Me.oOutputPane.OutputString("Neutral culture" & vbNewLine)
            Else
                Me.oOutputPane.OutputString("Culture: " & Culture.EnglishName & vbNewLine)
            End If
        End If

        Dim Designerhost As IDesignerHost
        Dim Doc As EnvDTE.Document
        Dim win As Window
        Dim HasDesigner, WasOpen As Boolean
        'Retrieve the designer window for the dialog
        GetCultureSpecificDesignerWindow(VBPITem, Designerhost, Doc, win, HasDesigner, WasOpen, Culture, True)

        'Ensure visibility of window
        win.Visible = True
        Dim ctrlName As String = strPropertyParts(0)
        'first part should be the name of the component
        oObj = Designerhost.Container.Components(ctrlName)
        If oObj Is Nothing Then
            AddError("Failed to get object " & ctrlName)
        Else
            'Now iterate on all parts of the control where necassary (index i = 1..-2)
            Dim Z As Integer
            For Z = 1 To strPropertyParts.Length - 2

                'get child object
                Dim Part As String
                Part = strPropertyParts(Z)
                oObj = GetChildViaPropertyDescriptor(oObj, Part)

                If oObj Is Nothing Then
                    AddError(ml_string(423, "Failed to get child object ") & CNI.FullPropName)
                End If

            Next
        End If

        If Not oObj Is Nothing Then

            'Retrieve property descriptor
            PD = TypeDescriptor.GetProperties(oObj)(CNI.SimpleName)
            If PD Is Nothing Then
                AddError(ml_string(278, "Failed to get property descriptor for ") & CNI.FullPropName)
            Else

                Select Case NodeType

                    Case enumNodeType.ntSimpleProperty
                        Try
                            'retrieving or setting the value should raise the changingcomponent event
                            PD.SetValue(oObj, NewText)
                        Catch ex As Exception
                            AddError(ml_string(279, "Failed to update property ") & CNI.FullPropName)
                        End Try

                    Case enumNodeType.ntStringArrayElement
                        'The next step is to get the content of a stringarray object
                        'so we retrieve it´s name of the CNI property and adjust it via index.
                        'For all other indexed properties and collection we don´t need to do
                        'anything because there we work on the screen and not an the collections.
                        Dim LI As Integer
                        LI = CNI.ArrayIndexOrCount
                        Try
                            'retrieving or setting the value should raise the changingcomponent event
                            Dim arrStrings() As String
                            ' For element nodes, ArrayIndexOrCount is the element index; the
                            ' export and compare use it as the element count on array nodes. The
                            ' whole array is read, one entry replaced and the array set back
                            ' through the descriptor.
                            arrStrings = PD.GetValue(oObj)
                            arrStrings(LI) = NewText
                            PD.SetValue(oObj, arrStrings)
                        Catch ex1 As Exception
                            AddError(ml_string(279, "Failed to update property ") & CNI.FullPropName)
                        End Try

                End Select

            End If
        End If

    End Sub

#End Region

#Region " Compare resources "

    ''' <summary>
    ''' Queues a compare for every language plus the neutral culture, with neutral last. Each
    ''' language step is preceded by a component count check.
    ''' </summary>
    Private Sub CompareResourcesForControlsAsync()

        Me.ActionList = New clsActionList

        'Disable userinterface
        Me.EnableUserInterface(False)
        Me.cboProjects.Visible = False
        Me.cboProjects.Dock = DockStyle.None
        Me.spProgress.Visible = True
        Me.spProgress.Dock = DockStyle.Top
        System.Windows.Forms.Application.DoEvents()

        'First count the number of components that´ve properties in the database
        Dim rsComponents As ADODB.Recordset
        Dim lCount As Integer
        rsComponents = modGlobal.CurrentProject.Pdb.Execute("SELECT DISTINCT Component FROM Properties")
        lCount = Me.ProgressMaxForResXForControls(rsComponents)
        'don´t forget the number of cultures and the neutral culture...
        lCount *= (modGlobal.CurrentProject.Languages.Count + 1)

        ' Example: 12 tree nodes and 2 project languages give 12 × 3 = 36 progress steps.
        If lCount > 0 Then
            'Set progres limit
            With Me.spProgress
                .Text = ml_string(281, "Comparing database to resources")
                .Value = 0
                .Maximum = lCount
                .Minimum = 0
            End With

            Dim CompName As String
            Dim VBPITem As ProjectItem
            Dim lci As MyCultureInfo

            'Moveto first
            modDbUtil.MoveFirst(rsComponents)
            'Iterate through all components
            Do While Not rsComponents.EOF

                CompName = CStr(rsComponents.Fields("Component").Value)
                VBPITem = modVSNetUtil.GetPit(CompName)
                If Not VBPITem Is Nothing Then
                    'Select projectitem
                    Me.ActionList.AddNewPitAction(enumActionType.atOpenDesignerForPit, VBPITem)
                    'Iterate through all cultures
                    For Each lci In modGlobal.CurrentProject.Languages
                        'Activate Culture
                        Me.ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, lci)
                        'Ensure that the component exists
                        Me.ActionList.AddNewAction(enumActionType.atCheckComponentCount)
                        'Compare control properties
                        Me.ActionList.AddNewAction(enumActionType.atCompareProperties)
                    Next
                    'Set language to neutral
                    Me.ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, Nothing)
                    'Compare control properties
                    Me.ActionList.AddNewAction(enumActionType.atCompareProperties)
                    'close conditional
                    Me.ActionList.AddNewAction(enumActionType.atCloseConditional)
                End If

                rsComponents.MoveNext()
            Loop
        End If
        rsComponents.Close()

        'Do the job
        Me.DoNextAction()

    End Sub

    ''' <summary>
    ''' Checks each direct child component of the component node in the designer, then colours its
    ''' property cells for LangColumn.
    ''' </summary>
    Private Sub CompareResourcesForControlsSingleCulture(ByVal LangColumn As Integer, ByVal CompName As String, ByVal oHost As IDesignerHost)

        Dim CompNodeIndex As Integer
        Dim NI As Integer
        Dim NodeType As enumNodeType
        Dim CI As ControlsNodeInfo
        Dim oObj As Object
        Dim strFullPropertyName As String

        With stControls
            'get node index of component object
            modControlsTreeUtil.IndexForComponentInControlsTree(CompName, CompNodeIndex)

            If CompNodeIndex <> -1 Then

                'process all properties of object
                NI = .FirstDependent(CompNodeIndex)
                Do Until NI = -1

                    'Get node type
                    NodeType = .ItemData(NI)
                    CI = ControlsInfoArray.GetForIndex(NI)
                    'First retrieve reference to component
                    strFullPropertyName = CI.FullPropName
                    oObj = oHost.Container.Components(strFullPropertyName)
                    If oObj Is Nothing Then
                        'No object - control should exist on every form
                        AddError(ml_string(278, "Failed to get property descriptor for ") & strFullPropertyName)
                    Else
                        'Now process its properties
                        Me.CompareResourcesForPropertyNodes(NI, LangColumn, oObj)
                    End If

                    'update progress
                    spProgress.Value += 1

                    NI = .NextSibling(NI)
                Loop
            End If
        End With

    End Sub

    ''' <summary>
    ''' Compares the designer value of each property with the tree text in column LangColumn. The
    ''' cell text stays unchanged; the designer value is stored as the cell's item data string, and
    ''' the back colour shows the result.
    ''' </summary>
    Private Sub CompareResourcesForPropertyNodes(ByVal ParentIndex As Integer, ByVal LangColumn As Integer, ByVal Ctrl As Object)

        Dim Count As Integer
        Dim Z As Integer
        Dim CI As ControlsNodeInfo
        Dim NodeType As enumNodeType
        Dim PD As PropertyDescriptor
        Dim ex As Exception
        Dim LoopC2 As Integer
        Dim strNewEntry As String
        Dim PDSpecial As PropertyDescriptor
        Dim Index As Integer
        Dim ex2 As Exception

        With stControls
            'now process the control properties
            Count = .DependentCount(ParentIndex, 1)
            For Z = ParentIndex + 1 To ParentIndex + Count

                'Get node type
                NodeType = .ItemData(Z)
                'Get node info
                CI = ControlsInfoArray.GetForIndex(Z)
                Select Case NodeType

                    Case enumNodeType.ntSimpleProperty
                        Dim strExisting As String
                        'Get existing text
                        strExisting = .CellText(Z, LangColumn)
                        'Retrieve property descriptor
                        PD = TypeDescriptor.GetProperties(Ctrl)(CI.SimpleName)
                        If PD Is Nothing Then
                            AddError(ml_string(278, "Failed to get property descriptor for ") & CI.FullPropName)
                        Else
                            Try
                                'retrieving or setting the value should raise the changingcomponent event
                                Dim strCtrlText As String
                                Dim clrBackColor As Color
                                ' Under Option Strict Off, the value is converted to String
                                ' implicitly. A failed conversion ends up in the Catch.
                                strCtrlText = PD.GetValue(Ctrl)
                                clrBackColor = Color.White
                                ' White means equal, or both empty. Lavender means the designer
                                ' value is empty while the tree has text. PapayaWhip means both
                                ' have text and differ; Equals compares case sensitively.
                                If strCtrlText Is Nothing OrElse strCtrlText.Length = 0 Then
                                    If strExisting.Length > 0 Then clrBackColor = Color.Lavender
                                ElseIf Not strCtrlText.Equals(strExisting) Then
                                    clrBackColor = Color.PapayaWhip
                                End If
                                .CellItemDataString(Z, LangColumn) = strCtrlText
                                .CellBackColor(Z, LangColumn) = OLECvt.ToOleColor(clrBackColor)
                            Catch ex
                                AddError(ml_string(279, "Failed to update property ") & CI.FullPropName)
                            End Try
                        End If

                    Case enumNodeType.ntStringArrayObject
                        'The next step is to get the content of the
                        'node children (the elements are verbose) and put
                        'then into a stringarray, the get the property descriptor
                        'and set the value
                        Count = CI.ArrayIndexOrCount
                        PDSpecial = TypeDescriptor.GetProperties(Ctrl)(CI.SimpleName)
                        If PDSpecial Is Nothing Then
                            AddError(ml_string(278, "Failed to get property descriptor for ") & CI.FullPropName)
                        Else
                            Try
                                'retrieving or setting the value should raise the changingcomponent event
                                Dim arrStrings() As String
                                arrStrings = PDSpecial.GetValue(Ctrl)
                                ' An exception on any element, such as an array shorter than
                                ' Count, stops colouring the rest of this array. One error is
                                ' logged.
                                For LoopC2 = 0 To Count - 1
                                    'now we read the verbose strings
                                    Index = Z + 1 + LoopC2
                                    strNewEntry = .CellText(Index, LangColumn)
                                    Dim strCtrlText As String
                                    Dim clrBackColor As Color
                                    strCtrlText = arrStrings(LoopC2)
                                    clrBackColor = Color.White
                                    If strCtrlText Is Nothing OrElse strCtrlText.Length = 0 Then
                                        If strNewEntry.Length > 0 Then clrBackColor = Color.Lavender
                                    ElseIf Not strCtrlText.Equals(strNewEntry) Then
                                        clrBackColor = Color.PapayaWhip
                                    End If
                                    .CellItemDataString(Index, LangColumn) = strCtrlText
                                    .CellBackColor(Index, LangColumn) = OLECvt.ToOleColor(clrBackColor)
                                Next
                            Catch ex2
                                AddError(ml_string(279, "Failed to update property ") & CI.FullPropName)
                            End Try
                        End If
                        'Adjust both progresses and node counter
                        Z = Z + Count
                        spProgress.Value += Count

                    Case enumNodeType.ntChildObject
                        'It´s the child object of a complex findexmanager
                        Dim NewCtrl As Object
                        NewCtrl = GetChildViaPropertyDescriptor(Ctrl, CI.SimpleName)

                        If NewCtrl Is Nothing Then
                            AddError(ml_string(280, "Failed to get child object") & CI.FullPropName)
                            Z = Z + .DependentCount(Z, 1)
                        Else
                            '*** now process the complex findexmanager ***
                            Me.CompareResourcesForPropertyNodes(Z, LangColumn, NewCtrl)
                            'Adjust loop counter to this complex findexmanager
                            Z = Z + .DependentCount(Z, 1)
                        End If

                End Select

                'update progress
                spProgress.Value += 1

            Next
        End With
    End Sub

    ''' <summary>
    ''' Compares the string resource files in the project folder with the source tree. Column 2 is
    ''' used for the neutral file, and each language uses its own SourceColumn.
    ''' </summary>
    Private Sub CompareResourcesForSourceCode()

        Dim Lang As MyCultureInfo
        Dim VBProjectFile As String
        VBProjectFile = modGlobal.CurrentProject.Project.FullName
        Dim VBProjectPath As String
        Dim VBResXFileName As String
        Dim strTempFileName As String
        VBProjectPath = System.IO.Path.GetDirectoryName(VBProjectFile)

        'First update the neutral culture column
        strTempFileName = "MultiLang.ResX"
        VBResXFileName = VBProjectPath & "\" & strTempFileName
        'Update the neutral culture column
        Me.CompareResourcesForSourceCodeSingleCulture(2, VBResXFileName)

        For Each Lang In modGlobal.CurrentProject.Languages
            ' For a culture named de-DE the file is MultiLang.de-DE.ResX.
            strTempFileName = "MultiLang." & Lang.CultureInfo.Name & ".ResX"
            'first create the filename
            VBResXFileName = VBProjectPath & "\" & strTempFileName
            'Update the culture column
            Me.CompareResourcesForSourceCodeSingleCulture(Lang.SourceColumn, VBResXFileName)
        Next
    End Sub

    ''' <summary>
    ''' Colours the enabled source string rows for one column against one resx file, with the same
    ''' colour rule as the controls compare. A missing file throws FileNotFoundException inside this
    ''' Try, and the column is left unchanged.
    ''' </summary>
    Private Sub CompareResourcesForSourceCodeSingleCulture(ByVal LangColumn As Integer, ByVal ResXFileName As String)

        'open the resx file and enumerate the stringtable
        Try

            Dim reader As ResXResourceReader = New ResXResourceReader(ResXFileName)
            Dim sources As ResourceSet = New ResourceSet(reader)

            Dim I As Integer

            Dim NodeType As enumNodeType
            Dim strResXText As String
            Dim strExisting As String

            Dim SCNI As SourceNodeInfo

            With stSource
                'now search all string literals for the entry and update the translated
                'text column
                For I = 0 To .ListCount - 1
                    NodeType = .ItemData(I)
                    If NodeType = enumNodeType.ntSourceCodeStringEnabled Then
                        SCNI = modGlobal.SourceInfoArray.GetForIndex(I)

                        strExisting = .CellText(I, LangColumn)
                        ' Entries are looked up by StringID as text. A missing key gives Nothing,
                        ' which shows as Lavender when the tree has text.
                        strResXText = sources.GetString(SCNI.StringID.ToString())
                        'so we can now look how the strings match
                        Dim clrBackColor As Color
                        clrBackColor = Color.White
                        If strResXText Is Nothing OrElse strResXText.Length = 0 Then
                            If strExisting.Length > 0 Then clrBackColor = Color.Lavender
                        ElseIf Not strResXText.Equals(strExisting) Then
                            clrBackColor = Color.PapayaWhip
                        End If
                        .CellItemDataString(I, LangColumn) = strResXText
                        .CellBackColor(I, LangColumn) = OLECvt.ToOleColor(clrBackColor)
                    End If
                Next 'I
            End With

        Catch ex As System.IO.FileNotFoundException
            'This is not a probelm
        End Try

    End Sub


#End Region

End Class
