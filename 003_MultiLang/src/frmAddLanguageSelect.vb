''' <summary>
''' Adds the language-select form of the setup's templates to the current project under a name
''' the user gives. The caller has already refused class libraries and other project kinds.
''' </summary>
Friend Class frmAddLanguageSelect

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        ' The labels are set once here and again on every LanguageChanged, so the dialog follows a
        ' change of the add-in's own UI language while it is open.
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Sub AddForm()
        ' Only OK leads on, and btOk_Click sets OK only for a non-blank name, so Name below is
        ' never empty.
        If ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim Name As String = txtName.Text.Trim
        With AddInSettings
            ' The project kind picks the template and the extension; a kind not listed here adds
            ' nothing and shows no message.
            Select Case CurrentProject.Project.Kind
                Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}"
                    AddTemplate(.VBLangSelectTemplate, Name & ".vb")
                Case "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
                    AddTemplate(.SD_VBLangSelectTemplate, Name & ".vb")
                Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}"
                    AddTemplate(.CSLangSelectTemplate, Name & ".cs")
                Case "{20D4826A-C6FA-45db-90F4-C717570B9F32}"
                    AddTemplate(.SD_CSLangSelectTemplate, Name & ".cs")
                Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"
                    ' AndAlso stops at the first failure: if the .h template is missing, the .cpp
                    ' is not tried, and the .resx is added only when both went in. Example: the
                    ' name LangSel gives LangSel.h, LangSel.cpp and LangSel.resx.
                    If AddTemplate(.CPPLangSelectTemplate_h, Name & ".h") AndAlso AddTemplate(.CPPLangSelectTemplate_cpp, Name & ".cpp") Then
                        AddTemplate(.CPPLangSelectTemplate_resx, Name & ".resx")
                    End If
            End Select
        End With
    End Sub

    ''' <summary>
    ''' A template that is not set or not found is reported, and nothing is added for it.
    ''' </summary>
    Private Function AddTemplate(ByVal TemplateFile As String, ByVal FileName As String) As Boolean
        If TemplateFile Is Nothing OrElse TemplateFile.Length = 0 Then
            clsMessage.ShowMessage(ml_string(235, "No template file defined for this type of project.") + ControlChars.NewLine + ml_string(232, "The path to this file can be configured in the setup dialog."), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf Not IO.File.Exists(TemplateFile) Then
            clsMessage.ShowMessage(ml_string(810, "The template file for the language selection dialog") + ControlChars.NewLine + TemplateFile + ControlChars.NewLine + ml_string(231, "does not exist.") + ControlChars.NewLine + ml_string(232, "The path to this file can be configured in the setup dialog."), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        ' The new project item is named FileName, for example LangSel.vb for the name LangSel.
        CurrentProject.Project.ProjectItems.AddFromTemplate(TemplateFile, FileName)
        Return True
    End Function

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' A blank or all-space name leaves DialogResult unset, so the dialog stays open.
        If txtName.Text.Trim.Length > 0 Then DialogResult = DialogResult.OK
    End Sub

    Private Sub ml_UpdateControls()
        Text = ml_string(811, "Add Language Selection Dialog")
        lblInfo.Text = ml_string(812, "Adds a form to your project where the user of your program selects its language.")
        lblName.Text = ml_string(813, "Form name")
        btOk.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub
End Class
