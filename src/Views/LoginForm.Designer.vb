Namespace Views
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginForm
    Inherits ab.BaseForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (Me.components Is Nothing) Then
                    Me.components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoginForm))
        Me.BsProgressBar1 = New App.Forms.ScrollingPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CrystalButton1 = New App.Controls2.GradientPanel()
        Me.MyTextBox1 = New Inputs.MenuTextBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MyTextBox2 = New Inputs.MenuTextBox()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.pictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PngButton1 = New Buttons.PngButton()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.ImagedComboBox1 = New Inputs.MenuTextBox()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.validator1 = New Itboy.Components.Validator(Me.components)
        CType(Me.pictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BsProgressBar1
        '
        Me.BsProgressBar1.BackColor = System.Drawing.Color.Transparent
        Me.BsProgressBar1.Location = New System.Drawing.Point(101, 313)
        Me.BsProgressBar1.Name = "BsProgressBar1"
        Me.BsProgressBar1.Size = New System.Drawing.Size(377, 14)
        Me.BsProgressBar1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(246, 213)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 12)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = Localization.StringTable.GetString(14268)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = Properties.Resources2.GetImage4704()
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Location = New System.Drawing.Point(257, 131)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(64, 64)
        Me.Panel1.TabIndex = 5
        '
        'CrystalButton1
        '
        Me.CrystalButton1.BackColor = System.Drawing.Color.Transparent
        Me.CrystalButton1.AccentColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.CrystalButton1.CaptionText = Localization.StringTable.GetString(14284)
        Me.CrystalButton1.TopLevel = 192
        Me.CrystalButton1.MaxLevel = 255
        Me.CrystalButton1.ForeAlpha = 255
        Me.CrystalButton1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.CrystalButton1.Font = New System.Drawing.Font(Localization.StringTable.GetString(5008), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CrystalButton1.Location = New System.Drawing.Point(364, 274)
        Me.CrystalButton1.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.CrystalButton1.Name = "CrystalButton1"
        Me.CrystalButton1.Size = New System.Drawing.Size(165, 40)
        Me.CrystalButton1.TabIndex = 3
        Me.CrystalButton1.Visible = False
        '
        'MyTextBox1
        '
        Me.MyTextBox1.Font = New System.Drawing.Font(Localization.StringTable.GetString(5008), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MyTextBox1.Location = New System.Drawing.Point(364, 178)
        Me.MyTextBox1.MaxLength = 15
        Me.MyTextBox1.Name = "MyTextBox1"
        Me.MyTextBox1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.validator1.SetRegularExpression(Me.MyTextBox1, Localization.StringTable.GetString(14358))
        Me.validator1.SetRegularExpressionMessage(Me.MyTextBox1, Localization.StringTable.GetString(14422))
        Me.validator1.SetRequiredMessage(Me.MyTextBox1, Localization.StringTable.GetString(14468))
        Me.MyTextBox1.HintText = ""
        Me.MyTextBox1.ShowCustomContextMenu = True
        Me.MyTextBox1.Size = New System.Drawing.Size(165, 29)
        Me.MyTextBox1.TabIndex = 1
        Me.validator1.SetType(Me.MyTextBox1, Itboy.Components.ValidationType.Required Or Itboy.Components.ValidationType.RegularExpression)
        Me.MyTextBox1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font(Localization.StringTable.GetString(5008), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(316, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 22)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = Localization.StringTable.GetString(14502)
        Me.Label4.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font(Localization.StringTable.GetString(5008), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(316, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 22)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = Localization.StringTable.GetString(14526)
        Me.Label5.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font(Localization.StringTable.GetString(5008), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(300, 225)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 22)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = Localization.StringTable.GetString(14550)
        Me.Label6.Visible = False
        '
        'MyTextBox2
        '
        Me.MyTextBox2.Font = New System.Drawing.Font(Localization.StringTable.GetString(5008), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MyTextBox2.Location = New System.Drawing.Point(364, 222)
        Me.MyTextBox2.MaxLength = 4
        Me.MyTextBox2.Name = "MyTextBox2"
        Me.MyTextBox2.HintText = ""
        Me.MyTextBox2.ShowCustomContextMenu = True
        Me.MyTextBox2.Size = New System.Drawing.Size(103, 29)
        Me.MyTextBox2.TabIndex = 2
        Me.MyTextBox2.Visible = False
        '
        'pictureBox2
        '
        Me.pictureBox2.BackColor = System.Drawing.Color.White
        Me.pictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pictureBox2.Location = New System.Drawing.Point(474, 224)
        Me.pictureBox2.Name = "pictureBox2"
        Me.pictureBox2.Size = New System.Drawing.Size(55, 25)
        Me.pictureBox2.TabIndex = 67
        Me.pictureBox2.TabStop = False
        Me.pictureBox2.Visible = False
        '
        'PngButton1
        '
        Me.PngButton1.BackColor = System.Drawing.Color.Transparent
        Me.PngButton1.BackgroundImage = Properties.Resources2.GetImage1564()
        Me.PngButton1.SetImage(Properties.Resources2.GetImage1632())
        Me.PngButton1.SetPath("")
        Me.PngButton1.SetBackImage(Properties.Resources2.GetImage1598())
        Me.PngButton1.SetOpacity(255)
        Me.PngButton1.SetTint(System.Drawing.Color.White)
        Me.PngButton1.SetPressedImage(Properties.Resources2.GetImage1564())
        Me.PngButton1.Location = New System.Drawing.Point(557, 0)
        Me.PngButton1.Name = "PngButton1"
        Me.PngButton1.Size = New System.Drawing.Size(43, 24)
        Me.PngButton1.TabIndex = 7
        Me.PngButton1.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Enabled = False
        Me.LinkLabel1.Location = New System.Drawing.Point(511, 379)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(65, 12)
        Me.LinkLabel1.TabIndex = 68
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = Localization.StringTable.GetString(14584)
        '
        'ImagedComboBox1
        '
        Me.ImagedComboBox1.Font = New System.Drawing.Font(Localization.StringTable.GetString(5008), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ImagedComboBox1.Location = New System.Drawing.Point(364, 131)
        Me.ImagedComboBox1.MaxLength = 11
        Me.ImagedComboBox1.Name = "ImagedComboBox1"
        Me.validator1.SetRegularExpression(Me.ImagedComboBox1, Localization.StringTable.GetString(14632))
        Me.validator1.SetRegularExpressionMessage(Me.ImagedComboBox1, Localization.StringTable.GetString(14680))
        Me.validator1.SetRequiredMessage(Me.ImagedComboBox1, Localization.StringTable.GetString(14710))
        Me.ImagedComboBox1.HintText = ""
        Me.ImagedComboBox1.ShowCustomContextMenu = True
        Me.ImagedComboBox1.Size = New System.Drawing.Size(165, 29)
        Me.ImagedComboBox1.TabIndex = 0
        Me.validator1.SetType(Me.ImagedComboBox1, Itboy.Components.ValidationType.Required Or Itboy.Components.ValidationType.RegularExpression)
        Me.ImagedComboBox1.Visible = False
        '
        'LoginForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Properties.Resources2.GetImage3718()
        Me.ClientSize = New System.Drawing.Size(600, 409)
        Me.Controls.Add(Me.ImagedComboBox1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.PngButton1)
        Me.Controls.Add(Me.pictureBox2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.MyTextBox2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.MyTextBox1)
        Me.Controls.Add(Me.CrystalButton1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BsProgressBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoginForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = Localization.StringTable.GetString(14744)
        CType(Me.pictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BsProgressBar1 As App.Forms.ScrollingPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CrystalButton1 As App.Controls2.GradientPanel
    Friend WithEvents MyTextBox1 As Inputs.MenuTextBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox2 As Inputs.MenuTextBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Private WithEvents pictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PngButton1 As Buttons.PngButton
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents ImagedComboBox1 As Inputs.MenuTextBox
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Private WithEvents validator1 As Itboy.Components.Validator
End Class
End Namespace
