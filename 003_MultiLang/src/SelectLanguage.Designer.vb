Partial Class SelectLanguage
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
        Me.LangList = New ctlLanguageList2
        Me.gbStart = New System.Windows.Forms.GroupBox
        Me.rbDefault = New System.Windows.Forms.RadioButton
        Me.rbSaved = New System.Windows.Forms.RadioButton
        Me.rbAsk = New System.Windows.Forms.RadioButton
        Me.btOk = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.gbStart.SuspendLayout()
        Me.SuspendLayout()
        Me.lblInfo.Location = New System.Drawing.Point(12, 9)
        Me.lblInfo.Size = New System.Drawing.Size(340, 20)
        Me.lblInfo.Name = "lblInfo"
        Me.LangList.Location = New System.Drawing.Point(12, 32)
        Me.LangList.Size = New System.Drawing.Size(340, 200)
        Me.LangList.Name = "LangList"
        Me.LangList.TabIndex = 0
        Me.rbDefault.Location = New System.Drawing.Point(10, 18)
        Me.rbDefault.Size = New System.Drawing.Size(320, 20)
        Me.rbDefault.Name = "rbDefault"
        Me.rbSaved.Location = New System.Drawing.Point(10, 40)
        Me.rbSaved.Size = New System.Drawing.Size(320, 20)
        Me.rbSaved.Name = "rbSaved"
        Me.rbAsk.Location = New System.Drawing.Point(10, 62)
        Me.rbAsk.Size = New System.Drawing.Size(320, 20)
        Me.rbAsk.Name = "rbAsk"
        Me.gbStart.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbDefault, Me.rbSaved, Me.rbAsk})
        Me.gbStart.Location = New System.Drawing.Point(12, 240)
        Me.gbStart.Size = New System.Drawing.Size(340, 90)
        Me.gbStart.Name = "gbStart"
        Me.gbStart.TabIndex = 1
        Me.btOk.Location = New System.Drawing.Point(172, 340)
        Me.btOk.Size = New System.Drawing.Size(87, 24)
        Me.btOk.Name = "btOk"
        Me.btOk.TabIndex = 2
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(265, 340)
        Me.btCancel.Size = New System.Drawing.Size(87, 24)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.TabIndex = 3
        Me.AcceptButton = Me.btOk
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(364, 376)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblInfo, Me.LangList, Me.gbStart, Me.btOk, Me.btCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectLanguage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.gbStart.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents LangList As ctlLanguageList2
    Friend WithEvents gbStart As System.Windows.Forms.GroupBox
    Friend WithEvents rbDefault As System.Windows.Forms.RadioButton
    Friend WithEvents rbSaved As System.Windows.Forms.RadioButton
    Friend WithEvents rbAsk As System.Windows.Forms.RadioButton
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
