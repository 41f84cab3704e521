Partial Class frmAddParentCulture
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
        Me.btBoth = New System.Windows.Forms.Button
        Me.btParentOnly = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblInfo.Location = New System.Drawing.Point(12, 12)
        Me.lblInfo.Size = New System.Drawing.Size(396, 60)
        Me.lblInfo.Name = "lblInfo"
        Me.btBoth.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btBoth.Location = New System.Drawing.Point(12, 80)
        Me.btBoth.Size = New System.Drawing.Size(128, 24)
        Me.btBoth.Name = "btBoth"
        Me.btBoth.TabIndex = 0
        Me.btParentOnly.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btParentOnly.Location = New System.Drawing.Point(146, 80)
        Me.btParentOnly.Size = New System.Drawing.Size(128, 24)
        Me.btParentOnly.Name = "btParentOnly"
        Me.btParentOnly.TabIndex = 1
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(280, 80)
        Me.btCancel.Size = New System.Drawing.Size(128, 24)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.TabIndex = 2
        Me.AcceptButton = Me.btBoth
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(420, 116)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblInfo, Me.btBoth, Me.btParentOnly, Me.btCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddParentCulture"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents btBoth As System.Windows.Forms.Button
    Friend WithEvents btParentOnly As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
