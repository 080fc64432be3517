Namespace Wizard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WizardForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MyPanel3 = New fh.CustomPanel()
        Me.TabControl1 = New i.ContentTabControl()
        Me.MyPanel2 = New fh.CustomPanel()
        Me.XPanderList1 = New XPanderControl.XPanderList()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CommandLink6 = New fr.CommandLinkButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CommandLink5 = New fr.CommandLinkButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CommandLink4 = New fr.CommandLinkButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CommandLink3 = New fr.CommandLinkButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CommandLink2 = New fr.CommandLinkButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CommandLink1 = New fr.CommandLinkButton()
        Me.MyPanel3.SuspendLayout()
        Me.MyPanel2.SuspendLayout()
        Me.XPanderList1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MyPanel3
        '
        Me.MyPanel3.Controls.Add(Me.TabControl1)
        Me.MyPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyPanel3.Location = New System.Drawing.Point(143, 0)
        Me.MyPanel3.Name = "MyPanel3"
        Me.MyPanel3.Size = New System.Drawing.Size(641, 458)
        Me.MyPanel3.TabIndex = 7
        '
        'TabControl1
        '
        Me.TabControl1.BackColor = System.Drawing.Color.White
        Me.TabControl1.HeaderBackColor = System.Drawing.Color.White
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ForeColor = System.Drawing.Color.Black
        Me.TabControl1.CloseOnDoubleClick = False
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.MenuRenderer = Nothing
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(641, 458)
        Me.TabControl1.ContentBorderColor = System.Drawing.Color.White
        Me.TabControl1.TabBorderColor = System.Drawing.Color.White
        Me.TabControl1.ContentBackColor = System.Drawing.Color.White
        Me.TabControl1.TabColor = System.Drawing.Color.White
        Me.TabControl1.HoverTabColor = System.Drawing.Color.White
        Me.TabControl1.SelectedTabColor = System.Drawing.Color.White
        Me.TabControl1.HeaderImage = Nothing
        Me.TabControl1.SelectedImage = Nothing
        Me.TabControl1.HoverImage = Nothing
        Me.TabControl1.BorderWidth = 1
        Me.TabControl1.HeaderImageSize = New System.Drawing.Size(0, 0)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabWidth = 180
        Me.TabControl1.TabHeight = 80
        Me.TabControl1.TabSpacing = 15
        Me.TabControl1.TabStop = False
        Me.TabControl1.ShowFocusRectangle = False
        '
        'MyPanel2
        '
        Me.MyPanel2.Controls.Add(Me.XPanderList1)
        Me.MyPanel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.MyPanel2.Location = New System.Drawing.Point(0, 0)
        Me.MyPanel2.Name = "MyPanel2"
        Me.MyPanel2.Size = New System.Drawing.Size(143, 458)
        Me.MyPanel2.TabIndex = 6
        '
        'XPanderList1
        '
        Me.XPanderList1.AutoScroll = True
        Me.XPanderList1.BackColor = System.Drawing.Color.White
        Me.XPanderList1.BackColorDark = System.Drawing.Color.White
        Me.XPanderList1.BackColorLight = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderList1.Controls.Add(Me.Label6)
        Me.XPanderList1.Controls.Add(Me.CommandLink6)
        Me.XPanderList1.Controls.Add(Me.Label5)
        Me.XPanderList1.Controls.Add(Me.CommandLink5)
        Me.XPanderList1.Controls.Add(Me.Label4)
        Me.XPanderList1.Controls.Add(Me.CommandLink4)
        Me.XPanderList1.Controls.Add(Me.Label3)
        Me.XPanderList1.Controls.Add(Me.CommandLink3)
        Me.XPanderList1.Controls.Add(Me.Label2)
        Me.XPanderList1.Controls.Add(Me.CommandLink2)
        Me.XPanderList1.Controls.Add(Me.Label1)
        Me.XPanderList1.Controls.Add(Me.CommandLink1)
        Me.XPanderList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XPanderList1.Location = New System.Drawing.Point(0, 0)
        Me.XPanderList1.Name = "XPanderList1"
        Me.XPanderList1.Size = New System.Drawing.Size(143, 458)
        Me.XPanderList1.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoEllipsis = True
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Location = New System.Drawing.Point(0, 305)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(143, 1)
        Me.Label6.TabIndex = 17
        '
        'CommandLink6
        '
        Me.CommandLink6.BackColor = System.Drawing.Color.Transparent
        Me.CommandLink6.TextBold = True
        Me.CommandLink6.Caption = ""
        Me.CommandLink6.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandLink6.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandLink6.Description = Global.Localization.StringTable.GetString(51226)
        Me.CommandLink6.LinkImage = Global.Properties.Resources2.GetImage4422()
        Me.CommandLink6.Location = New System.Drawing.Point(0, 255)
        Me.CommandLink6.Name = "CommandLink6"
        Me.CommandLink6.Size = New System.Drawing.Size(143, 50)
        Me.CommandLink6.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.AutoEllipsis = True
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(0, 254)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(143, 1)
        Me.Label5.TabIndex = 15
        '
        'CommandLink5
        '
        Me.CommandLink5.BackColor = System.Drawing.Color.Transparent
        Me.CommandLink5.TextBold = True
        Me.CommandLink5.Caption = Global.Localization.StringTable.GetString(51266)
        Me.CommandLink5.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandLink5.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandLink5.Description = Global.Localization.StringTable.GetString(51286)
        Me.CommandLink5.LinkImage = Global.Properties.Resources2.GetImage4254()
        Me.CommandLink5.Location = New System.Drawing.Point(0, 204)
        Me.CommandLink5.Name = "CommandLink5"
        Me.CommandLink5.Size = New System.Drawing.Size(143, 50)
        Me.CommandLink5.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoEllipsis = True
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Location = New System.Drawing.Point(0, 203)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(143, 1)
        Me.Label4.TabIndex = 13
        '
        'CommandLink4
        '
        Me.CommandLink4.BackColor = System.Drawing.Color.Transparent
        Me.CommandLink4.TextBold = True
        Me.CommandLink4.Caption = Global.Localization.StringTable.GetString(51326)
        Me.CommandLink4.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandLink4.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandLink4.Description = Global.Localization.StringTable.GetString(51338)
        Me.CommandLink4.LinkImage = Global.Properties.Resources2.GetImage4352()
        Me.CommandLink4.Location = New System.Drawing.Point(0, 153)
        Me.CommandLink4.Name = "CommandLink4"
        Me.CommandLink4.Size = New System.Drawing.Size(143, 50)
        Me.CommandLink4.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.AutoEllipsis = True
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(0, 152)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(143, 1)
        Me.Label3.TabIndex = 11
        '
        'CommandLink3
        '
        Me.CommandLink3.BackColor = System.Drawing.Color.Transparent
        Me.CommandLink3.TextBold = True
        Me.CommandLink3.Caption = Global.Localization.StringTable.GetString(51326)
        Me.CommandLink3.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandLink3.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandLink3.Description = Global.Localization.StringTable.GetString(51346)
        Me.CommandLink3.LinkImage = Global.Properties.Resources2.GetImage4352()
        Me.CommandLink3.Location = New System.Drawing.Point(0, 102)
        Me.CommandLink3.Name = "CommandLink3"
        Me.CommandLink3.Size = New System.Drawing.Size(143, 50)
        Me.CommandLink3.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(0, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(143, 1)
        Me.Label2.TabIndex = 9
        '
        'CommandLink2
        '
        Me.CommandLink2.BackColor = System.Drawing.Color.Transparent
        Me.CommandLink2.TextBold = True
        Me.CommandLink2.Caption = Global.Localization.StringTable.GetString(51354)
        Me.CommandLink2.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandLink2.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandLink2.Description = Global.Localization.StringTable.GetString(50244)
        Me.CommandLink2.LinkImage = Global.Properties.Resources2.GetImage4216()
        Me.CommandLink2.Location = New System.Drawing.Point(0, 51)
        Me.CommandLink2.Name = "CommandLink2"
        Me.CommandLink2.Size = New System.Drawing.Size(143, 50)
        Me.CommandLink2.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 1)
        Me.Label1.TabIndex = 7
        '
        'CommandLink1
        '
        Me.CommandLink1.BackColor = System.Drawing.Color.Transparent
        Me.CommandLink1.TextBold = True
        Me.CommandLink1.Caption = Global.Localization.StringTable.GetString(51372)
        Me.CommandLink1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandLink1.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandLink1.Description = Global.Localization.StringTable.GetString(50252)
        Me.CommandLink1.LinkImage = Global.Properties.Resources2.GetImage4460()
        Me.CommandLink1.Location = New System.Drawing.Point(0, 0)
        Me.CommandLink1.Name = "CommandLink1"
        Me.CommandLink1.Size = New System.Drawing.Size(143, 50)
        Me.CommandLink1.TabIndex = 6
        '
        'WizardForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 458)
        Me.Controls.Add(Me.MyPanel3)
        Me.Controls.Add(Me.MyPanel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WizardForm"
        Me.Opacity = 0.0R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "WizardForm"
        Me.MyPanel3.ResumeLayout(False)
        Me.MyPanel2.ResumeLayout(False)
        Me.XPanderList1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyPanel2 As fh.CustomPanel
    Friend WithEvents MyPanel3 As fh.CustomPanel
    Friend WithEvents XPanderList1 As XPanderControl.XPanderList
    Friend WithEvents TabControl1 As i.ContentTabControl
    Friend WithEvents CommandLink1 As fr.CommandLinkButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CommandLink2 As fr.CommandLinkButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CommandLink3 As fr.CommandLinkButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CommandLink4 As fr.CommandLinkButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CommandLink5 As fr.CommandLinkButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CommandLink6 As fr.CommandLinkButton
End Class
End Namespace
