Imports System.Globalization

''' <summary>
''' Chooses the languages to import from the project's ResX files. The list holds new
''' MyCultureInfo objects for every culture that has a "name.culture.resx" file in the project
''' folder, including cultures that are not yet in the project.
''' </summary>
Friend Class frmImportFromResX

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Function ImportResx(ByRef SelectedLanguages As CheckedListBox.CheckedItemCollection) As DialogResult
        Dim Found As New ArrayList
        Dim Result As DialogResult
        Dim Folder As String = IO.Path.GetDirectoryName(CurrentProject.Project.FullName)
        For Each FileName As String In IO.Directory.GetFiles(Folder, "*.*", IO.SearchOption.AllDirectories)
            Dim Ci As CultureInfo = ResXCulture(FileName)
            If Not Ci Is Nothing AndAlso Not Found.Contains(Ci) Then Found.Add(Ci)
        Next
        For Each Ci As CultureInfo In Found
            clbLanguages.Items.Add(New MyCultureInfo(Ci), CurrentProject.Languages.ExistsByLCID(Ci.LCID))
        Next
        Result = ShowDialog()
        SelectedLanguages = clbLanguages.CheckedItems
        Return Result
    End Function

    ''' <summary>
    ''' The culture of "Form1.de-DE.resx" is de-DE; a file without a culture part gives Nothing.
    ''' </summary>
    Friend Shared Function ResXCulture(ByVal FileName As String) As CultureInfo
        If Not FileName.EndsWith(".resx", StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Dim Parts() As String = IO.Path.GetFileNameWithoutExtension(FileName).Split("."c)
        If Parts.Length < 2 Then Return Nothing
        Try
            Return CultureInfo.GetCultureInfo(Parts(Parts.Length - 1))
        Catch ex As ArgumentException
            Return Nothing
        End Try
    End Function

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub ml_UpdateControls()
        Text = ml_string(805, "Import from ResX")
        lblInfo.Text = ml_string(806, "Languages to import:")
        btOk.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub
End Class
