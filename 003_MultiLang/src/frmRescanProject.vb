''' <summary>
''' Asked when the add-in is opened again while a project is already scanned.
''' </summary>
Public Class frmRescanProject

    Public Enum enumRescanResponse
        rrCancel = 0
        rrRescan = 1
        rrSelectProject = 2
    End Enum

    Private Response As enumRescanResponse
    Private ProjectName As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MLRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' Another project can only be chosen when the solution holds more than one.
    ''' </summary>
    Public Function ShowRescanDialog(ByVal Name As String, ByVal ProjectCount As Integer) As enumRescanResponse
        ProjectName = Name
        ml_UpdateControls()
        ' With one project, or none, the other-project button is disabled; with two or more it is
        ' enabled.
        btSelectProject.Enabled = (ProjectCount > 1)
        ' Reset before each showing, so closing the dialog in any other way returns rrCancel; only
        ' the two button handlers change it.
        Response = enumRescanResponse.rrCancel
        ' The DialogResult is ignored; the choice is read from Response.
        ShowDialog()
        Return Response
    End Function

    Private Sub btRescan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRescan.Click
        Response = enumRescanResponse.rrRescan
        ' Setting DialogResult closes the modal dialog after Response is recorded.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btSelectProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelectProject.Click
        Response = enumRescanResponse.rrSelectProject
        DialogResult = DialogResult.OK
    End Sub

    Private Sub ml_UpdateControls()
        Text = ml_string(65, "Multi-Language")
        ' ProjectName is Nothing during the constructor's call, so the name appears only after
        ' ShowRescanDialog refreshes the labels.
        lblInfo.Text = ml_string(755, "This project has already been scanned:") & " " & ProjectName
        btRescan.Text = ml_string(756, "Rescan")
        btSelectProject.Text = ml_string(757, "Other project...")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub
End Class
