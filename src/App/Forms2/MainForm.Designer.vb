Imports Localization

Namespace App.Forms2
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    '注意: 以下过程为 Windows Form 设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponents()
        Me.Resource = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.MyComboBox4 = New Selectors.SearchComboBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.Resource)
        Me.MyComboBox3 = New Selectors.SearchComboBox()
        Me.MyComboBox2 = New Selectors.SearchComboBox()
        Me.MyComboBox1 = New Selectors.SearchComboBox()
        Me.MyTextBox6 = New Inputs.MenuTextBox()
        Me.MyTextBox5 = New Inputs.MenuTextBox()
        Me.MyTextBox4 = New Inputs.MenuTextBox()
        Me.MyTextBox3 = New Inputs.MenuTextBox()
        Me.MyTextBox2 = New Inputs.MenuTextBox()
        Me.MyTextBox1 = New Inputs.MenuTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.MyProgress1 = New ProgressDemo.ProgressView()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(242, 242, 242)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton5, Me.ToolStripSeparator6, Me.ToolStripLabel1, Me.ToolStripSeparator1, Me.ToolStripLabel2, Me.ToolStripSeparator2, Me.ToolStripButton2, Me.ToolStripSeparator3, Me.ToolStripButton1, Me.ToolStripSeparator4, Me.ToolStripButton3, Me.ToolStripSeparator5, Me.ToolStripButton4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = StringTable.GetString(7478)
        Me.ToolStrip1.Size = New System.Drawing.Size(861, 40)
        Me.ToolStrip1.TabIndex = 28
        Me.ToolStrip1.Text = StringTable.GetString(7478)
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.Image = ReadProviderA()
        Me.ToolStripButton5.Name = StringTable.GetString(49752)
        Me.ToolStripButton5.Size = New System.Drawing.Size(66, 37)
        Me.ToolStripButton5.Text = StringTable.GetString(49788)
        Me.ToolStripButton5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButton5.ToolTipText = StringTable.GetString(31762)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = StringTable.GetString(32596)
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Image = ReadProviderB()
        Me.ToolStripLabel1.Name = StringTable.GetString(32550)
        Me.ToolStripLabel1.Size = New System.Drawing.Size(68, 37)
        Me.ToolStripLabel1.Text = StringTable.GetString(49812)
        Me.ToolStripLabel1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripLabel1.ToolTipText = StringTable.GetString(49836)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = StringTable.GetString(7546)
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Image = ReadProviderC()
        Me.ToolStripLabel2.Name = StringTable.GetString(49844)
        Me.ToolStripLabel2.Size = New System.Drawing.Size(67, 37)
        Me.ToolStripLabel2.Text = StringTable.GetString(49878)
        Me.ToolStripLabel2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripLabel2.ToolTipText = StringTable.GetString(49902)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = StringTable.GetString(6896)
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = ReadProviderD()
        Me.ToolStripButton2.Name = StringTable.GetString(7588)
        Me.ToolStripButton2.Size = New System.Drawing.Size(69, 37)
        Me.ToolStripButton2.Text = StringTable.GetString(49910)
        Me.ToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButton2.ToolTipText = StringTable.GetString(32314)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = StringTable.GetString(7624)
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Enabled = False
        Me.ToolStripButton1.Image = ReadProviderE()
        Me.ToolStripButton1.Name = StringTable.GetString(7502)
        Me.ToolStripButton1.Size = New System.Drawing.Size(68, 37)
        Me.ToolStripButton1.Text = StringTable.GetString(49934)
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButton1.ToolTipText = StringTable.GetString(49958)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = StringTable.GetString(8192)
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Enabled = False
        Me.ToolStripButton3.Image = ReadProviderF()
        Me.ToolStripButton3.Name = StringTable.GetString(7666)
        Me.ToolStripButton3.Size = New System.Drawing.Size(67, 37)
        Me.ToolStripButton3.Text = StringTable.GetString(49966)
        Me.ToolStripButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButton3.ToolTipText = StringTable.GetString(23920)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = StringTable.GetString(33944)
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.Name = StringTable.GetString(8234)
        Me.ToolStripButton4.Size = New System.Drawing.Size(88, 37)
        Me.ToolStripButton4.Text = StringTable.GetString(49990)
        Me.ToolStripButton4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButton4.ToolTipText = StringTable.GetString(50014)
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(250, 250, 250)
        Me.Panel3.Controls.Add(Me.MyComboBox4)
        Me.Panel3.Controls.Add(Me.MyComboBox3)
        Me.Panel3.Controls.Add(Me.MyComboBox2)
        Me.Panel3.Controls.Add(Me.MyComboBox1)
        Me.Panel3.Controls.Add(Me.MyTextBox6)
        Me.Panel3.Controls.Add(Me.MyTextBox5)
        Me.Panel3.Controls.Add(Me.MyTextBox4)
        Me.Panel3.Controls.Add(Me.MyTextBox3)
        Me.Panel3.Controls.Add(Me.MyTextBox2)
        Me.Panel3.Controls.Add(Me.MyTextBox1)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 40)
        Me.Panel3.Name = StringTable.GetString(5036)
        Me.Panel3.Size = New System.Drawing.Size(861, 107)
        Me.Panel3.TabIndex = 29
        '
        'MyComboBox4
        '
        Me.MyComboBox4.ContextMenuStrip = Me.ContextMenuStrip1
        Me.MyComboBox4.FormattingEnabled = True
        Me.MyComboBox4.Location = New System.Drawing.Point(481, 44)
        Me.MyComboBox4.Name = StringTable.GetString(50026)
        Me.MyComboBox4.PromptText = ""
        Me.MyComboBox4.Size = New System.Drawing.Size(106, 20)
        Me.MyComboBox4.TabIndex = 43
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = StringTable.GetString(35442)
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'MyComboBox3
        '
        Me.MyComboBox3.ContextMenuStrip = Me.ContextMenuStrip1
        Me.MyComboBox3.FormattingEnabled = True
        Me.MyComboBox3.Location = New System.Drawing.Point(481, 14)
        Me.MyComboBox3.Name = StringTable.GetString(50052)
        Me.MyComboBox3.PromptText = ""
        Me.MyComboBox3.Size = New System.Drawing.Size(106, 20)
        Me.MyComboBox3.TabIndex = 42
        '
        'MyComboBox2
        '
        Me.MyComboBox2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.MyComboBox2.FormattingEnabled = True
        Me.MyComboBox2.Location = New System.Drawing.Point(300, 44)
        Me.MyComboBox2.Name = StringTable.GetString(50078)
        Me.MyComboBox2.PromptText = ""
        Me.MyComboBox2.Size = New System.Drawing.Size(106, 20)
        Me.MyComboBox2.TabIndex = 41
        '
        'MyComboBox1
        '
        Me.MyComboBox1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.MyComboBox1.FormattingEnabled = True
        Me.MyComboBox1.Location = New System.Drawing.Point(300, 14)
        Me.MyComboBox1.Name = StringTable.GetString(50104)
        Me.MyComboBox1.PromptText = ""
        Me.MyComboBox1.Size = New System.Drawing.Size(106, 20)
        Me.MyComboBox1.TabIndex = 40
        '
        'MyTextBox6
        '
        Me.MyTextBox6.Location = New System.Drawing.Point(675, 74)
        Me.MyTextBox6.MaxLength = 20
        Me.MyTextBox6.Name = StringTable.GetString(50130)
        Me.MyTextBox6.HintText = ""
        Me.MyTextBox6.ShowCustomContextMenu = True
        Me.MyTextBox6.Size = New System.Drawing.Size(140, 21)
        Me.MyTextBox6.TabIndex = 39
        Me.MyTextBox6.DataType = Inputs.MenuTextBox.TextDataType.Money
        '
        'MyTextBox5
        '
        Me.MyTextBox5.Location = New System.Drawing.Point(675, 44)
        Me.MyTextBox5.MaxLength = 20
        Me.MyTextBox5.Name = StringTable.GetString(21452)
        Me.MyTextBox5.HintText = ""
        Me.MyTextBox5.ShowCustomContextMenu = True
        Me.MyTextBox5.Size = New System.Drawing.Size(140, 21)
        Me.MyTextBox5.TabIndex = 38
        Me.MyTextBox5.DataType = Inputs.MenuTextBox.TextDataType.Money
        '
        'MyTextBox4
        '
        Me.MyTextBox4.Location = New System.Drawing.Point(675, 14)
        Me.MyTextBox4.MaxLength = 20
        Me.MyTextBox4.Name = StringTable.GetString(21366)
        Me.MyTextBox4.HintText = ""
        Me.MyTextBox4.ShowCustomContextMenu = True
        Me.MyTextBox4.Size = New System.Drawing.Size(140, 21)
        Me.MyTextBox4.TabIndex = 37
        Me.MyTextBox4.DataType = Inputs.MenuTextBox.TextDataType.Money
        '
        'MyTextBox3
        '
        Me.MyTextBox3.Location = New System.Drawing.Point(70, 74)
        Me.MyTextBox3.MaxLength = 20
        Me.MyTextBox3.Name = StringTable.GetString(21322)
        Me.MyTextBox3.HintText = ""
        Me.MyTextBox3.ShowCustomContextMenu = True
        Me.MyTextBox3.Size = New System.Drawing.Size(102, 21)
        Me.MyTextBox3.TabIndex = 36
        Me.MyTextBox3.DataType = Inputs.MenuTextBox.TextDataType.Money
        '
        'MyTextBox2
        '
        Me.MyTextBox2.Location = New System.Drawing.Point(70, 44)
        Me.MyTextBox2.MaxLength = 200
        Me.MyTextBox2.Name = StringTable.GetString(14560)
        Me.MyTextBox2.HintText = ""
        Me.MyTextBox2.ShowCustomContextMenu = True
        Me.MyTextBox2.Size = New System.Drawing.Size(178, 21)
        Me.MyTextBox2.TabIndex = 35
        '
        'MyTextBox1
        '
        Me.MyTextBox1.Location = New System.Drawing.Point(70, 14)
        Me.MyTextBox1.MaxLength = 200
        Me.MyTextBox1.Name = StringTable.GetString(14334)
        Me.MyTextBox1.HintText = ""
        Me.MyTextBox1.ShowCustomContextMenu = True
        Me.MyTextBox1.Size = New System.Drawing.Size(178, 21)
        Me.MyTextBox1.TabIndex = 34
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(604, 78)
        Me.Label10.Name = StringTable.GetString(50154)
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = StringTable.GetString(50172)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(604, 48)
        Me.Label9.Name = StringTable.GetString(5124)
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = StringTable.GetString(50188)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(604, 18)
        Me.Label8.Name = StringTable.GetString(21528)
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = StringTable.GetString(50204)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(422, 48)
        Me.Label6.Name = StringTable.GetString(14534)
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = StringTable.GetString(50220)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(422, 18)
        Me.Label3.Name = StringTable.GetString(5020)
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = StringTable.GetString(50232)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(265, 48)
        Me.Label1.Name = StringTable.GetString(5544)
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = StringTable.GetString(50244)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(265, 18)
        Me.Label7.Name = StringTable.GetString(21476)
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = StringTable.GetString(50252)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 78)
        Me.Label5.Name = StringTable.GetString(14510)
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = StringTable.GetString(50260)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(23, 48)
        Me.Label4.Name = StringTable.GetString(14486)
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = StringTable.GetString(50270)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(23, 18)
        Me.Label2.Name = StringTable.GetString(5752)
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = StringTable.GetString(50280)
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(250, 250, 250)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Controls.Add(Me.Button3)
        Me.Panel5.Controls.Add(Me.Button1)
        Me.Panel5.Controls.Add(Me.Button2)
        Me.Panel5.Controls.Add(Me.TextBox1)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 501)
        Me.Panel5.Name = StringTable.GetString(5572)
        Me.Panel5.Size = New System.Drawing.Size(861, 34)
        Me.Panel5.TabIndex = 103
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.Font = New System.Drawing.Font(StringTable.GetString(13906), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.Location = New System.Drawing.Point(725, 7)
        Me.Label12.Name = StringTable.GetString(50290)
        Me.Label12.Size = New System.Drawing.Size(32, 19)
        Me.Label12.TabIndex = 109
        Me.Label12.Text = StringTable.GetString(8756)
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font(StringTable.GetString(13906), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label14.Location = New System.Drawing.Point(713, 9)
        Me.Label14.Name = StringTable.GetString(50308)
        Me.Label14.Size = New System.Drawing.Size(16, 16)
        Me.Label14.TabIndex = 108
        Me.Label14.Text = StringTable.GetString(21836)
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(39, 52, 84)
        Me.Button3.Enabled = False
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Location = New System.Drawing.Point(791, 6)
        Me.Button3.Name = StringTable.GetString(38098)
        Me.Button3.Size = New System.Drawing.Size(65, 22)
        Me.Button3.TabIndex = 107
        Me.Button3.Text = StringTable.GetString(38116)
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(39, 52, 84)
        Me.Button1.Enabled = False
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(603, 6)
        Me.Button1.Name = StringTable.GetString(38156)
        Me.Button1.Size = New System.Drawing.Size(65, 22)
        Me.Button1.TabIndex = 104
        Me.Button1.Text = StringTable.GetString(38058)
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(39, 52, 84)
        Me.Button2.Enabled = False
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(763, 6)
        Me.Button2.Name = StringTable.GetString(38126)
        Me.Button2.Size = New System.Drawing.Size(27, 22)
        Me.Button2.TabIndex = 106
        Me.Button2.Text = StringTable.GetString(50326)
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button2.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font(StringTable.GetString(13906), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(672, 8)
        Me.TextBox1.Name = StringTable.GetString(50334)
        Me.TextBox1.Size = New System.Drawing.Size(40, 19)
        Me.TextBox1.TabIndex = 105
        Me.TextBox1.Text = StringTable.GetString(8756)
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.MyProgress1)
        Me.Panel2.Controls.Add(Me.DataGridView1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 147)
        Me.Panel2.Name = StringTable.GetString(5344)
        Me.Panel2.Size = New System.Drawing.Size(861, 354)
        Me.Panel2.TabIndex = 104
        '
        'MyProgress1
        '
        Me.MyProgress1.BackColor = System.Drawing.Color.FromArgb(252, 252, 252)
        Me.MyProgress1.SetPercentage(0.0!)
        Me.MyProgress1.SetShowPercentage(False)
        Me.MyProgress1.Location = New System.Drawing.Point(276, 92)
        Me.MyProgress1.Name = StringTable.GetString(50354)
        Me.MyProgress1.SetDuration(0L)
        Me.MyProgress1.SetCaption(StringTable.GetString(50380))
        Me.MyProgress1.SetStatusText(Nothing)
        Me.MyProgress1.Size = New System.Drawing.Size(269, 81)
        Me.MyProgress1.TabIndex = 18
        Me.MyProgress1.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(252, 252, 252)
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(240, 240, 240)
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringTable.GetString(13906), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeight = 30
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font(StringTable.GetString(13906), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.GridColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = StringTable.GetString(38196)
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(240, 240, 240)
        DataGridViewCellStyle4.Font = New System.Drawing.Font(StringTable.GetString(13906), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowHeadersWidth = 50
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(861, 354)
        Me.DataGridView1.TabIndex = 17
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(861, 535)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = StringTable.GetString(50396)
        Me.Text = StringTable.GetString(50396)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
