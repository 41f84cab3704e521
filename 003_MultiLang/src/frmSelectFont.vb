''' <summary>
''' Picks the font a language's column is shown in, with a preview of the clicked text.
''' </summary>
Public Class frmSelectFont

    Private LanguageName As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Every installed family name is listed once, when the form is built.
        For Each Family As FontFamily In FontFamily.Families
            cboFace.Items.Add(Family.Name)
        Next
        ml_UpdateControls()
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' FaceName and Size come in as the current font and hold the chosen one after OK.
    ''' </summary>
    Public Function SelectFont(ByVal LangName As String, ByRef FaceName As String, ByRef Size As Integer, ByVal SampleString As String, ByVal Purpose As String) As DialogResult
        Dim Result As DialogResult
        LanguageName = LangName
        ml_UpdateControls()
        lblPurpose.Text = Purpose
        lblSample.Text = SampleString
        cboFace.SelectedItem = FaceName
        ' A face that is not installed is added to the list and selected, so the incoming font is
        ' kept if the user changes only the size.
        If cboFace.SelectedIndex < 0 Then cboFace.SelectedIndex = cboFace.Items.Add(FaceName)
        ' The size is clamped to the spin box's range, since setting Value outside Minimum to
        ' Maximum would throw.
        nudSize.Value = Math.Max(nudSize.Minimum, Math.Min(nudSize.Maximum, Size))
        Result = ShowDialog()
        If Result = DialogResult.OK Then
            ' Only OK writes back; Cancel leaves FaceName and Size as the caller gave them.
            FaceName = cboFace.SelectedItem
            Size = nudSize.Value
        End If
        Return Result
    End Function

    Private Sub SampleFont_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFace.SelectedIndexChanged, nudSize.ValueChanged
        ' The preview follows each change of face or size; with no face selected, it is left
        ' unchanged.
        If cboFace.SelectedIndex >= 0 Then lblSample.Font = New Font(CStr(cboFace.SelectedItem), nudSize.Value)
    End Sub

    Private Sub ml_UpdateControls()
        Text = ml_string(820, "Select Font")
        lblLanguage.Text = ml_string(821, "Font for the language:") & " " & LanguageName
        lblFace.Text = ml_string(822, "Font")
        lblSize.Text = ml_string(823, "Size")
        btOk.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub
End Class
