''' <summary>
''' Chooses the project languages whose ResX files are written, and whether the files are written
''' anew or through the designers.
''' </summary>
Friend Class frmExportToResX

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' SelectedLanguages is the list's live view of the checked project languages.
    ''' </summary>
    Public Function ExportResx(ByRef SelectedLanguages As CheckedListBox.CheckedItemCollection, ByRef UseNewFile As Boolean) As DialogResult
        Dim Result As DialogResult
        For Each Lang As MyCultureInfo In CurrentProject.Languages
            clbLanguages.Items.Add(Lang, True)
        Next
        chkNewFile.Checked = UseNewFile
        Result = ShowDialog()
        SelectedLanguages = clbLanguages.CheckedItems
        UseNewFile = chkNewFile.Checked
        Return Result
    End Function

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub ml_UpdateControls()
        Text = ml_string(800, "Export to ResX")
        lblInfo.Text = ml_string(801, "Languages to export:")
        chkNewFile.Text = ml_string(802, "Write new ResX files (without opening the designers)")
        btOk.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub
End Class
