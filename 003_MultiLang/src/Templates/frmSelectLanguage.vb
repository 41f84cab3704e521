' frmSelectLanguage: lists the program's languages (the neutral one and each satellite folder beside
' the program); OK makes the selected one the UI culture and tells the forms through MLRuntime.
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms

Public Class frmSelectLanguage
    Inherits Form

    Private lstLanguages As New ListBox
    Private WithEvents btOk As New Button
    Private btCancel As New Button

    Public Sub New()
        Dim sat As String = Reflection.Assembly.GetExecutingAssembly().GetName().Name & ".resources.dll"
        Text = "Select Language"
        ClientSize = New Drawing.Size(260, 240)
        FormBorderStyle = FormBorderStyle.FixedDialog
        lstLanguages.SetBounds(10, 10, 240, 185)
        lstLanguages.DisplayMember = "NativeName"
        lstLanguages.Items.Add(CultureInfo.InvariantCulture)
        For Each d As String In Directory.GetDirectories(Application.StartupPath)
            If File.Exists(Path.Combine(d, sat)) Then lstLanguages.Items.Add(New CultureInfo(Path.GetFileName(d)))
        Next
        lstLanguages.SelectedItem = Thread.CurrentThread.CurrentUICulture
        btOk.Text = "OK"
        btOk.SetBounds(94, 205, 75, 23)
        btOk.DialogResult = DialogResult.OK
        btCancel.Text = "Cancel"
        btCancel.SetBounds(175, 205, 75, 23)
        btCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {lstLanguages, btOk, btCancel})
        AcceptButton = btOk
        CancelButton = btCancel
    End Sub

    Private Sub btOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btOk.Click
        If Not lstLanguages.SelectedItem Is Nothing Then
            Thread.CurrentThread.CurrentUICulture = CType(lstLanguages.SelectedItem, CultureInfo)
            MLRuntime.MLRuntime.BroadcastLanguageChanged()
        End If
    End Sub
End Class
