''' <summary>
''' Confirms removing a language with all its translations: Yes removes, No keeps.
''' </summary>
Public Class frmRemoveLanguage

    Private LanguageName As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' Returns the ShowDialog result unchanged, for the caller to test for Yes.
    ''' </summary>
    Public Function RemoveLanguage(ByVal DisplayName As String) As DialogResult
        LanguageName = DisplayName
        ' Called again because the constructor ran before LanguageName was set; this puts the name
        ' under the question, after a blank line.
        ml_UpdateControls()
        Return ShowDialog()
    End Function

    Private Sub ml_UpdateControls()
        Text = ml_string(760, "Remove Language")
        lblInfo.Text = ml_string(761, "Remove this language and all its translations from the project?") & ControlChars.NewLine & ControlChars.NewLine & LanguageName
        btYes.Text = ml_string(762, "Yes")
        btNo.Text = ml_string(763, "No")
    End Sub
End Class
