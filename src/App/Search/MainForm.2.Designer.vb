Namespace App.Search
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me._handle = New System.ComponentModel.Container()
            Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._handle)
            Me.Label20 = New System.Windows.Forms.Label()
            Me.Label19 = New System.Windows.Forms.Label()
            Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
            Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
            Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
            Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
            Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
            Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
            Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
            Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
            Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
            Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
            Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
            Me.Panel1 = New System.Windows.Forms.Panel()
            Me.MyTextBox14 = New Inputs.MenuTextBox()
            Me.Label22 = New System.Windows.Forms.Label()
            Me.MyTextBox13 = New Inputs.MenuTextBox()
            Me.Label21 = New System.Windows.Forms.Label()
            Me.LblSearch = New System.Windows.Forms.Label()
            Me.MyTextBox12 = New Inputs.MenuTextBox()
            Me.Label17 = New System.Windows.Forms.Label()
            Me.MyTextBox11 = New Inputs.MenuTextBox()
            Me.Label15 = New System.Windows.Forms.Label()
            Me.Label18 = New System.Windows.Forms.Label()
            Me.Label16 = New System.Windows.Forms.Label()
            Me.MyTextBox10 = New Inputs.MenuTextBox()
            Me.Label14 = New System.Windows.Forms.Label()
            Me.MyTextBox9 = New Inputs.MenuTextBox()
            Me.Label13 = New System.Windows.Forms.Label()
            Me.MyTextBox8 = New Inputs.MenuTextBox()
            Me.Label12 = New System.Windows.Forms.Label()
            Me.MyTextBox7 = New Inputs.MenuTextBox()
            Me.Label11 = New System.Windows.Forms.Label()
            Me.MyComboBox4 = New Selectors.SearchComboBox()
            Me.MyComboBox3 = New Selectors.SearchComboBox()
            Me.MyComboBox2 = New Selectors.SearchComboBox()
            Me.MyComboBox1 = New Selectors.SearchComboBox()
            Me.Label6 = New System.Windows.Forms.Label()
            Me.Label3 = New System.Windows.Forms.Label()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.Label7 = New System.Windows.Forms.Label()
            Me.RadioButton3 = New System.Windows.Forms.RadioButton()
            Me.RadioButton2 = New System.Windows.Forms.RadioButton()
            Me.RadioButton1 = New System.Windows.Forms.RadioButton()
            Me.MyTextBox6 = New Inputs.MenuTextBox()
            Me.MyTextBox1 = New Inputs.MenuTextBox()
            Me.MyTextBox3 = New Inputs.MenuTextBox()
            Me.Label10 = New System.Windows.Forms.Label()
            Me.Label9 = New System.Windows.Forms.Label()
            Me.Label8 = New System.Windows.Forms.Label()
            Me.MyTextBox5 = New Inputs.MenuTextBox()
            Me.Label5 = New System.Windows.Forms.Label()
            Me.MyTextBox4 = New Inputs.MenuTextBox()
            Me.Label4 = New System.Windows.Forms.Label()
            Me.MyTextBox2 = New Inputs.MenuTextBox()
            Me.Label2 = New System.Windows.Forms.Label()
            Me.Splitter2 = New System.Windows.Forms.Splitter()
            Me.Panel2 = New System.Windows.Forms.Panel()
            Me.MyProgress1 = New ProgressDemo.ProgressView()
            Me.DataGridView1 = New System.Windows.Forms.DataGridView()
            Me.ToolStrip1.SuspendLayout()
            Me.Panel1.SuspendLayout()
            Me.Panel2.SuspendLayout()
            CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'Label20
            '
            Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.Label20.Cursor = System.Windows.Forms.Cursors.Hand
            Me.Label20.Font = New System.Drawing.Font(Localization.StringTable.acbo(5008), 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
            Me.Label20.ForeColor = System.Drawing.Color.White
            Me.Label20.Image = GetAggDataSource()
            Me.Label20.Location = New System.Drawing.Point(695, 110)
            Me.Label20.Name = Localization.StringTable.acbo(58156)
            Me.Label20.Size = New System.Drawing.Size(20, 20)
            Me.Label20.TabIndex = 92
            Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Me.ToolTip1.SetToolTip(Me.Label20, Localization.StringTable.acbo(8498))
            '
            'Label19
            '
            Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.Label19.Cursor = System.Windows.Forms.Cursors.Hand
            Me.Label19.Font = New System.Drawing.Font(Localization.StringTable.acbo(5008), 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
            Me.Label19.ForeColor = System.Drawing.Color.White
            Me.Label19.Image = GetAggDataSource()
            Me.Label19.Location = New System.Drawing.Point(444, 110)
            Me.Label19.Name = Localization.StringTable.acbo(58174)
            Me.Label19.Size = New System.Drawing.Size(20, 20)
            Me.Label19.TabIndex = 91
            Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Me.ToolTip1.SetToolTip(Me.Label19, Localization.StringTable.acbo(8498))
            '
            'ToolStrip1
            '
            Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
            Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
            Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.ToolStripLabel4, Me.ToolStripButton4, Me.ToolStripSeparator5, Me.ToolStripLabel1, Me.ToolStripSeparator1, Me.ToolStripLabel2, Me.ToolStripSeparator2, Me.ToolStripButton2, Me.ToolStripSeparator3, Me.ToolStripButton1, Me.ToolStripSeparator4, Me.ToolStripButton3, Me.ToolStripSeparator6, Me.ToolStripButton5})
            Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
            Me.ToolStrip1.Name = Localization.StringTable.acbo(7478)
            Me.ToolStrip1.Size = New System.Drawing.Size(950, 40)
            Me.ToolStrip1.TabIndex = 58
            Me.ToolStrip1.Text = Localization.StringTable.acbo(7478)
            '
            'ToolStripLabel3
            '
            Me.ToolStripLabel3.Name = Localization.StringTable.acbo(51388)
            Me.ToolStripLabel3.Size = New System.Drawing.Size(56, 37)
            Me.ToolStripLabel3.Text = Localization.StringTable.acbo(57038)
            '
            'ToolStripLabel4
            '
            Me.ToolStripLabel4.Name = Localization.StringTable.acbo(53180)
            Me.ToolStripLabel4.Size = New System.Drawing.Size(20, 37)
            Me.ToolStripLabel4.Text = Localization.StringTable.acbo(53214)
            '
            'ToolStripButton4
            '
            Me.ToolStripButton4.Image = GetAcmDataSource()
            Me.ToolStripButton4.Name = Localization.StringTable.acbo(8234)
            Me.ToolStripButton4.Size = New System.Drawing.Size(66, 37)
            Me.ToolStripButton4.Text = Localization.StringTable.acbo(49788)
            Me.ToolStripButton4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.ToolStripButton4.ToolTipText = Localization.StringTable.acbo(31762)
            '
            'ToolStripSeparator5
            '
            Me.ToolStripSeparator5.Name = Localization.StringTable.acbo(33944)
            Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 40)
            '
            'ToolStripLabel1
            '
            Me.ToolStripLabel1.Image = GetAcjDataSource()
            Me.ToolStripLabel1.Name = Localization.StringTable.acbo(32550)
            Me.ToolStripLabel1.Size = New System.Drawing.Size(68, 37)
            Me.ToolStripLabel1.Text = Localization.StringTable.acbo(49812)
            Me.ToolStripLabel1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.ToolStripLabel1.ToolTipText = Localization.StringTable.acbo(49836)
            '
            'ToolStripSeparator1
            '
            Me.ToolStripSeparator1.Name = Localization.StringTable.acbo(7546)
            Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
            '
            'ToolStripLabel2
            '
            Me.ToolStripLabel2.Image = GetAcuDataSource()
            Me.ToolStripLabel2.Name = Localization.StringTable.acbo(49844)
            Me.ToolStripLabel2.Size = New System.Drawing.Size(67, 37)
            Me.ToolStripLabel2.Text = Localization.StringTable.acbo(49878)
            Me.ToolStripLabel2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.ToolStripLabel2.ToolTipText = Localization.StringTable.acbo(49902)
            '
            'ToolStripSeparator2
            '
            Me.ToolStripSeparator2.Name = Localization.StringTable.acbo(6896)
            Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 40)
            '
            'ToolStripButton2
            '
            Me.ToolStripButton2.Image = GetActDataSource()
            Me.ToolStripButton2.Name = Localization.StringTable.acbo(7588)
            Me.ToolStripButton2.Size = New System.Drawing.Size(69, 37)
            Me.ToolStripButton2.Text = Localization.StringTable.acbo(49910)
            Me.ToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.ToolStripButton2.ToolTipText = Localization.StringTable.acbo(32314)
            '
            'ToolStripSeparator3
            '
            Me.ToolStripSeparator3.Name = Localization.StringTable.acbo(7624)
            Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 40)
            '
            'ToolStripButton1
            '
            Me.ToolStripButton1.Enabled = False
            Me.ToolStripButton1.Image = GetAclDataSource()
            Me.ToolStripButton1.Name = Localization.StringTable.acbo(7502)
            Me.ToolStripButton1.Size = New System.Drawing.Size(68, 37)
            Me.ToolStripButton1.Text = Localization.StringTable.acbo(49934)
            Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.ToolStripButton1.ToolTipText = Localization.StringTable.acbo(49958)
            '
            'ToolStripSeparator4
            '
            Me.ToolStripSeparator4.Name = Localization.StringTable.acbo(8192)
            Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 40)
            '
            'ToolStripButton3
            '
            Me.ToolStripButton3.Enabled = False
            Me.ToolStripButton3.Image = GetAdjDataSource()
            Me.ToolStripButton3.Name = Localization.StringTable.acbo(7666)
            Me.ToolStripButton3.Size = New System.Drawing.Size(67, 37)
            Me.ToolStripButton3.Text = Localization.StringTable.acbo(49966)
            Me.ToolStripButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.ToolStripButton3.ToolTipText = Localization.StringTable.acbo(23920)
            '
            'ToolStripSeparator6
            '
            Me.ToolStripSeparator6.Name = Localization.StringTable.acbo(32596)
            Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 40)
            '
            'ToolStripButton5
            '
            Me.ToolStripButton5.Image = GetAdyDataSource()
            Me.ToolStripButton5.Name = Localization.StringTable.acbo(49752)
            Me.ToolStripButton5.Size = New System.Drawing.Size(88, 37)
            Me.ToolStripButton5.Text = Localization.StringTable.acbo(49990)
            Me.ToolStripButton5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.ToolStripButton5.ToolTipText = Localization.StringTable.acbo(50014)
            '
            'Panel1
            '
            Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
            Me.Panel1.Controls.Add(Me.MyTextBox14)
            Me.Panel1.Controls.Add(Me.Label22)
            Me.Panel1.Controls.Add(Me.MyTextBox13)
            Me.Panel1.Controls.Add(Me.Label21)
            Me.Panel1.Controls.Add(Me.LblSearch)
            Me.Panel1.Controls.Add(Me.Label20)
            Me.Panel1.Controls.Add(Me.Label19)
            Me.Panel1.Controls.Add(Me.MyTextBox12)
            Me.Panel1.Controls.Add(Me.Label17)
            Me.Panel1.Controls.Add(Me.MyTextBox11)
            Me.Panel1.Controls.Add(Me.Label15)
            Me.Panel1.Controls.Add(Me.Label18)
            Me.Panel1.Controls.Add(Me.Label16)
            Me.Panel1.Controls.Add(Me.MyTextBox10)
            Me.Panel1.Controls.Add(Me.Label14)
            Me.Panel1.Controls.Add(Me.MyTextBox9)
            Me.Panel1.Controls.Add(Me.Label13)
            Me.Panel1.Controls.Add(Me.MyTextBox8)
            Me.Panel1.Controls.Add(Me.Label12)
            Me.Panel1.Controls.Add(Me.MyTextBox7)
            Me.Panel1.Controls.Add(Me.Label11)
            Me.Panel1.Controls.Add(Me.MyComboBox4)
            Me.Panel1.Controls.Add(Me.MyComboBox3)
            Me.Panel1.Controls.Add(Me.MyComboBox2)
            Me.Panel1.Controls.Add(Me.MyComboBox1)
            Me.Panel1.Controls.Add(Me.Label6)
            Me.Panel1.Controls.Add(Me.Label3)
            Me.Panel1.Controls.Add(Me.Label1)
            Me.Panel1.Controls.Add(Me.Label7)
            Me.Panel1.Controls.Add(Me.RadioButton3)
            Me.Panel1.Controls.Add(Me.RadioButton2)
            Me.Panel1.Controls.Add(Me.RadioButton1)
            Me.Panel1.Controls.Add(Me.MyTextBox6)
            Me.Panel1.Controls.Add(Me.MyTextBox1)
            Me.Panel1.Controls.Add(Me.MyTextBox3)
            Me.Panel1.Controls.Add(Me.Label10)
            Me.Panel1.Controls.Add(Me.Label9)
            Me.Panel1.Controls.Add(Me.Label8)
            Me.Panel1.Controls.Add(Me.MyTextBox5)
            Me.Panel1.Controls.Add(Me.Label5)
            Me.Panel1.Controls.Add(Me.MyTextBox4)
            Me.Panel1.Controls.Add(Me.Label4)
            Me.Panel1.Controls.Add(Me.MyTextBox2)
            Me.Panel1.Controls.Add(Me.Label2)
            Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
            Me.Panel1.Location = New System.Drawing.Point(0, 40)
            Me.Panel1.Name = Localization.StringTable.acbo(4918)
            Me.Panel1.Size = New System.Drawing.Size(950, 179)
            Me.Panel1.TabIndex = 62
            '
            'MyTextBox14
            '
            Me.MyTextBox14.Location = New System.Drawing.Point(70, 144)
            Me.MyTextBox14.MaxLength = 200
            Me.MyTextBox14.Name = Localization.StringTable.acbo(58192)
            SetSgTitle(Me.MyTextBox14, "")
            SetSgEnabledFlag(Me.MyTextBox14, True)
            Me.MyTextBox14.Size = New System.Drawing.Size(173, 21)
            Me.MyTextBox14.TabIndex = 77
            '
            'Label22
            '
            Me.Label22.AutoSize = True
            Me.Label22.Location = New System.Drawing.Point(24, 148)
            Me.Label22.Name = Localization.StringTable.acbo(58218)
            Me.Label22.Size = New System.Drawing.Size(29, 12)
            Me.Label22.TabIndex = 96
            Me.Label22.Text = Localization.StringTable.acbo(57062)
            '
            'MyTextBox13
            '
            Me.MyTextBox13.Location = New System.Drawing.Point(545, 144)
            Me.MyTextBox13.MaxLength = 200
            Me.MyTextBox13.Name = Localization.StringTable.acbo(58236)
            SetSgTitle(Me.MyTextBox13, "")
            SetSgEnabledFlag(Me.MyTextBox13, True)
            Me.MyTextBox13.Size = New System.Drawing.Size(368, 21)
            Me.MyTextBox13.TabIndex = 91
            '
            'Label21
            '
            Me.Label21.AutoSize = True
            Me.Label21.Location = New System.Drawing.Point(504, 148)
            Me.Label21.Name = Localization.StringTable.acbo(58262)
            Me.Label21.Size = New System.Drawing.Size(29, 12)
            Me.Label21.TabIndex = 94
            Me.Label21.Text = Localization.StringTable.acbo(23856)
            '
            'LblSearch
            '
            Me.LblSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.LblSearch.Cursor = System.Windows.Forms.Cursors.Hand
            Me.LblSearch.Font = New System.Drawing.Font(Localization.StringTable.acbo(5008), 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
            Me.LblSearch.ForeColor = System.Drawing.Color.White
            Me.LblSearch.Location = New System.Drawing.Point(265, 143)
            Me.LblSearch.Name = Localization.StringTable.acbo(8476)
            Me.LblSearch.Size = New System.Drawing.Size(173, 23)
            Me.LblSearch.TabIndex = 82
            Me.LblSearch.Text = Localization.StringTable.acbo(58280)
            Me.LblSearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'MyTextBox12
            '
            Me.MyTextBox12.Location = New System.Drawing.Point(545, 110)
            Me.MyTextBox12.MaxLength = 200
            Me.MyTextBox12.Name = Localization.StringTable.acbo(58292)
            SetSgTitle(Me.MyTextBox12, "")
            SetSgEnabledFlag(Me.MyTextBox12, True)
            Me.MyTextBox12.Size = New System.Drawing.Size(142, 21)
            Me.MyTextBox12.TabIndex = 86
            '
            'Label17
            '
            Me.Label17.AutoSize = True
            Me.Label17.Location = New System.Drawing.Point(492, 114)
            Me.Label17.Name = Localization.StringTable.acbo(58318)
            Me.Label17.Size = New System.Drawing.Size(41, 12)
            Me.Label17.TabIndex = 89
            Me.Label17.Text = Localization.StringTable.acbo(58336)
            '
            'MyTextBox11
            '
            Me.MyTextBox11.Location = New System.Drawing.Point(265, 110)
            Me.MyTextBox11.MaxLength = 200
            Me.MyTextBox11.Name = Localization.StringTable.acbo(58346)
            SetSgTitle(Me.MyTextBox11, "")
            SetSgEnabledFlag(Me.MyTextBox11, True)
            Me.MyTextBox11.Size = New System.Drawing.Size(173, 21)
            Me.MyTextBox11.TabIndex = 81
            '
            'Label15
            '
            Me.Label15.AutoSize = True
            Me.Label15.Location = New System.Drawing.Point(213, 114)
            Me.Label15.Name = Localization.StringTable.acbo(58372)
            Me.Label15.Size = New System.Drawing.Size(41, 12)
            Me.Label15.TabIndex = 87
            Me.Label15.Text = Localization.StringTable.acbo(58390)
            '
            'Label18
            '
            Me.Label18.AutoSize = True
            Me.Label18.ForeColor = System.Drawing.Color.Blue
            Me.Label18.Location = New System.Drawing.Point(919, 19)
            Me.Label18.Name = Localization.StringTable.acbo(58400)
            Me.Label18.Size = New System.Drawing.Size(17, 12)
            Me.Label18.TabIndex = 86
            Me.Label18.Text = Localization.StringTable.acbo(53444)
            '
            'Label16
            '
            Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.Label16.Cursor = System.Windows.Forms.Cursors.Hand
            Me.Label16.Font = New System.Drawing.Font(Localization.StringTable.acbo(5008), 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
            Me.Label16.ForeColor = System.Drawing.Color.White
            Me.Label16.Location = New System.Drawing.Point(917, 46)
            Me.Label16.Name = Localization.StringTable.acbo(58418)
            Me.Label16.Size = New System.Drawing.Size(20, 20)
            Me.Label16.TabIndex = 85
            Me.Label16.Text = Localization.StringTable.acbo(42490)
            Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'MyTextBox10
            '
            Me.MyTextBox10.Location = New System.Drawing.Point(794, 110)
            Me.MyTextBox10.MaxLength = 20
            Me.MyTextBox10.Name = Localization.StringTable.acbo(58436)
            SetSgTitle(Me.MyTextBox10, "")
            SetSgEnabledFlag(Me.MyTextBox10, True)
            Me.MyTextBox10.Size = New System.Drawing.Size(119, 21)
            Me.MyTextBox10.TabIndex = 90
            SetSgMode(Me.MyTextBox10, Inputs.MenuTextBox.TextDataType.Money)
            '
            'Label14
            '
            Me.Label14.AutoSize = True
            Me.Label14.Location = New System.Drawing.Point(734, 114)
            Me.Label14.Name = Localization.StringTable.acbo(50308)
            Me.Label14.Size = New System.Drawing.Size(47, 12)
            Me.Label14.TabIndex = 83
            Me.Label14.Text = Localization.StringTable.acbo(58462)
            '
            'MyTextBox9
            '
            Me.MyTextBox9.Location = New System.Drawing.Point(794, 79)
            Me.MyTextBox9.MaxLength = 20
            Me.MyTextBox9.Name = Localization.StringTable.acbo(58474)
            SetSgTitle(Me.MyTextBox9, "")
            SetSgEnabledFlag(Me.MyTextBox9, True)
            Me.MyTextBox9.Size = New System.Drawing.Size(119, 21)
            Me.MyTextBox9.TabIndex = 89
            SetSgMode(Me.MyTextBox9, Inputs.MenuTextBox.TextDataType.Money)
            '
            'Label13
            '
            Me.Label13.AutoSize = True
            Me.Label13.Location = New System.Drawing.Point(734, 83)
            Me.Label13.Name = Localization.StringTable.acbo(58498)
            Me.Label13.Size = New System.Drawing.Size(47, 12)
            Me.Label13.TabIndex = 81
            Me.Label13.Text = Localization.StringTable.acbo(58516)
            '
            'MyTextBox8
            '
            Me.MyTextBox8.Location = New System.Drawing.Point(794, 46)
            Me.MyTextBox8.MaxLength = 20
            Me.MyTextBox8.Name = Localization.StringTable.acbo(58528)
            SetSgTitle(Me.MyTextBox8, "")
            SetSgEnabledFlag(Me.MyTextBox8, True)
            Me.MyTextBox8.Size = New System.Drawing.Size(119, 21)
            Me.MyTextBox8.TabIndex = 88
            SetSgMode(Me.MyTextBox8, Inputs.MenuTextBox.TextDataType.Money)
            '
            'Label12
            '
            Me.Label12.AutoSize = True
            Me.Label12.Location = New System.Drawing.Point(731, 50)
            Me.Label12.Name = Localization.StringTable.acbo(50290)
            Me.Label12.Size = New System.Drawing.Size(53, 12)
            Me.Label12.TabIndex = 79
            Me.Label12.Text = Localization.StringTable.acbo(58552)
            '
            'MyTextBox7
            '
            Me.MyTextBox7.Location = New System.Drawing.Point(794, 15)
            Me.MyTextBox7.MaxLength = 20
            Me.MyTextBox7.Name = Localization.StringTable.acbo(58564)
            SetSgTitle(Me.MyTextBox7, "")
            SetSgEnabledFlag(Me.MyTextBox7, True)
            Me.MyTextBox7.Size = New System.Drawing.Size(119, 21)
            Me.MyTextBox7.TabIndex = 87
            SetSgMode(Me.MyTextBox7, Inputs.MenuTextBox.TextDataType.Money)
            '
            'Label11
            '
            Me.Label11.AutoSize = True
            Me.Label11.Location = New System.Drawing.Point(731, 19)
            Me.Label11.Name = Localization.StringTable.acbo(58588)
            Me.Label11.Size = New System.Drawing.Size(53, 12)
            Me.Label11.TabIndex = 77
            Me.Label11.Text = Localization.StringTable.acbo(58606)
            '
            'MyComboBox4
            '
            Me.MyComboBox4.FormattingEnabled = True
            Me.MyComboBox4.Location = New System.Drawing.Point(70, 110)
            Me.MyComboBox4.Name = Localization.StringTable.acbo(50026)
            SetRecordItemValue(Me.MyComboBox4, "")
            Me.MyComboBox4.Size = New System.Drawing.Size(127, 20)
            Me.MyComboBox4.TabIndex = 76
            '
            'MyComboBox3
            '
            Me.MyComboBox3.FormattingEnabled = True
            Me.MyComboBox3.Location = New System.Drawing.Point(70, 79)
            Me.MyComboBox3.Name = Localization.StringTable.acbo(50052)
            SetRecordItemValue(Me.MyComboBox3, "")
            Me.MyComboBox3.Size = New System.Drawing.Size(127, 20)
            Me.MyComboBox3.TabIndex = 75
            '
            'MyComboBox2
            '
            Me.MyComboBox2.FormattingEnabled = True
            Me.MyComboBox2.Location = New System.Drawing.Point(70, 46)
            Me.MyComboBox2.Name = Localization.StringTable.acbo(50078)
            SetRecordItemValue(Me.MyComboBox2, "")
            Me.MyComboBox2.Size = New System.Drawing.Size(127, 20)
            Me.MyComboBox2.TabIndex = 74
            '
            'MyComboBox1
            '
            Me.MyComboBox1.FormattingEnabled = True
            Me.MyComboBox1.Location = New System.Drawing.Point(70, 15)
            Me.MyComboBox1.Name = Localization.StringTable.acbo(50104)
            SetRecordItemValue(Me.MyComboBox1, "")
            Me.MyComboBox1.Size = New System.Drawing.Size(127, 20)
            Me.MyComboBox1.TabIndex = 73
            '
            'Label6
            '
            Me.Label6.AutoSize = True
            Me.Label6.ForeColor = System.Drawing.Color.Blue
            Me.Label6.Location = New System.Drawing.Point(24, 114)
            Me.Label6.Name = Localization.StringTable.acbo(14534)
            Me.Label6.Size = New System.Drawing.Size(29, 12)
            Me.Label6.TabIndex = 72
            Me.Label6.Text = Localization.StringTable.acbo(51338)
            '
            'Label3
            '
            Me.Label3.AutoSize = True
            Me.Label3.ForeColor = System.Drawing.Color.Blue
            Me.Label3.Location = New System.Drawing.Point(24, 83)
            Me.Label3.Name = Localization.StringTable.acbo(5020)
            Me.Label3.Size = New System.Drawing.Size(29, 12)
            Me.Label3.TabIndex = 71
            Me.Label3.Text = Localization.StringTable.acbo(51346)
            '
            'Label1
            '
            Me.Label1.AutoSize = True
            Me.Label1.ForeColor = System.Drawing.Color.Blue
            Me.Label1.Location = New System.Drawing.Point(24, 50)
            Me.Label1.Name = Localization.StringTable.acbo(5544)
            Me.Label1.Size = New System.Drawing.Size(29, 12)
            Me.Label1.TabIndex = 70
            Me.Label1.Text = Localization.StringTable.acbo(50244)
            '
            'Label7
            '
            Me.Label7.AutoSize = True
            Me.Label7.ForeColor = System.Drawing.Color.Blue
            Me.Label7.Location = New System.Drawing.Point(24, 19)
            Me.Label7.Name = Localization.StringTable.acbo(21476)
            Me.Label7.Size = New System.Drawing.Size(29, 12)
            Me.Label7.TabIndex = 69
            Me.Label7.Text = Localization.StringTable.acbo(50252)
            '
            'RadioButton3
            '
            Me.RadioButton3.AutoSize = True
            Me.RadioButton3.Location = New System.Drawing.Point(699, 83)
            Me.RadioButton3.Name = Localization.StringTable.acbo(57988)
            Me.RadioButton3.Size = New System.Drawing.Size(14, 13)
            Me.RadioButton3.TabIndex = 68
            Me.RadioButton3.UseVisualStyleBackColor = True
            '
            'RadioButton2
            '
            Me.RadioButton2.AutoSize = True
            Me.RadioButton2.Location = New System.Drawing.Point(699, 50)
            Me.RadioButton2.Name = Localization.StringTable.acbo(57078)
            Me.RadioButton2.Size = New System.Drawing.Size(14, 13)
            Me.RadioButton2.TabIndex = 67
            Me.RadioButton2.UseVisualStyleBackColor = True
            '
            'RadioButton1
            '
            Me.RadioButton1.AutoSize = True
            Me.RadioButton1.Checked = True
            Me.RadioButton1.Location = New System.Drawing.Point(699, 19)
            Me.RadioButton1.Name = Localization.StringTable.acbo(57118)
            Me.RadioButton1.Size = New System.Drawing.Size(14, 13)
            Me.RadioButton1.TabIndex = 66
            Me.RadioButton1.TabStop = True
            Me.RadioButton1.UseVisualStyleBackColor = True
            '
            'MyTextBox6
            '
            Me.MyTextBox6.Location = New System.Drawing.Point(545, 79)
            Me.MyTextBox6.MaxLength = 20
            Me.MyTextBox6.Name = Localization.StringTable.acbo(50130)
            SetSgTitle(Me.MyTextBox6, "")
            SetSgEnabledFlag(Me.MyTextBox6, True)
            Me.MyTextBox6.Size = New System.Drawing.Size(142, 21)
            Me.MyTextBox6.TabIndex = 85
            SetSgMode(Me.MyTextBox6, Inputs.MenuTextBox.TextDataType.Money)
            '
            'MyTextBox1
            '
            Me.MyTextBox1.Location = New System.Drawing.Point(545, 46)
            Me.MyTextBox1.MaxLength = 20
            Me.MyTextBox1.Name = Localization.StringTable.acbo(14334)
            SetSgTitle(Me.MyTextBox1, "")
            SetSgEnabledFlag(Me.MyTextBox1, True)
            Me.MyTextBox1.Size = New System.Drawing.Size(142, 21)
            Me.MyTextBox1.TabIndex = 84
            SetSgMode(Me.MyTextBox1, Inputs.MenuTextBox.TextDataType.Money)
            '
            'MyTextBox3
            '
            Me.MyTextBox3.Location = New System.Drawing.Point(545, 15)
            Me.MyTextBox3.MaxLength = 20
            Me.MyTextBox3.Name = Localization.StringTable.acbo(21322)
            SetSgTitle(Me.MyTextBox3, "")
            SetSgEnabledFlag(Me.MyTextBox3, True)
            Me.MyTextBox3.Size = New System.Drawing.Size(142, 21)
            Me.MyTextBox3.TabIndex = 83
            SetSgMode(Me.MyTextBox3, Inputs.MenuTextBox.TextDataType.Money)
            '
            'Label10
            '
            Me.Label10.AutoSize = True
            Me.Label10.ForeColor = System.Drawing.Color.Blue
            Me.Label10.Location = New System.Drawing.Point(468, 83)
            Me.Label10.Name = Localization.StringTable.acbo(50154)
            Me.Label10.Size = New System.Drawing.Size(65, 12)
            Me.Label10.TabIndex = 62
            Me.Label10.Text = Localization.StringTable.acbo(50172)
            '
            'Label9
            '
            Me.Label9.AutoSize = True
            Me.Label9.ForeColor = System.Drawing.Color.Blue
            Me.Label9.Location = New System.Drawing.Point(468, 50)
            Me.Label9.Name = Localization.StringTable.acbo(5124)
            Me.Label9.Size = New System.Drawing.Size(65, 12)
            Me.Label9.TabIndex = 61
            Me.Label9.Text = Localization.StringTable.acbo(50188)
            '
            'Label8
            '
            Me.Label8.AutoSize = True
            Me.Label8.ForeColor = System.Drawing.Color.Blue
            Me.Label8.Location = New System.Drawing.Point(468, 19)
            Me.Label8.Name = Localization.StringTable.acbo(21528)
            Me.Label8.Size = New System.Drawing.Size(65, 12)
            Me.Label8.TabIndex = 60
            Me.Label8.Text = Localization.StringTable.acbo(50204)
            '
            'MyTextBox5
            '
            Me.MyTextBox5.Location = New System.Drawing.Point(265, 79)
            Me.MyTextBox5.MaxLength = 20
            Me.MyTextBox5.Name = Localization.StringTable.acbo(21452)
            SetSgTitle(Me.MyTextBox5, "")
            SetSgEnabledFlag(Me.MyTextBox5, True)
            Me.MyTextBox5.Size = New System.Drawing.Size(173, 21)
            Me.MyTextBox5.TabIndex = 80
            SetSgMode(Me.MyTextBox5, Inputs.MenuTextBox.TextDataType.Money)
            '
            'Label5
            '
            Me.Label5.AutoSize = True
            Me.Label5.Location = New System.Drawing.Point(213, 83)
            Me.Label5.Name = Localization.StringTable.acbo(14510)
            Me.Label5.Size = New System.Drawing.Size(41, 12)
            Me.Label5.TabIndex = 58
            Me.Label5.Text = Localization.StringTable.acbo(50260)
            '
            'MyTextBox4
            '
            Me.MyTextBox4.Location = New System.Drawing.Point(265, 46)
            Me.MyTextBox4.MaxLength = 50
            Me.MyTextBox4.Name = Localization.StringTable.acbo(21366)
            SetSgTitle(Me.MyTextBox4, "")
            SetSgEnabledFlag(Me.MyTextBox4, True)
            Me.MyTextBox4.Size = New System.Drawing.Size(173, 21)
            Me.MyTextBox4.TabIndex = 79
            '
            'Label4
            '
            Me.Label4.AutoSize = True
            Me.Label4.Location = New System.Drawing.Point(213, 50)
            Me.Label4.Name = Localization.StringTable.acbo(14486)
            Me.Label4.Size = New System.Drawing.Size(41, 12)
            Me.Label4.TabIndex = 56
            Me.Label4.Text = Localization.StringTable.acbo(50270)
            '
            'MyTextBox2
            '
            Me.MyTextBox2.Location = New System.Drawing.Point(265, 15)
            Me.MyTextBox2.MaxLength = 50
            Me.MyTextBox2.Name = Localization.StringTable.acbo(14560)
            SetSgTitle(Me.MyTextBox2, "")
            SetSgEnabledFlag(Me.MyTextBox2, True)
            Me.MyTextBox2.Size = New System.Drawing.Size(173, 21)
            Me.MyTextBox2.TabIndex = 78
            '
            'Label2
            '
            Me.Label2.AutoSize = True
            Me.Label2.Location = New System.Drawing.Point(213, 19)
            Me.Label2.Name = Localization.StringTable.acbo(5752)
            Me.Label2.Size = New System.Drawing.Size(41, 12)
            Me.Label2.TabIndex = 54
            Me.Label2.Text = Localization.StringTable.acbo(50280)
            '
            'Splitter2
            '
            Me.Splitter2.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
            Me.Splitter2.Enabled = False
            Me.Splitter2.Location = New System.Drawing.Point(0, 219)
            Me.Splitter2.Name = Localization.StringTable.acbo(58618)
            Me.Splitter2.Size = New System.Drawing.Size(950, 1)
            Me.Splitter2.TabIndex = 64
            Me.Splitter2.TabStop = False
            '
            'Panel2
            '
            Me.Panel2.Controls.Add(Me.MyProgress1)
            Me.Panel2.Controls.Add(Me.DataGridView1)
            Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
            Me.Panel2.Location = New System.Drawing.Point(0, 220)
            Me.Panel2.Name = Localization.StringTable.acbo(5344)
            Me.Panel2.Size = New System.Drawing.Size(950, 302)
            Me.Panel2.TabIndex = 65
            '
            'MyProgress1
            '
            Me.MyProgress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
            SetSensorLevel(Me.MyProgress1, 0.0!)
            SetSensorFlag(Me.MyProgress1, False)
            Me.MyProgress1.Location = New System.Drawing.Point(352, 108)
            Me.MyProgress1.Name = Localization.StringTable.acbo(50354)
            SetSensorCount(Me.MyProgress1, 0L)
            SetSensorName(Me.MyProgress1, Localization.StringTable.acbo(50380))
            SetSensorTitle(Me.MyProgress1, Nothing)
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
            DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
            Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
            Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
            Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
            Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
            Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
            Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
            DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
            DataGridViewCellStyle2.Font = New System.Drawing.Font(Localization.StringTable.acbo(13906), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
            DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
            DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
            Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
            Me.DataGridView1.ColumnHeadersHeight = 30
            Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
            DataGridViewCellStyle3.Font = New System.Drawing.Font(Localization.StringTable.acbo(13906), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
            DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
            DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
            Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
            Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.DataGridView1.EnableHeadersVisualStyles = False
            Me.DataGridView1.GridColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
            Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
            Me.DataGridView1.MultiSelect = False
            Me.DataGridView1.Name = Localization.StringTable.acbo(38196)
            Me.DataGridView1.ReadOnly = True
            Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
            DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
            DataGridViewCellStyle4.Font = New System.Drawing.Font(Localization.StringTable.acbo(13906), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
            DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
            DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
            Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
            Me.DataGridView1.RowHeadersWidth = 50
            Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
            Me.DataGridView1.RowTemplate.Height = 23
            Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.DataGridView1.Size = New System.Drawing.Size(950, 302)
            Me.DataGridView1.TabIndex = 92
            '
            'MainForm
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(950, 522)
            Me.Controls.Add(Me.Panel2)
            Me.Controls.Add(Me.Splitter2)
            Me.Controls.Add(Me.Panel1)
            Me.Controls.Add(Me.ToolStrip1)
            Me.Name = Localization.StringTable.acbo(6884)
            Me.Text = Localization.StringTable.acbo(6884)
            Me.ToolStrip1.ResumeLayout(False)
            Me.ToolStrip1.PerformLayout()
            Me.Panel1.ResumeLayout(False)
            Me.Panel1.PerformLayout()
            Me.Panel2.ResumeLayout(False)
            CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

    End Class
End Namespace
