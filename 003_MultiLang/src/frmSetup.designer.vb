Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic

Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSetup))
        '
        'VBTemplates
        '
        Me.VBTemplates.Name = "VBTemplates"
        Me.VBTemplates.RightToLeft = CType(resources.GetObject("VBTemplates.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.VBTemplates, CType(resources.GetObject("VBTemplates.ShowHelp"), Boolean))
        Me.VBTemplates.Size = CType(resources.GetObject("VBTemplates.Size"), System.Drawing.Size)
        Me.VBTemplates.TabIndex = CType(resources.GetObject("VBTemplates.TabIndex"), Integer)
        Me.VBTemplates.Text = resources.GetString("VBTemplates.Text")
        Me.VBTemplates.Visible = CType(resources.GetObject("VBTemplates.Visible"), Boolean)
        '
        'fnVB2003MlRuntimeProjTemplate
        '
        Me.fnVB2003MlRuntimeProjTemplate.AccessibleDescription = ""
        Me.fnVB2003MlRuntimeProjTemplate.AccessibleName = ""
        Me.fnVB2003MlRuntimeProjTemplate.Anchor = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnVB2003MlRuntimeProjTemplate.AutoScroll = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.AutoScroll"), Boolean)
        Me.fnVB2003MlRuntimeProjTemplate.AutoScrollMargin = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.AutoScrollMargin"), System.Drawing.Size)
        Me.fnVB2003MlRuntimeProjTemplate.AutoScrollMinSize = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnVB2003MlRuntimeProjTemplate.BackgroundImage = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.BackgroundImage"), System.Drawing.Image)
        Me.fnVB2003MlRuntimeProjTemplate.Dock = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.fnVB2003MlRuntimeProjTemplate.Enabled = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.Enabled"), Boolean)
        Me.fnVB2003MlRuntimeProjTemplate.FileName = ""
        Me.fnVB2003MlRuntimeProjTemplate.Font = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnVB2003MlRuntimeProjTemplate, CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnVB2003MlRuntimeProjTemplate.ImeMode = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnVB2003MlRuntimeProjTemplate.Location = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.Location"), System.Drawing.Point)
        Me.fnVB2003MlRuntimeProjTemplate.Name = "fnVB2003MlRuntimeProjTemplate"
        Me.fnVB2003MlRuntimeProjTemplate.RightToLeft = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnVB2003MlRuntimeProjTemplate, CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.ShowHelp"), Boolean))
        Me.fnVB2003MlRuntimeProjTemplate.Size = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.Size"), System.Drawing.Size)
        Me.fnVB2003MlRuntimeProjTemplate.TabIndex = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.TabIndex"), Integer)
        Me.fnVB2003MlRuntimeProjTemplate.Visible = CType(resources.GetObject("fnVB2003MlRuntimeProjTemplate.Visible"), Boolean)
        '
        'lblVB2003MlRuntimeProjTemplate
        '
        Me.lblVB2003MlRuntimeProjTemplate.Anchor = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblVB2003MlRuntimeProjTemplate.AutoSize = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.AutoSize"), Boolean)
        Me.lblVB2003MlRuntimeProjTemplate.Dock = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.lblVB2003MlRuntimeProjTemplate.Enabled = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.Enabled"), Boolean)
        Me.lblVB2003MlRuntimeProjTemplate.Font = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.lblVB2003MlRuntimeProjTemplate, CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.lblVB2003MlRuntimeProjTemplate.Image = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.Image"), System.Drawing.Image)
        Me.lblVB2003MlRuntimeProjTemplate.ImageAlign = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblVB2003MlRuntimeProjTemplate.ImageIndex = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.ImageIndex"), Integer)
        Me.lblVB2003MlRuntimeProjTemplate.ImeMode = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblVB2003MlRuntimeProjTemplate.Location = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.Location"), System.Drawing.Point)
        Me.lblVB2003MlRuntimeProjTemplate.Name = "lblVB2003MlRuntimeProjTemplate"
        Me.lblVB2003MlRuntimeProjTemplate.RightToLeft = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblVB2003MlRuntimeProjTemplate, CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.ShowHelp"), Boolean))
        Me.lblVB2003MlRuntimeProjTemplate.Size = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.Size"), System.Drawing.Size)
        Me.lblVB2003MlRuntimeProjTemplate.TabIndex = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.TabIndex"), Integer)
        Me.lblVB2003MlRuntimeProjTemplate.Text = resources.GetString("lblVB2003MlRuntimeProjTemplate.Text")
        Me.lblVB2003MlRuntimeProjTemplate.TextAlign = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblVB2003MlRuntimeProjTemplate.Visible = CType(resources.GetObject("lblVB2003MlRuntimeProjTemplate.Visible"), Boolean)
        '
        'fnVB2002MlRuntimeProjTemplate
        '
        Me.fnVB2002MlRuntimeProjTemplate.AccessibleDescription = ""
        Me.fnVB2002MlRuntimeProjTemplate.AccessibleName = ""
        Me.fnVB2002MlRuntimeProjTemplate.Anchor = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnVB2002MlRuntimeProjTemplate.AutoScroll = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.AutoScroll"), Boolean)
        Me.fnVB2002MlRuntimeProjTemplate.AutoScrollMargin = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.AutoScrollMargin"), System.Drawing.Size)
        Me.fnVB2002MlRuntimeProjTemplate.AutoScrollMinSize = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnVB2002MlRuntimeProjTemplate.BackgroundImage = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.BackgroundImage"), System.Drawing.Image)
        Me.fnVB2002MlRuntimeProjTemplate.Dock = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.fnVB2002MlRuntimeProjTemplate.Enabled = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.Enabled"), Boolean)
        Me.fnVB2002MlRuntimeProjTemplate.FileName = ""
        Me.fnVB2002MlRuntimeProjTemplate.Font = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnVB2002MlRuntimeProjTemplate, CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnVB2002MlRuntimeProjTemplate.ImeMode = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnVB2002MlRuntimeProjTemplate.Location = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.Location"), System.Drawing.Point)
        Me.fnVB2002MlRuntimeProjTemplate.Name = "fnVB2002MlRuntimeProjTemplate"
        Me.fnVB2002MlRuntimeProjTemplate.RightToLeft = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnVB2002MlRuntimeProjTemplate, CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.ShowHelp"), Boolean))
        Me.fnVB2002MlRuntimeProjTemplate.Size = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.Size"), System.Drawing.Size)
        Me.fnVB2002MlRuntimeProjTemplate.TabIndex = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.TabIndex"), Integer)
        Me.fnVB2002MlRuntimeProjTemplate.Visible = CType(resources.GetObject("fnVB2002MlRuntimeProjTemplate.Visible"), Boolean)
        '
        'lblVB2002MlRuntimeProjTemplate
        '
        Me.lblVB2002MlRuntimeProjTemplate.Anchor = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblVB2002MlRuntimeProjTemplate.AutoSize = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.AutoSize"), Boolean)
        Me.lblVB2002MlRuntimeProjTemplate.Dock = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.lblVB2002MlRuntimeProjTemplate.Enabled = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.Enabled"), Boolean)
        Me.lblVB2002MlRuntimeProjTemplate.Font = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.lblVB2002MlRuntimeProjTemplate, CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.lblVB2002MlRuntimeProjTemplate.Image = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.Image"), System.Drawing.Image)
        Me.lblVB2002MlRuntimeProjTemplate.ImageAlign = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblVB2002MlRuntimeProjTemplate.ImageIndex = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.ImageIndex"), Integer)
        Me.lblVB2002MlRuntimeProjTemplate.ImeMode = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblVB2002MlRuntimeProjTemplate.Location = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.Location"), System.Drawing.Point)
        Me.lblVB2002MlRuntimeProjTemplate.Name = "lblVB2002MlRuntimeProjTemplate"
        Me.lblVB2002MlRuntimeProjTemplate.RightToLeft = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblVB2002MlRuntimeProjTemplate, CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.ShowHelp"), Boolean))
        Me.lblVB2002MlRuntimeProjTemplate.Size = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.Size"), System.Drawing.Size)
        Me.lblVB2002MlRuntimeProjTemplate.TabIndex = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.TabIndex"), Integer)
        Me.lblVB2002MlRuntimeProjTemplate.Text = resources.GetString("lblVB2002MlRuntimeProjTemplate.Text")
        Me.lblVB2002MlRuntimeProjTemplate.TextAlign = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblVB2002MlRuntimeProjTemplate.Visible = CType(resources.GetObject("lblVB2002MlRuntimeProjTemplate.Visible"), Boolean)
        '
        'fnVBLangSelectTemplate
        '
        Me.fnVBLangSelectTemplate.AccessibleDescription = ""
        Me.fnVBLangSelectTemplate.AccessibleName = ""
        Me.fnVBLangSelectTemplate.Anchor = CType(resources.GetObject("fnVBLangSelectTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnVBLangSelectTemplate.AutoScroll = CType(resources.GetObject("fnVBLangSelectTemplate.AutoScroll"), Boolean)
        Me.fnVBLangSelectTemplate.AutoScrollMargin = CType(resources.GetObject("fnVBLangSelectTemplate.AutoScrollMargin"), System.Drawing.Size)
        Me.fnVBLangSelectTemplate.AutoScrollMinSize = CType(resources.GetObject("fnVBLangSelectTemplate.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnVBLangSelectTemplate.BackgroundImage = CType(resources.GetObject("fnVBLangSelectTemplate.BackgroundImage"), System.Drawing.Image)
        Me.fnVBLangSelectTemplate.Dock = CType(resources.GetObject("fnVBLangSelectTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.fnVBLangSelectTemplate.Enabled = CType(resources.GetObject("fnVBLangSelectTemplate.Enabled"), Boolean)
        Me.fnVBLangSelectTemplate.FileName = ""
        Me.fnVBLangSelectTemplate.Font = CType(resources.GetObject("fnVBLangSelectTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnVBLangSelectTemplate, CType(resources.GetObject("fnVBLangSelectTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnVBLangSelectTemplate.ImeMode = CType(resources.GetObject("fnVBLangSelectTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnVBLangSelectTemplate.Location = CType(resources.GetObject("fnVBLangSelectTemplate.Location"), System.Drawing.Point)
        Me.fnVBLangSelectTemplate.Name = "fnVBLangSelectTemplate"
        Me.fnVBLangSelectTemplate.RightToLeft = CType(resources.GetObject("fnVBLangSelectTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnVBLangSelectTemplate, CType(resources.GetObject("fnVBLangSelectTemplate.ShowHelp"), Boolean))
        Me.fnVBLangSelectTemplate.Size = CType(resources.GetObject("fnVBLangSelectTemplate.Size"), System.Drawing.Size)
        Me.fnVBLangSelectTemplate.TabIndex = CType(resources.GetObject("fnVBLangSelectTemplate.TabIndex"), Integer)
        Me.fnVBLangSelectTemplate.Visible = CType(resources.GetObject("fnVBLangSelectTemplate.Visible"), Boolean)
        '
        'lblVBLangSelectTemplate
        '
        Me.lblVBLangSelectTemplate.Anchor = CType(resources.GetObject("lblVBLangSelectTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblVBLangSelectTemplate.AutoSize = CType(resources.GetObject("lblVBLangSelectTemplate.AutoSize"), Boolean)
        Me.lblVBLangSelectTemplate.Dock = CType(resources.GetObject("lblVBLangSelectTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.lblVBLangSelectTemplate.Enabled = CType(resources.GetObject("lblVBLangSelectTemplate.Enabled"), Boolean)
        Me.lblVBLangSelectTemplate.Font = CType(resources.GetObject("lblVBLangSelectTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.lblVBLangSelectTemplate, CType(resources.GetObject("lblVBLangSelectTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.lblVBLangSelectTemplate.Image = CType(resources.GetObject("lblVBLangSelectTemplate.Image"), System.Drawing.Image)
        Me.lblVBLangSelectTemplate.ImageAlign = CType(resources.GetObject("lblVBLangSelectTemplate.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblVBLangSelectTemplate.ImageIndex = CType(resources.GetObject("lblVBLangSelectTemplate.ImageIndex"), Integer)
        Me.lblVBLangSelectTemplate.ImeMode = CType(resources.GetObject("lblVBLangSelectTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblVBLangSelectTemplate.Location = CType(resources.GetObject("lblVBLangSelectTemplate.Location"), System.Drawing.Point)
        Me.lblVBLangSelectTemplate.Name = "lblVBLangSelectTemplate"
        Me.lblVBLangSelectTemplate.RightToLeft = CType(resources.GetObject("lblVBLangSelectTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblVBLangSelectTemplate, CType(resources.GetObject("lblVBLangSelectTemplate.ShowHelp"), Boolean))
        Me.lblVBLangSelectTemplate.Size = CType(resources.GetObject("lblVBLangSelectTemplate.Size"), System.Drawing.Size)
        Me.lblVBLangSelectTemplate.TabIndex = CType(resources.GetObject("lblVBLangSelectTemplate.TabIndex"), Integer)
        Me.lblVBLangSelectTemplate.Text = resources.GetString("lblVBLangSelectTemplate.Text")
        Me.lblVBLangSelectTemplate.TextAlign = CType(resources.GetObject("lblVBLangSelectTemplate.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblVBLangSelectTemplate.Visible = CType(resources.GetObject("lblVBLangSelectTemplate.Visible"), Boolean)
        '
        'fnVBMlStringTemplate
        '
        Me.fnVBMlStringTemplate.AccessibleDescription = ""
        Me.fnVBMlStringTemplate.AccessibleName = ""
        Me.fnVBMlStringTemplate.Anchor = CType(resources.GetObject("fnVBMlStringTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnVBMlStringTemplate.AutoScroll = CType(resources.GetObject("fnVBMlStringTemplate.AutoScroll"), Boolean)
        Me.fnVBMlStringTemplate.AutoScrollMargin = CType(resources.GetObject("fnVBMlStringTemplate.AutoScrollMargin"), System.Drawing.Size)
        Me.fnVBMlStringTemplate.AutoScrollMinSize = CType(resources.GetObject("fnVBMlStringTemplate.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnVBMlStringTemplate.BackgroundImage = CType(resources.GetObject("fnVBMlStringTemplate.BackgroundImage"), System.Drawing.Image)
        Me.fnVBMlStringTemplate.Dock = CType(resources.GetObject("fnVBMlStringTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.fnVBMlStringTemplate.Enabled = CType(resources.GetObject("fnVBMlStringTemplate.Enabled"), Boolean)
        Me.fnVBMlStringTemplate.FileName = ""
        Me.fnVBMlStringTemplate.Font = CType(resources.GetObject("fnVBMlStringTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnVBMlStringTemplate, CType(resources.GetObject("fnVBMlStringTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnVBMlStringTemplate.ImeMode = CType(resources.GetObject("fnVBMlStringTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnVBMlStringTemplate.Location = CType(resources.GetObject("fnVBMlStringTemplate.Location"), System.Drawing.Point)
        Me.fnVBMlStringTemplate.Name = "fnVBMlStringTemplate"
        Me.fnVBMlStringTemplate.RightToLeft = CType(resources.GetObject("fnVBMlStringTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnVBMlStringTemplate, CType(resources.GetObject("fnVBMlStringTemplate.ShowHelp"), Boolean))
        Me.fnVBMlStringTemplate.Size = CType(resources.GetObject("fnVBMlStringTemplate.Size"), System.Drawing.Size)
        Me.fnVBMlStringTemplate.TabIndex = CType(resources.GetObject("fnVBMlStringTemplate.TabIndex"), Integer)
        Me.fnVBMlStringTemplate.Visible = CType(resources.GetObject("fnVBMlStringTemplate.Visible"), Boolean)
        '
        'lblVBMlStringTemplate
        '
        Me.lblVBMlStringTemplate.Anchor = CType(resources.GetObject("lblVBMlStringTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblVBMlStringTemplate.AutoSize = CType(resources.GetObject("lblVBMlStringTemplate.AutoSize"), Boolean)
        Me.lblVBMlStringTemplate.Dock = CType(resources.GetObject("lblVBMlStringTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.lblVBMlStringTemplate.Enabled = CType(resources.GetObject("lblVBMlStringTemplate.Enabled"), Boolean)
        Me.lblVBMlStringTemplate.Font = CType(resources.GetObject("lblVBMlStringTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.lblVBMlStringTemplate, CType(resources.GetObject("lblVBMlStringTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.lblVBMlStringTemplate.Image = CType(resources.GetObject("lblVBMlStringTemplate.Image"), System.Drawing.Image)
        Me.lblVBMlStringTemplate.ImageAlign = CType(resources.GetObject("lblVBMlStringTemplate.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblVBMlStringTemplate.ImageIndex = CType(resources.GetObject("lblVBMlStringTemplate.ImageIndex"), Integer)
        Me.lblVBMlStringTemplate.ImeMode = CType(resources.GetObject("lblVBMlStringTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblVBMlStringTemplate.Location = CType(resources.GetObject("lblVBMlStringTemplate.Location"), System.Drawing.Point)
        Me.lblVBMlStringTemplate.Name = "lblVBMlStringTemplate"
        Me.lblVBMlStringTemplate.RightToLeft = CType(resources.GetObject("lblVBMlStringTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblVBMlStringTemplate, CType(resources.GetObject("lblVBMlStringTemplate.ShowHelp"), Boolean))
        Me.lblVBMlStringTemplate.Size = CType(resources.GetObject("lblVBMlStringTemplate.Size"), System.Drawing.Size)
        Me.lblVBMlStringTemplate.TabIndex = CType(resources.GetObject("lblVBMlStringTemplate.TabIndex"), Integer)
        Me.lblVBMlStringTemplate.Text = resources.GetString("lblVBMlStringTemplate.Text")
        Me.lblVBMlStringTemplate.TextAlign = CType(resources.GetObject("lblVBMlStringTemplate.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblVBMlStringTemplate.Visible = CType(resources.GetObject("lblVBMlStringTemplate.Visible"), Boolean)
        '
        'CppTemplates
        '
        Me.CppTemplates.Anchor = CType(resources.GetObject("CppTemplates.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.CppTemplates.AutoScroll = CType(resources.GetObject("CppTemplates.AutoScroll"), Boolean)
        Me.CppTemplates.AutoScrollMargin = CType(resources.GetObject("CppTemplates.AutoScrollMargin"), System.Drawing.Size)
        Me.CppTemplates.AutoScrollMinSize = CType(resources.GetObject("CppTemplates.AutoScrollMinSize"), System.Drawing.Size)
        Me.CppTemplates.BackgroundImage = CType(resources.GetObject("CppTemplates.BackgroundImage"), System.Drawing.Image)
        Me.CppTemplates.Controls.AddRange(New System.Windows.Forms.Control() {Me.fnCppLangSelectTemplate_resx, Me.Label5, Me.fnCppLangSelectTemplate_h, Me.fnCppLangSelectTemplate_cpp, Me.Label2, Me.Label1, Me.lbCpp, Me.fnCppMlStringTemplate_h, Me.fnCppMlStringTemplate_cpp, Me.lblCppMlStringTemplate, Me.Label3, Me.Label4})
        Me.CppTemplates.Dock = CType(resources.GetObject("CppTemplates.Dock"), System.Windows.Forms.DockStyle)
        Me.CppTemplates.Enabled = CType(resources.GetObject("CppTemplates.Enabled"), Boolean)
        Me.CppTemplates.Font = CType(resources.GetObject("CppTemplates.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.CppTemplates, CType(resources.GetObject("CppTemplates.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.CppTemplates.ImageIndex = CType(resources.GetObject("CppTemplates.ImageIndex"), Integer)
        Me.CppTemplates.ImeMode = CType(resources.GetObject("CppTemplates.ImeMode"), System.Windows.Forms.ImeMode)
        Me.CppTemplates.Location = CType(resources.GetObject("CppTemplates.Location"), System.Drawing.Point)
        Me.CppTemplates.Name = "CppTemplates"
        Me.CppTemplates.RightToLeft = CType(resources.GetObject("CppTemplates.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.CppTemplates, CType(resources.GetObject("CppTemplates.ShowHelp"), Boolean))
        Me.CppTemplates.Size = CType(resources.GetObject("CppTemplates.Size"), System.Drawing.Size)
        Me.CppTemplates.TabIndex = CType(resources.GetObject("CppTemplates.TabIndex"), Integer)
        Me.CppTemplates.Text = resources.GetString("CppTemplates.Text")
        Me.CppTemplates.Visible = CType(resources.GetObject("CppTemplates.Visible"), Boolean)
        '
        'fnCppLangSelectTemplate_resx
        '
        Me.fnCppLangSelectTemplate_resx.AccessibleDescription = ""
        Me.fnCppLangSelectTemplate_resx.AccessibleName = ""
        Me.fnCppLangSelectTemplate_resx.Anchor = CType(resources.GetObject("fnCppLangSelectTemplate_resx.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnCppLangSelectTemplate_resx.AutoScroll = CType(resources.GetObject("fnCppLangSelectTemplate_resx.AutoScroll"), Boolean)
        Me.fnCppLangSelectTemplate_resx.AutoScrollMargin = CType(resources.GetObject("fnCppLangSelectTemplate_resx.AutoScrollMargin"), System.Drawing.Size)
        Me.fnCppLangSelectTemplate_resx.AutoScrollMinSize = CType(resources.GetObject("fnCppLangSelectTemplate_resx.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnCppLangSelectTemplate_resx.BackgroundImage = CType(resources.GetObject("fnCppLangSelectTemplate_resx.BackgroundImage"), System.Drawing.Image)
        Me.fnCppLangSelectTemplate_resx.Dock = CType(resources.GetObject("fnCppLangSelectTemplate_resx.Dock"), System.Windows.Forms.DockStyle)
        Me.fnCppLangSelectTemplate_resx.Enabled = CType(resources.GetObject("fnCppLangSelectTemplate_resx.Enabled"), Boolean)
        Me.fnCppLangSelectTemplate_resx.FileName = ""
        Me.fnCppLangSelectTemplate_resx.Font = CType(resources.GetObject("fnCppLangSelectTemplate_resx.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnCppLangSelectTemplate_resx, CType(resources.GetObject("fnCppLangSelectTemplate_resx.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnCppLangSelectTemplate_resx.ImeMode = CType(resources.GetObject("fnCppLangSelectTemplate_resx.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnCppLangSelectTemplate_resx.Location = CType(resources.GetObject("fnCppLangSelectTemplate_resx.Location"), System.Drawing.Point)
        Me.fnCppLangSelectTemplate_resx.Name = "fnCppLangSelectTemplate_resx"
        Me.fnCppLangSelectTemplate_resx.RightToLeft = CType(resources.GetObject("fnCppLangSelectTemplate_resx.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnCppLangSelectTemplate_resx, CType(resources.GetObject("fnCppLangSelectTemplate_resx.ShowHelp"), Boolean))
        Me.fnCppLangSelectTemplate_resx.Size = CType(resources.GetObject("fnCppLangSelectTemplate_resx.Size"), System.Drawing.Size)
        Me.fnCppLangSelectTemplate_resx.TabIndex = CType(resources.GetObject("fnCppLangSelectTemplate_resx.TabIndex"), Integer)
        Me.fnCppLangSelectTemplate_resx.Visible = CType(resources.GetObject("fnCppLangSelectTemplate_resx.Visible"), Boolean)
        '
        'Label5
        '
        Me.Label5.Anchor = CType(resources.GetObject("Label5.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = CType(resources.GetObject("Label5.AutoSize"), Boolean)
        Me.Label5.Dock = CType(resources.GetObject("Label5.Dock"), System.Windows.Forms.DockStyle)
        Me.Label5.Enabled = CType(resources.GetObject("Label5.Enabled"), Boolean)
        Me.Label5.Font = CType(resources.GetObject("Label5.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.Label5, CType(resources.GetObject("Label5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.ImageAlign = CType(resources.GetObject("Label5.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label5.ImageIndex = CType(resources.GetObject("Label5.ImageIndex"), Integer)
        Me.Label5.ImeMode = CType(resources.GetObject("Label5.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label5.Location = CType(resources.GetObject("Label5.Location"), System.Drawing.Point)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = CType(resources.GetObject("Label5.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        Me.Label5.Size = CType(resources.GetObject("Label5.Size"), System.Drawing.Size)
        Me.Label5.TabIndex = CType(resources.GetObject("Label5.TabIndex"), Integer)
        Me.Label5.Text = resources.GetString("Label5.Text")
        Me.Label5.TextAlign = CType(resources.GetObject("Label5.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label5.Visible = CType(resources.GetObject("Label5.Visible"), Boolean)
        '
        'fnCppLangSelectTemplate_h
        '
        Me.fnCppLangSelectTemplate_h.AccessibleDescription = ""
        Me.fnCppLangSelectTemplate_h.AccessibleName = ""
        Me.fnCppLangSelectTemplate_h.Anchor = CType(resources.GetObject("fnCppLangSelectTemplate_h.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnCppLangSelectTemplate_h.AutoScroll = CType(resources.GetObject("fnCppLangSelectTemplate_h.AutoScroll"), Boolean)
        Me.fnCppLangSelectTemplate_h.AutoScrollMargin = CType(resources.GetObject("fnCppLangSelectTemplate_h.AutoScrollMargin"), System.Drawing.Size)
        Me.fnCppLangSelectTemplate_h.AutoScrollMinSize = CType(resources.GetObject("fnCppLangSelectTemplate_h.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnCppLangSelectTemplate_h.BackgroundImage = CType(resources.GetObject("fnCppLangSelectTemplate_h.BackgroundImage"), System.Drawing.Image)
        Me.fnCppLangSelectTemplate_h.Dock = CType(resources.GetObject("fnCppLangSelectTemplate_h.Dock"), System.Windows.Forms.DockStyle)
        Me.fnCppLangSelectTemplate_h.Enabled = CType(resources.GetObject("fnCppLangSelectTemplate_h.Enabled"), Boolean)
        Me.fnCppLangSelectTemplate_h.FileName = ""
        Me.fnCppLangSelectTemplate_h.Font = CType(resources.GetObject("fnCppLangSelectTemplate_h.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnCppLangSelectTemplate_h, CType(resources.GetObject("fnCppLangSelectTemplate_h.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnCppLangSelectTemplate_h.ImeMode = CType(resources.GetObject("fnCppLangSelectTemplate_h.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnCppLangSelectTemplate_h.Location = CType(resources.GetObject("fnCppLangSelectTemplate_h.Location"), System.Drawing.Point)
        Me.fnCppLangSelectTemplate_h.Name = "fnCppLangSelectTemplate_h"
        Me.fnCppLangSelectTemplate_h.RightToLeft = CType(resources.GetObject("fnCppLangSelectTemplate_h.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnCppLangSelectTemplate_h, CType(resources.GetObject("fnCppLangSelectTemplate_h.ShowHelp"), Boolean))
        Me.fnCppLangSelectTemplate_h.Size = CType(resources.GetObject("fnCppLangSelectTemplate_h.Size"), System.Drawing.Size)
        Me.fnCppLangSelectTemplate_h.TabIndex = CType(resources.GetObject("fnCppLangSelectTemplate_h.TabIndex"), Integer)
        Me.fnCppLangSelectTemplate_h.Visible = CType(resources.GetObject("fnCppLangSelectTemplate_h.Visible"), Boolean)
        '
        'fnCppLangSelectTemplate_cpp
        '
        Me.fnCppLangSelectTemplate_cpp.AccessibleDescription = ""
        Me.fnCppLangSelectTemplate_cpp.AccessibleName = ""
        Me.fnCppLangSelectTemplate_cpp.Anchor = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnCppLangSelectTemplate_cpp.AutoScroll = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.AutoScroll"), Boolean)
        Me.fnCppLangSelectTemplate_cpp.AutoScrollMargin = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.AutoScrollMargin"), System.Drawing.Size)
        Me.fnCppLangSelectTemplate_cpp.AutoScrollMinSize = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnCppLangSelectTemplate_cpp.BackgroundImage = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.BackgroundImage"), System.Drawing.Image)
        Me.fnCppLangSelectTemplate_cpp.Dock = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.Dock"), System.Windows.Forms.DockStyle)
        Me.fnCppLangSelectTemplate_cpp.Enabled = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.Enabled"), Boolean)
        Me.fnCppLangSelectTemplate_cpp.FileName = ""
        Me.fnCppLangSelectTemplate_cpp.Font = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnCppLangSelectTemplate_cpp, CType(resources.GetObject("fnCppLangSelectTemplate_cpp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnCppLangSelectTemplate_cpp.ImeMode = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnCppLangSelectTemplate_cpp.Location = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.Location"), System.Drawing.Point)
        Me.fnCppLangSelectTemplate_cpp.Name = "fnCppLangSelectTemplate_cpp"
        Me.fnCppLangSelectTemplate_cpp.RightToLeft = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnCppLangSelectTemplate_cpp, CType(resources.GetObject("fnCppLangSelectTemplate_cpp.ShowHelp"), Boolean))
        Me.fnCppLangSelectTemplate_cpp.Size = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.Size"), System.Drawing.Size)
        Me.fnCppLangSelectTemplate_cpp.TabIndex = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.TabIndex"), Integer)
        Me.fnCppLangSelectTemplate_cpp.Visible = CType(resources.GetObject("fnCppLangSelectTemplate_cpp.Visible"), Boolean)
        '
        'Label2
        '
        Me.Label2.Anchor = CType(resources.GetObject("Label2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = CType(resources.GetObject("Label2.AutoSize"), Boolean)
        Me.Label2.Dock = CType(resources.GetObject("Label2.Dock"), System.Windows.Forms.DockStyle)
        Me.Label2.Enabled = CType(resources.GetObject("Label2.Enabled"), Boolean)
        Me.Label2.Font = CType(resources.GetObject("Label2.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = CType(resources.GetObject("Label2.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label2.ImageIndex = CType(resources.GetObject("Label2.ImageIndex"), Integer)
        Me.Label2.ImeMode = CType(resources.GetObject("Label2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label2.Location = CType(resources.GetObject("Label2.Location"), System.Drawing.Point)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = CType(resources.GetObject("Label2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        Me.Label2.Size = CType(resources.GetObject("Label2.Size"), System.Drawing.Size)
        Me.Label2.TabIndex = CType(resources.GetObject("Label2.TabIndex"), Integer)
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = CType(resources.GetObject("Label2.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label2.Visible = CType(resources.GetObject("Label2.Visible"), Boolean)
        '
        'Label1
        '
        Me.Label1.Anchor = CType(resources.GetObject("Label1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = CType(resources.GetObject("Label1.AutoSize"), Boolean)
        Me.Label1.Dock = CType(resources.GetObject("Label1.Dock"), System.Windows.Forms.DockStyle)
        Me.Label1.Enabled = CType(resources.GetObject("Label1.Enabled"), Boolean)
        Me.Label1.Font = CType(resources.GetObject("Label1.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = CType(resources.GetObject("Label1.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label1.ImageIndex = CType(resources.GetObject("Label1.ImageIndex"), Integer)
        Me.Label1.ImeMode = CType(resources.GetObject("Label1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label1.Location = CType(resources.GetObject("Label1.Location"), System.Drawing.Point)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = CType(resources.GetObject("Label1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        Me.Label1.Size = CType(resources.GetObject("Label1.Size"), System.Drawing.Size)
        Me.Label1.TabIndex = CType(resources.GetObject("Label1.TabIndex"), Integer)
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = CType(resources.GetObject("Label1.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label1.Visible = CType(resources.GetObject("Label1.Visible"), Boolean)
        '
        'lbCpp
        '
        Me.lbCpp.Anchor = CType(resources.GetObject("lbCpp.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lbCpp.AutoSize = CType(resources.GetObject("lbCpp.AutoSize"), Boolean)
        Me.lbCpp.Dock = CType(resources.GetObject("lbCpp.Dock"), System.Windows.Forms.DockStyle)
        Me.lbCpp.Enabled = CType(resources.GetObject("lbCpp.Enabled"), Boolean)
        Me.lbCpp.Font = CType(resources.GetObject("lbCpp.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.lbCpp, CType(resources.GetObject("lbCpp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.lbCpp.Image = CType(resources.GetObject("lbCpp.Image"), System.Drawing.Image)
        Me.lbCpp.ImageAlign = CType(resources.GetObject("lbCpp.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lbCpp.ImageIndex = CType(resources.GetObject("lbCpp.ImageIndex"), Integer)
        Me.lbCpp.ImeMode = CType(resources.GetObject("lbCpp.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lbCpp.Location = CType(resources.GetObject("lbCpp.Location"), System.Drawing.Point)
        Me.lbCpp.Name = "lbCpp"
        Me.lbCpp.RightToLeft = CType(resources.GetObject("lbCpp.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lbCpp, CType(resources.GetObject("lbCpp.ShowHelp"), Boolean))

    End Sub

End Class
