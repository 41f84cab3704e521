''' <summary>
''' Asked when a specific language is added whose neutral parent is not in the project. OK adds
''' the parent and the specific language, No only the parent, Cancel nothing.
''' </summary>
Public Class frmAddParentCulture

    Private SpecificName As String
    Private NeutralName As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Function ShowAddParentCulture(ByVal specificDisplayName As String, ByVal neutralDisplayName As String) As DialogResult
        SpecificName = specificDisplayName
        NeutralName = neutralDisplayName
        ml_UpdateControls()
        Return ShowDialog()
    End Function

    Private Sub ml_UpdateControls()
        Text = ml_string(42, "Add Language")
        lblInfo.Text = ml_string(770, "The neutral language is not yet in the project:") & " " & NeutralName & ControlChars.NewLine & _
                       ml_string(771, "Add it together with the selected language, or only the neutral language?") & ControlChars.NewLine & SpecificName
        btBoth.Text = ml_string(772, "Add both")
        btParentOnly.Text = ml_string(773, "Neutral only")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub
End Class
