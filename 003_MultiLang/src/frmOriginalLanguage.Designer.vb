Partial Class frmOriginalLanguage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOriginalLanguage))
        Me.btHelp = New System.Windows.Forms.Button
        Me.btOk = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btCancel = New System.Windows.Forms.Button
        Me.tcOptions = New System.Windows.Forms.TabControl
        Me.tpLanguage = New System.Windows.Forms.TabPage
        Me.LangList = New MultiLang.ctlLanguageList2
        Me.lblOriginalLanguage = New System.Windows.Forms.Label
        Me.tpOptions = New System.Windows.Forms.TabPage
        Me.tbCommentPrefix = New System.Windows.Forms.TextBox
        Me.tbMlHide = New System.Windows.Forms.TextBox
        Me.lblCommentTitle = New System.Windows.Forms.Label
        Me.chkAlwaysScanControls = New System.Windows.Forms.CheckBox
        Me.chkAlwaysScanSourceCode = New System.Windows.Forms.CheckBox
        Me.tcOptions.SuspendLayout()
        Me.tpLanguage.SuspendLayout()
        Me.tpOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'btHelp
        '
        Me.btHelp.AccessibleDescription = resources.GetString("btHelp.AccessibleDescription")
        Me.btHelp.AccessibleName = resources.GetString("btHelp.AccessibleName")
        Me.btHelp.Anchor = CType(resources.GetObject("btHelp.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btHelp.BackgroundImage = CType(resources.GetObject("btHelp.BackgroundImage"), System.Drawing.Image)
        Me.btHelp.Dock = CType(resources.GetObject("btHelp.Dock"), System.Windows.Forms.DockStyle)
        Me.btHelp.Enabled = CType(resources.GetObject("btHelp.Enabled"), Boolean)
        Me.btHelp.FlatStyle = CType(resources.GetObject("btHelp.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btHelp.Font = CType(resources.GetObject("btHelp.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me.btHelp, resources.GetString("btHelp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btHelp, CType(resources.GetObject("btHelp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btHelp, resources.GetString("btHelp.HelpString"))
        Me.btHelp.Image = CType(resources.GetObject("btHelp.Image"), System.Drawing.Image)
        Me.btHelp.ImageAlign = CType(resources.GetObject("btHelp.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btHelp.ImageIndex = CType(resources.GetObject("btHelp.ImageIndex"), Integer)
        Me.btHelp.ImeMode = CType(resources.GetObject("btHelp.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btHelp.Location = CType(resources.GetObject("btHelp.Location"), System.Drawing.Point)
        Me.btHelp.Name = "btHelp"
        Me.btHelp.RightToLeft = CType(resources.GetObject("btHelp.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.btHelp, CType(resources.GetObject("btHelp.ShowHelp"), Boolean))
        Me.btHelp.Size = CType(resources.GetObject("btHelp.Size"), System.Drawing.Size)
        Me.btHelp.TabIndex = CType(resources.GetObject("btHelp.TabIndex"), Integer)
        Me.btHelp.Text = resources.GetString("btHelp.Text")
        Me.btHelp.TextAlign = CType(resources.GetObject("btHelp.TextAlign"), System.Drawing.ContentAlignment)
        Me.btHelp.Visible = CType(resources.GetObject("btHelp.Visible"), Boolean)
        '
        'btOk
        '
        Me.btOk.AccessibleDescription = resources.GetString("btOk.AccessibleDescription")
        Me.btOk.AccessibleName = resources.GetString("btOk.AccessibleName")
        Me.btOk.Anchor = CType(resources.GetObject("btOk.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btOk.BackgroundImage = CType(resources.GetObject("btOk.BackgroundImage"), System.Drawing.Image)
        Me.btOk.Dock = CType(resources.GetObject("btOk.Dock"), System.Windows.Forms.DockStyle)
        Me.btOk.Enabled = CType(resources.GetObject("btOk.Enabled"), Boolean)
        Me.btOk.FlatStyle = CType(resources.GetObject("btOk.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btOk.Font = CType(resources.GetObject("btOk.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me.btOk, resources.GetString("btOk.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btOk, CType(resources.GetObject("btOk.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btOk, resources.GetString("btOk.HelpString"))
        Me.btOk.Image = CType(resources.GetObject("btOk.Image"), System.Drawing.Image)
        Me.btOk.ImageAlign = CType(resources.GetObject("btOk.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btOk.ImageIndex = CType(resources.GetObject("btOk.ImageIndex"), Integer)
        Me.btOk.ImeMode = CType(resources.GetObject("btOk.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btOk.Location = CType(resources.GetObject("btOk.Location"), System.Drawing.Point)
        Me.btOk.Name = "btOk"
        Me.btOk.RightToLeft = CType(resources.GetObject("btOk.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.btOk, CType(resources.GetObject("btOk.ShowHelp"), Boolean))
        Me.btOk.Size = CType(resources.GetObject("btOk.Size"), System.Drawing.Size)
        Me.btOk.TabIndex = CType(resources.GetObject("btOk.TabIndex"), Integer)
        Me.btOk.Text = resources.GetString("btOk.Text")
        Me.btOk.TextAlign = CType(resources.GetObject("btOk.TextAlign"), System.Drawing.ContentAlignment)
        Me.btOk.Visible = CType(resources.GetObject("btOk.Visible"), Boolean)
        '
        'btCancel
        '
        Me.btCancel.AccessibleDescription = resources.GetString("btCancel.AccessibleDescription")
        Me.btCancel.AccessibleName = resources.GetString("btCancel.AccessibleName")
        Me.btCancel.Anchor = CType(resources.GetObject("btCancel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btCancel.BackgroundImage = CType(resources.GetObject("btCancel.BackgroundImage"), System.Drawing.Image)
        Me.btCancel.Dock = CType(resources.GetObject("btCancel.Dock"), System.Windows.Forms.DockStyle)
        Me.btCancel.Enabled = CType(resources.GetObject("btCancel.Enabled"), Boolean)
        Me.btCancel.FlatStyle = CType(resources.GetObject("btCancel.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btCancel.Font = CType(resources.GetObject("btCancel.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me.btCancel, resources.GetString("btCancel.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btCancel, CType(resources.GetObject("btCancel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btCancel, resources.GetString("btCancel.HelpString"))
        Me.btCancel.Image = CType(resources.GetObject("btCancel.Image"), System.Drawing.Image)
        Me.btCancel.ImageAlign = CType(resources.GetObject("btCancel.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btCancel.ImageIndex = CType(resources.GetObject("btCancel.ImageIndex"), Integer)
        Me.btCancel.ImeMode = CType(resources.GetObject("btCancel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btCancel.Location = CType(resources.GetObject("btCancel.Location"), System.Drawing.Point)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.RightToLeft = CType(resources.GetObject("btCancel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.btCancel, CType(resources.GetObject("btCancel.ShowHelp"), Boolean))
        Me.btCancel.Size = CType(resources.GetObject("btCancel.Size"), System.Drawing.Size)
        Me.btCancel.TabIndex = CType(resources.GetObject("btCancel.TabIndex"), Integer)
        Me.btCancel.Text = resources.GetString("btCancel.Text")
        Me.btCancel.TextAlign = CType(resources.GetObject("btCancel.TextAlign"), System.Drawing.ContentAlignment)
        Me.btCancel.Visible = CType(resources.GetObject("btCancel.Visible"), Boolean)
        '
        'tcOptions
        '
        Me.tcOptions.Alignment = CType(resources.GetObject("tcOptions.Alignment"), System.Windows.Forms.TabAlignment)
        Me.tcOptions.Anchor = CType(resources.GetObject("tcOptions.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.tcOptions.Appearance = CType(resources.GetObject("tcOptions.Appearance"), System.Windows.Forms.TabAppearance)
        Me.tcOptions.BackgroundImage = CType(resources.GetObject("tcOptions.BackgroundImage"), System.Drawing.Image)
        Me.tcOptions.Controls.AddRange(New System.Windows.Forms.Control() {Me.tpLanguage, Me.tpOptions})
        Me.tcOptions.Dock = CType(resources.GetObject("tcOptions.Dock"), System.Windows.Forms.DockStyle)
        Me.tcOptions.Enabled = CType(resources.GetObject("tcOptions.Enabled"), Boolean)
        Me.tcOptions.Font = CType(resources.GetObject("tcOptions.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.tcOptions, CType(resources.GetObject("tcOptions.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.tcOptions.ImeMode = CType(resources.GetObject("tcOptions.ImeMode"), System.Windows.Forms.ImeMode)
        Me.tcOptions.ItemSize = CType(resources.GetObject("tcOptions.ItemSize"), System.Drawing.Size)
        Me.tcOptions.Location = CType(resources.GetObject("tcOptions.Location"), System.Drawing.Point)
        Me.tcOptions.Multiline = True
        Me.tcOptions.Name = "tcOptions"
        Me.tcOptions.Padding = CType(resources.GetObject("tcOptions.Padding"), System.Drawing.Point)
        Me.tcOptions.RightToLeft = CType(resources.GetObject("tcOptions.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.tcOptions.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.tcOptions, CType(resources.GetObject("tcOptions.ShowHelp"), Boolean))
        Me.tcOptions.ShowToolTips = CType(resources.GetObject("tcOptions.ShowToolTips"), Boolean)
        Me.tcOptions.Size = CType(resources.GetObject("tcOptions.Size"), System.Drawing.Size)
        Me.tcOptions.TabIndex = CType(resources.GetObject("tcOptions.TabIndex"), Integer)
        Me.tcOptions.Visible = CType(resources.GetObject("tcOptions.Visible"), Boolean)
        '
        'tpLanguage
        '
        Me.tpLanguage.Anchor = CType(resources.GetObject("tpLanguage.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.tpLanguage.AutoScroll = CType(resources.GetObject("tpLanguage.AutoScroll"), Boolean)
        Me.tpLanguage.AutoScrollMargin = CType(resources.GetObject("tpLanguage.AutoScrollMargin"), System.Drawing.Size)
        Me.tpLanguage.AutoScrollMinSize = CType(resources.GetObject("tpLanguage.AutoScrollMinSize"), System.Drawing.Size)
        Me.tpLanguage.BackgroundImage = CType(resources.GetObject("tpLanguage.BackgroundImage"), System.Drawing.Image)
        Me.tpLanguage.Controls.AddRange(New System.Windows.Forms.Control() {Me.LangList, Me.lblOriginalLanguage})
        Me.tpLanguage.Dock = CType(resources.GetObject("tpLanguage.Dock"), System.Windows.Forms.DockStyle)
        Me.tpLanguage.Enabled = CType(resources.GetObject("tpLanguage.Enabled"), Boolean)
        Me.tpLanguage.Font = CType(resources.GetObject("tpLanguage.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.tpLanguage, CType(resources.GetObject("tpLanguage.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.tpLanguage.ImageIndex = CType(resources.GetObject("tpLanguage.ImageIndex"), Integer)
        Me.tpLanguage.ImeMode = CType(resources.GetObject("tpLanguage.ImeMode"), System.Windows.Forms.ImeMode)
        Me.tpLanguage.Location = CType(resources.GetObject("tpLanguage.Location"), System.Drawing.Point)
        Me.tpLanguage.Name = "tpLanguage"
        Me.tpLanguage.RightToLeft = CType(resources.GetObject("tpLanguage.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.tpLanguage, CType(resources.GetObject("tpLanguage.ShowHelp"), Boolean))
        Me.tpLanguage.Size = CType(resources.GetObject("tpLanguage.Size"), System.Drawing.Size)
        Me.tpLanguage.TabIndex = CType(resources.GetObject("tpLanguage.TabIndex"), Integer)
        Me.tpLanguage.Text = resources.GetString("tpLanguage.Text")
        Me.tpLanguage.Visible = CType(resources.GetObject("tpLanguage.Visible"), Boolean)
        '
        'LangList
        '
        Me.LangList.AccessibleDescription = resources.GetString("LangList.AccessibleDescription")
        Me.LangList.AccessibleName = resources.GetString("LangList.AccessibleName")
        Me.LangList.Anchor = CType(resources.GetObject("LangList.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.LangList.AutoScroll = CType(resources.GetObject("LangList.AutoScroll"), Boolean)
        Me.LangList.AutoScrollMargin = CType(resources.GetObject("LangList.AutoScrollMargin"), System.Drawing.Size)
        Me.LangList.AutoScrollMinSize = CType(resources.GetObject("LangList.AutoScrollMinSize"), System.Drawing.Size)
        Me.LangList.BackgroundImage = CType(resources.GetObject("LangList.BackgroundImage"), System.Drawing.Image)
        Me.LangList.Dock = CType(resources.GetObject("LangList.Dock"), System.Windows.Forms.DockStyle)
        Me.LangList.Enabled = CType(resources.GetObject("LangList.Enabled"), Boolean)
        Me.LangList.Font = CType(resources.GetObject("LangList.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.LangList, CType(resources.GetObject("LangList.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.LangList.ImeMode = CType(resources.GetObject("LangList.ImeMode"), System.Windows.Forms.ImeMode)
        Me.LangList.Location = CType(resources.GetObject("LangList.Location"), System.Drawing.Point)
        Me.LangList.Name = "LangList"
        Me.LangList.RightToLeft = CType(resources.GetObject("LangList.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.LangList.SelectedLcId = CType(9, Short)
        Me.HelpProvider1.SetShowHelp(Me.LangList, CType(resources.GetObject("LangList.ShowHelp"), Boolean))
        Me.LangList.Size = CType(resources.GetObject("LangList.Size"), System.Drawing.Size)
        Me.LangList.TabIndex = CType(resources.GetObject("LangList.TabIndex"), Integer)
        Me.LangList.Visible = CType(resources.GetObject("LangList.Visible"), Boolean)
        '
        'lblOriginalLanguage
        '
        Me.lblOriginalLanguage.Anchor = CType(resources.GetObject("lblOriginalLanguage.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblOriginalLanguage.AutoSize = CType(resources.GetObject("lblOriginalLanguage.AutoSize"), Boolean)
        Me.lblOriginalLanguage.Dock = CType(resources.GetObject("lblOriginalLanguage.Dock"), System.Windows.Forms.DockStyle)
        Me.lblOriginalLanguage.Enabled = CType(resources.GetObject("lblOriginalLanguage.Enabled"), Boolean)
        Me.lblOriginalLanguage.Font = CType(resources.GetObject("lblOriginalLanguage.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.lblOriginalLanguage, CType(resources.GetObject("lblOriginalLanguage.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.lblOriginalLanguage.Image = CType(resources.GetObject("lblOriginalLanguage.Image"), System.Drawing.Image)
        Me.lblOriginalLanguage.ImageAlign = CType(resources.GetObject("lblOriginalLanguage.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblOriginalLanguage.ImageIndex = CType(resources.GetObject("lblOriginalLanguage.ImageIndex"), Integer)
        Me.lblOriginalLanguage.ImeMode = CType(resources.GetObject("lblOriginalLanguage.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblOriginalLanguage.Location = CType(resources.GetObject("lblOriginalLanguage.Location"), System.Drawing.Point)
        Me.lblOriginalLanguage.Name = "lblOriginalLanguage"
        Me.lblOriginalLanguage.RightToLeft = CType(resources.GetObject("lblOriginalLanguage.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblOriginalLanguage, CType(resources.GetObject("lblOriginalLanguage.ShowHelp"), Boolean))
        Me.lblOriginalLanguage.Size = CType(resources.GetObject("lblOriginalLanguage.Size"), System.Drawing.Size)
        Me.lblOriginalLanguage.TabIndex = CType(resources.GetObject("lblOriginalLanguage.TabIndex"), Integer)
        Me.lblOriginalLanguage.Text = resources.GetString("lblOriginalLanguage.Text")
        Me.lblOriginalLanguage.TextAlign = CType(resources.GetObject("lblOriginalLanguage.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblOriginalLanguage.Visible = CType(resources.GetObject("lblOriginalLanguage.Visible"), Boolean)
        '
        'tpOptions
        '
        Me.tpOptions.Anchor = CType(resources.GetObject("tpOptions.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.tpOptions.AutoScroll = CType(resources.GetObject("tpOptions.AutoScroll"), Boolean)
        Me.tpOptions.AutoScrollMargin = CType(resources.GetObject("tpOptions.AutoScrollMargin"), System.Drawing.Size)
        Me.tpOptions.AutoScrollMinSize = CType(resources.GetObject("tpOptions.AutoScrollMinSize"), System.Drawing.Size)
        Me.tpOptions.BackgroundImage = CType(resources.GetObject("tpOptions.BackgroundImage"), System.Drawing.Image)
        Me.tpOptions.Controls.AddRange(New System.Windows.Forms.Control() {Me.tbCommentPrefix, Me.tbMlHide, Me.lblCommentTitle, Me.chkAlwaysScanControls, Me.chkAlwaysScanSourceCode})
        Me.tpOptions.Dock = CType(resources.GetObject("tpOptions.Dock"), System.Windows.Forms.DockStyle)
        Me.tpOptions.Enabled = CType(resources.GetObject("tpOptions.Enabled"), Boolean)
        Me.tpOptions.Font = CType(resources.GetObject("tpOptions.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.tpOptions, CType(resources.GetObject("tpOptions.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.tpOptions.ImageIndex = CType(resources.GetObject("tpOptions.ImageIndex"), Integer)
        Me.tpOptions.ImeMode = CType(resources.GetObject("tpOptions.ImeMode"), System.Windows.Forms.ImeMode)
        Me.tpOptions.Location = CType(resources.GetObject("tpOptions.Location"), System.Drawing.Point)
        Me.tpOptions.Name = "tpOptions"
        Me.tpOptions.RightToLeft = CType(resources.GetObject("tpOptions.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.tpOptions, CType(resources.GetObject("tpOptions.ShowHelp"), Boolean))
        Me.tpOptions.Size = CType(resources.GetObject("tpOptions.Size"), System.Drawing.Size)
        Me.tpOptions.TabIndex = CType(resources.GetObject("tpOptions.TabIndex"), Integer)
        Me.tpOptions.Text = resources.GetString("tpOptions.Text")
        Me.tpOptions.Visible = CType(resources.GetObject("tpOptions.Visible"), Boolean)
        '
        'tbCommentPrefix
        '
        Me.tbCommentPrefix.Anchor = CType(resources.GetObject("tbCommentPrefix.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.tbCommentPrefix.AutoSize = CType(resources.GetObject("tbCommentPrefix.AutoSize"), Boolean)
        Me.tbCommentPrefix.BackgroundImage = CType(resources.GetObject("tbCommentPrefix.BackgroundImage"), System.Drawing.Image)
        Me.tbCommentPrefix.Dock = CType(resources.GetObject("tbCommentPrefix.Dock"), System.Windows.Forms.DockStyle)
        Me.tbCommentPrefix.Enabled = CType(resources.GetObject("tbCommentPrefix.Enabled"), Boolean)
        Me.tbCommentPrefix.Font = CType(resources.GetObject("tbCommentPrefix.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.tbCommentPrefix, CType(resources.GetObject("tbCommentPrefix.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.tbCommentPrefix.ImeMode = CType(resources.GetObject("tbCommentPrefix.ImeMode"), System.Windows.Forms.ImeMode)
        Me.tbCommentPrefix.Location = CType(resources.GetObject("tbCommentPrefix.Location"), System.Drawing.Point)
        Me.tbCommentPrefix.MaxLength = CType(resources.GetObject("tbCommentPrefix.MaxLength"), Integer)
        Me.tbCommentPrefix.Multiline = CType(resources.GetObject("tbCommentPrefix.Multiline"), Boolean)
        Me.tbCommentPrefix.Name = "tbCommentPrefix"
        Me.tbCommentPrefix.PasswordChar = CType(resources.GetObject("tbCommentPrefix.PasswordChar"), Char)
        Me.tbCommentPrefix.ReadOnly = True
        Me.tbCommentPrefix.RightToLeft = CType(resources.GetObject("tbCommentPrefix.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.tbCommentPrefix.ScrollBars = CType(resources.GetObject("tbCommentPrefix.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.HelpProvider1.SetShowHelp(Me.tbCommentPrefix, CType(resources.GetObject("tbCommentPrefix.ShowHelp"), Boolean))
        Me.tbCommentPrefix.Size = CType(resources.GetObject("tbCommentPrefix.Size"), System.Drawing.Size)
        Me.tbCommentPrefix.TabIndex = CType(resources.GetObject("tbCommentPrefix.TabIndex"), Integer)
        Me.tbCommentPrefix.Text = resources.GetString("tbCommentPrefix.Text")
        Me.tbCommentPrefix.TextAlign = CType(resources.GetObject("tbCommentPrefix.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.tbCommentPrefix.Visible = CType(resources.GetObject("tbCommentPrefix.Visible"), Boolean)
        Me.tbCommentPrefix.WordWrap = CType(resources.GetObject("tbCommentPrefix.WordWrap"), Boolean)
        '
        'tbMlHide
        '
        Me.tbMlHide.Anchor = CType(resources.GetObject("tbMlHide.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.tbMlHide.AutoSize = CType(resources.GetObject("tbMlHide.AutoSize"), Boolean)
        Me.tbMlHide.BackgroundImage = CType(resources.GetObject("tbMlHide.BackgroundImage"), System.Drawing.Image)
        Me.tbMlHide.Dock = CType(resources.GetObject("tbMlHide.Dock"), System.Windows.Forms.DockStyle)
        Me.tbMlHide.Enabled = CType(resources.GetObject("tbMlHide.Enabled"), Boolean)
        Me.tbMlHide.Font = CType(resources.GetObject("tbMlHide.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.tbMlHide, CType(resources.GetObject("tbMlHide.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.tbMlHide.ImeMode = CType(resources.GetObject("tbMlHide.ImeMode"), System.Windows.Forms.ImeMode)
        Me.tbMlHide.Location = CType(resources.GetObject("tbMlHide.Location"), System.Drawing.Point)
        Me.tbMlHide.MaxLength = CType(resources.GetObject("tbMlHide.MaxLength"), Integer)
        Me.tbMlHide.Multiline = CType(resources.GetObject("tbMlHide.Multiline"), Boolean)
        Me.tbMlHide.Name = "tbMlHide"
        Me.tbMlHide.PasswordChar = CType(resources.GetObject("tbMlHide.PasswordChar"), Char)
        Me.tbMlHide.RightToLeft = CType(resources.GetObject("tbMlHide.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.tbMlHide.ScrollBars = CType(resources.GetObject("tbMlHide.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.HelpProvider1.SetShowHelp(Me.tbMlHide, CType(resources.GetObject("tbMlHide.ShowHelp"), Boolean))
        Me.tbMlHide.Size = CType(resources.GetObject("tbMlHide.Size"), System.Drawing.Size)
        Me.tbMlHide.TabIndex = CType(resources.GetObject("tbMlHide.TabIndex"), Integer)
        Me.tbMlHide.Text = resources.GetString("tbMlHide.Text")
        Me.tbMlHide.TextAlign = CType(resources.GetObject("tbMlHide.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.tbMlHide.Visible = CType(resources.GetObject("tbMlHide.Visible"), Boolean)
        Me.tbMlHide.WordWrap = CType(resources.GetObject("tbMlHide.WordWrap"), Boolean)
        '
        'lblCommentTitle
        '
        Me.lblCommentTitle.Anchor = CType(resources.GetObject("lblCommentTitle.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblCommentTitle.AutoSize = CType(resources.GetObject("lblCommentTitle.AutoSize"), Boolean)
        Me.lblCommentTitle.Dock = CType(resources.GetObject("lblCommentTitle.Dock"), System.Windows.Forms.DockStyle)
        Me.lblCommentTitle.Enabled = CType(resources.GetObject("lblCommentTitle.Enabled"), Boolean)
        Me.lblCommentTitle.Font = CType(resources.GetObject("lblCommentTitle.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.lblCommentTitle, CType(resources.GetObject("lblCommentTitle.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.lblCommentTitle.Image = CType(resources.GetObject("lblCommentTitle.Image"), System.Drawing.Image)
        Me.lblCommentTitle.ImageAlign = CType(resources.GetObject("lblCommentTitle.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblCommentTitle.ImageIndex = CType(resources.GetObject("lblCommentTitle.ImageIndex"), Integer)
        Me.lblCommentTitle.ImeMode = CType(resources.GetObject("lblCommentTitle.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblCommentTitle.Location = CType(resources.GetObject("lblCommentTitle.Location"), System.Drawing.Point)
        Me.lblCommentTitle.Name = "lblCommentTitle"
        Me.lblCommentTitle.RightToLeft = CType(resources.GetObject("lblCommentTitle.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblCommentTitle, CType(resources.GetObject("lblCommentTitle.ShowHelp"), Boolean))
        Me.lblCommentTitle.Size = CType(resources.GetObject("lblCommentTitle.Size"), System.Drawing.Size)
        Me.lblCommentTitle.TabIndex = CType(resources.GetObject("lblCommentTitle.TabIndex"), Integer)
        Me.lblCommentTitle.Text = resources.GetString("lblCommentTitle.Text")
        Me.lblCommentTitle.TextAlign = CType(resources.GetObject("lblCommentTitle.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblCommentTitle.Visible = CType(resources.GetObject("lblCommentTitle.Visible"), Boolean)
        '
        'chkAlwaysScanControls
        '
        Me.chkAlwaysScanControls.Anchor = CType(resources.GetObject("chkAlwaysScanControls.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkAlwaysScanControls.Appearance = CType(resources.GetObject("chkAlwaysScanControls.Appearance"), System.Windows.Forms.Appearance)
        Me.chkAlwaysScanControls.BackgroundImage = CType(resources.GetObject("chkAlwaysScanControls.BackgroundImage"), System.Drawing.Image)
        Me.chkAlwaysScanControls.CheckAlign = CType(resources.GetObject("chkAlwaysScanControls.CheckAlign"), System.Drawing.ContentAlignment)
        Me.chkAlwaysScanControls.Checked = True
        Me.chkAlwaysScanControls.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlwaysScanControls.Dock = CType(resources.GetObject("chkAlwaysScanControls.Dock"), System.Windows.Forms.DockStyle)
        Me.chkAlwaysScanControls.Enabled = CType(resources.GetObject("chkAlwaysScanControls.Enabled"), Boolean)
        Me.chkAlwaysScanControls.FlatStyle = CType(resources.GetObject("chkAlwaysScanControls.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.chkAlwaysScanControls.Font = CType(resources.GetObject("chkAlwaysScanControls.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.chkAlwaysScanControls, CType(resources.GetObject("chkAlwaysScanControls.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.chkAlwaysScanControls.Image = CType(resources.GetObject("chkAlwaysScanControls.Image"), System.Drawing.Image)
        Me.chkAlwaysScanControls.ImageAlign = CType(resources.GetObject("chkAlwaysScanControls.ImageAlign"), System.Drawing.ContentAlignment)
        Me.chkAlwaysScanControls.ImageIndex = CType(resources.GetObject("chkAlwaysScanControls.ImageIndex"), Integer)
        Me.chkAlwaysScanControls.ImeMode = CType(resources.GetObject("chkAlwaysScanControls.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkAlwaysScanControls.Location = CType(resources.GetObject("chkAlwaysScanControls.Location"), System.Drawing.Point)
        Me.chkAlwaysScanControls.Name = "chkAlwaysScanControls"
        Me.chkAlwaysScanControls.RightToLeft = CType(resources.GetObject("chkAlwaysScanControls.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.chkAlwaysScanControls, CType(resources.GetObject("chkAlwaysScanControls.ShowHelp"), Boolean))
        Me.chkAlwaysScanControls.Size = CType(resources.GetObject("chkAlwaysScanControls.Size"), System.Drawing.Size)
        Me.chkAlwaysScanControls.TabIndex = CType(resources.GetObject("chkAlwaysScanControls.TabIndex"), Integer)
        Me.chkAlwaysScanControls.Text = resources.GetString("chkAlwaysScanControls.Text")
        Me.chkAlwaysScanControls.TextAlign = CType(resources.GetObject("chkAlwaysScanControls.TextAlign"), System.Drawing.ContentAlignment)
        Me.chkAlwaysScanControls.Visible = CType(resources.GetObject("chkAlwaysScanControls.Visible"), Boolean)
        '
        'chkAlwaysScanSourceCode
        '
        Me.chkAlwaysScanSourceCode.Anchor = CType(resources.GetObject("chkAlwaysScanSourceCode.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkAlwaysScanSourceCode.Appearance = CType(resources.GetObject("chkAlwaysScanSourceCode.Appearance"), System.Windows.Forms.Appearance)
        Me.chkAlwaysScanSourceCode.BackgroundImage = CType(resources.GetObject("chkAlwaysScanSourceCode.BackgroundImage"), System.Drawing.Image)
        Me.chkAlwaysScanSourceCode.CheckAlign = CType(resources.GetObject("chkAlwaysScanSourceCode.CheckAlign"), System.Drawing.ContentAlignment)
        Me.chkAlwaysScanSourceCode.Checked = True
        Me.chkAlwaysScanSourceCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlwaysScanSourceCode.Dock = CType(resources.GetObject("chkAlwaysScanSourceCode.Dock"), System.Windows.Forms.DockStyle)
        Me.chkAlwaysScanSourceCode.Enabled = CType(resources.GetObject("chkAlwaysScanSourceCode.Enabled"), Boolean)
        Me.chkAlwaysScanSourceCode.FlatStyle = CType(resources.GetObject("chkAlwaysScanSourceCode.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.chkAlwaysScanSourceCode.Font = CType(resources.GetObject("chkAlwaysScanSourceCode.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.chkAlwaysScanSourceCode, CType(resources.GetObject("chkAlwaysScanSourceCode.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.chkAlwaysScanSourceCode.Image = CType(resources.GetObject("chkAlwaysScanSourceCode.Image"), System.Drawing.Image)
        Me.chkAlwaysScanSourceCode.ImageAlign = CType(resources.GetObject("chkAlwaysScanSourceCode.ImageAlign"), System.Drawing.ContentAlignment)
        Me.chkAlwaysScanSourceCode.ImageIndex = CType(resources.GetObject("chkAlwaysScanSourceCode.ImageIndex"), Integer)
        Me.chkAlwaysScanSourceCode.ImeMode = CType(resources.GetObject("chkAlwaysScanSourceCode.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkAlwaysScanSourceCode.Location = CType(resources.GetObject("chkAlwaysScanSourceCode.Location"), System.Drawing.Point)
        Me.chkAlwaysScanSourceCode.Name = "chkAlwaysScanSourceCode"
        Me.chkAlwaysScanSourceCode.RightToLeft = CType(resources.GetObject("chkAlwaysScanSourceCode.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.chkAlwaysScanSourceCode, CType(resources.GetObject("chkAlwaysScanSourceCode.ShowHelp"), Boolean))
        Me.chkAlwaysScanSourceCode.Size = CType(resources.GetObject("chkAlwaysScanSourceCode.Size"), System.Drawing.Size)
        Me.chkAlwaysScanSourceCode.TabIndex = CType(resources.GetObject("chkAlwaysScanSourceCode.TabIndex"), Integer)
        Me.chkAlwaysScanSourceCode.Text = resources.GetString("chkAlwaysScanSourceCode.Text")
        Me.chkAlwaysScanSourceCode.TextAlign = CType(resources.GetObject("chkAlwaysScanSourceCode.TextAlign"), System.Drawing.ContentAlignment)
        Me.chkAlwaysScanSourceCode.Visible = CType(resources.GetObject("chkAlwaysScanSourceCode.Visible"), Boolean)
        '
        'frmOriginalLanguage
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.Anchor = CType(resources.GetObject("$this.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.tcOptions, Me.btCancel, Me.btOk, Me.btHelp})
        Me.Dock = CType(resources.GetObject("$this.Dock"), System.Windows.Forms.DockStyle)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Original_Language_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmOriginalLanguage"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.Visible = CType(resources.GetObject("$this.Visible"), Boolean)
        Me.tcOptions.ResumeLayout(False)
        Me.tpLanguage.ResumeLayout(False)
        Me.tpOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents lblCommentTitle As System.Windows.Forms.Label
    Friend WithEvents LangList As MultiLang.ctlLanguageList2
    Friend WithEvents tbMlHide As System.Windows.Forms.TextBox
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents tbCommentPrefix As System.Windows.Forms.TextBox
    Friend WithEvents chkAlwaysScanSourceCode As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlwaysScanControls As System.Windows.Forms.CheckBox
    Friend WithEvents tcOptions As System.Windows.Forms.TabControl
    Friend WithEvents tpLanguage As System.Windows.Forms.TabPage
    Friend WithEvents lblOriginalLanguage As System.Windows.Forms.Label
    Friend WithEvents tpOptions As System.Windows.Forms.TabPage
End Class
