Partial Class frmRemoveLanguage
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
        Me.btYes = New System.Windows.Forms.Button
        Me.btNo = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblInfo.Location = New System.Drawing.Point(12, 12)
        Me.lblInfo.Size = New System.Drawing.Size(326, 60)
        Me.lblInfo.Name = "lblInfo"
        Me.btYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btYes.Location = New System.Drawing.Point(158, 80)
        Me.btYes.Size = New System.Drawing.Size(87, 24)
        Me.btYes.Name = "btYes"
        Me.btYes.TabIndex = 1
        Me.btNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btNo.Location = New System.Drawing.Point(251, 80)
        Me.btNo.Size = New System.Drawing.Size(87, 24)
        Me.btNo.Name = "btNo"
        Me.btNo.TabIndex = 0
        Me.AcceptButton = Me.btNo
        Me.CancelButton = Me.btNo
        Me.ClientSize = New System.Drawing.Size(350, 116)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblInfo, Me.btYes, Me.btNo})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRemoveLanguage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents btYes As System.Windows.Forms.Button
    Friend WithEvents btNo As System.Windows.Forms.Button
End Class
