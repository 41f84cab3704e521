Partial Class frmAddLanguageSelect
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.btOk = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblInfo.Location = New System.Drawing.Point(12, 9)
        Me.lblInfo.Size = New System.Drawing.Size(340, 34)
        Me.lblInfo.Name = "lblInfo"
        Me.lblName.Location = New System.Drawing.Point(12, 52)
        Me.lblName.Size = New System.Drawing.Size(100, 20)
        Me.lblName.Name = "lblName"
        Me.txtName.Location = New System.Drawing.Point(118, 50)
        Me.txtName.Size = New System.Drawing.Size(234, 20)
        Me.txtName.Name = "txtName"
        Me.txtName.Text = "frmSelectLanguage"
        Me.txtName.TabIndex = 0
        Me.btOk.Location = New System.Drawing.Point(172, 84)
        Me.btOk.Size = New System.Drawing.Size(87, 24)
        Me.btOk.Name = "btOk"
        Me.btOk.TabIndex = 1
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(265, 84)
        Me.btCancel.Size = New System.Drawing.Size(87, 24)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.TabIndex = 2
        Me.AcceptButton = Me.btOk
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(364, 120)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblInfo, Me.lblName, Me.txtName, Me.btOk, Me.btCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddLanguageSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
