' Provides a modal dialog for a project's rescan settings and its hidden-line comment string.
' ShowProperties fills the controls from CurrentProject, shows the form modally and writes the
' values back only when the user confirms. The constructor subscribes ml_UpdateControls to the
' runtime's LanguageChanged event so captions are relabelled through ml_string.
Option Strict On
Public Class frmProjectProperties

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ' hook up the language change event
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' Returns the dialog result so callers can tell whether anything was saved.
    ''' </summary>
    Public Function ShowProperties() As DialogResult
        ' Both flags start as True before the stored project attributes are read.
        Dim bScanCode As Boolean = True
        Dim bScanControls As Boolean = True

        ' load the current settings
        CurrentProject.GetBoolAttribute("AlwaysRescanSource", bScanCode)
        ' IIf returns Object, so under Option Strict On the result must be cast back to
        ' CheckState.
        chkAlwaysScanSourceCode.CheckState = CType(IIf(bScanCode, CheckState.Checked, CheckState.Unchecked), CheckState)
        CurrentProject.GetBoolAttribute("AlwaysRescanControls", bScanControls)
        chkAlwaysScanControls.CheckState = CType(IIf(bScanControls, CheckState.Checked, CheckState.Unchecked), CheckState)

        ' select the prefix for the current language
        Select Case CurrentProject.Project.Kind
            ' Only the two kinds in this case get an apostrophe prefix; the next case and Case
            ' Else both give "//".
            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
                tbCommentPrefix.Text = "'"
            Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}"
                tbCommentPrefix.Text = "//"
            Case Else
                tbCommentPrefix.Text = "//"
        End Select
        tbCommentPrefix.BackColor = SystemColors.Window

        tbMlHide.Text = CurrentProject.MlHideCommentString

        ' show the modal dialog and store the current settings if the user clicks ok
        Dim Result As DialogResult = ShowDialog()
        ' Any result other than OK leaves the project settings unchanged.
        Select Case Result
            Case DialogResult.OK
                ' Only Checked counts as True; Unchecked and Indeterminate both store False.
                bScanCode = chkAlwaysScanSourceCode.CheckState = CheckState.Checked
                CurrentProject.SaveBoolAttribute("AlwaysRescanSource", bScanCode)
                bScanControls = chkAlwaysScanControls.CheckState = CheckState.Checked
                CurrentProject.SaveBoolAttribute("AlwaysRescanControls", bScanControls)

                CurrentProject.MlHideCommentString = tbMlHide.Text
        End Select

        Return Result
    End Function


    Private Sub btHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btHelp.Click
        Try
            ' Any failure opening help is shown in frmError instead of propagating.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim Dlg As New frmError
            Dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every language change and also resets both text boxes to localized defaults,
    ''' replacing whatever they held.
    ''' </summary>
    Private Sub ml_UpdateControls()
        ' set the text of the form
        Me.Text = ml_string(387, "Project Properties")

        ' update the controls
        btCancel.Text = ml_string(43, "Cancel")
        btHelp.Text = ml_string(44, "Help")
        btOk.Text = ml_string(40, "OK")
        chkAlwaysScanControls.Text = ml_string(397, "Always rescan controls")
        chkAlwaysScanSourceCode.Text = ml_string(388, "Always rescan source code")
        lblCommentTitle.Text = ml_string(444, "Comment for hidden lines")
        tbCommentPrefix.Lines(0) = ml_string(446, "'")
        tbCommentPrefix.Text = ml_string(445, "'")
        tbMlHide.Lines(0) = ml_string(443, "MLHIDE")
        tbMlHide.Text = ml_string(443, "MLHIDE")
    End Sub

End Class
