''' <summary>
''' A file name box with a browse button.
''' </summary>
Public Class ctlFileName
    Inherits System.Windows.Forms.UserControl

    Private txtFileName As New TextBox
    Private WithEvents btBrowse As New Button

    Public Sub New()
        txtFileName.Dock = DockStyle.Fill
        btBrowse.Text = "..."
        btBrowse.Width = 24
        btBrowse.Dock = DockStyle.Right
        Controls.Add(txtFileName)
        Controls.Add(btBrowse)
        ' Height follows the text box so the control is one text line tall.
        Height = txtFileName.Height
    End Sub

    ''' <summary>
    ''' The name is the text box content as typed; nothing here checks it against the file system.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return txtFileName.Text
        End Get
        Set(ByVal Value As String)
            txtFileName.Text = Value
        End Set
    End Property

    Private Sub btBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btBrowse.Click
        ' The dialog opens on the current name; only OK replaces the text, and Using disposes the
        ' dialog afterwards.
        Using dlg As New OpenFileDialog
            dlg.FileName = txtFileName.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtFileName.Text = dlg.FileName
        End Using
    End Sub
End Class
