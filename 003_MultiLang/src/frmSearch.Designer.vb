Partial Class frmSearch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblText = New System.Windows.Forms.Label
        Me.cboText = New System.Windows.Forms.ComboBox
        Me.chkCaseSensitive = New System.Windows.Forms.CheckBox
        Me.chkMatchFullString = New System.Windows.Forms.CheckBox
        Me.chkIgnoreAndSigns = New System.Windows.Forms.CheckBox
        Me.chkSearchHidden = New System.Windows.Forms.CheckBox
        Me.gbLanguages = New System.Windows.Forms.GroupBox
        Me.rbCurrentText = New System.Windows.Forms.RadioButton
        Me.rbSelectedLanguage = New System.Windows.Forms.RadioButton
        Me.cboLanguage = New System.Windows.Forms.ComboBox
        Me.rbAllLanguages = New System.Windows.Forms.RadioButton
        Me.rbAllLanguagesAndCurrentText = New System.Windows.Forms.RadioButton
        Me.gbScope = New System.Windows.Forms.GroupBox
        Me.rbControls = New System.Windows.Forms.RadioButton
        Me.rbSourceCode = New System.Windows.Forms.RadioButton
        Me.rbBoth = New System.Windows.Forms.RadioButton
        Me.btOk = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.gbLanguages.SuspendLayout()
        Me.gbScope.SuspendLayout()
        Me.SuspendLayout()
        Me.lblText.Location = New System.Drawing.Point(12, 14)
        Me.lblText.Size = New System.Drawing.Size(90, 20)
        Me.lblText.Name = "lblText"
        Me.cboText.Location = New System.Drawing.Point(104, 11)
        Me.cboText.Size = New System.Drawing.Size(296, 21)
        Me.cboText.Name = "cboText"
        Me.cboText.TabIndex = 0
        Me.chkCaseSensitive.Location = New System.Drawing.Point(12, 40)
        Me.chkCaseSensitive.Size = New System.Drawing.Size(388, 20)
        Me.chkCaseSensitive.Name = "chkCaseSensitive"
        Me.chkCaseSensitive.TabIndex = 1
        Me.chkMatchFullString.Location = New System.Drawing.Point(12, 62)
        Me.chkMatchFullString.Size = New System.Drawing.Size(388, 20)
        Me.chkMatchFullString.Name = "chkMatchFullString"
        Me.chkMatchFullString.TabIndex = 2
        Me.chkIgnoreAndSigns.Location = New System.Drawing.Point(12, 84)
        Me.chkIgnoreAndSigns.Size = New System.Drawing.Size(388, 20)
        Me.chkIgnoreAndSigns.Name = "chkIgnoreAndSigns"
        Me.chkIgnoreAndSigns.TabIndex = 3
        Me.chkSearchHidden.Location = New System.Drawing.Point(12, 106)
        Me.chkSearchHidden.Size = New System.Drawing.Size(388, 20)
        Me.chkSearchHidden.Name = "chkSearchHidden"
        Me.chkSearchHidden.TabIndex = 4
        Me.rbCurrentText.Location = New System.Drawing.Point(10, 18)
        Me.rbCurrentText.Size = New System.Drawing.Size(370, 20)
        Me.rbCurrentText.Name = "rbCurrentText"
        Me.rbSelectedLanguage.Location = New System.Drawing.Point(10, 40)
        Me.rbSelectedLanguage.Size = New System.Drawing.Size(170, 20)
        Me.rbSelectedLanguage.Name = "rbSelectedLanguage"
        Me.cboLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLanguage.Location = New System.Drawing.Point(184, 39)
        Me.cboLanguage.Size = New System.Drawing.Size(196, 21)
        Me.cboLanguage.Name = "cboLanguage"
        Me.rbAllLanguages.Location = New System.Drawing.Point(10, 62)
        Me.rbAllLanguages.Size = New System.Drawing.Size(370, 20)
        Me.rbAllLanguages.Name = "rbAllLanguages"
        Me.rbAllLanguagesAndCurrentText.Location = New System.Drawing.Point(10, 84)
        Me.rbAllLanguagesAndCurrentText.Size = New System.Drawing.Size(370, 20)
        Me.rbAllLanguagesAndCurrentText.Name = "rbAllLanguagesAndCurrentText"
        Me.gbLanguages.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbCurrentText, Me.rbSelectedLanguage, Me.cboLanguage, Me.rbAllLanguages, Me.rbAllLanguagesAndCurrentText})
        Me.gbLanguages.Location = New System.Drawing.Point(12, 132)
        Me.gbLanguages.Size = New System.Drawing.Size(388, 112)
        Me.gbLanguages.Name = "gbLanguages"
        Me.gbLanguages.TabIndex = 5
        Me.rbControls.Location = New System.Drawing.Point(10, 18)
        Me.rbControls.Size = New System.Drawing.Size(120, 20)
        Me.rbControls.Name = "rbControls"
        Me.rbSourceCode.Location = New System.Drawing.Point(132, 18)
        Me.rbSourceCode.Size = New System.Drawing.Size(120, 20)
        Me.rbSourceCode.Name = "rbSourceCode"
        Me.rbBoth.Location = New System.Drawing.Point(254, 18)
        Me.rbBoth.Size = New System.Drawing.Size(120, 20)
        Me.rbBoth.Name = "rbBoth"
        Me.gbScope.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbControls, Me.rbSourceCode, Me.rbBoth})
        Me.gbScope.Location = New System.Drawing.Point(12, 250)
        Me.gbScope.Size = New System.Drawing.Size(388, 46)
        Me.gbScope.Name = "gbScope"
        Me.gbScope.TabIndex = 6
        Me.btOk.Location = New System.Drawing.Point(220, 306)
        Me.btOk.Size = New System.Drawing.Size(87, 24)
        Me.btOk.Name = "btOk"
        Me.btOk.TabIndex = 7
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(313, 306)
        Me.btCancel.Size = New System.Drawing.Size(87, 24)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.TabIndex = 8
        Me.AcceptButton = Me.btOk
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(412, 342)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblText, Me.cboText, Me.chkCaseSensitive, Me.chkMatchFullString, Me.chkIgnoreAndSigns, Me.chkSearchHidden, Me.gbLanguages, Me.gbScope, Me.btOk, Me.btCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.gbLanguages.ResumeLayout(False)
        Me.gbScope.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents cboText As System.Windows.Forms.ComboBox
    Friend WithEvents chkCaseSensitive As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatchFullString As System.Windows.Forms.CheckBox
    Friend WithEvents chkIgnoreAndSigns As System.Windows.Forms.CheckBox
    Friend WithEvents chkSearchHidden As System.Windows.Forms.CheckBox
    Friend WithEvents gbLanguages As System.Windows.Forms.GroupBox
    Friend WithEvents rbCurrentText As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectedLanguage As System.Windows.Forms.RadioButton
    Friend WithEvents cboLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents rbAllLanguages As System.Windows.Forms.RadioButton
    Friend WithEvents rbAllLanguagesAndCurrentText As System.Windows.Forms.RadioButton
    Friend WithEvents gbScope As System.Windows.Forms.GroupBox
    Friend WithEvents rbControls As System.Windows.Forms.RadioButton
    Friend WithEvents rbSourceCode As System.Windows.Forms.RadioButton
    Friend WithEvents rbBoth As System.Windows.Forms.RadioButton
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
