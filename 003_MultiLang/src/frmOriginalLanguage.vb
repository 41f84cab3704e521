' Lets the user pick a project's original language in a modal dialog and edit the scan options and
' the hidden-line comment marker. ShowLangDialog loads stored project settings into the controls
' and shows the form. After the form closes, it returns the chosen culture through its ByRef
' argument and a DialogResult taken from the shared Response field. The OK, Cancel and
' double-click handlers only set Response and close the form, and ShowLangDialog settles the final
' result after ShowDialog returns. Captions are refreshed whenever the runtime raises
' LanguageChanged.
Imports MLRuntime.MlRuntime

Partial Public Class frmOriginalLanguage
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        ' AddHandler does not call ml_UpdateControls now, so the first captions are the
        ' designer's, and only later language switches relabel the form.
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region "Variable Declarations"
    ''' <summary>
    ''' Written by the button and double-click handlers and read by ShowLangDialog after the modal
    ''' loop ends, so closing the window any other way keeps the Cancel set at the start of the
    ''' call.
    ''' </summary>
    Dim Response As DialogResult
#End Region
    Public Function ShowLangDialog(ByRef ciOriginal As MyCultureInfo) As DialogResult
        Response = DialogResult.Cancel
        ' Both flags start True, so the checkboxes show checked unless the stored attribute read
        ' changes them.
        Dim bAlways As Boolean = True
        Dim bAlwaysControls As Boolean = True

        'Always rescan source code?
        CurrentProject.GetBoolAttribute("AlwaysRescanSource", bAlways)
        chkAlwaysScanSourceCode.CheckState = IIf(bAlways, CheckState.Checked, CheckState.Unchecked)
        'Always rescan controls?
        CurrentProject.GetBoolAttribute("AlwaysRescanControls", bAlwaysControls)
        chkAlwaysScanControls.CheckState = IIf(bAlwaysControls, CheckState.Checked, CheckState.Unchecked)

        Select Case CurrentProject.Project.Kind
            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}" ' VB Projects
                Me.tbCommentPrefix.Text = "'"
            Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" ' C# Projects
                Me.tbCommentPrefix.Text = "//"
            Case "{20D4826A-C6FA-45db-90F4-C717570B9F32}" ' C++ projects
                Me.tbCommentPrefix.Text = "//"
            Case Else
                'Othere Project Type, don't know this comment prefix than.
                ' assuming // as most known language (C#,C++,Java,...) use this komment prefix
                Me.tbCommentPrefix.Text = "//"
        End Select

        'ReadOnly textbox still showing white backcolor
        tbCommentPrefix.BackColor = SystemColors.Window

        'Show the comment to hide ML settings, these are set in app.
        tbMlHide.Text = CurrentProject.MlHideCommentString

        'by default showing the language tab selected
        tcOptions.SelectedTab = tpLanguage

        'This is Modal - we will not return until the user has picked a language
        ShowDialog()

        ' The culture is copied out even on Cancel, so the caller gets whatever was highlighted,
        ' and only the return value tells whether it was confirmed.
        ciOriginal = LangList.SelectedMyCulture
        ' A missing culture forces Cancel even after a double-click, because that handler does not
        ' check the selection the way the OK button's enabling does.
        If ciOriginal Is Nothing Then
            Response = DialogResult.Cancel
        ElseIf Response = DialogResult.OK Then
            ' Settings are saved only on a confirmed choice, so cancelling discards the checkbox
            ' and marker edits.
            Dim bAlwaysSave As Boolean = chkAlwaysScanSourceCode.CheckState = CheckState.Checked
            CurrentProject.SaveBoolAttribute("AlwaysRescanSource", bAlwaysSave)
            Dim bAlwaysScanControls As Boolean = chkAlwaysScanControls.CheckState = CheckState.Checked
            CurrentProject.SaveBoolAttribute("AlwaysRescanControls", bAlwaysScanControls)
            'save mlhidden setting.
            CurrentProject.MlHideCommentString = tbMlHide.Text
        End If
        Return Response
    End Function

    Private Sub LangList_CultureChanged(ByVal sender As ctlLanguageList2, ByVal e As System.EventArgs) Handles LangList.CultureChanged
        ' Keeps OK disabled while no culture is selected.
        btOk.Enabled = Not (LangList.SelectedCulture Is Nothing)
    End Sub

    Private Sub LangList_DoubleClick(ByVal sender As ctlLanguageList2, ByVal e As System.EventArgs) Handles LangList.DoubleClick
        Response = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        Response = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click

        Try
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            ' Help failures are shown in an error window instead of escaping the click handler.
            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Response = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each caption is looked up through ml_string by a numeric key paired with English text.
    ''' </summary>
    Private Sub ml_UpdateControls()
        With Me
            .Text = ml_string(65, "Multi-Language")
            .btCancel.Text = ml_string(43, "Cancel")
            .btHelp.Text = ml_string(44, "Help")
            .btOk.Text = ml_string(40, "OK")
            .chkAlwaysScanControls.Text = ml_string(397, "Always rescan controls")
            .chkAlwaysScanSourceCode.Text = ml_string(388, "Always rescan source code")
            .lblCommentTitle.Text = ml_string(444, "Comment for hidden lines")
            .lblOriginalLanguage.Text = ml_string(152, "Select the original language of the project")
            .tbCommentPrefix.Lines(0) = ml_string(442, "'")
            ' The text is only replaced when it is empty, so a prefix already chosen by
            ' ShowLangDialog survives a language change.
            If String.IsNullOrEmpty(.tbCommentPrefix.Text) Then .tbCommentPrefix.Text = ml_string(441, "'")
            .tbMlHide.Lines(0) = ml_string(443, "MLHIDE")
            If String.IsNullOrEmpty(.tbMlHide.Text) Then .tbMlHide.Text = ml_string(443, "MLHIDE")
            .tpLanguage.Text = ml_string(396, "Language")
            .tpOptions.Text = ml_string(435, "Options")
        End With
    End Sub
End Class
