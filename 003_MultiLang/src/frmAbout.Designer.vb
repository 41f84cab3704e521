Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblLicense = New System.Windows.Forms.Label
        Me.btClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Size = New System.Drawing.Size(320, 24)
        Me.lblTitle.Name = "lblTitle"
        Me.lblVersion.Location = New System.Drawing.Point(12, 44)
        Me.lblVersion.Size = New System.Drawing.Size(320, 20)
        Me.lblVersion.Name = "lblVersion"
        Me.lblLicense.Location = New System.Drawing.Point(12, 68)
        Me.lblLicense.Size = New System.Drawing.Size(320, 20)
        Me.lblLicense.Name = "lblLicense"
        Me.btClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btClose.Location = New System.Drawing.Point(245, 100)
        Me.btClose.Size = New System.Drawing.Size(87, 24)
        Me.btClose.Name = "btClose"
        Me.btClose.TabIndex = 0
        Me.AcceptButton = Me.btClose
        Me.CancelButton = Me.btClose
        Me.ClientSize = New System.Drawing.Size(344, 136)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTitle, Me.lblVersion, Me.lblLicense, Me.btClose})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents btClose As System.Windows.Forms.Button
End Class
