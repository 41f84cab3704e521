Option Strict Off
Option Explicit On 

Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Text
Imports System.Data.OleDb
Imports System.Windows.Forms.Form

Partial Public Class frmSetup
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSetup))
        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.
        'Do not modify it using the code editor.
        Me.Label6.AutoSize = CType(resources.GetObject("Label6.AutoSize"), Boolean)
        Me.Label6.Dock = CType(resources.GetObject("Label6.Dock"), System.Windows.Forms.DockStyle)
        Me.Label6.Enabled = CType(resources.GetObject("Label6.Enabled"), Boolean)
        Me.Label6.Font = CType(resources.GetObject("Label6.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.Label6, CType(resources.GetObject("Label6.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Label6.Image = CType(resources.GetObject("Label6.Image"), System.Drawing.Image)
        Me.Label6.ImageAlign = CType(resources.GetObject("Label6.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label6.ImageIndex = CType(resources.GetObject("Label6.ImageIndex"), Integer)
        Me.Label6.ImeMode = CType(resources.GetObject("Label6.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label6.Location = CType(resources.GetObject("Label6.Location"), System.Drawing.Point)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = CType(resources.GetObject("Label6.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.Label6, CType(resources.GetObject("Label6.ShowHelp"), Boolean))
        Me.Label6.Size = CType(resources.GetObject("Label6.Size"), System.Drawing.Size)
        Me.Label6.TabIndex = CType(resources.GetObject("Label6.TabIndex"), Integer)
        Me.Label6.TextAlign = CType(resources.GetObject("Label6.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label6.Visible = CType(resources.GetObject("Label6.Visible"), Boolean)
        Me.fnCSSDMlStringTemplate.AccessibleDescription = ""
        Me.fnCSSDMlStringTemplate.AccessibleName = ""
        Me.fnCSSDMlStringTemplate.Anchor = CType(resources.GetObject("fnCSSDMlStringTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnCSSDMlStringTemplate.AutoScroll = CType(resources.GetObject("fnCSSDMlStringTemplate.AutoScroll"), Boolean)
        Me.fnCSSDMlStringTemplate.AutoScrollMargin = CType(resources.GetObject("fnCSSDMlStringTemplate.AutoScrollMargin"), System.Drawing.Size)
        Me.fnCSSDMlStringTemplate.AutoScrollMinSize = CType(resources.GetObject("fnCSSDMlStringTemplate.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnCSSDMlStringTemplate.BackgroundImage = CType(resources.GetObject("fnCSSDMlStringTemplate.BackgroundImage"), System.Drawing.Image)
        Me.fnCSSDMlStringTemplate.Dock = CType(resources.GetObject("fnCSSDMlStringTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.fnCSSDMlStringTemplate.Enabled = CType(resources.GetObject("fnCSSDMlStringTemplate.Enabled"), Boolean)
        Me.fnCSSDMlStringTemplate.FileName = ""
        Me.fnCSSDMlStringTemplate.Font = CType(resources.GetObject("fnCSSDMlStringTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnCSSDMlStringTemplate, CType(resources.GetObject("fnCSSDMlStringTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnCSSDMlStringTemplate.ImeMode = CType(resources.GetObject("fnCSSDMlStringTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnCSSDMlStringTemplate.Location = CType(resources.GetObject("fnCSSDMlStringTemplate.Location"), System.Drawing.Point)
        Me.fnCSSDMlStringTemplate.Name = "fnCSSDMlStringTemplate"
        Me.fnCSSDMlStringTemplate.RightToLeft = CType(resources.GetObject("fnCSSDMlStringTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnCSSDMlStringTemplate, CType(resources.GetObject("fnCSSDMlStringTemplate.ShowHelp"), Boolean))
        Me.fnCSSDMlStringTemplate.Size = CType(resources.GetObject("fnCSSDMlStringTemplate.Size"), System.Drawing.Size)
        Me.fnCSSDMlStringTemplate.TabIndex = CType(resources.GetObject("fnCSSDMlStringTemplate.TabIndex"), Integer)
        Me.fnCSSDMlStringTemplate.Visible = CType(resources.GetObject("fnCSSDMlStringTemplate.Visible"), Boolean)
        Me.lblCSSDMlStringTemplate.Anchor = CType(resources.GetObject("lblCSSDMlStringTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblCSSDMlStringTemplate.AutoSize = CType(resources.GetObject("lblCSSDMlStringTemplate.AutoSize"), Boolean)
        Me.lblCSSDMlStringTemplate.Dock = CType(resources.GetObject("lblCSSDMlStringTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.lblCSSDMlStringTemplate.Enabled = CType(resources.GetObject("lblCSSDMlStringTemplate.Enabled"), Boolean)
        Me.lblCSSDMlStringTemplate.Font = CType(resources.GetObject("lblCSSDMlStringTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.lblCSSDMlStringTemplate, CType(resources.GetObject("lblCSSDMlStringTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.lblCSSDMlStringTemplate.Image = CType(resources.GetObject("lblCSSDMlStringTemplate.Image"), System.Drawing.Image)
        Me.lblCSSDMlStringTemplate.ImageAlign = CType(resources.GetObject("lblCSSDMlStringTemplate.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblCSSDMlStringTemplate.ImageIndex = CType(resources.GetObject("lblCSSDMlStringTemplate.ImageIndex"), Integer)
        Me.lblCSSDMlStringTemplate.ImeMode = CType(resources.GetObject("lblCSSDMlStringTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblCSSDMlStringTemplate.Location = CType(resources.GetObject("lblCSSDMlStringTemplate.Location"), System.Drawing.Point)
        Me.lblCSSDMlStringTemplate.Name = "lblCSSDMlStringTemplate"
        Me.lblCSSDMlStringTemplate.RightToLeft = CType(resources.GetObject("lblCSSDMlStringTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblCSSDMlStringTemplate, CType(resources.GetObject("lblCSSDMlStringTemplate.ShowHelp"), Boolean))
        Me.lblCSSDMlStringTemplate.Size = CType(resources.GetObject("lblCSSDMlStringTemplate.Size"), System.Drawing.Size)
        Me.lblCSSDMlStringTemplate.TabIndex = CType(resources.GetObject("lblCSSDMlStringTemplate.TabIndex"), Integer)
        Me.lblCSSDMlStringTemplate.TextAlign = CType(resources.GetObject("lblCSSDMlStringTemplate.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblCSSDMlStringTemplate.Visible = CType(resources.GetObject("lblCSSDMlStringTemplate.Visible"), Boolean)
        Me.dlgMdbFile.DefaultExt = "mdb"
        Me.AcceptButton = Me.cmdOk
        Me.AccessibleDescription = ""
        Me.AccessibleName = ""
        Me.Anchor = CType(resources.GetObject("$this.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCSSDLangSelectTemplate, Me.Panel1})
        Me.Dock = CType(resources.GetObject("$this.Dock"), System.Windows.Forms.DockStyle)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Setup_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmSetup"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.Visible = CType(resources.GetObject("$this.Visible"), Boolean)
        Me.Panel1.ResumeLayout(False)
        Me.lblCSSDLangSelectTemplate.ResumeLayout(False)
        Me.Options.ResumeLayout(False)
        Me.CSTemplates.ResumeLayout(False)
        Me.Templates.ResumeLayout(False)
        Me.VBTemplates.ResumeLayout(False)
        Me.CppTemplates.ResumeLayout(False)
        Me.VBSDTemplates.ResumeLayout(False)
        Me.CSSDTemplates.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
