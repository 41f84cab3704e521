Partial Class frmMultipleUsage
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
        Me.lvUsages = New System.Windows.Forms.ListView
        Me.chComponent = New System.Windows.Forms.ColumnHeader
        Me.chLocation = New System.Windows.Forms.ColumnHeader
        Me.lblNewText = New System.Windows.Forms.Label
        Me.txtNewText = New System.Windows.Forms.TextBox
        Me.chkApplyToAll = New System.Windows.Forms.CheckBox
        Me.btYes = New System.Windows.Forms.Button
        Me.btNo = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblInfo.Location = New System.Drawing.Point(12, 9)
        Me.lblInfo.Size = New System.Drawing.Size(436, 34)
        Me.lblInfo.Name = "lblInfo"
        Me.chComponent.Width = 180
        Me.chLocation.Width = 230
        Me.lvUsages.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chComponent, Me.chLocation})
        Me.lvUsages.FullRowSelect = True
        Me.lvUsages.HideSelection = False
        Me.lvUsages.Location = New System.Drawing.Point(12, 46)
        Me.lvUsages.Size = New System.Drawing.Size(436, 150)
        Me.lvUsages.Name = "lvUsages"
        Me.lvUsages.TabIndex = 0
        Me.lvUsages.View = System.Windows.Forms.View.Details
        Me.lblNewText.Location = New System.Drawing.Point(12, 206)
        Me.lblNewText.Size = New System.Drawing.Size(90, 20)
        Me.lblNewText.Name = "lblNewText"
        Me.txtNewText.Location = New System.Drawing.Point(104, 204)
        Me.txtNewText.Size = New System.Drawing.Size(344, 20)
        Me.txtNewText.Name = "txtNewText"
        Me.txtNewText.ReadOnly = True
        Me.txtNewText.TabIndex = 1
        Me.chkApplyToAll.Location = New System.Drawing.Point(12, 232)
        Me.chkApplyToAll.Size = New System.Drawing.Size(436, 20)
        Me.chkApplyToAll.Name = "chkApplyToAll"
        Me.chkApplyToAll.TabIndex = 2
        Me.btYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btYes.Location = New System.Drawing.Point(12, 262)
        Me.btYes.Size = New System.Drawing.Size(140, 24)
        Me.btYes.Name = "btYes"
        Me.btYes.TabIndex = 3
        Me.btNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btNo.Location = New System.Drawing.Point(160, 262)
        Me.btNo.Size = New System.Drawing.Size(140, 24)
        Me.btNo.Name = "btNo"
        Me.btNo.TabIndex = 4
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(308, 262)
        Me.btCancel.Size = New System.Drawing.Size(140, 24)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.TabIndex = 5
        Me.AcceptButton = Me.btYes
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(460, 298)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblInfo, Me.lvUsages, Me.lblNewText, Me.txtNewText, Me.chkApplyToAll, Me.btYes, Me.btNo, Me.btCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMultipleUsage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lvUsages As System.Windows.Forms.ListView
    Friend WithEvents chComponent As System.Windows.Forms.ColumnHeader
    Friend WithEvents chLocation As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblNewText As System.Windows.Forms.Label
    Friend WithEvents txtNewText As System.Windows.Forms.TextBox
    Friend WithEvents chkApplyToAll As System.Windows.Forms.CheckBox
    Friend WithEvents btYes As System.Windows.Forms.Button
    Friend WithEvents btNo As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
