Partial Class frmAddLanguage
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAddLanguage))
        Me.btCancel = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.LangList = New ctlLanguageList2
        Me.btOk = New System.Windows.Forms.Button
        Me.btHelp = New System.Windows.Forms.Button
        Me.lblNewLanguage = New System.Windows.Forms.Label
        Me.gbInit = New System.Windows.Forms.GroupBox
        Me.lblCopyFrom = New System.Windows.Forms.Label
        Me.cboCopyFrom = New System.Windows.Forms.ComboBox
        Me.rbInitLang = New System.Windows.Forms.RadioButton
        Me.rbInitCurrent = New System.Windows.Forms.RadioButton
        Me.rbInitNone = New System.Windows.Forms.RadioButton
        Me.gbInit.SuspendLayout()
        Me.SuspendLayout()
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
        Me.HelpProvider1.SetHelpKeyword(Me.LangList, resources.GetString("LangList.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.LangList, CType(resources.GetObject("LangList.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.LangList, resources.GetString("LangList.HelpString"))
        Me.LangList.ImeMode = CType(resources.GetObject("LangList.ImeMode"), System.Windows.Forms.ImeMode)
        Me.LangList.Location = CType(resources.GetObject("LangList.Location"), System.Drawing.Point)
        Me.LangList.Name = "LangList"
        Me.LangList.RightToLeft = CType(resources.GetObject("LangList.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.LangList.SelectedLcId = CType(1033, Long)
        Me.HelpProvider1.SetShowHelp(Me.LangList, CType(resources.GetObject("LangList.ShowHelp"), Boolean))
        Me.LangList.Size = CType(resources.GetObject("LangList.Size"), System.Drawing.Size)
        Me.LangList.TabIndex = CType(resources.GetObject("LangList.TabIndex"), Integer)
        Me.LangList.Visible = CType(resources.GetObject("LangList.Visible"), Boolean)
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
        'lblNewLanguage
        '
        Me.lblNewLanguage.AccessibleDescription = resources.GetString("lblNewLanguage.AccessibleDescription")
        Me.lblNewLanguage.AccessibleName = resources.GetString("lblNewLanguage.AccessibleName")
        Me.lblNewLanguage.Anchor = CType(resources.GetObject("lblNewLanguage.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblNewLanguage.AutoSize = CType(resources.GetObject("lblNewLanguage.AutoSize"), Boolean)
        Me.lblNewLanguage.Dock = CType(resources.GetObject("lblNewLanguage.Dock"), System.Windows.Forms.DockStyle)
        Me.lblNewLanguage.Enabled = CType(resources.GetObject("lblNewLanguage.Enabled"), Boolean)
        Me.lblNewLanguage.Font = CType(resources.GetObject("lblNewLanguage.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me.lblNewLanguage, resources.GetString("lblNewLanguage.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblNewLanguage, CType(resources.GetObject("lblNewLanguage.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblNewLanguage, resources.GetString("lblNewLanguage.HelpString"))
        Me.lblNewLanguage.Image = CType(resources.GetObject("lblNewLanguage.Image"), System.Drawing.Image)
        Me.lblNewLanguage.ImageAlign = CType(resources.GetObject("lblNewLanguage.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblNewLanguage.ImageIndex = CType(resources.GetObject("lblNewLanguage.ImageIndex"), Integer)
        Me.lblNewLanguage.ImeMode = CType(resources.GetObject("lblNewLanguage.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblNewLanguage.Location = CType(resources.GetObject("lblNewLanguage.Location"), System.Drawing.Point)
        Me.lblNewLanguage.Name = "lblNewLanguage"
        Me.lblNewLanguage.RightToLeft = CType(resources.GetObject("lblNewLanguage.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblNewLanguage, CType(resources.GetObject("lblNewLanguage.ShowHelp"), Boolean))
        Me.lblNewLanguage.Size = CType(resources.GetObject("lblNewLanguage.Size"), System.Drawing.Size)
        Me.lblNewLanguage.TabIndex = CType(resources.GetObject("lblNewLanguage.TabIndex"), Integer)
        Me.lblNewLanguage.Text = resources.GetString("lblNewLanguage.Text")
        Me.lblNewLanguage.TextAlign = CType(resources.GetObject("lblNewLanguage.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblNewLanguage.Visible = CType(resources.GetObject("lblNewLanguage.Visible"), Boolean)
        '
        'gbInit
        '
        Me.gbInit.AccessibleDescription = resources.GetString("gbInit.AccessibleDescription")
        Me.gbInit.AccessibleName = resources.GetString("gbInit.AccessibleName")
        Me.gbInit.Anchor = CType(resources.GetObject("gbInit.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.gbInit.BackgroundImage = CType(resources.GetObject("gbInit.BackgroundImage"), System.Drawing.Image)
        Me.gbInit.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCopyFrom, Me.cboCopyFrom, Me.rbInitLang, Me.rbInitCurrent, Me.rbInitNone})
        Me.gbInit.Dock = CType(resources.GetObject("gbInit.Dock"), System.Windows.Forms.DockStyle)
        Me.gbInit.Enabled = CType(resources.GetObject("gbInit.Enabled"), Boolean)
        Me.gbInit.Font = CType(resources.GetObject("gbInit.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me.gbInit, resources.GetString("gbInit.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbInit, CType(resources.GetObject("gbInit.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.gbInit, resources.GetString("gbInit.HelpString"))
        Me.gbInit.ImeMode = CType(resources.GetObject("gbInit.ImeMode"), System.Windows.Forms.ImeMode)
        Me.gbInit.Location = CType(resources.GetObject("gbInit.Location"), System.Drawing.Point)
        Me.gbInit.Name = "gbInit"
        Me.gbInit.RightToLeft = CType(resources.GetObject("gbInit.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.gbInit, CType(resources.GetObject("gbInit.ShowHelp"), Boolean))
        Me.gbInit.Size = CType(resources.GetObject("gbInit.Size"), System.Drawing.Size)
        Me.gbInit.TabIndex = CType(resources.GetObject("gbInit.TabIndex"), Integer)
        Me.gbInit.TabStop = False
        Me.gbInit.Text = resources.GetString("gbInit.Text")
        Me.gbInit.Visible = CType(resources.GetObject("gbInit.Visible"), Boolean)
        '
        'lblCopyFrom
        '
        Me.lblCopyFrom.Anchor = CType(resources.GetObject("lblCopyFrom.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblCopyFrom.AutoSize = CType(resources.GetObject("lblCopyFrom.AutoSize"), Boolean)
        Me.lblCopyFrom.Dock = CType(resources.GetObject("lblCopyFrom.Dock"), System.Windows.Forms.DockStyle)
        Me.lblCopyFrom.Enabled = CType(resources.GetObject("lblCopyFrom.Enabled"), Boolean)
        Me.lblCopyFrom.Font = CType(resources.GetObject("lblCopyFrom.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.lblCopyFrom, CType(resources.GetObject("lblCopyFrom.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.lblCopyFrom.Image = CType(resources.GetObject("lblCopyFrom.Image"), System.Drawing.Image)
        Me.lblCopyFrom.ImageAlign = CType(resources.GetObject("lblCopyFrom.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblCopyFrom.ImageIndex = CType(resources.GetObject("lblCopyFrom.ImageIndex"), Integer)
        Me.lblCopyFrom.ImeMode = CType(resources.GetObject("lblCopyFrom.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblCopyFrom.Location = CType(resources.GetObject("lblCopyFrom.Location"), System.Drawing.Point)
        Me.lblCopyFrom.Name = "lblCopyFrom"
        Me.lblCopyFrom.RightToLeft = CType(resources.GetObject("lblCopyFrom.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblCopyFrom, CType(resources.GetObject("lblCopyFrom.ShowHelp"), Boolean))
        Me.lblCopyFrom.Size = CType(resources.GetObject("lblCopyFrom.Size"), System.Drawing.Size)
        Me.lblCopyFrom.TabIndex = CType(resources.GetObject("lblCopyFrom.TabIndex"), Integer)
        Me.lblCopyFrom.Text = resources.GetString("lblCopyFrom.Text")
        Me.lblCopyFrom.TextAlign = CType(resources.GetObject("lblCopyFrom.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblCopyFrom.Visible = CType(resources.GetObject("lblCopyFrom.Visible"), Boolean)
        '
        'cboCopyFrom
        '
        Me.cboCopyFrom.Anchor = CType(resources.GetObject("cboCopyFrom.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cboCopyFrom.BackgroundImage = CType(resources.GetObject("cboCopyFrom.BackgroundImage"), System.Drawing.Image)
        Me.cboCopyFrom.Dock = CType(resources.GetObject("cboCopyFrom.Dock"), System.Windows.Forms.DockStyle)
        Me.cboCopyFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCopyFrom.Enabled = CType(resources.GetObject("cboCopyFrom.Enabled"), Boolean)
        Me.cboCopyFrom.Font = CType(resources.GetObject("cboCopyFrom.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.cboCopyFrom, CType(resources.GetObject("cboCopyFrom.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.cboCopyFrom.ImeMode = CType(resources.GetObject("cboCopyFrom.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cboCopyFrom.IntegralHeight = CType(resources.GetObject("cboCopyFrom.IntegralHeight"), Boolean)
        Me.cboCopyFrom.ItemHeight = CType(resources.GetObject("cboCopyFrom.ItemHeight"), Integer)
        Me.cboCopyFrom.Location = CType(resources.GetObject("cboCopyFrom.Location"), System.Drawing.Point)
        Me.cboCopyFrom.MaxDropDownItems = CType(resources.GetObject("cboCopyFrom.MaxDropDownItems"), Integer)
        Me.cboCopyFrom.MaxLength = CType(resources.GetObject("cboCopyFrom.MaxLength"), Integer)
        Me.cboCopyFrom.Name = "cboCopyFrom"
        Me.cboCopyFrom.RightToLeft = CType(resources.GetObject("cboCopyFrom.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.cboCopyFrom, CType(resources.GetObject("cboCopyFrom.ShowHelp"), Boolean))
        Me.cboCopyFrom.Size = CType(resources.GetObject("cboCopyFrom.Size"), System.Drawing.Size)
        Me.cboCopyFrom.TabIndex = CType(resources.GetObject("cboCopyFrom.TabIndex"), Integer)
        Me.cboCopyFrom.Visible = CType(resources.GetObject("cboCopyFrom.Visible"), Boolean)
        '
        'rbInitLang
        '
        Me.rbInitLang.Anchor = CType(resources.GetObject("rbInitLang.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.rbInitLang.Appearance = CType(resources.GetObject("rbInitLang.Appearance"), System.Windows.Forms.Appearance)
        Me.rbInitLang.BackgroundImage = CType(resources.GetObject("rbInitLang.BackgroundImage"), System.Drawing.Image)
        Me.rbInitLang.CheckAlign = CType(resources.GetObject("rbInitLang.CheckAlign"), System.Drawing.ContentAlignment)
        Me.rbInitLang.Dock = CType(resources.GetObject("rbInitLang.Dock"), System.Windows.Forms.DockStyle)
        Me.rbInitLang.Enabled = CType(resources.GetObject("rbInitLang.Enabled"), Boolean)
        Me.rbInitLang.FlatStyle = CType(resources.GetObject("rbInitLang.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.rbInitLang.Font = CType(resources.GetObject("rbInitLang.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.rbInitLang, CType(resources.GetObject("rbInitLang.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.rbInitLang.Image = CType(resources.GetObject("rbInitLang.Image"), System.Drawing.Image)
        Me.rbInitLang.ImageAlign = CType(resources.GetObject("rbInitLang.ImageAlign"), System.Drawing.ContentAlignment)
        Me.rbInitLang.ImageIndex = CType(resources.GetObject("rbInitLang.ImageIndex"), Integer)
        Me.rbInitLang.ImeMode = CType(resources.GetObject("rbInitLang.ImeMode"), System.Windows.Forms.ImeMode)
        Me.rbInitLang.Location = CType(resources.GetObject("rbInitLang.Location"), System.Drawing.Point)
        Me.rbInitLang.Name = "rbInitLang"
        Me.rbInitLang.RightToLeft = CType(resources.GetObject("rbInitLang.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.rbInitLang, CType(resources.GetObject("rbInitLang.ShowHelp"), Boolean))
        Me.rbInitLang.Size = CType(resources.GetObject("rbInitLang.Size"), System.Drawing.Size)
        Me.rbInitLang.TabIndex = CType(resources.GetObject("rbInitLang.TabIndex"), Integer)
        Me.rbInitLang.Text = resources.GetString("rbInitLang.Text")
        Me.rbInitLang.TextAlign = CType(resources.GetObject("rbInitLang.TextAlign"), System.Drawing.ContentAlignment)
        Me.rbInitLang.Visible = CType(resources.GetObject("rbInitLang.Visible"), Boolean)
        '
        'rbInitCurrent
        '
        Me.rbInitCurrent.Anchor = CType(resources.GetObject("rbInitCurrent.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.rbInitCurrent.Appearance = CType(resources.GetObject("rbInitCurrent.Appearance"), System.Windows.Forms.Appearance)
        Me.rbInitCurrent.BackgroundImage = CType(resources.GetObject("rbInitCurrent.BackgroundImage"), System.Drawing.Image)
        Me.rbInitCurrent.CheckAlign = CType(resources.GetObject("rbInitCurrent.CheckAlign"), System.Drawing.ContentAlignment)
        Me.rbInitCurrent.Dock = CType(resources.GetObject("rbInitCurrent.Dock"), System.Windows.Forms.DockStyle)
        Me.rbInitCurrent.Enabled = CType(resources.GetObject("rbInitCurrent.Enabled"), Boolean)
        Me.rbInitCurrent.FlatStyle = CType(resources.GetObject("rbInitCurrent.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.rbInitCurrent.Font = CType(resources.GetObject("rbInitCurrent.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.rbInitCurrent, CType(resources.GetObject("rbInitCurrent.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.rbInitCurrent.Image = CType(resources.GetObject("rbInitCurrent.Image"), System.Drawing.Image)
        Me.rbInitCurrent.ImageAlign = CType(resources.GetObject("rbInitCurrent.ImageAlign"), System.Drawing.ContentAlignment)
        Me.rbInitCurrent.ImageIndex = CType(resources.GetObject("rbInitCurrent.ImageIndex"), Integer)
        Me.rbInitCurrent.ImeMode = CType(resources.GetObject("rbInitCurrent.ImeMode"), System.Windows.Forms.ImeMode)
        Me.rbInitCurrent.Location = CType(resources.GetObject("rbInitCurrent.Location"), System.Drawing.Point)
        Me.rbInitCurrent.Name = "rbInitCurrent"
        Me.rbInitCurrent.RightToLeft = CType(resources.GetObject("rbInitCurrent.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.rbInitCurrent, CType(resources.GetObject("rbInitCurrent.ShowHelp"), Boolean))
        Me.rbInitCurrent.Size = CType(resources.GetObject("rbInitCurrent.Size"), System.Drawing.Size)
        Me.rbInitCurrent.TabIndex = CType(resources.GetObject("rbInitCurrent.TabIndex"), Integer)
        Me.rbInitCurrent.Text = resources.GetString("rbInitCurrent.Text")
        Me.rbInitCurrent.TextAlign = CType(resources.GetObject("rbInitCurrent.TextAlign"), System.Drawing.ContentAlignment)
        Me.rbInitCurrent.Visible = CType(resources.GetObject("rbInitCurrent.Visible"), Boolean)
        '
        'rbInitNone
        '
        Me.rbInitNone.Anchor = CType(resources.GetObject("rbInitNone.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.rbInitNone.Appearance = CType(resources.GetObject("rbInitNone.Appearance"), System.Windows.Forms.Appearance)
        Me.rbInitNone.BackgroundImage = CType(resources.GetObject("rbInitNone.BackgroundImage"), System.Drawing.Image)
        Me.rbInitNone.CheckAlign = CType(resources.GetObject("rbInitNone.CheckAlign"), System.Drawing.ContentAlignment)
        Me.rbInitNone.Dock = CType(resources.GetObject("rbInitNone.Dock"), System.Windows.Forms.DockStyle)
        Me.rbInitNone.Enabled = CType(resources.GetObject("rbInitNone.Enabled"), Boolean)
        Me.rbInitNone.FlatStyle = CType(resources.GetObject("rbInitNone.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.rbInitNone.Font = CType(resources.GetObject("rbInitNone.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpNavigator(Me.rbInitNone, CType(resources.GetObject("rbInitNone.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.rbInitNone.Image = CType(resources.GetObject("rbInitNone.Image"), System.Drawing.Image)
        Me.rbInitNone.ImageAlign = CType(resources.GetObject("rbInitNone.ImageAlign"), System.Drawing.ContentAlignment)
        Me.rbInitNone.ImageIndex = CType(resources.GetObject("rbInitNone.ImageIndex"), Integer)
        Me.rbInitNone.ImeMode = CType(resources.GetObject("rbInitNone.ImeMode"), System.Windows.Forms.ImeMode)
        Me.rbInitNone.Location = CType(resources.GetObject("rbInitNone.Location"), System.Drawing.Point)
        Me.rbInitNone.Name = "rbInitNone"
        Me.rbInitNone.RightToLeft = CType(resources.GetObject("rbInitNone.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.rbInitNone, CType(resources.GetObject("rbInitNone.ShowHelp"), Boolean))
        Me.rbInitNone.Size = CType(resources.GetObject("rbInitNone.Size"), System.Drawing.Size)
        Me.rbInitNone.TabIndex = CType(resources.GetObject("rbInitNone.TabIndex"), Integer)
        Me.rbInitNone.Text = resources.GetString("rbInitNone.Text")
        Me.rbInitNone.TextAlign = CType(resources.GetObject("rbInitNone.TextAlign"), System.Drawing.ContentAlignment)
        Me.rbInitNone.Visible = CType(resources.GetObject("rbInitNone.Visible"), Boolean)
        '
        'frmAddLanguage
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
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.gbInit, Me.LangList, Me.btOk, Me.btHelp, Me.lblNewLanguage, Me.btCancel})
        Me.Dock = CType(resources.GetObject("$this.Dock"), System.Windows.Forms.DockStyle)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Add_Language_Dialog.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmAddLanguage"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.Visible = CType(resources.GetObject("$this.Visible"), Boolean)
        Me.gbInit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents LangList As ctlLanguageList2
    Friend WithEvents btHelp As System.Windows.Forms.Button
    Friend WithEvents lblNewLanguage As System.Windows.Forms.Label
    Friend WithEvents lblCopyFrom As System.Windows.Forms.Label
    Friend WithEvents gbInit As System.Windows.Forms.GroupBox
    Friend WithEvents rbInitNone As System.Windows.Forms.RadioButton
    Friend WithEvents cboCopyFrom As System.Windows.Forms.ComboBox
    Friend WithEvents rbInitCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents rbInitLang As System.Windows.Forms.RadioButton
End Class
