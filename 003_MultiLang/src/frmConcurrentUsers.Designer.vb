Partial Class frmConcurrentUsers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmConcurrentUsers))
        Me.lblUsers = New System.Windows.Forms.Label
        Me.stUsers = New AxSftTree.AxSftTree
        Me.btClose = New System.Windows.Forms.Button
        Me.lblLicensedUser = New System.Windows.Forms.Label
        Me.lblLicenseCount = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.stUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblUsers
        '
        Me.lblUsers.AccessibleDescription = resources.GetString("lblUsers.AccessibleDescription")
        Me.lblUsers.AccessibleName = resources.GetString("lblUsers.AccessibleName")
        Me.lblUsers.Anchor = CType(resources.GetObject("lblUsers.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblUsers.AutoSize = CType(resources.GetObject("lblUsers.AutoSize"), Boolean)
        Me.lblUsers.Dock = CType(resources.GetObject("lblUsers.Dock"), System.Windows.Forms.DockStyle)
        Me.lblUsers.Enabled = CType(resources.GetObject("lblUsers.Enabled"), Boolean)
        Me.lblUsers.Font = CType(resources.GetObject("lblUsers.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me.lblUsers, resources.GetString("lblUsers.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblUsers, CType(resources.GetObject("lblUsers.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblUsers, resources.GetString("lblUsers.HelpString"))
        Me.lblUsers.Image = CType(resources.GetObject("lblUsers.Image"), System.Drawing.Image)
        Me.lblUsers.ImageAlign = CType(resources.GetObject("lblUsers.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblUsers.ImageIndex = CType(resources.GetObject("lblUsers.ImageIndex"), Integer)
        Me.lblUsers.ImeMode = CType(resources.GetObject("lblUsers.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblUsers.Location = CType(resources.GetObject("lblUsers.Location"), System.Drawing.Point)
        Me.lblUsers.Name = "lblUsers"
        Me.lblUsers.RightToLeft = CType(resources.GetObject("lblUsers.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblUsers, CType(resources.GetObject("lblUsers.ShowHelp"), Boolean))
        Me.lblUsers.Size = CType(resources.GetObject("lblUsers.Size"), System.Drawing.Size)
        Me.lblUsers.TabIndex = CType(resources.GetObject("lblUsers.TabIndex"), Integer)
        Me.lblUsers.Text = resources.GetString("lblUsers.Text")
        Me.lblUsers.TextAlign = CType(resources.GetObject("lblUsers.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblUsers.Visible = CType(resources.GetObject("lblUsers.Visible"), Boolean)
        '
        'stUsers
        '
        Me.stUsers.Anchor = CType(resources.GetObject("stUsers.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.stUsers.BackgroundImage = CType(resources.GetObject("stUsers.BackgroundImage"), System.Drawing.Image)
        Me.stUsers.Dock = CType(resources.GetObject("stUsers.Dock"), System.Windows.Forms.DockStyle)
        Me.HelpProvider1.SetHelpNavigator(Me.stUsers, CType(resources.GetObject("stUsers.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.stUsers.ImeMode = CType(resources.GetObject("stUsers.ImeMode"), System.Windows.Forms.ImeMode)
        Me.stUsers.Location = CType(resources.GetObject("stUsers.Location"), System.Drawing.Point)
        Me.stUsers.Name = "stUsers"
        Me.stUsers.OcxState = CType(resources.GetObject("stUsers.OcxState"), System.Windows.Forms.AxHost.State)
        Me.stUsers.RightToLeft = CType(resources.GetObject("stUsers.RightToLeft"), Boolean)
        Me.HelpProvider1.SetShowHelp(Me.stUsers, CType(resources.GetObject("stUsers.ShowHelp"), Boolean))
        Me.stUsers.Size = CType(resources.GetObject("stUsers.Size"), System.Drawing.Size)
        Me.stUsers.TabIndex = CType(resources.GetObject("stUsers.TabIndex"), Integer)
        Me.stUsers.Text = Nothing
        Me.stUsers.Visible = CType(resources.GetObject("stUsers.Visible"), Boolean)
        '
        'btClose
        '
        Me.btClose.AccessibleDescription = resources.GetString("btClose.AccessibleDescription")
        Me.btClose.AccessibleName = resources.GetString("btClose.AccessibleName")
        Me.btClose.Anchor = CType(resources.GetObject("btClose.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btClose.BackgroundImage = CType(resources.GetObject("btClose.BackgroundImage"), System.Drawing.Image)
        Me.btClose.Dock = CType(resources.GetObject("btClose.Dock"), System.Windows.Forms.DockStyle)
        Me.btClose.Enabled = CType(resources.GetObject("btClose.Enabled"), Boolean)
        Me.btClose.FlatStyle = CType(resources.GetObject("btClose.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btClose.Font = CType(resources.GetObject("btClose.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me.btClose, resources.GetString("btClose.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btClose, CType(resources.GetObject("btClose.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btClose, resources.GetString("btClose.HelpString"))
        Me.btClose.Image = CType(resources.GetObject("btClose.Image"), System.Drawing.Image)
        Me.btClose.ImageAlign = CType(resources.GetObject("btClose.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btClose.ImageIndex = CType(resources.GetObject("btClose.ImageIndex"), Integer)
        Me.btClose.ImeMode = CType(resources.GetObject("btClose.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btClose.Location = CType(resources.GetObject("btClose.Location"), System.Drawing.Point)
        Me.btClose.Name = "btClose"
        Me.btClose.RightToLeft = CType(resources.GetObject("btClose.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.btClose, CType(resources.GetObject("btClose.ShowHelp"), Boolean))
        Me.btClose.Size = CType(resources.GetObject("btClose.Size"), System.Drawing.Size)
        Me.btClose.TabIndex = CType(resources.GetObject("btClose.TabIndex"), Integer)
        Me.btClose.Text = resources.GetString("btClose.Text")
        Me.btClose.TextAlign = CType(resources.GetObject("btClose.TextAlign"), System.Drawing.ContentAlignment)
        Me.btClose.Visible = CType(resources.GetObject("btClose.Visible"), Boolean)
        '
        'lblLicensedUser
        '
        Me.lblLicensedUser.AccessibleDescription = resources.GetString("lblLicensedUser.AccessibleDescription")
        Me.lblLicensedUser.AccessibleName = resources.GetString("lblLicensedUser.AccessibleName")
        Me.lblLicensedUser.Anchor = CType(resources.GetObject("lblLicensedUser.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblLicensedUser.AutoSize = CType(resources.GetObject("lblLicensedUser.AutoSize"), Boolean)
        Me.lblLicensedUser.Dock = CType(resources.GetObject("lblLicensedUser.Dock"), System.Windows.Forms.DockStyle)
        Me.lblLicensedUser.Enabled = CType(resources.GetObject("lblLicensedUser.Enabled"), Boolean)
        Me.lblLicensedUser.Font = CType(resources.GetObject("lblLicensedUser.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me.lblLicensedUser, resources.GetString("lblLicensedUser.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblLicensedUser, CType(resources.GetObject("lblLicensedUser.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblLicensedUser, resources.GetString("lblLicensedUser.HelpString"))
        Me.lblLicensedUser.Image = CType(resources.GetObject("lblLicensedUser.Image"), System.Drawing.Image)
        Me.lblLicensedUser.ImageAlign = CType(resources.GetObject("lblLicensedUser.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblLicensedUser.ImageIndex = CType(resources.GetObject("lblLicensedUser.ImageIndex"), Integer)
        Me.lblLicensedUser.ImeMode = CType(resources.GetObject("lblLicensedUser.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblLicensedUser.Location = CType(resources.GetObject("lblLicensedUser.Location"), System.Drawing.Point)
        Me.lblLicensedUser.Name = "lblLicensedUser"
        Me.lblLicensedUser.RightToLeft = CType(resources.GetObject("lblLicensedUser.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblLicensedUser, CType(resources.GetObject("lblLicensedUser.ShowHelp"), Boolean))
        Me.lblLicensedUser.Size = CType(resources.GetObject("lblLicensedUser.Size"), System.Drawing.Size)
        Me.lblLicensedUser.TabIndex = CType(resources.GetObject("lblLicensedUser.TabIndex"), Integer)
        Me.lblLicensedUser.TextAlign = CType(resources.GetObject("lblLicensedUser.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblLicensedUser.Visible = CType(resources.GetObject("lblLicensedUser.Visible"), Boolean)
        '
        'lblLicenseCount
        '
        Me.lblLicenseCount.AccessibleDescription = resources.GetString("lblLicenseCount.AccessibleDescription")
        Me.lblLicenseCount.AccessibleName = resources.GetString("lblLicenseCount.AccessibleName")
        Me.lblLicenseCount.Anchor = CType(resources.GetObject("lblLicenseCount.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblLicenseCount.AutoSize = CType(resources.GetObject("lblLicenseCount.AutoSize"), Boolean)
        Me.lblLicenseCount.Dock = CType(resources.GetObject("lblLicenseCount.Dock"), System.Windows.Forms.DockStyle)
        Me.lblLicenseCount.Enabled = CType(resources.GetObject("lblLicenseCount.Enabled"), Boolean)
        Me.lblLicenseCount.Font = CType(resources.GetObject("lblLicenseCount.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me.lblLicenseCount, resources.GetString("lblLicenseCount.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblLicenseCount, CType(resources.GetObject("lblLicenseCount.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblLicenseCount, resources.GetString("lblLicenseCount.HelpString"))
        Me.lblLicenseCount.Image = CType(resources.GetObject("lblLicenseCount.Image"), System.Drawing.Image)
        Me.lblLicenseCount.ImageAlign = CType(resources.GetObject("lblLicenseCount.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblLicenseCount.ImageIndex = CType(resources.GetObject("lblLicenseCount.ImageIndex"), Integer)
        Me.lblLicenseCount.ImeMode = CType(resources.GetObject("lblLicenseCount.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblLicenseCount.Location = CType(resources.GetObject("lblLicenseCount.Location"), System.Drawing.Point)
        Me.lblLicenseCount.Name = "lblLicenseCount"
        Me.lblLicenseCount.RightToLeft = CType(resources.GetObject("lblLicenseCount.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me.lblLicenseCount, CType(resources.GetObject("lblLicenseCount.ShowHelp"), Boolean))
        Me.lblLicenseCount.Size = CType(resources.GetObject("lblLicenseCount.Size"), System.Drawing.Size)
        Me.lblLicenseCount.TabIndex = CType(resources.GetObject("lblLicenseCount.TabIndex"), Integer)
        Me.lblLicenseCount.TextAlign = CType(resources.GetObject("lblLicenseCount.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblLicenseCount.Visible = CType(resources.GetObject("lblLicenseCount.Visible"), Boolean)
        '
        'frmConcurrentUsers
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
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblLicenseCount, Me.lblLicensedUser, Me.btClose, Me.stUsers, Me.lblUsers})
        Me.Dock = CType(resources.GetObject("$this.Dock"), System.Windows.Forms.DockStyle)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmConcurrentUsers"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.Visible = CType(resources.GetObject("$this.Visible"), Boolean)
        CType(Me.stUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLicensedUser As System.Windows.Forms.Label
    Friend WithEvents lblLicenseCount As System.Windows.Forms.Label
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents lblUsers As System.Windows.Forms.Label
    Friend WithEvents stUsers As AxSftTree.AxSftTree
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
