Option Strict Off
Option Explicit On

Imports System.ComponentModel.Design
Imports System.Globalization
Imports System.Threading

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

#Region "Code cache"

#End Region  ' Code cache

#Region " Initialize and Terminate Add-In Window "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes the Addin Window.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub InitAddInWindow(ByVal newVal As EnvDTE.DTE)

        oOutputPane = GetOutputWindoWPane(MLString.ml_string(65, "Multi-Language"), True)

        ' Gives modControlsTreeUtil access to the controls tree.
        modControlsTreeUtil.stControlsGlobal = stControls

        ' When the translate UI is first shown, we fill the project combo:
        Dim Project As EnvDTE.Project
        For Each Project In oDte.Solution.Projects
            Select Case Project.Kind
                ' Only these project kinds are listed. The same list is repeated in ProjectAdded,
                ' ProjectRemoved, ProjectRenamed and Opened and must be kept identical.
                Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}" ' VB 
                Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}" ' CS 
                Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" ' CPP 
                Case "{20D4826A-C6FA-45db-90F4-C717570B9F32}" ' Smart Device (C#)
                Case "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}" ' Smart Device (VB)
                Case Else
                    Continue For
            End Select
            cboProjects.Items.Add(New clsProject(Project))
        Next

        ' The event objects are kept in WithEvents fields so their handlers stay connected.
        ' Setting the fields to Nothing in TermAddInWindow disconnects them.
        SolutionEv = oDte.Events.SolutionEvents
        WindowEv = oDte.Events.WindowEvents(Nothing)
        BuildEv = oDte.Events.BuildEvents

        ' The window starts with no current project. The UI is enabled only at the end of this
        ' method.
        Call ProjectClose()

        spProgress.Visible = False
        spProgress.Dock = DockStyle.None

        ' Initialize the default search structure:
        SearchInfo.CaseSensitive = False
        SearchInfo.Forwards = True
        SearchInfo.MatchFullString = False
        SearchInfo.IgnoreAndSigns = True
        SearchInfo.SearchHidden = False
        SearchInfo.LanguageMode = enumSearchLanguages.slAllLanguagesAndCurrentText
        SearchInfo.SearchHistory = New ArrayList
        SearchInfo.SearchLangId = -1
        SearchInfo.SearchMode = enumSearchMode.smBoth
        SearchInfo.SearchText = ""
        ' No search has been made yet; next and previous take their enabled state from this flag.
        SearchInfo.Valid = False

        ' Initialize the default copy structure:
        CopyInfo.SourceSelect = enumCopySelect.ctCurrentText
        CopyInfo.DestSelect = enumCopySelect.ctSelectedLang
        CopyInfo.Scope1 = enumCopyScope.csProject
        CopyInfo.Scope2 = enumSearchMode.smBoth

        ' Apply the setup options:
        InitAccordingToSetupOptions()

        With stControls
            ' Column indexes are fixed: four columns for the controls tree and three for the
            ' source tree.
            .set_ColumnText(0, MLString.ml_string(132, "Name"))
            .set_ColumnText(1, MLString.ml_string(172, "Class Name"))
            .set_ColumnText(2, MLString.ml_string(369, "ID"))
            .set_ColumnText(3, MLString.ml_string(370, "Current Text"))
        End With

        With stSource
            .set_ColumnText(0, MLString.ml_string(371, "Module / Line / Column"))
            .set_ColumnText(1, MLString.ml_string(369, "ID"))
            .set_ColumnText(2, MLString.ml_string(370, "Current Text"))
        End With

        ' Convert the checkbox images to pictures for use with the Tree:
        mPicSun = OLECvt.ToOLEPic(ilHidden.Images(0))
        ' The tree pictures depend on the image list order: index 0 is the sun and index 1 is the
        ' moon here, while in the component types list index 1 is the form and index 0 the
        ' control.
        mPicMoon = OLECvt.ToOLEPic(ilHidden.Images(1))

        mPicChecked = OLECvt.ToOLEPic(ilCheckBoxes.Images(0))
        mPicUnchecked = OLECvt.ToOLEPic(ilCheckBoxes.Images(1))

        mPicForm = OLECvt.ToOLEPic(ilComponentTypes.Images(1))
        mPicControl = OLECvt.ToOLEPic(ilComponentTypes.Images(0))
        ' Indexes 44 and 45 must stay in step with the toolbar image list.
        mPicVerbatim = OLECvt.ToOLEPic(ilToolbar.Images(45))
        mPicEscape = OLECvt.ToOLEPic(ilToolbar.Images(44))

        Dim AddInTabPic As New TransparentPicture
        Dim AddInSwitchTabPic As stdole.IPictureDisp
        ' The name must match the embedded resource exactly, including the namespace prefix.
        AddInSwitchTabPic = TransparentPicture.GetTransparentIPictureDispFromEmbeddedResource("MultiLang.SwitchTabBitmap.bmp")

        ' Set AddIn TAB Picture:
        AddInToolWindow.SetTabPicture(AddInSwitchTabPic)
        ' Initiate the Userinterface:
        Call EnableUserInterface(True)
    End Sub 'InitAddInWindow

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Termination of the Add-In Window.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub TermAddInWindow()

        ' Release the active designer events:
        If Not iCCS Is Nothing Then
            RemoveHandler iCCS.ComponentChanged, AddressOf OnComponentChanged
            iCCS = Nothing
        End If

        ' Release Solutionevents and windowevents:
        SolutionEv = Nothing
        WindowEv = Nothing
        BuildEv = Nothing

    End Sub 'TermAddInWindow
#End Region ' Initialize and Terminate Add-In Window

#Region " Select an entry from the AddIn menu "

    Public Sub SelectedViaAddInMenu()

        Dim frm As frmRescanProject
        Dim iResponse As frmRescanProject.enumRescanResponse

        If CurrentProject Is Nothing Then
            ' No project has been scanned yet:
            If AddInSettings.ShowSelectDialog AndAlso oDte.Solution.Projects.Count > 0 Then
                Call ShowSelectProjectDialog()
            End If
        Else
            ' A project has already been scanned:
            If AddInSettings.ShowRescanDialog Then
                ' Ask for another scan:
                Try
                    frm = New frmRescanProject
                    iResponse = frm.ShowRescanDialog(CurrentProject.Project.Name, oDte.Solution.Projects.Count)
                    If iResponse = frmRescanProject.enumRescanResponse.rrRescan Then
                        Call DoubleScanAsync(True, True)
                    ElseIf iResponse = frmRescanProject.enumRescanResponse.rrSelectProject Then
                        Call ShowSelectProjectDialog()
                    End If
                Finally
                    frm.Dispose()
                    frm = Nothing
                End Try
            End If
        End If

    End Sub 'SelectedViaAddInMenu

#End Region  ' Select an entry from the AddIn menu

#Region " Event handling "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' A project was added to the solution. Add it to the project list.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub SolutionEv_ProjectAdded(ByVal Proj As EnvDTE.Project) Handles SolutionEv.ProjectAdded
        ' Unsupported project kinds leave the list unchanged.
        Try

            ' When a project is added, we add it:
            Select Case Proj.Kind
                Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}" ' VB 
                Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}" ' CS 
                Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" ' CPP 
                Case "{20D4826A-C6FA-45db-90F4-C717570B9F32}" ' Smart Device (C#)
                Case "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}" ' Smart Device (VB)
                Case Else
                    Exit Try
            End Select
            cboProjects.Items.Add(New clsProject(Proj))
        Catch ex As System.Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub 'SolutionEv_ProjectAdded

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' A project was removed from the solution.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub SolutionEv_ProjectRemoved(ByVal Proj As EnvDTE.Project) Handles SolutionEv.ProjectRemoved
        Try

            Select Case Proj.Kind
                Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}" ' VB 
                Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}" ' CS 
                Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" ' CPP 
                Case "{20D4826A-C6FA-45db-90F4-C717570B9F32}" ' Smart Device (C#)
                Case "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}" ' Smart Device (VB)
                Case Else
                    Exit Try
            End Select

            ' If the removed project is the current one, it is closed before its entry leaves the
            ' list.
            If Not CurrentProject Is Nothing AndAlso Proj Is CurrentProject.Project Then
                Call ProjectClose()
            End If

            Dim currentProjectItem As clsProject
            ' Removing from Items while enumerating it changes the collection, so the loop must
            ' stop right after the Remove; the Exit For is what keeps the enumerator from being
            ' advanced afterwards.
            For Each currentProjectItem In Me.cboProjects.Items
                If currentProjectItem.Project Is Proj Then
                    ' Remove it...
                    Me.cboProjects.Items.Remove(currentProjectItem)
                    Exit For
                End If
            Next
        Catch ex As System.Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub 'SolutionEv_ProjectRemoved

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' A project was renamed. Remove and re-add it in the project list.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub SolutionEv_ProjectRenamed(ByVal Proj As EnvDTE.Project, ByVal OldName As String) Handles SolutionEv.ProjectRenamed
        Try

            Select Case Proj.Kind
                Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}" ' VB 
                Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}" ' CS 
                Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" ' CPP 
                Case "{20D4826A-C6FA-45db-90F4-C717570B9F32}" ' Smart Device (C#)
                Case "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}" ' Smart Device (VB)
                Case Else
                    Exit Try
            End Select

            Dim currentProjectItem As clsProject
            ' Same rule as on removal: Items is changed inside the loop, so Exit For must follow
            ' the Remove and Add. The rebuilt entry is appended, so a renamed project moves to the
            ' end of the list.
            For Each currentProjectItem In Me.cboProjects.Items
                If currentProjectItem.Project Is Proj Then
                    ' Remove it...
                    Me.cboProjects.Items.Remove(currentProjectItem)
                    Me.cboProjects.Items.Add(New clsProject(Proj))
                    Exit For
                End If
            Next
        Catch ex As System.Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub 'SolutionEv_ProjectRenamed

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' A Solution got opened. Fill the project list.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub SolutionEv_Opened() Handles SolutionEv.Opened
        ' The list is cleared and refilled so no entries from the previous solution remain.
        Try
            ' The solution have been opened:
            Call ProjectClose()
            ' Clear the combobox of elements
            cboProjects.Items.Clear()

            ' When the translate UI is first shown, we fill the project combo:
            Dim Project As EnvDTE.Project
            For Each Project In oDte.Solution.Projects
                Select Case Project.Kind
                    Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}" ' VB 
                    Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}" ' CS 
                    Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" ' CPP 
                    Case "{20D4826A-C6FA-45db-90F4-C717570B9F32}" ' Smart Device (C#)
                    Case "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}" ' Smart Device (VB)
                    Case Else
                        Continue For
                End Select
                cboProjects.Items.Add(New clsProject(Project))
            Next
        Catch ex As System.Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub 'SolutionEv_Opened

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Solution and projects got closed.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub SolutionEv_AfterClosing() Handles SolutionEv.AfterClosing
        Try

            ' The solution have been closed - close the active project:
            Call ProjectClose()
            ' Clear the combobox of elements
            cboProjects.Items.Clear()
        Catch ex As System.Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub 'SolutionEv_AfterClosing

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' A window was activated. We check if this window is a designer window for the
    ''' current active project - if so, we show and activate the designer language for
    ''' this window.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub WindowEv_WindowActivated(ByVal GotFocus As EnvDTE.Window, ByVal LostFocus As EnvDTE.Window) Handles WindowEv.WindowActivated
        Try
            ' Is there a project?
            Dim ci As CultureInfo
            ' Windows without a project are ignored entirely, so the goto-line button, the
            ' language combo and the current designer subscription keep their previous state.
            If Not GotFocus.Project Is Nothing Then
                ' Is the newly activated winow a code window for the current project?
                If TypeOf GotFocus.Object Is EnvDTE.TextWindow AndAlso Not CurrentProject Is Nothing AndAlso CurrentProject.Project Is GotFocus.Project Then
                    ' In this case, we enable the goto line button...
                    tbGotoLine.Enabled = True
                Else
                    tbGotoLine.Enabled = False
                End If

                ' Kill the active designer events:
                If Not iCCS Is Nothing Then
                    RemoveHandler iCCS.ComponentChanged, AddressOf OnComponentChanged
                    iCCS = Nothing
                End If

                ' Is the newly active window a designer window?
                If TypeOf GotFocus.Object Is IDesignerHost AndAlso Not CurrentProject Is Nothing AndAlso CurrentProject.Project Is GotFocus.Project Then
                    ' Yes. Set the current cultureinfo according to the active designer:
                    iActiveDesigner = CType(GotFocus.Object, IDesignerHost)
                    Dim comp As System.ComponentModel.Component = GetFormOrControlComponent(iActiveDesigner)
                    If Not comp Is Nothing Then
                        ' comp represents the form or usercontrol.
                        ' We observe the .Language property specifically.

                        Dim PropDesc As System.ComponentModel.PropertyDescriptor
                        PropDesc = System.ComponentModel.TypeDescriptor.GetProperties(comp).Item("Language")
                        ci = PropDesc.GetValue(comp)
                        ' A form still in its default language yields Nothing, which is treated as
                        ' the invariant culture.
                        If ci Is Nothing Then ci = CultureInfo.InvariantCulture
                        ShowDesignerLanguage(ci)
                        ' Follows mUIEnabled, so a disabled UI is not re-enabled just by
                        ' activating a designer.
                        cboLangauges.Enabled = mUIEnabled

                        ' Listen once again on this token...
                        iCCS = CType(iActiveDesigner.GetService(GetType(System.ComponentModel.Design.IComponentChangeService)), System.ComponentModel.Design.IComponentChangeService)
                        AddHandler iCCS.ComponentChanged, AddressOf OnComponentChanged
                    Else
                        cboLangauges.Enabled = False
                    End If
                Else
                    cboLangauges.Enabled = False
                End If

            End If
        Catch ex As System.Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub 'WindowEv_WindowActivated

    Private Sub ShowDesignerLanguage(ByVal ci As CultureInfo)
        If ci Is Nothing Then ci = CultureInfo.InvariantCulture
        Dim bFound As Boolean = False
        Dim objMyCultureInfo As MyCultureInfo
        Dim DlgRes As DialogResult
        Dim comp As System.ComponentModel.Component
        Dim PropDesc As System.ComponentModel.PropertyDescriptor

        For Each objMyCultureInfo In cboLangauges.Items
            ' CultureInfo.Equals compares by culture, so a separately created instance for the
            ' same culture still finds its entry.
            If objMyCultureInfo.CultureInfo.Equals(ci) Then
                ' The flag brackets only this assignment and is reset immediately afterwards.
                bInternalUpdate = True
                cboLangauges.SelectedItem = objMyCultureInfo
                bInternalUpdate = False
                bFound = True
                Exit For
            End If
        Next


        ' If unsuccessful, the designer language is not part of the project's defined LCID's,
        ' so we ask the User if he/her wants to add it.
        If Not bFound Then
            DlgRes = clsMessage.ShowMessage(String.Concat(MLString.ml_string(224, "Do you want to add"), vbCrLf, ci.DisplayName, vbCrLf, MLString.ml_string(225, "to the Multi-Language project?")), MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            ' The language is added to the project before the designer's Language property is set
            ' to it.
            If DlgRes = Windows.Forms.DialogResult.Yes Then
                Call AddLanguageToProject(ci)
                ' If only the neutral parent was added, the designer takes the parent language:
                If Not ci.IsNeutralCulture AndAlso Not CurrentProject.Languages.ExistsByLCID(ci.LCID) AndAlso CurrentProject.Languages.ExistsByLCID(ci.Parent.LCID) Then
                    ci = ci.Parent
                End If
                ' Apply the language to the active designer, if it is now part of the project:
                If CurrentProject.Languages.ExistsByLCID(ci.LCID) Then
                    comp = GetFormOrControlComponent(iActiveDesigner)
                    PropDesc = System.ComponentModel.TypeDescriptor.GetProperties(comp).Item("Language")
                    PropDesc.SetValue(comp, ci)
                End If
            Else
                ' Declining leaves the designer in its language, but the combo switches to the
                ' invariant entry. If there is no invariant entry, the selection stays unchanged.
                ci = CultureInfo.InvariantCulture
                For Each objMyCultureInfo In cboLangauges.Items
                    If objMyCultureInfo.CultureInfo.Equals(ci) Then
                        bInternalUpdate = True
                        cboLangauges.SelectedItem = objMyCultureInfo
                        bInternalUpdate = False
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' A specific culture is added together with its neutral parent. For example, when adding de-DE
    ''' and de is missing: OK adds de and then de-DE, No adds only de, and any other result adds
    ''' nothing. A neutral culture is added directly.
    ''' </summary>
    Private Sub AddLanguageToProject(ByVal ci As CultureInfo)
        Dim bAddComplete As Boolean = False
        If ci.IsNeutralCulture Then
            ' A neutral culture is added directly:
            bAddComplete = True
        Else
            ' We add the neutral variant of the newly added variant - if it does not exist:
            Dim ciNeutral As CultureInfo = ci.Parent

            If CurrentProject.Languages.ExistsByLCID(ciNeutral.LCID) Then
                bAddComplete = True
            Else
                ' Starts as Cancel so that any result other than OK or No leaves bAddComplete
                ' False and adds nothing.
                Dim DlgRes As Windows.Forms.DialogResult = Windows.Forms.DialogResult.Cancel
                Dim frm As frmAddParentCulture
                Try
                    frm = New frmAddParentCulture
                    DlgRes = frm.ShowAddParentCulture(ci.DisplayName, ciNeutral.DisplayName)
                Finally
                    frm.Dispose()
                    frm = Nothing
                End Try

                If DlgRes = DialogResult.OK Then
                    ' Add the neutral version - and the specific version is added below:
                    Dim newLanguage As New MyCultureInfo(ciNeutral)
                    CurrentProject.Languages.AddToPdb(newLanguage, CurrentProject.Pdb)
                    bAddComplete = True
                ElseIf DlgRes = DialogResult.No Then
                    ' Add the neutral version instead of the specific version:
                    ci = ciNeutral
                    bAddComplete = True
                End If
            End If
        End If

        ' Next: Add the particular language, and update in memory and the parser:
        If bAddComplete Then
            Dim newLanguage As New MyCultureInfo(ci)
            CurrentProject.Languages.AddToPdb(newLanguage, CurrentProject.Pdb)

            ' Same three-step reload as after a full reset from the spreadsheet export; keep these
            ' calls together and in this order.
            Call StoreReinitInfo()
            ' Empty language columns (just to reset)
            Call InitLanguageColumns()
            ' And completely reinit tables and columns
            Call ReinitTables()
        End If
    End Sub

    Private Sub OnComponentChanged(ByVal sender As Object, ByVal ce As System.ComponentModel.Design.ComponentChangedEventArgs)
        Try
            ' Member is Nothing for general change notifications, so it is checked before its
            ' name. Only Language changes are handled.
            If Not ce.Member Is Nothing AndAlso ce.Member.Name = "Language" Then
                ' A Nothing value is mapped to InvariantCulture by ShowDesignerLanguage.
                Dim ci As CultureInfo = ce.NewValue
                ShowDesignerLanguage(ci)
            End If
        Catch ex As System.Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Answering No lets the build go ahead with the resources as they are. Answering Yes cancels
    ''' the build if a cancel is available and then runs the resource export.
    ''' </summary>
    Private Sub BuildEv_OnBuildBegin(ByVal Scope As EnvDTE.vsBuildScope, ByVal Action As EnvDTE.vsBuildAction) Handles BuildEv.OnBuildBegin
        ' If the translations have unsaved changes, we offer to save them to resources
        ' before building. Saving cancels the build.
        Dim DlgRes As DialogResult
        Try
            If Not CurrentProject Is Nothing AndAlso CurrentProject.Dirty Then
                DlgRes = clsMessage.ShowMessage(String.Concat(MLString.ml_string(226, "You have made changes to the Multi-Language translations."), vbCrLf, MLString.ml_string(227, "Do you want to save these to resources before building?"), vbCrLf, MLString.ml_string(367, "(This will cancel the build.)")), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If DlgRes = DialogResult.Yes Then
                    Dim Cmd As EnvDTE.Command = oDte.Commands.Item("Build.Cancel", -1)
                    ' The cancel command is run only when it is available. The export below runs
                    ' either way.
                    If Cmd.IsAvailable Then
                        oDte.ExecuteCommand("Build.Cancel", "")
                    End If
                    ' The tool window is made visible before the export runs.
                    AddInToolWindow.Visible = True
                    Call ContextMenuExportResources()
                End If
            End If
        Catch ex As System.Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

#End Region  ' Event handling

#Region "Toolbar event handlers and combobox(es) handlers"

    ''' <summary>
    ''' Only CurrentUICulture is switched, so dialogs use the add-in's UI language while formatting
    ''' still follows CurrentCulture. This is set before every command, not just setup.
    ''' </summary>
    Private Sub tbMain_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbMain.ButtonClick
        Try

            If Not AddInSettings.UiCulture Is Nothing Then
                ' Watch it - the current UICulture is not the current CurrentCulture.
                Thread.CurrentThread.CurrentUICulture = AddInSettings.UiCulture
                ' This will provide for a correct UI for the setup dialog...
            End If

            If e.Button Is tbSetup Then
                Dim frm As frmSetup
                Try
                    frm = New frmSetup
                    frm.ShowSetup()
                    ' Runs after the dialog whatever it returned, so the options are always
                    ' reapplied.
                    InitAccordingToSetupOptions()
                Finally
                    frm.Dispose()
                    frm = Nothing
                End Try
            ElseIf e.Button Is tbProjectProperties Then
                Dim frm As frmProjectProperties
                Dim DlgRes As DialogResult
                Try
                    frm = New frmProjectProperties
                    DlgRes = frm.ShowProperties()
                    ' The parser's hide string is only updated when the properties dialog is
                    ' confirmed.
                    If DlgRes = Windows.Forms.DialogResult.OK Then
                        ' Assign the project MlHideString to the parser:
                        Parser2.MlHideString = CurrentProject.MlHideCommentString
                    End If
                Finally
                    frm.Dispose()
                    frm = Nothing
                End Try
            ElseIf e.Button Is tbRefresh Then
                Call RescanClick()
            ElseIf e.Button Is tbAddLanguage Then
                Call AddNewLanguage()
            ElseIf e.Button Is tbResources Then
                Call ResourceClick()
            ElseIf e.Button Is tbPlusMinus Then
                Call PlusMinusClick()
            ElseIf e.Button Is tbAddDialog Then
                Call AddSelectLanguageDialog()
            ElseIf e.Button Is tbExcel Then
                ' Excel export:
                Dim DlgRes As DialogResult
                Dim frm As frmExcel
                ' Starts False; only when it is True after the dialog is the whole project
                ' reloaded before the language columns.
                Dim FullReset As Boolean = False
                Try
                    frm = New frmExcel
                    ' Set OutputWindowPane to the Add-In window:
                    DlgRes = frm.ShowExcelDialog(modLicenseCalc.IsLicensed, oOutputPane, FullReset)
                    If DlgRes = DialogResult.OK Then
                        If FullReset Then
                            ' Reload the whole project:
                            Call StoreReinitInfo()
                            ' Empty language columns (just to reset)
                            Call InitLanguageColumns()
                            ' And completely reinit tables and columns
                            Call ReinitTables()
                        End If
                        ' On OK these run whether or not a full reset was done.
                        Call ClearCompareToResXMode()
                        ' Double check - and reload other languages again.
                        Call DoubleReloadLanguageColumns()
                    End If
                Finally
                    frm.Dispose()
                End Try
            ElseIf e.Button Is tbHideHidden Then
                Call HideHiddenLines()
                ' The flag is cleared between the two hide calls, so HideHiddenProperties runs
                ' with it already False.
                CurrentProject.ShowHiddenProperties = False
                Call HideHiddenProperties()
            ElseIf e.Button Is tbSearch Then
                ' Search dialog. The first time forwards:
                SearchInfo.Forwards = True
                Dim frm As frmSearch
                Try
                    frm = New frmSearch
                    frm.ShowDialog()
                    tbSearchNext.Enabled = SearchInfo.Valid
                    tbSearchPrev.Enabled = SearchInfo.Valid
                    ' And search for the next or previous...
                    Call SearchNextOrPrev()
                Finally
                    frm.Dispose()
                End Try
            ElseIf e.Button Is tbSearchNext Then
                Call SearchNext()
            ElseIf e.Button Is tbSearchPrev Then
                Call SearchPrev()
            ElseIf e.Button Is tbGotoLine Then
                Call GotoLine()
            ElseIf e.Button Is tbCopy Then
                Call CopyButton()
            ElseIf e.Button Is tbToolsMenu Then
                Call ToolsMenuClick()
            ElseIf e.Button Is tbHelpMenu Then
                Call HelpMenuClick()
            ElseIf e.Button Is tbAllNeutral Then
                Call ReturnAllDesignersToNeutralLanguageAsync()
            End If
        Catch ex As System.Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

#End Region 'Toolbar event handlers and combobox(es) handlers

#Region "Combobox/combobox event handlers"

    Private Sub cboProjects_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProjects.SelectedIndexChanged
        Try
            ' Reselecting the project that is already current does nothing, so it is not closed
            ' and rescanned.
            If Not cboProjects.SelectedItem Is Nothing AndAlso Not cboProjects.SelectedItem.Equals(CurrentProject) Then
                If Not AddInSettings.UiCulture Is Nothing Then
                    ' Watch it - the current UICulture is not the current CurrentCulture.
                    Thread.CurrentThread.CurrentUICulture = AddInSettings.UiCulture
                End If

                If Not CurrentProject Is Nothing Then
                    ' The current project is closed before the new one is initialized, so only one
                    ' project is open at a time.
                    ProjectClose()
                End If
                ProjectInit(CType(cboProjects.SelectedItem, clsProject))
            End If
        Catch ex As System.Exception
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub


#End Region  ' Combobox/combobox event handlers
End Class 'ctlToolWindow
