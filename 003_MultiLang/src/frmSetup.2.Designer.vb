Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSetup))
        '
        'lbCpp
        '
        Me.lbCpp.Size = CType(resources.GetObject("lbCpp.Size"), System.Drawing.Size)
        Me.lbCpp.TabIndex = CType(resources.GetObject("lbCpp.TabIndex"), Integer)
        Me.lbCpp.Text = resources.GetString("lbCpp.Text")
        Me.lbCpp.TextAlign = CType(resources.GetObject("lbCpp.TextAlign"), System.Drawing.ContentAlignment)
        Me.lbCpp.Visible = CType(resources.GetObject("lbCpp.Visible"), Boolean)
        '
        'fnCppMlStringTemplate_h
        '
        Me.fnCppMlStringTemplate_h.AccessibleDescription = ""
        Me.fnCppMlStringTemplate_h.AccessibleName = ""
        Me.fnCppMlStringTemplate_h.Anchor = CType(resources.GetObject("fnCppMlStringTemplate_h.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnCppMlStringTemplate_h.AutoScroll = CType(resources.GetObject("fnCppMlStringTemplate_h.AutoScroll"), Boolean)
        Me.fnCppMlStringTemplate_h.AutoScrollMargin = CType(resources.GetObject("fnCppMlStringTemplate_h.AutoScrollMargin"), System.Drawing.Size)
        Me.fnCppMlStringTemplate_h.AutoScrollMinSize = CType(resources.GetObject("fnCppMlStringTemplate_h.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnCppMlStringTemplate_h.BackgroundImage = CType(resources.GetObject("fnCppMlStringTemplate_h.BackgroundImage"), System.Drawing.Image)
        Me.fnCppMlStringTemplate_h.Dock = CType(resources.GetObject("fnCppMlStringTemplate_h.Dock"), System.Windows.Forms.DockStyle)
        Me.fnCppMlStringTemplate_h.Enabled = CType(resources.GetObject("fnCppMlStringTemplate_h.Enabled"), Boolean)
        Me.fnCppMlStringTemplate_h.FileName = ""
        Me.fnCppMlStringTemplate_h.Font = CType(resources.GetObject("fnCppMlStringTemplate_h.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnCppMlStringTemplate_h, CType(resources.GetObject("fnCppMlStringTemplate_h.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnCppMlStringTemplate_h.ImeMode = CType(resources.GetObject("fnCppMlStringTemplate_h.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnCppMlStringTemplate_h.Location = CType(resources.GetObject("fnCppMlStringTemplate_h.Location"), System.Drawing.Point)
        Me.fnCppMlStringTemplate_h.Name = "fnCppMlStringTemplate_h"
        Me.fnCppMlStringTemplate_h.RightToLeft = CType(resources.GetObject("fnCppMlStringTemplate_h.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnCppMlStringTemplate_h, CType(resources.GetObject("fnCppMlStringTemplate_h.ShowHelp"), Boolean))
        Me.fnCppMlStringTemplate_h.Size = CType(resources.GetObject("fnCppMlStringTemplate_h.Size"), System.Drawing.Size)
        Me.fnCppMlStringTemplate_h.TabIndex = CType(resources.GetObject("fnCppMlStringTemplate_h.TabIndex"), Integer)
        Me.fnCppMlStringTemplate_h.Visible = CType(resources.GetObject("fnCppMlStringTemplate_h.Visible"), Boolean)
        '
        'fnCppMlStringTemplate_cpp
        '
        Me.fnCppMlStringTemplate_cpp.AccessibleDescription = ""
        Me.fnCppMlStringTemplate_cpp.AccessibleName = ""
        Me.fnCppMlStringTemplate_cpp.Anchor = CType(resources.GetObject("fnCppMlStringTemplate_cpp.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnCppMlStringTemplate_cpp.AutoScroll = CType(resources.GetObject("fnCppMlStringTemplate_cpp.AutoScroll"), Boolean)
        Me.fnCppMlStringTemplate_cpp.AutoScrollMargin = CType(resources.GetObject("fnCppMlStringTemplate_cpp.AutoScrollMargin"), System.Drawing.Size)
        Me.fnCppMlStringTemplate_cpp.AutoScrollMinSize = CType(resources.GetObject("fnCppMlStringTemplate_cpp.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnCppMlStringTemplate_cpp.BackgroundImage = CType(resources.GetObject("fnCppMlStringTemplate_cpp.BackgroundImage"), System.Drawing.Image)
        Me.fnCppMlStringTemplate_cpp.Dock = CType(resources.GetObject("fnCppMlStringTemplate_cpp.Dock"), System.Windows.Forms.DockStyle)
        Me.fnCppMlStringTemplate_cpp.Enabled = CType(resources.GetObject("fnCppMlStringTemplate_cpp.Enabled"), Boolean)
        Me.fnCppMlStringTemplate_cpp.FileName = ""
        Me.fnCppMlStringTemplate_cpp.Font = CType(resources.GetObject("fnCppMlStringTemplate_cpp.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnCppMlStringTemplate_cpp, CType(resources.GetObject("fnCppMlStringTemplate_cpp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnCppMlStringTemplate_cpp.ImeMode = CType(resources.GetObject("fnCppMlStringTemplate_cpp.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnCppMlStringTemplate_cpp.Location = CType(resources.GetObject("fnCppMlStringTemplate_cpp.Location"), System.Drawing.Point)
        Me.fnCppMlStringTemplate_cpp.Name = "fnCppMlStringTemplate_cpp"
        Me.fnCppMlStringTemplate_cpp.RightToLeft = CType(resources.GetObject("fnCppMlStringTemplate_cpp.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnCppMlStringTemplate_cpp, CType(resources.GetObject("fnCppMlStringTemplate_cpp.ShowHelp"), Boolean))
        Me.fnCppMlStringTemplate_cpp.Size = CType(resources.GetObject("fnCppMlStringTemplate_cpp.Size"), System.Drawing.Size)
        Me.fnCppMlStringTemplate_cpp.TabIndex = CType(resources.GetObject("fnCppMlStringTemplate_cpp.TabIndex"), Integer)
        Me.fnCppMlStringTemplate_cpp.Visible = CType(resources.GetObject("fnCppMlStringTemplate_cpp.Visible"), Boolean)
        '
        'lblCppMlStringTemplate
        '
        Me.lblCppMlStringTemplate.Anchor = CType(resources.GetObject("lblCppMlStringTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblCppMlStringTemplate.AutoSize = CType(resources.GetObject("lblCppMlStringTemplate.AutoSize"), Boolean)
        Me.lblCppMlStringTemplate.Dock = CType(resources.GetObject("lblCppMlStringTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.lblCppMlStringTemplate.Enabled = CType(resources.GetObject("lblCppMlStringTemplate.Enabled"), Boolean)
        Me.lblCppMlStringTemplate.Font = CType(resources.GetObject("lblCppMlStringTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.lblCppMlStringTemplate, CType(resources.GetObject("lblCppMlStringTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.lblCppMlStringTemplate.Image = CType(resources.GetObject("lblCppMlStringTemplate.Image"), System.Drawing.Image)
        Me.lblCppMlStringTemplate.ImageAlign = CType(resources.GetObject("lblCppMlStringTemplate.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblCppMlStringTemplate.ImageIndex = CType(resources.GetObject("lblCppMlStringTemplate.ImageIndex"), Integer)
        Me.lblCppMlStringTemplate.ImeMode = CType(resources.GetObject("lblCppMlStringTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblCppMlStringTemplate.Location = CType(resources.GetObject("lblCppMlStringTemplate.Location"), System.Drawing.Point)
        Me.lblCppMlStringTemplate.Name = "lblCppMlStringTemplate"
        Me.lblCppMlStringTemplate.RightToLeft = CType(resources.GetObject("lblCppMlStringTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblCppMlStringTemplate, CType(resources.GetObject("lblCppMlStringTemplate.ShowHelp"), Boolean))
        Me.lblCppMlStringTemplate.Size = CType(resources.GetObject("lblCppMlStringTemplate.Size"), System.Drawing.Size)
        Me.lblCppMlStringTemplate.TabIndex = CType(resources.GetObject("lblCppMlStringTemplate.TabIndex"), Integer)
        Me.lblCppMlStringTemplate.Text = resources.GetString("lblCppMlStringTemplate.Text")
        Me.lblCppMlStringTemplate.TextAlign = CType(resources.GetObject("lblCppMlStringTemplate.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblCppMlStringTemplate.Visible = CType(resources.GetObject("lblCppMlStringTemplate.Visible"), Boolean)
        '
        'Label3
        '
        Me.Label3.Anchor = CType(resources.GetObject("Label3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = CType(resources.GetObject("Label3.AutoSize"), Boolean)
        Me.Label3.Dock = CType(resources.GetObject("Label3.Dock"), System.Windows.Forms.DockStyle)
        Me.Label3.Enabled = CType(resources.GetObject("Label3.Enabled"), Boolean)
        Me.Label3.Font = CType(resources.GetObject("Label3.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.Label3, CType(resources.GetObject("Label3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = CType(resources.GetObject("Label3.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label3.ImageIndex = CType(resources.GetObject("Label3.ImageIndex"), Integer)
        Me.Label3.ImeMode = CType(resources.GetObject("Label3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label3.Location = CType(resources.GetObject("Label3.Location"), System.Drawing.Point)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = CType(resources.GetObject("Label3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        Me.Label3.Size = CType(resources.GetObject("Label3.Size"), System.Drawing.Size)
        Me.Label3.TabIndex = CType(resources.GetObject("Label3.TabIndex"), Integer)
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = CType(resources.GetObject("Label3.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label3.Visible = CType(resources.GetObject("Label3.Visible"), Boolean)
        '
        'Label4
        '
        Me.Label4.Anchor = CType(resources.GetObject("Label4.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = CType(resources.GetObject("Label4.AutoSize"), Boolean)
        Me.Label4.Dock = CType(resources.GetObject("Label4.Dock"), System.Windows.Forms.DockStyle)
        Me.Label4.Enabled = CType(resources.GetObject("Label4.Enabled"), Boolean)
        Me.Label4.Font = CType(resources.GetObject("Label4.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.Label4, CType(resources.GetObject("Label4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.ImageAlign = CType(resources.GetObject("Label4.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label4.ImageIndex = CType(resources.GetObject("Label4.ImageIndex"), Integer)
        Me.Label4.ImeMode = CType(resources.GetObject("Label4.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label4.Location = CType(resources.GetObject("Label4.Location"), System.Drawing.Point)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = CType(resources.GetObject("Label4.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        Me.Label4.Size = CType(resources.GetObject("Label4.Size"), System.Drawing.Size)
        Me.Label4.TabIndex = CType(resources.GetObject("Label4.TabIndex"), Integer)
        Me.Label4.Text = resources.GetString("Label4.Text")
        Me.Label4.TextAlign = CType(resources.GetObject("Label4.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label4.Visible = CType(resources.GetObject("Label4.Visible"), Boolean)
        '
        'VBSDTemplates
        '
        Me.VBSDTemplates.Anchor = CType(resources.GetObject("VBSDTemplates.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.VBSDTemplates.AutoScroll = CType(resources.GetObject("VBSDTemplates.AutoScroll"), Boolean)
        Me.VBSDTemplates.AutoScrollMargin = CType(resources.GetObject("VBSDTemplates.AutoScrollMargin"), System.Drawing.Size)
        Me.VBSDTemplates.AutoScrollMinSize = CType(resources.GetObject("VBSDTemplates.AutoScrollMinSize"), System.Drawing.Size)
        Me.VBSDTemplates.BackgroundImage = CType(resources.GetObject("VBSDTemplates.BackgroundImage"), System.Drawing.Image)
        Me.VBSDTemplates.Controls.AddRange(New System.Windows.Forms.Control() {Me.fnVBSDLangSelectTemplate, Me.lblVBCSLangSelectTemplate, Me.fnVBSDMlStringTemplate, Me.lblVBSDMlStringTemplate})
        Me.VBSDTemplates.Dock = CType(resources.GetObject("VBSDTemplates.Dock"), System.Windows.Forms.DockStyle)
        Me.VBSDTemplates.Enabled = CType(resources.GetObject("VBSDTemplates.Enabled"), Boolean)
        Me.VBSDTemplates.Font = CType(resources.GetObject("VBSDTemplates.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.VBSDTemplates, CType(resources.GetObject("VBSDTemplates.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.VBSDTemplates.ImageIndex = CType(resources.GetObject("VBSDTemplates.ImageIndex"), Integer)
        Me.VBSDTemplates.ImeMode = CType(resources.GetObject("VBSDTemplates.ImeMode"), System.Windows.Forms.ImeMode)
        Me.VBSDTemplates.Location = CType(resources.GetObject("VBSDTemplates.Location"), System.Drawing.Point)
        Me.VBSDTemplates.Name = "VBSDTemplates"
        Me.VBSDTemplates.RightToLeft = CType(resources.GetObject("VBSDTemplates.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.VBSDTemplates, CType(resources.GetObject("VBSDTemplates.ShowHelp"), Boolean))
        Me.VBSDTemplates.Size = CType(resources.GetObject("VBSDTemplates.Size"), System.Drawing.Size)
        Me.VBSDTemplates.TabIndex = CType(resources.GetObject("VBSDTemplates.TabIndex"), Integer)
        Me.VBSDTemplates.Visible = CType(resources.GetObject("VBSDTemplates.Visible"), Boolean)
        '
        'fnVBSDLangSelectTemplate
        '
        Me.fnVBSDLangSelectTemplate.AccessibleDescription = ""
        Me.fnVBSDLangSelectTemplate.AccessibleName = ""
        Me.fnVBSDLangSelectTemplate.Anchor = CType(resources.GetObject("fnVBSDLangSelectTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnVBSDLangSelectTemplate.AutoScroll = CType(resources.GetObject("fnVBSDLangSelectTemplate.AutoScroll"), Boolean)
        Me.fnVBSDLangSelectTemplate.AutoScrollMargin = CType(resources.GetObject("fnVBSDLangSelectTemplate.AutoScrollMargin"), System.Drawing.Size)
        Me.fnVBSDLangSelectTemplate.AutoScrollMinSize = CType(resources.GetObject("fnVBSDLangSelectTemplate.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnVBSDLangSelectTemplate.BackgroundImage = CType(resources.GetObject("fnVBSDLangSelectTemplate.BackgroundImage"), System.Drawing.Image)
        Me.fnVBSDLangSelectTemplate.Dock = CType(resources.GetObject("fnVBSDLangSelectTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.fnVBSDLangSelectTemplate.Enabled = CType(resources.GetObject("fnVBSDLangSelectTemplate.Enabled"), Boolean)
        Me.fnVBSDLangSelectTemplate.FileName = ""
        Me.fnVBSDLangSelectTemplate.Font = CType(resources.GetObject("fnVBSDLangSelectTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnVBSDLangSelectTemplate, CType(resources.GetObject("fnVBSDLangSelectTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnVBSDLangSelectTemplate.ImeMode = CType(resources.GetObject("fnVBSDLangSelectTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnVBSDLangSelectTemplate.Location = CType(resources.GetObject("fnVBSDLangSelectTemplate.Location"), System.Drawing.Point)
        Me.fnVBSDLangSelectTemplate.Name = "fnVBSDLangSelectTemplate"
        Me.fnVBSDLangSelectTemplate.RightToLeft = CType(resources.GetObject("fnVBSDLangSelectTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnVBSDLangSelectTemplate, CType(resources.GetObject("fnVBSDLangSelectTemplate.ShowHelp"), Boolean))
        Me.fnVBSDLangSelectTemplate.Size = CType(resources.GetObject("fnVBSDLangSelectTemplate.Size"), System.Drawing.Size)
        Me.fnVBSDLangSelectTemplate.TabIndex = CType(resources.GetObject("fnVBSDLangSelectTemplate.TabIndex"), Integer)
        Me.fnVBSDLangSelectTemplate.Visible = CType(resources.GetObject("fnVBSDLangSelectTemplate.Visible"), Boolean)
        '
        'lblVBCSLangSelectTemplate
        '
        Me.lblVBCSLangSelectTemplate.Anchor = CType(resources.GetObject("lblVBCSLangSelectTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblVBCSLangSelectTemplate.AutoSize = CType(resources.GetObject("lblVBCSLangSelectTemplate.AutoSize"), Boolean)
        Me.lblVBCSLangSelectTemplate.Dock = CType(resources.GetObject("lblVBCSLangSelectTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.lblVBCSLangSelectTemplate.Enabled = CType(resources.GetObject("lblVBCSLangSelectTemplate.Enabled"), Boolean)
        Me.lblVBCSLangSelectTemplate.Font = CType(resources.GetObject("lblVBCSLangSelectTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.lblVBCSLangSelectTemplate, CType(resources.GetObject("lblVBCSLangSelectTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.lblVBCSLangSelectTemplate.Image = CType(resources.GetObject("lblVBCSLangSelectTemplate.Image"), System.Drawing.Image)
        Me.lblVBCSLangSelectTemplate.ImageAlign = CType(resources.GetObject("lblVBCSLangSelectTemplate.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblVBCSLangSelectTemplate.ImageIndex = CType(resources.GetObject("lblVBCSLangSelectTemplate.ImageIndex"), Integer)
        Me.lblVBCSLangSelectTemplate.ImeMode = CType(resources.GetObject("lblVBCSLangSelectTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblVBCSLangSelectTemplate.Location = CType(resources.GetObject("lblVBCSLangSelectTemplate.Location"), System.Drawing.Point)
        Me.lblVBCSLangSelectTemplate.Name = "lblVBCSLangSelectTemplate"
        Me.lblVBCSLangSelectTemplate.RightToLeft = CType(resources.GetObject("lblVBCSLangSelectTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblVBCSLangSelectTemplate, CType(resources.GetObject("lblVBCSLangSelectTemplate.ShowHelp"), Boolean))
        Me.lblVBCSLangSelectTemplate.Size = CType(resources.GetObject("lblVBCSLangSelectTemplate.Size"), System.Drawing.Size)
        Me.lblVBCSLangSelectTemplate.TabIndex = CType(resources.GetObject("lblVBCSLangSelectTemplate.TabIndex"), Integer)
        Me.lblVBCSLangSelectTemplate.TextAlign = CType(resources.GetObject("lblVBCSLangSelectTemplate.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblVBCSLangSelectTemplate.Visible = CType(resources.GetObject("lblVBCSLangSelectTemplate.Visible"), Boolean)
        '
        'fnVBSDMlStringTemplate
        '
        Me.fnVBSDMlStringTemplate.AccessibleDescription = ""
        Me.fnVBSDMlStringTemplate.AccessibleName = ""
        Me.fnVBSDMlStringTemplate.Anchor = CType(resources.GetObject("fnVBSDMlStringTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnVBSDMlStringTemplate.AutoScroll = CType(resources.GetObject("fnVBSDMlStringTemplate.AutoScroll"), Boolean)
        Me.fnVBSDMlStringTemplate.AutoScrollMargin = CType(resources.GetObject("fnVBSDMlStringTemplate.AutoScrollMargin"), System.Drawing.Size)
        Me.fnVBSDMlStringTemplate.AutoScrollMinSize = CType(resources.GetObject("fnVBSDMlStringTemplate.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnVBSDMlStringTemplate.BackgroundImage = CType(resources.GetObject("fnVBSDMlStringTemplate.BackgroundImage"), System.Drawing.Image)
        Me.fnVBSDMlStringTemplate.Dock = CType(resources.GetObject("fnVBSDMlStringTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.fnVBSDMlStringTemplate.Enabled = CType(resources.GetObject("fnVBSDMlStringTemplate.Enabled"), Boolean)
        Me.fnVBSDMlStringTemplate.FileName = ""
        Me.fnVBSDMlStringTemplate.Font = CType(resources.GetObject("fnVBSDMlStringTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnVBSDMlStringTemplate, CType(resources.GetObject("fnVBSDMlStringTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnVBSDMlStringTemplate.ImeMode = CType(resources.GetObject("fnVBSDMlStringTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnVBSDMlStringTemplate.Location = CType(resources.GetObject("fnVBSDMlStringTemplate.Location"), System.Drawing.Point)
        Me.fnVBSDMlStringTemplate.Name = "fnVBSDMlStringTemplate"
        Me.fnVBSDMlStringTemplate.RightToLeft = CType(resources.GetObject("fnVBSDMlStringTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnVBSDMlStringTemplate, CType(resources.GetObject("fnVBSDMlStringTemplate.ShowHelp"), Boolean))
        Me.fnVBSDMlStringTemplate.Size = CType(resources.GetObject("fnVBSDMlStringTemplate.Size"), System.Drawing.Size)
        Me.fnVBSDMlStringTemplate.TabIndex = CType(resources.GetObject("fnVBSDMlStringTemplate.TabIndex"), Integer)
        Me.fnVBSDMlStringTemplate.Visible = CType(resources.GetObject("fnVBSDMlStringTemplate.Visible"), Boolean)
        '
        'lblVBSDMlStringTemplate
        '
        Me.lblVBSDMlStringTemplate.Anchor = CType(resources.GetObject("lblVBSDMlStringTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblVBSDMlStringTemplate.AutoSize = CType(resources.GetObject("lblVBSDMlStringTemplate.AutoSize"), Boolean)
        Me.lblVBSDMlStringTemplate.Dock = CType(resources.GetObject("lblVBSDMlStringTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.lblVBSDMlStringTemplate.Enabled = CType(resources.GetObject("lblVBSDMlStringTemplate.Enabled"), Boolean)
        Me.lblVBSDMlStringTemplate.Font = CType(resources.GetObject("lblVBSDMlStringTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.lblVBSDMlStringTemplate, CType(resources.GetObject("lblVBSDMlStringTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.lblVBSDMlStringTemplate.Image = CType(resources.GetObject("lblVBSDMlStringTemplate.Image"), System.Drawing.Image)
        Me.lblVBSDMlStringTemplate.ImageAlign = CType(resources.GetObject("lblVBSDMlStringTemplate.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblVBSDMlStringTemplate.ImageIndex = CType(resources.GetObject("lblVBSDMlStringTemplate.ImageIndex"), Integer)
        Me.lblVBSDMlStringTemplate.ImeMode = CType(resources.GetObject("lblVBSDMlStringTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblVBSDMlStringTemplate.Location = CType(resources.GetObject("lblVBSDMlStringTemplate.Location"), System.Drawing.Point)
        Me.lblVBSDMlStringTemplate.Name = "lblVBSDMlStringTemplate"
        Me.lblVBSDMlStringTemplate.RightToLeft = CType(resources.GetObject("lblVBSDMlStringTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblVBSDMlStringTemplate, CType(resources.GetObject("lblVBSDMlStringTemplate.ShowHelp"), Boolean))
        Me.lblVBSDMlStringTemplate.Size = CType(resources.GetObject("lblVBSDMlStringTemplate.Size"), System.Drawing.Size)
        Me.lblVBSDMlStringTemplate.TabIndex = CType(resources.GetObject("lblVBSDMlStringTemplate.TabIndex"), Integer)
        Me.lblVBSDMlStringTemplate.TextAlign = CType(resources.GetObject("lblVBSDMlStringTemplate.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblVBSDMlStringTemplate.Visible = CType(resources.GetObject("lblVBSDMlStringTemplate.Visible"), Boolean)
        '
        'CSSDTemplates
        '
        Me.CSSDTemplates.Anchor = CType(resources.GetObject("CSSDTemplates.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.CSSDTemplates.AutoScroll = CType(resources.GetObject("CSSDTemplates.AutoScroll"), Boolean)
        Me.CSSDTemplates.AutoScrollMargin = CType(resources.GetObject("CSSDTemplates.AutoScrollMargin"), System.Drawing.Size)
        Me.CSSDTemplates.AutoScrollMinSize = CType(resources.GetObject("CSSDTemplates.AutoScrollMinSize"), System.Drawing.Size)
        Me.CSSDTemplates.BackgroundImage = CType(resources.GetObject("CSSDTemplates.BackgroundImage"), System.Drawing.Image)
        Me.CSSDTemplates.Controls.AddRange(New System.Windows.Forms.Control() {Me.fnCSSDLangSelectTemplate, Me.Label6, Me.fnCSSDMlStringTemplate, Me.lblCSSDMlStringTemplate})
        Me.CSSDTemplates.Dock = CType(resources.GetObject("CSSDTemplates.Dock"), System.Windows.Forms.DockStyle)
        Me.CSSDTemplates.Enabled = CType(resources.GetObject("CSSDTemplates.Enabled"), Boolean)
        Me.CSSDTemplates.Font = CType(resources.GetObject("CSSDTemplates.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.CSSDTemplates, CType(resources.GetObject("CSSDTemplates.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.CSSDTemplates.ImageIndex = CType(resources.GetObject("CSSDTemplates.ImageIndex"), Integer)
        Me.CSSDTemplates.ImeMode = CType(resources.GetObject("CSSDTemplates.ImeMode"), System.Windows.Forms.ImeMode)
        Me.CSSDTemplates.Location = CType(resources.GetObject("CSSDTemplates.Location"), System.Drawing.Point)
        Me.CSSDTemplates.Name = "CSSDTemplates"
        Me.CSSDTemplates.RightToLeft = CType(resources.GetObject("CSSDTemplates.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.CSSDTemplates, CType(resources.GetObject("CSSDTemplates.ShowHelp"), Boolean))
        Me.CSSDTemplates.Size = CType(resources.GetObject("CSSDTemplates.Size"), System.Drawing.Size)
        Me.CSSDTemplates.TabIndex = CType(resources.GetObject("CSSDTemplates.TabIndex"), Integer)
        Me.CSSDTemplates.Visible = CType(resources.GetObject("CSSDTemplates.Visible"), Boolean)
        '
        'fnCSSDLangSelectTemplate
        '
        Me.fnCSSDLangSelectTemplate.AccessibleDescription = ""
        Me.fnCSSDLangSelectTemplate.AccessibleName = ""
        Me.fnCSSDLangSelectTemplate.Anchor = CType(resources.GetObject("fnCSSDLangSelectTemplate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.fnCSSDLangSelectTemplate.AutoScroll = CType(resources.GetObject("fnCSSDLangSelectTemplate.AutoScroll"), Boolean)
        Me.fnCSSDLangSelectTemplate.AutoScrollMargin = CType(resources.GetObject("fnCSSDLangSelectTemplate.AutoScrollMargin"), System.Drawing.Size)
        Me.fnCSSDLangSelectTemplate.AutoScrollMinSize = CType(resources.GetObject("fnCSSDLangSelectTemplate.AutoScrollMinSize"), System.Drawing.Size)
        Me.fnCSSDLangSelectTemplate.BackgroundImage = CType(resources.GetObject("fnCSSDLangSelectTemplate.BackgroundImage"), System.Drawing.Image)
        Me.fnCSSDLangSelectTemplate.Dock = CType(resources.GetObject("fnCSSDLangSelectTemplate.Dock"), System.Windows.Forms.DockStyle)
        Me.fnCSSDLangSelectTemplate.Enabled = CType(resources.GetObject("fnCSSDLangSelectTemplate.Enabled"), Boolean)
        Me.fnCSSDLangSelectTemplate.FileName = ""
        Me.fnCSSDLangSelectTemplate.Font = CType(resources.GetObject("fnCSSDLangSelectTemplate.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.fnCSSDLangSelectTemplate, CType(resources.GetObject("fnCSSDLangSelectTemplate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.fnCSSDLangSelectTemplate.ImeMode = CType(resources.GetObject("fnCSSDLangSelectTemplate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.fnCSSDLangSelectTemplate.Location = CType(resources.GetObject("fnCSSDLangSelectTemplate.Location"), System.Drawing.Point)
        Me.fnCSSDLangSelectTemplate.Name = "fnCSSDLangSelectTemplate"
        Me.fnCSSDLangSelectTemplate.RightToLeft = CType(resources.GetObject("fnCSSDLangSelectTemplate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.fnCSSDLangSelectTemplate, CType(resources.GetObject("fnCSSDLangSelectTemplate.ShowHelp"), Boolean))
        Me.fnCSSDLangSelectTemplate.Size = CType(resources.GetObject("fnCSSDLangSelectTemplate.Size"), System.Drawing.Size)
        Me.fnCSSDLangSelectTemplate.TabIndex = CType(resources.GetObject("fnCSSDLangSelectTemplate.TabIndex"), Integer)
        Me.fnCSSDLangSelectTemplate.Visible = CType(resources.GetObject("fnCSSDLangSelectTemplate.Visible"), Boolean)
        '
        'Label6
        '
        Me.Label6.Anchor = CType(resources.GetObject("Label6.Anchor"), System.Windows.Forms.AnchorStyles)
    End Sub

End Class
