Partial Class frmRescanProject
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
        Me.btRescan = New System.Windows.Forms.Button
        Me.btSelectProject = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblInfo.Location = New System.Drawing.Point(12, 12)
        Me.lblInfo.Size = New System.Drawing.Size(366, 48)
        Me.lblInfo.Name = "lblInfo"
        Me.btRescan.Location = New System.Drawing.Point(12, 70)
        Me.btRescan.Size = New System.Drawing.Size(118, 24)
        Me.btRescan.Name = "btRescan"
        Me.btRescan.TabIndex = 0
        Me.btSelectProject.Location = New System.Drawing.Point(136, 70)
        Me.btSelectProject.Size = New System.Drawing.Size(118, 24)
        Me.btSelectProject.Name = "btSelectProject"
        Me.btSelectProject.TabIndex = 1
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(260, 70)
        Me.btCancel.Size = New System.Drawing.Size(118, 24)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.TabIndex = 2
        Me.AcceptButton = Me.btRescan
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(390, 106)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblInfo, Me.btRescan, Me.btSelectProject, Me.btCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRescanProject"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents btRescan As System.Windows.Forms.Button
    Friend WithEvents btSelectProject As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
