Partial Class frmSelectDifferentString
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
        Me.lvStrings = New System.Windows.Forms.ListView
        Me.chId = New System.Windows.Forms.ColumnHeader
        Me.chText = New System.Windows.Forms.ColumnHeader
        Me.btOk = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblInfo.Location = New System.Drawing.Point(12, 9)
        Me.lblInfo.Size = New System.Drawing.Size(436, 34)
        Me.lblInfo.Name = "lblInfo"
        Me.chId.Width = 60
        Me.chText.Width = 350
        Me.lvStrings.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chId, Me.chText})
        Me.lvStrings.FullRowSelect = True
        Me.lvStrings.HideSelection = False
        Me.lvStrings.MultiSelect = False
        Me.lvStrings.Location = New System.Drawing.Point(12, 46)
        Me.lvStrings.Size = New System.Drawing.Size(436, 240)
        Me.lvStrings.Name = "lvStrings"
        Me.lvStrings.TabIndex = 0
        Me.lvStrings.View = System.Windows.Forms.View.Details
        Me.btOk.Location = New System.Drawing.Point(268, 296)
        Me.btOk.Size = New System.Drawing.Size(87, 24)
        Me.btOk.Name = "btOk"
        Me.btOk.TabIndex = 1
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(361, 296)
        Me.btCancel.Size = New System.Drawing.Size(87, 24)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.TabIndex = 2
        Me.AcceptButton = Me.btOk
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(460, 332)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblInfo, Me.lvStrings, Me.btOk, Me.btCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectDifferentString"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lvStrings As System.Windows.Forms.ListView
    Friend WithEvents chId As System.Windows.Forms.ColumnHeader
    Friend WithEvents chText As System.Windows.Forms.ColumnHeader
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
