Partial Class frmLicenseEditor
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
        Me.lblOwner = New System.Windows.Forms.Label
        Me.txtOwner = New System.Windows.Forms.TextBox
        Me.lblKey = New System.Windows.Forms.Label
        Me.txtKey = New System.Windows.Forms.TextBox
        Me.btOk = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblInfo.Location = New System.Drawing.Point(12, 9)
        Me.lblInfo.Size = New System.Drawing.Size(360, 45)
        Me.lblInfo.Name = "lblInfo"
        Me.lblOwner.Location = New System.Drawing.Point(12, 62)
        Me.lblOwner.Size = New System.Drawing.Size(100, 20)
        Me.lblOwner.Name = "lblOwner"
        Me.txtOwner.Location = New System.Drawing.Point(118, 60)
        Me.txtOwner.Size = New System.Drawing.Size(254, 20)
        Me.txtOwner.Name = "txtOwner"
        Me.txtOwner.TabIndex = 0
        Me.lblKey.Location = New System.Drawing.Point(12, 92)
        Me.lblKey.Size = New System.Drawing.Size(100, 20)
        Me.lblKey.Name = "lblKey"
        Me.txtKey.Location = New System.Drawing.Point(118, 90)
        Me.txtKey.Size = New System.Drawing.Size(254, 20)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.TabIndex = 1
        Me.btOk.Location = New System.Drawing.Point(132, 126)
        Me.btOk.Size = New System.Drawing.Size(100, 24)
        Me.btOk.Name = "btOk"
        Me.btOk.TabIndex = 2
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(238, 126)
        Me.btCancel.Size = New System.Drawing.Size(134, 24)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.TabIndex = 3
        Me.AcceptButton = Me.btOk
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(384, 162)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblInfo, Me.lblOwner, Me.txtOwner, Me.lblKey, Me.txtKey, Me.btOk, Me.btCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLicenseEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblOwner As System.Windows.Forms.Label
    Friend WithEvents txtOwner As System.Windows.Forms.TextBox
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents txtKey As System.Windows.Forms.TextBox
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
