Imports EnvDTE
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports Microsoft
Imports System.Reflection
Imports System.ComponentModel
Imports stdole
Imports System.Runtime.InteropServices
Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Web.HttpUtility

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"
#End Region

#Region "Queries project for information related to project and source code scan"
    'This function prepares the project to be scanned for user information.
    'At first, it opens the project database.
    'If there is no project database: Try to find it. If it is not existing, create it based on template file.
    'If there is a project database, get its version and alert if the project database was created by irreconcilable older versions.
    Private Sub ProjectInit(ByVal NewProject As clsProject)
        Dim dlgResult As DialogResult = DialogResult.OK
        CurrentProject = NewProject

        'Open project database file if it exists
        If CurrentProject.OpenExistingDatabase() = False Then
            'if the file does not exist, then copy it from a template:
            '* Create the project database file in the project directory
            '* open the database file
            '* include the database file into the project
            Dim sd As frmProjectProperties

            'create the database file
            Dim strDbFileName As String = CurrentProject.Project.FullName
            ' The database sits next to the project file and is named after it: project
            ' C:\src\App.vbproj gives C:\src\App_ml.mdb. Renaming the project therefore points to
            ' a new database file.
            strDbFileName = System.IO.Path.GetDirectoryName(strDbFileName) + "\" + System.IO.Path.GetFileNameWithoutExtension(strDbFileName) + "_ml.mdb"
            ' An existing database file is reused whichever button is pressed in the message box,
            ' because dlgResult is set to OK either way.
            If System.IO.File.Exists(strDbFileName) Then
                'if the file exists, ignore it and use it.
                clsMessage.ShowMessage(ml_string(228, "Project Database File") + ControlChars.NewLine + strDbFileName + ControlChars.NewLine + ml_string(229, "already exists.") + ControlChars.NewLine + ml_string(230, "This file will be used."), MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                dlgResult = DialogResult.OK
            ElseIf System.IO.File.Exists(AddInSettings.PdbTemplate) = False Then
                'if the file does not exist, then abort!
                clsMessage.ShowMessage(ml_string(215, "Project Database Template") + ControlChars.NewLine + AddInSettings.PdbTemplate + ControlChars.NewLine + ml_string(231, "does not exist.") + ControlChars.NewLine + ml_string(232, "The path to this file can be configured in the setup dialog."), MessageBoxButtons.OK, MessageBoxIcon.Information)
                dlgResult = DialogResult.Cancel
            Else
                System.IO.File.Copy(AddInSettings.PdbTemplate, strDbFileName)
                dlgResult = DialogResult.OK
            End If

            'include the database file into the project
            If dlgResult = DialogResult.OK Then
                CurrentProject.Project.ProjectItems.AddFromFile(strDbFileName)
                CurrentProject.OpenExistingDatabase()

                ' The properties dialog is shown only for a newly set up database, never when an
                ' existing one was opened.
                If AddInSettings.PropertiesDglForNewProjects = True Then
                    Try
                        sd = New frmProjectProperties()
                        sd.ShowProperties()
                    Finally
                        sd.Dispose()
                        sd = Nothing
                    End Try
                End If
            End If
        End If

        ' The read-only check applies to both new and existing databases, and cancels the
        ' selection.
        If dlgResult = DialogResult.OK AndAlso CurrentProject.PdbReadOnly = True Then
            clsMessage.ShowMessage(ml_string(377, "Project database is read only.") + ControlChars.NewLine + ml_string(378, "Please remove the write protection and then select the project again."), MessageBoxButtons.OK, MessageBoxIcon.Information)
            dlgResult = DialogResult.Cancel
        End If

        ' These three calls need the open, writable database, so a cancelled setup skips them.
        If dlgResult = DialogResult.OK Then
        CurrentProject.CheckDatabaseVersion() 'checks version and alerts if irreconcilable
        CurrentProject.CreateToolboxBitmapCache()
        Parser2.MlHideString = CurrentProject.MlHideCommentString
        End If

        If dlgResult = DialogResult.OK Then
            Dim ProjectKind As String = CurrentProject.Project.Kind
            Dim MlStringFileName As String
            Dim TemplateFile As String
            ' Project kinds are matched by their GUID string. For any kind not listed, both names
            ' stay empty. Unless GetPit finds an item for the empty name, this ends in the "No
            ' template file defined" message, and project selection is cancelled.
            Select Case ProjectKind
                Case VSLangProj.PrjKind.prjKindVBProject
                    MlStringFileName = "MlString.vb"
                    TemplateFile = AddInSettings.VBMlStringTemplate
                    Parser2.ParserLanguage = enumProgrammingLanguage.clVisualBasic
                Case "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}" 'Visual Basic smart device project
                    MlStringFileName = "MlString.vb"
                    TemplateFile = AddInSettings.SD_VBMlStringTemplate
                    Parser2.ParserLanguage = enumProgrammingLanguage.clVisualBasic
                Case VSLangProj.PrjKind.prjKindCSharpProject
                    MlStringFileName = "MlString.cs"
                    TemplateFile = AddInSettings.CSMlStringTemplate
                    Parser2.ParserLanguage = enumProgrammingLanguage.clCSharp
                Case "{20D4826A-C6FA-45db-90F4-C717570B9F32}" 'C# smart device project
                    MlStringFileName = "MlString.cs"
                    TemplateFile = AddInSettings.SD_CSMlStringTemplate
                    Parser2.ParserLanguage = enumProgrammingLanguage.clCSharp
                Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" 'C++ project
                    MlStringFileName = "MlString.cpp"
                    TemplateFile = AddInSettings.CPPMlStringTemplate_cpp
                    Parser2.ParserLanguage = enumProgrammingLanguage.clCpp
                Case Else
                    MlStringFileName = "" 'allow no file
                    TemplateFile = "" 'allow no template file
                    Parser2.ParserLanguage = enumProgrammingLanguage.clVisualBasic
            End Select

            Dim MlStringPit As EnvDTE.ProjectItem
            Dim stdFileName As String
            ' If GetPit throws, the item is treated as not in the project, and the file on disk is
            ' looked at instead.
            Try
                MlStringPit = GetPit(MlStringFileName)
            Catch
                MlStringPit = Nothing
            End Try
            If MlStringPit Is Nothing Then
                stdFileName = IO.Path.GetDirectoryName(CurrentProject.Project.FullName) + "\" + MlStringFileName
                If System.IO.File.Exists(stdFileName) Then
                    'if the file exists, ask for using it:
                    dlgResult = clsMessage.ShowMessage(MlStringFileName + ml_string(233, " already exists in your project directory.") + ControlChars.NewLine + _
                        ml_string(234, "Do you want to use this file?"), _
                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    If dlgResult = DialogResult.Yes Then
                        'include the file in the project
                        MlStringPit = CurrentProject.Project.ProjectItems.AddFromFile(stdFileName)
                        dlgResult = DialogResult.OK
                    ElseIf dlgResult = DialogResult.No Then
                        'delete the file - to recreate it!
                        System.IO.File.Delete(stdFileName)
                        dlgResult = DialogResult.OK
                    End If
                End If
            End If

            If dlgResult = DialogResult.OK AndAlso MlStringPit Is Nothing Then
                'if the file does not exist, then create it
                If TemplateFile.Length = 0 Then
                    clsMessage.ShowMessage(ml_string(235, "No template file defined for this type of project.") + ControlChars.NewLine + ml_string(232, "The path to this file can be configured in the setup dialog."), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    dlgResult = DialogResult.Cancel
                ElseIf System.IO.File.Exists(TemplateFile) = False Then
                    clsMessage.ShowMessage(ml_string(236, "The template file for the MlString module") + ControlChars.NewLine + TemplateFile + ControlChars.NewLine + ml_string(231, "does not exist.") + ControlChars.NewLine + ml_string(232, "The path to this file can be configured in the setup dialog."), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    dlgResult = DialogResult.Cancel
                Else
                    ' The template is added under the fixed name MlString.*, so GetPit finds it on
                    ' the next selection.
                    CurrentProject.Project.ProjectItems.AddFromTemplate(TemplateFile, MlStringFileName)
                End If
            End If

            ' The C++ header goes through the same steps as the source file, and dlgResult carries
            ' over from them. IncludeMlHeaderFile is called whatever the outcome of the header
            ' step.
            If ProjectKind = "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" Then
                'for c++ projects add a second file MlString.h.
                MlStringFileName = "MlString.h"
                TemplateFile = AddInSettings.CPPMlStringTemplate_h

                Try
                    MlStringPit = GetPit(MlStringFileName)
                Catch
                    MlStringPit = Nothing
                End Try
                If MlStringPit Is Nothing Then
                    stdFileName = IO.Path.GetDirectoryName(CurrentProject.Project.FullName) + "\" + MlStringFileName
                    If System.IO.File.Exists(stdFileName) Then
                        'if the file exists, ask for using it:
                        dlgResult = clsMessage.ShowMessage(MlStringFileName + ml_string(233, " already exists in your project directory.") + ControlChars.NewLine + _
                            ml_string(234, "Do you want to use this file?"), _
                            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        If dlgResult = DialogResult.Yes Then
                            'include the file in the project
                            MlStringPit = CurrentProject.Project.ProjectItems.AddFromFile(stdFileName)
                            dlgResult = DialogResult.OK
                        ElseIf dlgResult = DialogResult.No Then
                            'delete the file - to recreate it!
                            System.IO.File.Delete(stdFileName)
                            dlgResult = DialogResult.OK
                        End If
                    End If
                End If

                If dlgResult = DialogResult.OK AndAlso MlStringPit Is Nothing Then
                    'if the file does not exist, then create it
                    If TemplateFile.Length = 0 Then
                        clsMessage.ShowMessage(ml_string(235, "No template file defined for this type of project.") + ControlChars.NewLine + ml_string(232, "The path to this file can be configured in the setup dialog."), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        dlgResult = DialogResult.Cancel
                    ElseIf System.IO.File.Exists(TemplateFile) = False Then
                        clsMessage.ShowMessage(ml_string(236, "The template file for the MlString module") + ControlChars.NewLine + TemplateFile + ControlChars.NewLine + ml_string(231, "does not exist.") + ControlChars.NewLine + ml_string(232, "The path to this file can be configured in the setup dialog."), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        dlgResult = DialogResult.Cancel
                    Else
                        CurrentProject.Project.ProjectItems.AddFromTemplate(TemplateFile, MlStringFileName)
                    End If
                End If

                CurrentProject.IncludeMlHeaderFile("MlString.h")
            End If
        End If

        If dlgResult = DialogResult.OK Then
            'initialize toolbox
            CurrentProject.InitAttributes()
            InitLanguageColumns()

            ' True is the default handed to GetBoolAttribute, so a full rescan happens unless the
            ' project attributes say otherwise.
            Dim bAlwaysRescanSource As Boolean = True
            Dim bAlwaysRescanControls As Boolean = True
            CurrentProject.GetBoolAttribute("AlwaysRescanSource", bAlwaysRescanSource)
            CurrentProject.GetBoolAttribute("AlwaysRescanControls", bAlwaysRescanControls)


            ' The hide-comment string is set again right before scanning, as the parser uses it
            ' for every line.
            Parser2.MlHideString = CurrentProject.MlHideCommentString
            DoubleScanAsync(bAlwaysRescanSource, bAlwaysRescanControls)

            tbRefresh.Enabled = True
            tbAddLanguage.Enabled = True
            tbResources.Enabled = True
            tbAddDialog.Enabled = True
            tbExcel.Enabled = True
            tbProjectProperties.Enabled = True
            tbHideHidden.Enabled = True
            tbSearch.Enabled = True
            ' Next and previous search stay off until a search has been made.
            tbSearchNext.Enabled = False
            tbSearchPrev.Enabled = False
            tbPlusMinus.Enabled = True
            tbCopy.Enabled = True
            tbAllNeutral.Enabled = True
        Else
            'user pressed cancel while creating the project database
            cboProjects.SelectedItem = Nothing
            CurrentProject = Nothing
        End If

        ' This runs after both success and cancel, so window-dependent state follows the new
        ' CurrentProject.
        WindowEv_WindowActivated(oDte.ActiveWindow, Nothing)
    End Sub

    Private Sub ProjectClose()
        If CurrentProject IsNot Nothing Then
            ' The expand status goes first because it is stored in the project database, which is
            ' closed on the next line.
            StoreControlsExpandStatus() 'uses the project database, so store before closing it
            CurrentProject.CloseDatabase()
            CurrentProject = Nothing
        End If
        stControls.Clear()
        stSource.Clear()

        tbRefresh.Enabled = False
        tbAddLanguage.Enabled = False
        tbResources.Enabled = False
        tbAddDialog.Enabled = False
        tbExcel.Enabled = False
        tbProjectProperties.Enabled = False
        tbHideHidden.Enabled = False
        tbGotoLine.Enabled = False
        tbSearch.Enabled = False
        tbSearchNext.Enabled = False
        tbSearchPrev.Enabled = False
        tbPlusMinus.Enabled = False
        tbCopy.Enabled = False
        tbAllNeutral.Enabled = False
        cboLangauges.Enabled = False
    End Sub

    'Performs a scan of the project and shows the progress bar meanwhile.
    Private Sub ScanInitializeComponentsWrapper()
        ' Every scan starter resets this, so only the ResX comparison path sets it.
        CompareToResXMode = False

        EnableUserInterface(False)
        'hide the combobox and show the progress bar
        cboProjects.Visible = False
        cboProjects.Dock = System.Windows.Forms.DockStyle.None
        spProgress.Visible = True
        spProgress.Dock = System.Windows.Forms.DockStyle.Top
        ' DoEvents lets the swapped-in progress bar paint before the blocking scan below starts.
        System.Windows.Forms.Application.DoEvents()

        ScanInitializeComponents()

        'and reset controls
        spProgress.Visible = False
        spProgress.Dock = System.Windows.Forms.DockStyle.None
        cboProjects.Visible = True
        cboProjects.Dock = System.Windows.Forms.DockStyle.Top
        'ensure resize if toolbox needs a scroll bar
        'it is possible that control resize events are not processed until spProgress is shown
        ResizeOrLayout()
        EnableUserInterface(True)
    End Sub

    'This scan procedure creates the command queue to run it as background task later on
    Private Sub ControlsScanAsync()
        CompareToResXMode = False
        EnableUserInterface(False)
        'hide the combobox and show the progress bar
        cboProjects.Visible = False
        cboProjects.Dock = System.Windows.Forms.DockStyle.None
        spProgress.Visible = True
        spProgress.Dock = System.Windows.Forms.DockStyle.Top
        System.Windows.Forms.Application.DoEvents()

        ' A new list replaces any queue still pending. Since ActionList is WithEvents, handlers
        ' move to the new list.
        ActionList = New clsActionList
        ActionList.AddNewAction(enumActionType.atLoadControlsCountTable)
        ActionList.AddNewAction(enumActionType.atPreScanControls)
        Dim pit As EnvDTE.ProjectItem
        For Each pit In New clsProjectItemArray(CurrentProject.Project)
            'open the designer
            ActionList.AddNewPitAction(enumActionType.atOpenDesignerForPit, pit)
            ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, Nothing)
            ActionList.AddNewAction(enumActionType.atScanControlsSingleComponent)
            ActionList.AddNewAction(enumActionType.atCloseConditional)
        Next
        ActionList.AddNewAction(enumActionType.atPostScanControls)
        ActionList.AddNewAction(enumActionType.atSaveControlsCountTable)
        ' This only starts the queue. Nothing in this method re-enables the interface or restores
        ' the combobox.
        DoNextAction()
    End Sub

    'This scan procedure creates the command queue to run it as background task later on
    Private Sub SourceScanAsync()
        CompareToResXMode = False
        EnableUserInterface(False)
        'hide the combobox and show the progress bar
        cboProjects.Visible = False
        cboProjects.Dock = System.Windows.Forms.DockStyle.None
        spProgress.Visible = True
        spProgress.Dock = System.Windows.Forms.DockStyle.Top
        System.Windows.Forms.Application.DoEvents()


        ActionList = New clsActionList
        ActionList.AddNewAction(enumActionType.atScanSourceCode)
        DoNextAction()
    End Sub

    'This scan procedure creates the command queue to run it as background task later on
    Private Sub DoubleScanAsync(ByVal RescanSource As Boolean, ByVal RescanControls As Boolean)
        CompareToResXMode = False
        EnableUserInterface(False)
        'hide the combobox and show the progress bar
        cboProjects.Visible = False
        cboProjects.Dock = System.Windows.Forms.DockStyle.None
        spProgress.Visible = True
        spProgress.Dock = System.Windows.Forms.DockStyle.Top
        System.Windows.Forms.Application.DoEvents()

        ActionList = New clsActionList

        ' A cached result is used only if the previous scan stored rows. A Count(*) of 0 forces a
        ' rescan even when the project attributes asked to skip it. The source results are checked
        ' the same way below.
        If RescanControls = False Then
            Dim rsDb1 As Recordset
            rsDb1 = CurrentProject.Pdb.Execute("SELECT Count(*) FROM ControlsScanResults")
            If rsDb1.Fields(0).Value = 0 Then
                RescanControls = True
            End If
        End If
        If RescanSource = False Then
            Dim rsDb2 As Recordset
            rsDb2 = CurrentProject.Pdb.Execute("SELECT Count(*) FROM SourceScanResults")
            If rsDb2.Fields(0).Value = 0 Then
                RescanSource = True
            End If
        End If

        If RescanControls Then
            ' For smart device projects the controls scan runs right here, synchronously, before
            ' DoNextAction starts the queue. No count-table actions are queued for these projects.
            If CurrentProject.SmartDeviceProject Then
                'WCE projects cannot be scanned per designer
                ScanInitializeComponents()
            Else
                ActionList.AddNewAction(enumActionType.atLoadControlsCountTable)
                ActionList.AddNewAction(enumActionType.atPreScanControls)
                Dim pit As EnvDTE.ProjectItem
                For Each pit In New clsProjectItemArray(CurrentProject.Project)
                    'open the designer
                    ActionList.AddNewPitAction(enumActionType.atOpenDesignerForPit, pit)
                    ActionList.AddNewLanguageAction(enumActionType.atSetDesignerLanguage, Nothing)
                    ActionList.AddNewAction(enumActionType.atScanControlsSingleComponent)
                    ActionList.AddNewAction(enumActionType.atCloseConditional)
                Next
                ActionList.AddNewAction(enumActionType.atPostScanControls)
                ActionList.AddNewAction(enumActionType.atSaveControlsCountTable)
            End If
        Else
            ' Loading controls from the database is also synchronous. Only the source step below
            ' is queued, whether it rescans or loads from the database.
            FromDbControls(CurrentProject.ShowHiddenProperties)
        End If
        If RescanSource Then
            ActionList.AddNewAction(enumActionType.atScanSourceCode)
        Else
            ActionList.AddNewAction(enumActionType.atFromDbSourceCode)
        End If
        DoNextAction()
    End Sub

    'Loads the results of the previous source code scan from the project database
    Private Sub FromDbSourceCode()
        'now show the source code tree
        Tabber.SelectedIndex = 1

        Dim rsHelp As Recordset = CurrentProject.Pdb.Execute("SELECT COUNT(*) FROM SourceScanResults")
        With spProgress
            .Text = ml_string(399, "Loading results of previous source code scan")
            .Value = 0
            ' The maximum is the row count across all modules, and each loaded row adds one. Rows
            ' stored for modules that no longer have code elements are counted but never visited,
            ' so the bar can stop short of the end.
            .Maximum = rsHelp.Fields(0).Value
            .Minimum = 0
        End With


        ' GeneralTexts stays open for the whole load and is released at the end.
        rsTexts = CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts")
        SourceInfoArray = New SourceNodeInfos(stSource, 1)
        With stSource
            .Clear()
            System.Windows.Forms.Application.DoEvents()
            ' BulkUpdate brackets all inserts, and hidden lines are applied before it is turned
            ' off.
            .BulkUpdate = True
            ' Index is passed ByRef through every call, so each file and line node is inserted
            ' right after the previous one. Starting at -1 puts the first node at position 0.
            Dim Index As Integer = -1
            For Each pit As EnvDTE.ProjectItem In New clsProjectItemArray(CurrentProject.Project)
                'there are some project items inside a project, for example, folders (EnvDTE.Constants.vsProjectItemKindPhysicalFolder)
                'and the miscellaneous files project of the solution (EnvDTE.Constants.vsProjectItemKindSolutionItems)
                'for these items, pit.FileCodeModel is null, so they don't need to be scanned
                If pit.FileCodeModel IsNot Nothing AndAlso pit.FileCodeModel.CodeElements.Count > 0 Then
                    FromDbSourceCodeSingleComponent(Index, pit)
                End If
            Next
            HideHiddenLines()
            .RecalcHorizontalExtent()
            .BulkUpdate = False
            .Refresh()
        End With

        rsTexts = Nothing
    End Sub

    'Performs a complete scan of the source code of the project
    Private Sub ScanSourceCode()
        'now show the source code tree
        Tabber.SelectedIndex = 1

        With spProgress
            .Text = ml_string(238, "Scanning Source Code")
            .Value = 0
            ' Progress here counts source lines, not result rows.
            .Maximum = GetSourceLinesCount()
            .Minimum = 0
        End With

        Dim cat As New ADOX.Catalog
        rsTexts = CurrentProject.Pdb.Execute("SELECT * FROM GeneralTexts")
        rsIDs = CurrentProject.Pdb.Execute("SELECT * FROM GeneralIds")
        ' All previous results are removed before the new scan writes its rows. After the reset
        ' below, SourceScanID values restart at 1.
        CurrentProject.Pdb.Execute("DELETE FROM SourceScanResults")
        ' The catalog needs the open project connection before its table and column properties can
        ' be reached.
        cat.ActiveConnection = CurrentProject.Pdb
        cat.Tables("SourceScanResults").Columns("SourceScanID").Properties("Seed").Value = 1 'set Autonumber to 1, because after deleting the database content, the autonumber is not automatically set back!
        cat = Nothing
        SourceInfoArray = New SourceNodeInfos(stSource, 1)
        With stSource
            .Clear()
            System.Windows.Forms.Application.DoEvents()
            .BulkUpdate = True
            Dim Index As Integer = -1
            For Each pit As EnvDTE.ProjectItem In New clsProjectItemArray(CurrentProject.Project)
                'there are some project items inside a project, for example, folders (EnvDTE.Constants.vsProjectItemKindPhysicalFolder)
                'and the miscellaneous files project of the solution (EnvDTE.Constants.vsProjectItemKindSolutionItems)
                'for these items, pit.FileCodeModel is null, so they don't need to be scanned
                If pit.FileCodeModel IsNot Nothing AndAlso pit.FileCodeModel.CodeElements.Count > 0 Then
                    ScanSourceCodeSingleComponent(Index, pit)
                End If
            Next
            HideHiddenLines()
            ' Only a fresh scan is sorted here. The database load relies on its query ordering by
            ' LineNumber, then ColumnNumber.
            .SortDependents(-1, 0, SftTree.SftTreeSortTypeConstants.sftTopOnly)
            .RecalcHorizontalExtent()
            .BulkUpdate = False
            .Refresh()
        End With

        rsTexts = Nothing
        rsIDs = Nothing
    End Sub

    'Summarizes all steps of reading source code from a project item
    Private Sub FromDbSourceCodeSingleComponent(ByRef Index As Integer, ByVal Pit As EnvDTE.ProjectItem)
        With stSource

            Dim Filename As String = Pit.Name
            oOutputPane.OutputString("Restore scan results from database for " & Filename & ControlChars.CrLf)
            ' File nodes keep the default level. Their line nodes are placed at level 1 below
            ' them.
            Index = .InsertItem(Index + 1, Filename)
            ' ItemData 0 marks a file node. Line nodes get their enumNodeType further down.
            .ItemData(Index) = 0
            Dim ni As SourceNodeInfo = SourceInfoArray.AddNewForIndex(Index)
            With ni
                .ComponentName = Filename
            End With

            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = CurrentProject.Pdb
            ' ModuleName is passed as a parameter, so file names containing quotes need no
            ' escaping in the SQL text.
            cmd.CommandText = "SELECT *  FROM SourceScanResults WHERE ModuleName = ? ORDER BY LineNumber, ColumnNumber"
            cmd.Parameters.Append(cmd.CreateParameter("ModuleName", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Filename))
            Dim rsDb As Recordset = cmd.Execute()
            Do While rsDb.EOF = False
                'there are lines of code, so read result from database
                Dim Line As Integer = rsDb.Fields("LineNumber").Value
                Dim LineStr As String = rsDb.Fields("OriginalText").Value
                Dim Column As Integer = rsDb.Fields("ColumnNumber").Value
                Dim StringID As Integer, NodeType As enumNodeType
                Dim IsHidden As Boolean, IsVerbatim As Boolean, ContainsEscape As Boolean
                If AddInSettings.ShowDetailedProgress Then
                    spProgress.Text = Filename & " Line " & Line
                End If

                'read result data for this line
                If IsDBNull(rsDb.Fields("StringID").Value) Then
                    StringID = -1
                    NodeType = enumNodeType.ntSourceCodeStringDisabled
                Else
                    StringID = rsDb.Fields("StringID").Value
                    NodeType = enumNodeType.ntSourceCodeStringEnabled
                End If
                ' NULL flags from older rows are read as False.
                If IsDBNull(rsDb.Fields("IsHidden").Value) Then
                    IsHidden = False
                Else
                    IsHidden = rsDb.Fields("IsHidden").Value
                End If
                If IsDBNull(rsDb.Fields("IsVerbatim").Value) Then
                    IsVerbatim = False
                Else
                    IsVerbatim = rsDb.Fields("IsVerbatim").Value
                End If
                If IsDBNull(rsDb.Fields("ContainsEscape").Value) Then
                    ContainsEscape = False
                Else
                    ContainsEscape = rsDb.Fields("ContainsEscape").Value
                End If

                'insert node
                Index = .InsertItem(Index + 1, ml_string(240, "Line ") & Line & ml_string(241, ", Column ") & Column)
                .ItemLevel(Index) = 1
                InitFontsInSourceTree(Index)
                .CellText(Index, 2) = LineStr
                ni = SourceInfoArray.AddNewForIndex(Index)
                With ni
                    .ComponentName = Filename
                    .LineNumber = Line
                    .IndexOnLine = rsDb.Fields("IndexOnLine").Value
                    .IsHidden = IsHidden
                    .StartOfStatement = rsDb.Fields("StartOfStatement").Value
                    .EndOfStatement = rsDb.Fields("EndOfStatement").Value
                    .StringID = StringID
                    .SourceScanID = rsDb.Fields("SourceScanID").Value
                    .IsVerbatim = IsVerbatim
                    .ContainsEscape = ContainsEscape
                End With
                ' Verbatim wins over escape when both are set, since a cell holds only one
                ' picture.
                If IsVerbatim Then
                    .CellPicture(Index, 1) = mPicVerbatim
                ElseIf ContainsEscape Then
                    .CellPicture(Index, 1) = mPicEscape
                End If
                ' Column 1 shows the ID only for translated texts. The language columns are filled
                ' from that ID.
                If StringID <> -1 Then
                    .CellText(Index, 1) = StringID
                    UpdateLanguageColumnsForSource(StringID, Index)
                End If
                .ItemData(Index) = NodeType
                ' Language cells of untranslated texts are grayed, and those of translated texts
                ' are reset to white.
                If NodeType = enumNodeType.ntSourceCodeStringDisabled Then
                    .CellPicture(Index, 0) = mPicUnchecked
                    For Each Lang As MyCultureInfo In CurrentProject.Languages
                        .CellBackColor(Index, Lang.SourceColumn) = OLECvt.ToOleColor(System.Drawing.Color.LightGray)
                    Next
                Else
                    .CellPicture(Index, 0) = mPicChecked
                    For Each Lang As MyCultureInfo In CurrentProject.Languages
                        .CellBackColor(Index, Lang.SourceColumn) = OLECvt.ToOleColor(System.Drawing.Color.White)
                    Next
                End If
                spProgress.Value += 1
                rsDb.MoveNext()
            Loop
            rsDb.Close()
        End With
    End Sub
#End Region

End Class
