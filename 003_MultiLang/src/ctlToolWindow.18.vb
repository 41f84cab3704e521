' Scans the forms and user controls of the current project for string properties set in
' InitializeComponent, and fills the Controls tree with one node per class and one child row per
' property found. Each row is linked to a ControlsNodeInfo record at the same index and gets a
' string ID. A new ID is created when none exists, the project has an original language and the
' value is not empty. The progress control advances once per project item while the scan runs. The
' language-change code sets the toolbar tooltips, tab captions and tree column headings through
' ml_string, each with an English default.
Option Strict Off
Option Explicit On 

Imports SftTree.SftTree
Imports Microsoft.VisualStudio.VCCodeModel
Imports VB = Microsoft.VisualBasic
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

#End Region

#Region " Node reinitialisation structures "

    ''' <summary>
    ''' Holds everything needed to rebuild one Controls-tree row: its node type, info index, tree
    ''' level, linked ControlsNodeInfo record, picture and displayed texts.
    ''' </summary>
    Private Structure ControlsNodeReinitInfo
        Public NodeType As enumNodeType
        Public InfoIndex As Integer
        Public Level As Integer
        Public cni As ControlsNodeInfo
        Public Bitmap As System.Drawing.Bitmap
        Public Name As String
        Public ControlType As String
        Public CurrentText As String
    End Structure

    ''' <summary>
    ''' The Source-tree counterpart of ControlsNodeReinitInfo, carrying a SourceNodeInfo record and
    ''' plain text instead of a picture and control type.
    ''' </summary>
    Private Structure SourceNodeReinitInfo
        Public NodeType As enumNodeType
        Public InfoIndex As Integer
        Public Level As Integer
        Public sni As SourceNodeInfo
        Public Text As String
        Public CurrentText As String
    End Structure

#End Region

#Region "  Enums to reference image index in ImageList control "

    Private Enum enumCheckBoxImages
        cbiChecked = 0
        cbiUnchecked = 1
    End Enum

    Private Enum enumComponentImages
        ciControl = 0
        ciForm = 1
    End Enum

    Private Enum enumShowHideImages
        shiSun = 0
        shiMoon = 1
    End Enum

    ''' <summary>
    ''' The values must follow the image order in the list they index, so inserting a member shifts
    ''' every later index.
    ''' </summary>
    Private Enum enumToolbarImages
        tiDatabase = 0
        tiDataSheet = 1
        tiRefresh = 2
        tiPlus = 3
        tiOpenDb = 4
        tiResource = 5
        tiMask = 6
        tiGotoLine = 7
        tiSearch = 8
        tiSearchNext = 9
        tiSearchPrev = 10
        tiDifference = 11
        tiAddDialog = 12
        tiFont = 13
        tiChangeLanguage = 14
        tiRemoveLanguage = 15
        tiStringId = 16
        tiExcel = 17
        tiInfo = 18
        tiCopy = 19
        tiCopyToCurrent = 20
        tiCopyFromCurrent = 21
        tiRemoveTrans = 22
        tiTest = 23
        tiHome = 24
        tiBackToNeutral = 25
        tiSwitch = 26
        tiHelp = 27
        tiSunSelect = 28
        tiPlusMinus = 29
        tiExpandAll = 30
        tiCollapseAll = 31
        tiForm = 32
        tiSource = 33
        tiProject = 34
        tiRuntime = 35
        tiDown = 36
        tiOne = 37
        tiTwo = 38
        tiThree = 39
        tiFour = 40
        tiRedCross = 41
        tiTools = 42
        tiEnvelope = 43
        tiEscape = 44
        tiVerbatim = 45
        tiSun = 46
        tiSunGrey = 47
        tiMoon = 48
        tiPocketPC = 49
    End Enum

#End Region

#Region " Scan Initialize Components "

    ''' <summary>
    ''' Each project item is visited once; for every class in it that derives from Form or
    ''' UserControl and has an InitializeComponent, the lines of that method are matched one by one
    ''' against RE_STR. ActionPreScanControls and ActionPostScanControls bracket the whole scan.
    ''' </summary>
    Private Sub ScanInitializeComponents()
        'This method searches the InitializeComponent function of Forms and UserControls
        '  for properties that we want to internationalize:

        ' If a property has no string ID yet,
        ' create a new string ID here, and use it for the relevant properties.


        '----------------------------  DECLARATIONS  -----------------------------------
        Dim prjFile As EnvDTE.ProjectItem, iIndex As Integer
        Dim ccFormOrControl As enumFormOrControl
        Dim sAncestor As String
        Dim classElement, funcElement As EnvDTE.CodeElement
        Dim iStartLine As Integer, iEndLine As Integer
        Dim classInfo As ControlsNodeInfo
        Dim iStringID As Integer, bNewProp As Boolean
        Dim sLine As String, oPoint As EnvDTE.EditPoint
        Dim iLine As Integer
        Dim oMatch As Match
        Dim bIsEmpty As Boolean
        Dim sPropertyName As String, sPropertyValue As String
        Dim sgName As System.Text.RegularExpressions.Group
        Dim sgValue As System.Text.RegularExpressions.Group
        Dim iNode As Integer
        Dim iChild As Integer
        Dim projitems As clsProjectItemArray
        '-------------------------------------------------------------------------------

        Const RE_STR As String = "(?:Me|this)\.(?<prop>[^ =]*)\s*=\s*""(?<text>.*)"""
        ' Matches VB "Me." or C# "this." assignments of a string literal, ignoring case; for
        ' example Me.Button1.Text = "OK" gives prop "Button1.Text" and text "OK". The text group
        ' is greedy, so it runs to the last quote on the line.
        Dim re As New System.Text.RegularExpressions.Regex(RE_STR, RegexOptions.IgnoreCase)

        ' Saving first means the code model and edit points read the text as it stands in the
        ' editors.
        Call oDte.ExecuteCommand("File.SaveAll")

        projitems = New clsProjectItemArray(CurrentProject.Project)
        
        ' The range is 0 to the number of project items, so the bar reaches its maximum after the
        ' last item.
        With spProgress
            .Text = "Scanning InitializeComponent()"
            .Value = 0
            .Maximum = projitems.Count
            .Minimum = 0
        End With

        ActionPreScanControls()

        With stControls

            'Check every .vb file in project
            For Each prjFile In projitems

                ' Classes of a single file are handled in the order clsClassArray returns them.
                For Each classElement In New clsClassArray(prjFile)

                    Dim oCodeClass As EnvDTE.CodeClass
                    oCodeClass = classElement

                    'Look for inherits from System.Windows.Forms.Form or UserControl
                    Try 'Needed due to VB6 controls which give an error on IsDerivedFrom
                        ' Form is tested before UserControl; any exception from IsDerivedFrom
                        ' leaves the class as Neither, so it is skipped below.
                        If oCodeClass.IsDerivedFrom("System.Windows.Forms.Form") Then
                            ccFormOrControl = enumFormOrControl.Form
                            sAncestor = "System.Windows.Forms.Form"
                        ElseIf oCodeClass.IsDerivedFrom("System.Windows.Forms.UserControl") Then
                            ccFormOrControl = enumFormOrControl.Control
                            sAncestor = "System.Windows.Forms.UserControl"
                        Else
                            ccFormOrControl = enumFormOrControl.Neither
                            sAncestor = ""
                        End If
                    Catch
                        ccFormOrControl = enumFormOrControl.Neither
                        sAncestor = ""
                    End Try

                    If Not ccFormOrControl = enumFormOrControl.Neither Then

                        ' Classes without an InitializeComponent method get no node at all.
                        funcElement = FindFunctionRecursive2(classElement, "InitializeComponent")
                        If funcElement IsNot Nothing Then

                            iStartLine = funcElement.StartPoint.Line
                            iEndLine = funcElement.EndPoint.Line

                            ' Insert a top level node for the form/control, right under "The components"
                            iNode = GetComponentTypeNode(stControls, sAncestor)

                            ' Inserting at iNode + 1 puts the class row directly beneath the node
                            ' that GetComponentTypeNode returns for its base type.
                            iIndex = .InsertItem(iNode + 1, oCodeClass.Name)

                            ' Level 1 rows marked ntComponent are the class rows; their property
                            ' rows are added at level 2 below.
                            .ItemData(iIndex) = enumNodeType.ntComponent
                            .ItemLevel(iIndex) = (1)

                            .ItemDataString(iIndex) = oCodeClass.Name
                            ' Add to ControlsInfoArray. Its index will be the
                            ' index of the node in the tree control.
                            classInfo = ControlsInfoArray.AddNewForIndex(iIndex)
                            ' StringID and ArrayIndexOrCount of -1 mark a class row that has no
                            ' string and is not an array.
                            With classInfo
                                .ComponentName = prjFile.Name
                                .FullPropName = ""
                                .SimpleName = oCodeClass.Name
                                .StringID = -1
                                .ArrayIndexOrCount = -1
                                .ClassName = oCodeClass.Name
                            End With

                            ' Only iLine changes from one pass to the next; GetLines(iLine, iLine
                            ' + 1) returns that single line.
                            oPoint = funcElement.StartPoint.CreateEditPoint
                            For iLine = iStartLine To iEndLine
                                ' CodeModel StartPoint seems out by 1 in VsNet!
                                sLine = oPoint.GetLines(iLine, iLine + 1)
                                ' Only the first assignment on a line is matched, so each matching
                                ' line gives exactly one property row.
                                oMatch = re.Match(sLine)
                                If oMatch.Success Then
                                    sgName = oMatch.Groups("prop")
                                    sgValue = oMatch.Groups("text")

                                    sPropertyName = sgName.Value
                                    sPropertyValue = sgValue.Value
                                    ' For this project kind, doubled quotes inside the literal
                                    ' collapse to one quote; for every other kind the
                                    ' backslash-escaped quote is unescaped instead.
                                    If CurrentProject.Project.Kind = "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}" Then
                                        sPropertyValue = Replace(sPropertyValue, """""", """")
                                    Else
                                        sPropertyValue = Replace(sPropertyValue, "\""", """")
                                    End If

                                    ' Adds the count of rows already under the class, so the new
                                    ' row lands after the last one; a class at row 10 with 2
                                    ' children gives 12, and the insert goes to row 13, keeping
                                    ' source order.
                                    iChild = iIndex + .DependentCount(iIndex, 1)

                                    ' The property name is both the row label and its
                                    ' ItemDataString, and is reused as the resource name.
                                    iChild = .InsertItem(iChild + 1, sPropertyName)
                                    .ItemLevel(iChild) = (2)

                                    .ItemDataString(iChild) = sPropertyName

                                    '   Create a record in the ControlsInfoArray at the same index
                                    '   as the row.
                                    classInfo = ControlsInfoArray.AddNewForIndex(iChild)

                                    With classInfo
                                        .ComponentName = prjFile.Name
                                        .FullPropName = sPropertyName
                                        .SimpleName = sPropertyName
                                        .StringID = -1
                                        .ArrayIndexOrCount = -1
                                        .ResourceName = sPropertyName
                                    End With

                                    ' The font setup runs before the cells are filled, so it
                                    ' applies to the new row as a whole.
                                    InitFontsInControlsTree(iChild)

                                    ' Storing Property Value in the tree will allow searching quicker
                                    .CellText(iChild, 3) = sPropertyValue

                                    ' An empty literal is passed on to GetStringID and also blocks
                                    ' creating a new string below.
                                    bIsEmpty = (sPropertyValue = "")

                                    ' The property name is passed as both the full and the simple
                                    ' name, since these lines give no array index.
                                    iStringID = GetStringID(prjFile.Name, _
                                                sPropertyName, sPropertyName, bNewProp, classInfo.IsHidden, _
                                                False, False, bIsEmpty)

                                    ' A missing ID gets a new string only when an original
                                    ' language is set and the value is not empty; iStringID is
                                    ' passed in so the call can supply the new ID.
                                    If iStringID = -1 Then
                                        If CurrentProject.OriginalLanguage IsNot Nothing AndAlso Not (sPropertyValue = "") Then
                                            Call NewPropertyWithString(prjFile.Name, sPropertyName, _
                                               sPropertyName, sPropertyValue, iStringID)
                                            bNewProp = True
                                        End If
                                    End If

                                    ' Store StringID in ControlsInfoArray
                                    classInfo.StringID = iStringID

                                    ' Rows that still have -1 keep an empty ID column.
                                    If iStringID <> -1 Then
                                        ' Place StringID into Controls Treeview
                                        .CellText(iChild, 2) _
                                            = CStr(iStringID)
                                    End If
                                    ' Without check boxes the row shows no check state, but
                                    ' bNewProp still chooses the node type below.
                                    If AddInSettings.ShowCheckBoxesInControlsTab Then
                                        If bNewProp Then
                                            ' Check the checkbox on the current row
                                            .CellPicture(iChild, 0) _
                                                = mPicChecked
                                        Else
                                            ' Remove the check mark in the current row.
                                            .CellPicture(iChild, 0) _
                                                = mPicUnchecked
                                        End If
                                    End If
                                    ' The moon picture marks a hidden row and the sun picture a
                                    ' visible one.
                                    If classInfo.IsHidden = True Then
                                        .LabelPicture(iChild) = mPicMoon
                                    Else
                                        .LabelPicture(iChild) = mPicSun
                                    End If

                                    ' Place each other language string next to the ID in the tree
                                    UpdateLanguageColumnsForCtrl(iStringID, _
                                                          iChild, _
                                                          bNewProp)

                                    ' The node type follows the check box, as in AddPropertyNodes.
                                    If bNewProp Then
                                        ' A row shown as checked becomes an active simple
                                        ' property; an unchecked one is stored as disabled.
                                        .ItemData(iChild) = enumNodeType.ntSimpleProperty
                                    Else
                                        .ItemData(iChild) = enumNodeType.ntSimplePropertyDisabled
                                    End If
                                End If
                            Next iLine
                        End If
                    End If
                Next classElement
                ' The bar advances after all classes of an item are done, so an item with many
                ' forms shows as one step.
                spProgress.Value = spProgress.Value + 1
            Next prjFile
        End With

        ' Called once, after the last project item, to close what ActionPreScanControls began.
        ActionPostScanControls()
    End Sub
#End Region

#Region " Language Changed Handler - Build Tab Labels and Column Headings "


    ''' <summary>
    ''' Tooltips and tab captions are refreshed first, then the headings of both trees. IDs 364 and
    ''' 365 are shared, so "ID" and "Current Text" read the same in both trees; they label the
    ''' columns the scan fills (2 and 3 in stControls).
    ''' </summary>
    Private Sub LanguageChangedHandler()
        ml_UpdateControls()
        With stControls
            .ColumnText(0) = ml_string(132, "Name")
            .ColumnText(1) = ml_string(363, "Class Name")
            .ColumnText(2) = ml_string(364, "ID")
            .ColumnText(3) = ml_string(365, "Current Text")
        End With
        With stSource
            .ColumnText(0) = ml_string(366, "Module / Line / Column")
            .ColumnText(1) = ml_string(364, "ID")
            .ColumnText(2) = ml_string(365, "Current Text")
        End With
    End Sub

#Region " ml_UpdateControls "
    ''' <summary>
    ''' Each ml_string call takes a string ID and the English text used as its default; the With
    ''' block is needed only for the two tab page captions.
    ''' </summary>
    Private Sub ml_UpdateControls()

        With Me
            ' Set the descriptive tooltips from the ToolbarItems
            tbRefresh.ToolTipText = ml_string(8, "Refresh the project trees")
            tbAddLanguage.ToolTipText = ml_string(9, "Add a new language to the project")
            tbResources.ToolTipText = ml_string(10, "Export or Import Resources")
            tbAddDialog.ToolTipText = ml_string(11, "Add a Select Language Dialog to your Project")
            tbExcel.ToolTipText = ml_string(12, "Import from or Export to an Excel file")
            tbProjectProperties.ToolTipText = ml_string(385, "Edit Project Properties")
            tbPlusMinus.ToolTipText = ml_string(380, "Expand or Collapse Items")
            tbGotoLine.ToolTipText = ml_string(13, "Goto string selected in edit window")
            tbHideHidden.ToolTipText = ml_string(14, "Actually hide the hidden lines")
            tbSearch.ToolTipText = ml_string(15, "Search for a string")
            tbSearchNext.ToolTipText = ml_string(16, "Search for the next string")
            tbSearchPrev.ToolTipText = ml_string(17, "Search for the previous string")
            tbCopy.ToolTipText = ml_string(18, "Advanced string copy dialog")
            tbSetup.ToolTipText = ml_string(19, "Setup options")
            tbToolsMenu.ToolTipText = ml_string(394, "Tools")
            tbHelpMenu.ToolTipText = ml_string(395, "Information, Help and Feedback")
            tbAllNeutral.ToolTipText = ml_string(22, "Return all Forms (etc) Designers to the Neutral Language")

            ' Set up the tab page names
            .tpControls.Text = ml_string(25, "Controls")
            .tpSource.Text = ml_string(27, "Source Code")

        End With

    End Sub
#End Region


#End Region


End Class
