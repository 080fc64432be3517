Imports Localization

Namespace App.Forms3
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private _cachedState As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        _cachedState = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SystemMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangePasswordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasicSettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PriceTableMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreightManageMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreightQueryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddInquiryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddDispatchMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.InquiryLogMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DispatchLogMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataStatsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DispatchStatsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InquiryStatsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NaviBar1 = New BS.NavigationBar.NaviBar(_cachedState)
        Me.NaviBand1 = New BS.NavigationBar.NaviBand(_cachedState)
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ImageButton1 = New ImageHoverControls.ImageButton()
        Me.ImageButton2 = New ImageHoverControls.ImageButton()
        Me.ImageButton3 = New ImageHoverControls.ImageButton()
        Me.Timer1 = New System.Windows.Forms.Timer(_cachedState)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Timer2 = New System.Windows.Forms.Timer(_cachedState)
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(_cachedState)
        Me.ContentTabControl1 = New i.ContentTabControl()
        Me.ThreeDSplitter1 = New Splitters.ThreeDSplitter()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.NaviBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NaviBar1.SuspendLayout()
        Me.NaviBand1.ClientArea.SuspendLayout()
        Me.NaviBand1.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SystemMenuItem, Me.FreightManageMenuItem, Me.DataStatsMenuItem, Me.HelpMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = StringTable.GetString(6386)
        Me.MenuStrip1.Size = New System.Drawing.Size(1084, 25)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = StringTable.GetString(6386)
        '
        'SystemMenuItem
        '
        Me.SystemMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChangePasswordMenuItem, Me.BasicSettingsMenuItem, Me.PriceTableMenuItem})
        Me.SystemMenuItem.Name = StringTable.GetString(6410)
        Me.SystemMenuItem.Size = New System.Drawing.Size(83, 21)
        Me.SystemMenuItem.Text = StringTable.GetString(6456)
        '
        'ChangePasswordMenuItem
        '
        Me.ChangePasswordMenuItem.Image = GetSharedImage()
        Me.ChangePasswordMenuItem.Name = StringTable.GetString(6476)
        Me.ChangePasswordMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.ChangePasswordMenuItem.Text = StringTable.GetString(6522)
        '
        'BasicSettingsMenuItem
        '
        Me.BasicSettingsMenuItem.Name = StringTable.GetString(6534)
        Me.BasicSettingsMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.BasicSettingsMenuItem.Text = StringTable.GetString(6580)
        '
        'PriceTableMenuItem
        '
        Me.PriceTableMenuItem.Image = GetSharedIcon()
        Me.PriceTableMenuItem.Name = StringTable.GetString(6592)
        Me.PriceTableMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.PriceTableMenuItem.Text = StringTable.GetString(6640)
        '
        'FreightManageMenuItem
        '
        Me.FreightManageMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FreightQueryMenuItem, Me.AddInquiryMenuItem, Me.AddDispatchMenuItem, Me.ToolStripSeparator2, Me.InquiryLogMenuItem, Me.DispatchLogMenuItem})
        Me.FreightManageMenuItem.Name = StringTable.GetString(6654)
        Me.FreightManageMenuItem.Size = New System.Drawing.Size(85, 21)
        Me.FreightManageMenuItem.Text = StringTable.GetString(6702)
        '
        'FreightQueryMenuItem
        '
        Me.FreightQueryMenuItem.Name = StringTable.GetString(6722)
        Me.FreightQueryMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FreightQueryMenuItem.Text = StringTable.GetString(6768)
        '
        'AddInquiryMenuItem
        '
        Me.AddInquiryMenuItem.Name = StringTable.GetString(6780)
        Me.AddInquiryMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddInquiryMenuItem.Text = StringTable.GetString(6826)
        '
        'AddDispatchMenuItem
        '
        Me.AddDispatchMenuItem.Name = StringTable.GetString(6838)
        Me.AddDispatchMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddDispatchMenuItem.Text = StringTable.GetString(6884)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = StringTable.GetString(6896)
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        'InquiryLogMenuItem
        '
        Me.InquiryLogMenuItem.Name = StringTable.GetString(6938)
        Me.InquiryLogMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.InquiryLogMenuItem.Text = StringTable.GetString(6984)
        '
        'DispatchLogMenuItem
        '
        Me.DispatchLogMenuItem.Name = StringTable.GetString(6996)
        Me.DispatchLogMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DispatchLogMenuItem.Text = StringTable.GetString(7042)
        '
        'DataStatsMenuItem
        '
        Me.DataStatsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DispatchStatsMenuItem, Me.InquiryStatsMenuItem})
        Me.DataStatsMenuItem.Name = StringTable.GetString(7054)
        Me.DataStatsMenuItem.Size = New System.Drawing.Size(83, 21)
        Me.DataStatsMenuItem.Text = StringTable.GetString(7102)
        '
        'DispatchStatsMenuItem
        '
        Me.DispatchStatsMenuItem.Name = StringTable.GetString(7122)
        Me.DispatchStatsMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.DispatchStatsMenuItem.Text = StringTable.GetString(7168)
        '
        'InquiryStatsMenuItem
        '
        Me.InquiryStatsMenuItem.Name = StringTable.GetString(7180)
        Me.InquiryStatsMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.InquiryStatsMenuItem.Text = StringTable.GetString(7226)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutMenuItem, Me.RenewMenuItem, Me.UpdateMenuItem})
        Me.HelpMenuItem.Name = StringTable.GetString(7238)
        Me.HelpMenuItem.Size = New System.Drawing.Size(61, 21)
        Me.HelpMenuItem.Text = StringTable.GetString(7280)
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = StringTable.GetString(7296)
        Me.AboutMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.AboutMenuItem.Text = StringTable.GetString(7338)
        '
        'RenewMenuItem
        '
        Me.RenewMenuItem.Name = StringTable.GetString(7354)
        Me.RenewMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.RenewMenuItem.Text = StringTable.GetString(7400)
        '
        'UpdateMenuItem
        '
        Me.UpdateMenuItem.Image = GetSharedResource()
        Me.UpdateMenuItem.Name = StringTable.GetString(7420)
        Me.UpdateMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.UpdateMenuItem.Text = StringTable.GetString(7466)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripSeparator1, Me.ToolStripButton2, Me.ToolStripSeparator3, Me.ToolStripButton3, Me.ToolStripSeparator4, Me.ToolStripButton4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 25)
        Me.ToolStrip1.Name = StringTable.GetString(7478)
        Me.ToolStrip1.Size = New System.Drawing.Size(1084, 40)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = StringTable.GetString(7478)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = GetToolbarImages()
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = StringTable.GetString(7502)
        Me.ToolStripButton1.Size = New System.Drawing.Size(36, 37)
        Me.ToolStripButton1.Text = StringTable.GetString(7538)
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = StringTable.GetString(7546)
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = GetStatusImages()
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = StringTable.GetString(7588)
        Me.ToolStripButton2.Size = New System.Drawing.Size(60, 37)
        Me.ToolStripButton2.Text = StringTable.GetString(7168)
        Me.ToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = StringTable.GetString(7624)
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Image = GetStatusImages()
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = StringTable.GetString(7666)
        Me.ToolStripButton3.Size = New System.Drawing.Size(60, 37)
        Me.ToolStripButton3.Text = StringTable.GetString(7226)
        Me.ToolStripButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1, Me.StatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 656)
        Me.StatusStrip1.Name = StringTable.GetString(7702)
        Me.StatusStrip1.Size = New System.Drawing.Size(1084, 26)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = StringTable.GetString(7702)
        '
        'StatusLabel1
        '
        Me.StatusLabel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatusLabel1.Name = StringTable.GetString(7730)
        Me.StatusLabel1.Size = New System.Drawing.Size(138, 21)
        Me.StatusLabel1.Text = StringTable.GetString(7776)
        Me.StatusLabel1.ToolTipText = StringTable.GetString(7806)
        '
        'StatusLabel2
        '
        Me.StatusLabel2.Name = StringTable.GetString(7866)
        Me.StatusLabel2.Size = New System.Drawing.Size(137, 21)
        Me.StatusLabel2.Text = StringTable.GetString(7912)
        '
        'NaviBar1
        '
        Me.NaviBar1.ActiveBand = Me.NaviBand1
        Me.NaviBar1.Controls.Add(Me.NaviBand1)
        Me.NaviBar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.NaviBar1.LayoutStyle = CType(5, BS.NavigationBar.NaviLayoutStyle)
        Me.NaviBar1.Location = New System.Drawing.Point(0, 65)
        Me.NaviBar1.Name = StringTable.GetString(7942)
        Me.NaviBar1.Size = New System.Drawing.Size(113, 591)
        Me.NaviBar1.TabIndex = 3
        Me.NaviBar1.Text = StringTable.GetString(7942)
        Me.NaviBar1.VisibleLargeButtons = 1
        '
        'NaviBand1
        '
        '
        'NaviBand1.ClientArea
        '
        Me.NaviBand1.ClientArea.Controls.Add(Me.FlowLayoutPanel3)
        Me.NaviBand1.ClientArea.Location = New System.Drawing.Point(0, 0)
        Me.NaviBand1.ClientArea.Name = StringTable.GetString(7962)
        Me.NaviBand1.ClientArea.Size = New System.Drawing.Size(111, 492)
        Me.NaviBand1.ClientArea.TabIndex = 0
        Me.NaviBand1.LayoutStyle = CType(5, BS.NavigationBar.NaviLayoutStyle)
        Me.NaviBand1.Location = New System.Drawing.Point(1, 27)
        Me.NaviBand1.Name = StringTable.GetString(7986)
        Me.NaviBand1.Size = New System.Drawing.Size(111, 492)
        Me.NaviBand1.SmallImage = GetNaviImages()
        Me.NaviBand1.TabIndex = 0
        Me.NaviBand1.Text = StringTable.GetString(8008)
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FlowLayoutPanel3.Controls.Add(Me.ImageButton1)
        Me.FlowLayoutPanel3.Controls.Add(Me.ImageButton2)
        Me.FlowLayoutPanel3.Controls.Add(Me.ImageButton3)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel3.Name = StringTable.GetString(8020)
        Me.FlowLayoutPanel3.Padding = New System.Windows.Forms.Padding(15, 10, 0, 0)
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(111, 492)
        Me.FlowLayoutPanel3.TabIndex = 0
        '
        'ImageButton1
        '
        Me.ImageButton1.BackColor = System.Drawing.Color.Transparent
        Me.ImageButton1.BackgroundImage = GetPanelImages()
        SetRuEnabled(Me.ImageButton1, False)
        SetRuIcon(Me.ImageButton1, Nothing)
        SetRuLargeImage(Me.ImageButton1, GetRuImages())
        SetRuText(Me.ImageButton1, StringTable.GetString(6768))
        SetRuHoverImage(Me.ImageButton1, GetRuSourceImages())
        SetRuIndex(Me.ImageButton1, 255)
        SetRuForeColor(Me.ImageButton1, System.Drawing.Color.Black)
        SetRuDisabledImage(Me.ImageButton1, GetPanelImages())
        SetRuPressedImage(Me.ImageButton1, GetStatusImages())
        Me.ImageButton1.Location = New System.Drawing.Point(18, 13)
        Me.ImageButton1.Name = StringTable.GetString(8056)
        Me.ImageButton1.Size = New System.Drawing.Size(80, 80)
        Me.ImageButton1.TabIndex = 0
        '
        'ImageButton2
        '
        Me.ImageButton2.BackColor = System.Drawing.Color.Transparent
        Me.ImageButton2.BackgroundImage = GetPanelImages()
        SetRuEnabled(Me.ImageButton2, False)
        SetRuIcon(Me.ImageButton2, Nothing)
        SetRuLargeImage(Me.ImageButton2, GetRuImages())
        SetRuText(Me.ImageButton2, StringTable.GetString(6826))
        SetRuHoverImage(Me.ImageButton2, GetRuSourceImages())
        SetRuIndex(Me.ImageButton2, 255)
        SetRuForeColor(Me.ImageButton2, System.Drawing.Color.Black)
        SetRuDisabledImage(Me.ImageButton2, GetPanelImages())
        SetRuPressedImage(Me.ImageButton2, GetFormImages())
        Me.ImageButton2.Location = New System.Drawing.Point(18, 99)
        Me.ImageButton2.Name = StringTable.GetString(8084)
        Me.ImageButton2.Size = New System.Drawing.Size(80, 80)
        Me.ImageButton2.TabIndex = 1
        '
        'ImageButton3
        '
        Me.ImageButton3.BackColor = System.Drawing.Color.Transparent
        Me.ImageButton3.BackgroundImage = GetPanelImages()
        SetRuEnabled(Me.ImageButton3, False)
        SetRuIcon(Me.ImageButton3, Nothing)
        SetRuLargeImage(Me.ImageButton3, GetRuImages())
        SetRuText(Me.ImageButton3, StringTable.GetString(6884))
        SetRuHoverImage(Me.ImageButton3, GetRuSourceImages())
        SetRuIndex(Me.ImageButton3, 255)
        SetRuForeColor(Me.ImageButton3, System.Drawing.Color.Black)
        SetRuDisabledImage(Me.ImageButton3, GetPanelImages())
        SetRuPressedImage(Me.ImageButton3, GetFormImages())
        Me.ImageButton3.Location = New System.Drawing.Point(18, 185)
        Me.ImageButton3.Name = StringTable.GetString(8112)
        Me.ImageButton3.Size = New System.Drawing.Size(80, 80)
        Me.ImageButton3.TabIndex = 2
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Interval = 10000
        '
        'ContentTabControl1
        '
        Me.ContentTabControl1.BackColor = System.Drawing.Color.Transparent
        SetPrimaryColor(Me.ContentTabControl1, System.Drawing.Color.Transparent)
        SetSecondaryColor(Me.ContentTabControl1, System.Drawing.Color.White)
        SetTertiaryColor(Me.ContentTabControl1, System.Drawing.Color.FromArgb(141, 178, 227))
        SetAccentColor(Me.ContentTabControl1, System.Drawing.Color.FromArgb(141, 178, 227))
        SetVisibleFlag(Me.ContentTabControl1, True)
        Me.ContentTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        SetHoverFlag(Me.ContentTabControl1, False)
        SetFocusFlag(Me.ContentTabControl1, False)
        Me.ContentTabControl1.Location = New System.Drawing.Point(117, 65)
        SetToolStripRenderer(Me.ContentTabControl1, Nothing)
        Me.ContentTabControl1.Name = StringTable.GetString(8140)
        Me.ContentTabControl1.Size = New System.Drawing.Size(967, 591)
        SetSmoothingMode(Me.ContentTabControl1, System.Drawing.Drawing2D.SmoothingMode.HighQuality)
        SetOutlineColor(Me.ContentTabControl1, System.Drawing.Color.White)
        SetShadowColor(Me.ContentTabControl1, System.Drawing.Color.White)
        SetHighlightColor(Me.ContentTabControl1, System.Drawing.Color.FromArgb(240, 250, 250))
        SetBorderColor(Me.ContentTabControl1, System.Drawing.Color.FromArgb(191, 219, 254))
        SetCheckedFlag(Me.ContentTabControl1, True)
        SetNormalImage(Me.ContentTabControl1, Nothing)
        SetHoverImage(Me.ContentTabControl1, Nothing)
        SetPressedImage(Me.ContentTabControl1, Nothing)
        SetImageSize(Me.ContentTabControl1, New System.Drawing.Size(14, 14))
        SetAutoSizeFlag(Me.ContentTabControl1, False)
        SetEnabledFlag(Me.ContentTabControl1, True)
        SetGapWidth(Me.ContentTabControl1, 25)
        SetMinSize(Me.ContentTabControl1, New System.Drawing.Size(0, 0))
        Me.ContentTabControl1.TabIndex = 8
        SetOffsetX(Me.ContentTabControl1, 1)
        SetOffsetY(Me.ContentTabControl1, 80)
        SetLeftMargin(Me.ContentTabControl1, -8)
        SetTopMargin(Me.ContentTabControl1, 20)
        SetRightMargin(Me.ContentTabControl1, 1)
        SetWrapFlag(Me.ContentTabControl1, False)
        '
        'ThreeDSplitter1
        '
        Me.ThreeDSplitter1.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.ThreeDSplitter1.Location = New System.Drawing.Point(113, 65)
        Me.ThreeDSplitter1.Name = StringTable.GetString(8166)
        Me.ThreeDSplitter1.Size = New System.Drawing.Size(4, 591)
        SetPanelBorderColor(Me.ThreeDSplitter1, System.Drawing.Color.Transparent)
        SetPanelShadowColor(Me.ThreeDSplitter1, System.Drawing.Color.FromArgb(189, 189, 189))
        SetPanelHighlightColor(Me.ThreeDSplitter1, System.Drawing.SystemColors.ButtonHighlight)
        SetPanelWidth(Me.ThreeDSplitter1, 90.0F)
        Me.ThreeDSplitter1.TabIndex = 4
        Me.ThreeDSplitter1.TabStop = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = StringTable.GetString(8192)
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.Image = GetStatusImages()
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = StringTable.GetString(8234)
        Me.ToolStripButton4.Size = New System.Drawing.Size(60, 37)
        Me.ToolStripButton4.Text = StringTable.GetString(6984)
        Me.ToolStripButton4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 12.0F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1084, 682)
        Me.Controls.Add(Me.ContentTabControl1)
        Me.Controls.Add(Me.ThreeDSplitter1)
        Me.Controls.Add(Me.NaviBar1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject(StringTable.GetString(8270)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(800, 500)
        Me.Name = StringTable.GetString(8294)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable.GetString(4684)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.NaviBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NaviBar1.ResumeLayout(False)
        Me.NaviBand1.ClientArea.ResumeLayout(False)
        Me.NaviBand1.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SystemMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangePasswordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasicSettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PriceTableMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FreightManageMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FreightQueryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddInquiryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddDispatchMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InquiryLogMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DispatchLogMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataStatsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DispatchStatsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InquiryStatsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents NaviBar1 As BS.NavigationBar.NaviBar
    Friend WithEvents NaviBand1 As BS.NavigationBar.NaviBand
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ImageButton1 As ImageHoverControls.ImageButton
    Friend WithEvents ImageButton2 As ImageHoverControls.ImageButton
    Friend WithEvents ImageButton3 As ImageHoverControls.ImageButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContentTabControl1 As i.ContentTabControl
    Friend WithEvents ThreeDSplitter1 As Splitters.ThreeDSplitter
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
End Class
End Namespace
