Partial Class frmSelectFont
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLanguage = New System.Windows.Forms.Label
        Me.lblPurpose = New System.Windows.Forms.Label
        Me.lblFace = New System.Windows.Forms.Label
        Me.cboFace = New System.Windows.Forms.ComboBox
        Me.lblSize = New System.Windows.Forms.Label
        Me.nudSize = New System.Windows.Forms.NumericUpDown
        Me.lblSample = New System.Windows.Forms.Label
        Me.btOk = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        CType(Me.nudSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.lblLanguage.Location = New System.Drawing.Point(12, 9)
        Me.lblLanguage.Size = New System.Drawing.Size(360, 20)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblPurpose.Location = New System.Drawing.Point(12, 30)
        Me.lblPurpose.Size = New System.Drawing.Size(360, 20)
        Me.lblPurpose.Name = "lblPurpose"
        Me.lblFace.Location = New System.Drawing.Point(12, 60)
        Me.lblFace.Size = New System.Drawing.Size(80, 20)
        Me.lblFace.Name = "lblFace"
        Me.cboFace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFace.Location = New System.Drawing.Point(94, 57)
        Me.cboFace.Size = New System.Drawing.Size(278, 21)
        Me.cboFace.Name = "cboFace"
        Me.cboFace.TabIndex = 0
        Me.lblSize.Location = New System.Drawing.Point(12, 88)
        Me.lblSize.Size = New System.Drawing.Size(80, 20)
        Me.lblSize.Name = "lblSize"
        Me.nudSize.Location = New System.Drawing.Point(94, 86)
        Me.nudSize.Size = New System.Drawing.Size(60, 20)
        Me.nudSize.Minimum = New Decimal(6)
        Me.nudSize.Maximum = New Decimal(72)
        Me.nudSize.Value = New Decimal(8)
        Me.nudSize.Name = "nudSize"
        Me.nudSize.TabIndex = 1
        Me.lblSample.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSample.Location = New System.Drawing.Point(12, 116)
        Me.lblSample.Size = New System.Drawing.Size(360, 70)
        Me.lblSample.Name = "lblSample"
        Me.btOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOk.Location = New System.Drawing.Point(192, 196)
        Me.btOk.Size = New System.Drawing.Size(87, 24)
        Me.btOk.Name = "btOk"
        Me.btOk.TabIndex = 2
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(285, 196)
        Me.btCancel.Size = New System.Drawing.Size(87, 24)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.TabIndex = 3
        Me.AcceptButton = Me.btOk
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(384, 232)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblLanguage, Me.lblPurpose, Me.lblFace, Me.cboFace, Me.lblSize, Me.nudSize, Me.lblSample, Me.btOk, Me.btCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectFont"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.nudSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents lblPurpose As System.Windows.Forms.Label
    Friend WithEvents lblFace As System.Windows.Forms.Label
    Friend WithEvents cboFace As System.Windows.Forms.ComboBox
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents nudSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSample As System.Windows.Forms.Label
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
