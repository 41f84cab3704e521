''' <summary>
''' Lets the user choose one of the solution's projects of a kind the add-in supports.
''' </summary>
Friend Class frmSelectProject

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        ' ml_UpdateControls runs once here for the current language and again on every
        ' LanguageChanged event, so the captions follow a language switch while the form is open.
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Function ShowSelectProjectDialog() As DialogResult
        Dim Project As EnvDTE.Project
        lstProjects.Items.Clear()
        For Each Project In oDte.Solution.Projects
            ' The same kinds as the project combo of the tool window.
            Select Case Project.Kind
                ' Only projects whose Kind matches one of these GUIDs are listed, each wrapped in
                ' a clsProject; other projects in the solution are skipped.
                Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", _
                     "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}", "{20D4826A-C6FA-45db-90F4-C717570B9F32}", _
                     "{CB4CE8C6-1BDB-4dc7-A4D3-65A1999772F8}"
                    lstProjects.Items.Add(New clsProject(Project))
            End Select
        Next
        ' Preselecting the first entry lets OK close the dialog at once; with an empty list
        ' nothing is selected and btOk_Click leaves the dialog open.
        If lstProjects.Items.Count > 0 Then lstProjects.SelectedIndex = 0
        Return ShowDialog()
    End Function

    Public ReadOnly Property SelectedProject() As clsProject
        Get
            Return lstProjects.SelectedItem
        End Get
    End Property

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click, lstProjects.DoubleClick
        If Not lstProjects.SelectedItem Is Nothing Then DialogResult = DialogResult.OK
    End Sub

    Private Sub ml_UpdateControls()
        Text = ml_string(750, "Select Project")
        lblInfo.Text = ml_string(751, "Select the project to translate:")
        btOk.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub
End Class
