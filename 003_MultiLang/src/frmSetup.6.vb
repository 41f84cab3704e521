Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the setup dialog modally, filled from AddInSettings. On OK it stores the choices in
    ''' AddInSettings and the registry, and on any other result it restores AddInSettings from the
    ''' registry. The dialog result is returned unchanged so the caller can tell whether anything
    ''' was saved.
    ''' </summary>
    Public Function ShowSetup() As DialogResult

        'Set Controls
        fnProjectDbTamplate.FileName = AddInSettings.PdbTemplate

        fnVBMlStringTemplate.FileName = AddInSettings.VBMlStringTemplate
        fnVBLangSelectTemplate.FileName = AddInSettings.VBLangSelectTemplate
        fnVB2002MlRuntimeProjTemplate.FileName = AddInSettings.VB2002MLRuntimeTemplate
        fnVB2003MlRuntimeProjTemplate.FileName = AddInSettings.VB2003MLRuntimeTemplate

        fnCSMlStringTemplate.FileName = AddInSettings.CSMlStringTemplate
        fnCSLangSelectTemplate.FileName = AddInSettings.CSLangSelectTemplate
        fnCS2002MlRuntimeProjTemplate.FileName = AddInSettings.CS2002MLRuntimeTemplate
        fnCS2003MlRuntimeProjTemplate.FileName = AddInSettings.CS2003MLRuntimeTemplate

        ' C++ needs separate files for each template, so the ml_string module has .cpp and .h
        ' entries and the LanguageSelect form has .cpp, .h and .resx entries.
        fnCppMlStringTemplate_cpp.FileName = AddInSettings.CPPMlStringTemplate_cpp
        fnCppMlStringTemplate_h.FileName = AddInSettings.CPPMlStringTemplate_h
        fnCppLangSelectTemplate_cpp.FileName = AddInSettings.CPPLangSelectTemplate_cpp
        fnCppLangSelectTemplate_h.FileName = AddInSettings.CPPLangSelectTemplate_h
        fnCppLangSelectTemplate_resx.FileName = AddInSettings.CPPLangSelectTemplate_resx

        fnVBSDMlStringTemplate.FileName = AddInSettings.SD_VBMlStringTemplate
        fnVBSDLangSelectTemplate.FileName = AddInSettings.SD_VBLangSelectTemplate
        fnCSSDMlStringTemplate.FileName = AddInSettings.SD_CSMlStringTemplate
        fnCSSDLangSelectTemplate.FileName = AddInSettings.SD_CSLangSelectTemplate

        ' Check boxes take their starting state from the stored flags, so an untouched box saves
        ' back the same value on OK.
        cbShowSelectDialog.Checked = AddInSettings.ShowSelectDialog
        cbShowRescanDialog.Checked = AddInSettings.ShowRescanDialog
        cbShowIDsInControlsTab.Checked = AddInSettings.ShowIdsInControlsTab
        cbShowCheckBoxInControlTab.Checked = AddInSettings.ShowCheckBoxesInControlsTab
        cbDetailedProgress.Checked = AddInSettings.ShowDetailedProgress
        cbDebugMessages.Checked = AddInSettings.ShowDebugMessages
        cbFlatPropertiesList.Checked = AddInSettings.FlatPropertiesList
        cbLeaveWindowsOpen.Checked = AddInSettings.LeaveDesignerWindowsOpen
        cbNewProjectProperties.Checked = AddInSettings.PropertiesDglForNewProjects

        Dim fnResult As DialogResult

        ' Blocks until the user closes the form. Nothing is written to AddInSettings while the
        ' dialog is open, so the values loaded above stay in the controls until then.
        fnResult = ShowDialog()

        ' Only an OK result copies control values back. The list below must mirror the load list
        ' above field for field. A setting loaded but not copied back is shown yet never saved,
        ' and one copied back but not loaded overwrites the stored value with whatever the control
        ' starts with.
        If fnResult = DialogResult.OK Then
            AddInSettings.PdbTemplate = fnProjectDbTamplate.FileName

            AddInSettings.VBMlStringTemplate = fnVBMlStringTemplate.FileName
            AddInSettings.VBLangSelectTemplate = fnVBLangSelectTemplate.FileName
            AddInSettings.VB2002MLRuntimeTemplate = fnVB2002MlRuntimeProjTemplate.FileName
            AddInSettings.VB2003MLRuntimeTemplate = fnVB2003MlRuntimeProjTemplate.FileName

            AddInSettings.CSMlStringTemplate = fnCSMlStringTemplate.FileName
            AddInSettings.CSLangSelectTemplate = fnCSLangSelectTemplate.FileName
            AddInSettings.CS2002MLRuntimeTemplate = fnCS2002MlRuntimeProjTemplate.FileName
            AddInSettings.CS2003MLRuntimeTemplate = fnCS2003MlRuntimeProjTemplate.FileName

            AddInSettings.CPPMlStringTemplate_cpp = fnCppMlStringTemplate_cpp.FileName
            AddInSettings.CPPMlStringTemplate_h = fnCppMlStringTemplate_h.FileName
            AddInSettings.CPPLangSelectTemplate_cpp = fnCppLangSelectTemplate_cpp.FileName
            AddInSettings.CPPLangSelectTemplate_h = fnCppLangSelectTemplate_h.FileName
            AddInSettings.CPPLangSelectTemplate_resx = fnCppLangSelectTemplate_resx.FileName

            AddInSettings.SD_VBMlStringTemplate = fnVBSDMlStringTemplate.FileName
            AddInSettings.SD_VBLangSelectTemplate = fnVBSDLangSelectTemplate.FileName
            AddInSettings.SD_CSMlStringTemplate = fnCSSDMlStringTemplate.FileName
            AddInSettings.SD_CSLangSelectTemplate = fnCSSDLangSelectTemplate.FileName

            AddInSettings.ShowSelectDialog = cbShowSelectDialog.Checked
            AddInSettings.ShowRescanDialog = cbShowRescanDialog.Checked
            AddInSettings.ShowIdsInControlsTab = cbShowIDsInControlsTab.Checked
            AddInSettings.ShowCheckBoxesInControlsTab = cbShowCheckBoxInControlTab.Checked
            AddInSettings.ShowDetailedProgress = cbDetailedProgress.Checked
            AddInSettings.ShowDebugMessages = cbDebugMessages.Checked
            AddInSettings.FlatPropertiesList = cbFlatPropertiesList.Checked
            AddInSettings.LeaveDesignerWindowsOpen = cbLeaveWindowsOpen.Checked
            AddInSettings.PropertiesDglForNewProjects = cbNewProjectProperties.Checked

            ' Saving comes after every assignment. Calling it earlier would write the previous
            ' values for every field assigned after it.
            AddInSettings.SaveToRegistry()
        Else
            ' Any result other than OK, including closing the window, reloads every setting from
            ' the registry. This drops all unsaved in-memory changes to AddInSettings, not just
            ' edits made in this dialog, so the object always matches the last saved state after
            ' the dialog closes.
            AddInSettings.LoadFromRegistry()
        End If

        ' Returned so the caller can react to OK or Cancel.
        Return fnResult

    End Function

    ''' <summary>
    ''' Opens the help file at the keyword that HelpProvider1 holds for this form.
    ''' </summary>
    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click

        ' Any exception from opening help, such as a missing or unreadable help file, is shown in
        ' the error dialog instead of escaping the click handler.
        Try
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch excp As Exception
            Dim fnErrDlg As New frmError
            fnErrDlg.ShowError(excp, "Unhandled error")
        End Try

    End Sub

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Sets every caption through ml_string with a numeric string ID and a default text. Captions
    ''' with identical wording share one ID: 212 for each LanguageSelect label, 213 for each
    ''' ml_string module label, 375 for .cpp and 376 for .h. A label that needs different wording
    ''' needs its own ID instead of editing the shared default.
    ''' </summary>
    Private Sub ml_UpdateControls()
        Me.Text = ml_string(205, "Multi-Language Setup")

        btHelp.Text = ml_string(44, "Help") 'MultiLang: 44, Multi-Language, Help
        cbDebugMessages.Text = ml_string(379, "Show debug messages") 'MultiLang: 379, Multi-Language, Show debug messages
        cbDetailedProgress.Text = ml_string(373, "Show detailed progress messages") 'MultiLang: 373, Multi Language, Show detailed progress messages
        cbFlatPropertiesList.Text = ml_string(450, "Show flat properties list") 'MultiLang: 450, Multi-Language, Show flat properties list
        cbLeaveWindowsOpen.Text = ml_string(384, "Leave Designer Windows Open") 'MultiLang: 384, Multi-Language, Leave Designer Windows Open
        cbNewProjectProperties.Text = ml_string(389, "Show Project Properties Dialog for new projects") 'MultiLang: 389, Multi-Language, Show Project Properties Dialog for new projects
        cbShowCheckBoxInControlTab.Text = ml_string(392, "Show Check-Boxes in Controls Tab") 'MultiLang: 392, Multi-Language, Show Check-Boxes in Controls Tab
        cbShowIDsInControlsTab.Text = ml_string(207, "Show String IDs in Controls Tab") 'MultiLang: 207, Multi-Language, Show String IDs in Controls Tab
        cbShowRescanDialog.Text = ml_string(209, "Show Rescan-Dialog if a project has already been selected.") 'MultiLang: 209, Multi-Language, Show Rescan-Dialog
        cbShowSelectDialog.Text = ml_string(208, "Show Project-Select-Dialog if no project has yet been selected") 'MultiLang: 208, Multi-Language, Show Project-Select-Dialog
        cmdCancel.Text = ml_string(43, "Cancel") 'MultiLang: 43, Multi-Language, Cancel
        cmdOk.Text = ml_string(40, "OK") 'MultiLang: 40, Multi-Language, OK
        CppTemplates.Text = ml_string(368, "C++ Templates") 'MultiLang: 368, Multi Language, C++ Templates
        CSSDTemplates.Text = ml_string(452, "C# Smart Device Templates") 'MultiLang: 452, Multi-Language, C# Smart Device Templates
        CSTemplates.Text = ml_string(216, "C# Templates") 'MultiLang: 216, Multi-Language, C# Templates
        ' Label1 and Label4 both show .h, one for the ml_string module and one for the
        ' LanguageSelect form, so they share ID 376.
        Label1.Text = ml_string(376, ".h") 'MultiLang: 376, Multi Language, .h
        Label2.Text = ml_string(212, "LanguageSelect Form Template") 'MultiLang: 212, Multi-Language, LanguageSelect Form Template
        Label3.Text = ml_string(375, ".cpp") 'MultiLang: 375, Multi Language, .cpp
        Label4.Text = ml_string(376, ".h") 'MultiLang: 376, Multi Language, .h
        Label5.Text = ml_string(374, ".ResX") 'MultiLang: 374, Multi Language, .ResX
        Label6.Text = ml_string(212, "LanguageSelect Form Template") 'MultiLang: 212, Multi-Language, LanguageSelect Form Template
        lbCpp.Text = ml_string(375, ".cpp") 'MultiLang: 375, Multi Language, .cpp
        lblCppMlStringTemplate.Text = ml_string(213, "ml_string() Module Template") 'MultiLang: 213, Multi-Language, ml_string() Module Template
        ' The VB and C# tabs each have one label for VS 2002 and one for VS 2003, so IDs 448 and
        ' 447 are each used twice.
        lblCS2002MlRuntimeProjTemplate.Text = ml_string(448, "MLRuntime Project Template (VS 2002)") 'MultiLang: 448, Multi-Language, MLRuntime Project Template (VS 2002)
        lblCS2003MlRuntimeProjTemplate.Text = ml_string(447, "MLRuntime Project Template (VS 2003)") 'MultiLang: 447, Multi-Language, MLRuntime Project Template (VS 2003)
        lblCSLangSelectTemplate.Text = ml_string(212, "LanguageSelect Form Template") 'MultiLang: 212, Multi-Language, LanguageSelect Form Template
        lblCSMlStringTemplate.Text = ml_string(213, "ml_string() Module Template") 'MultiLang: 213, Multi-Language, ml_string() Module Template
        lblCSSDMlStringTemplate.Text = ml_string(213, "ml_string() Module Template") 'MultiLang: 213, Multi-Language, ml_string() Module Template
        lblOnMenuSelection.Text = ml_string(210, "When Multi-Language is selected from the Tools menu...") 'MultiLang: 210, Multi-Language, When Multi-Language is selected from the Tools menu...
        lblProjectDbTemplate.Text = ml_string(215, "Project Database Template") 'MultiLang: 215, Multi-Language, Project Database Template
        lblVB2002MlRuntimeProjTemplate.Text = ml_string(448, "MLRuntime Project Template (VS 2002)") 'MultiLang: 448, Multi-Language, MLRuntime Project Template (VS 2002)
        lblVB2003MlRuntimeProjTemplate.Text = ml_string(447, "MLRuntime Project Template (VS 2003)") 'MultiLang: 447, Multi-Language, MLRuntime Project Template (VS 2003)
        lblVBCSLangSelectTemplate.Text = ml_string(212, "LanguageSelect Form Template") 'MultiLang: 212, Multi-Language, LanguageSelect Form Template
        lblVBLangSelectTemplate.Text = ml_string(212, "LanguageSelect Form Template") 'MultiLang: 212, Multi-Language, LanguageSelect Form Template
        lblVBMlStringTemplate.Text = ml_string(213, "ml_string() Module Template") 'MultiLang: 213, Multi-Language, ml_string() Module Template
        lblVBSDMlStringTemplate.Text = ml_string(213, "ml_string() Module Template") 'MultiLang: 213, Multi-Language, ml_string() Module Template
        Options.Text = ml_string(435, "Options") 'MultiLang: 435, Multi-Language, Options
        Templates.Text = ml_string(214, "Common Templates") 'MultiLang: 214, Multi-Language, Common Templates
        VBSDTemplates.Text = ml_string(451, "VB Smart Device Templates") 'MultiLang: 451, Multi-Language, VB Smart Device Templates
        VBTemplates.Text = ml_string(211, "VB Templates") 'MultiLang: 211, Multi-Language, VB Templates
    End Sub

End Class
