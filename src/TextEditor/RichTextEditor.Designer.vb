Namespace TextEditor
Partial Class RichTextEditor
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ItalicToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UnderlineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GeneralFontSettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AlignmentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LeftToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CenterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RightToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FindToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FindNextToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToggleBulletToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InsertPictureToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Splitter1 As Splitter
    Friend WithEvents Editor As fo.DocumentView
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents FontNameToolStripComboBox As ToolStripComboBox
    Friend WithEvents FontSizeToolStripComboBox As ToolStripComboBox
    Friend WithEvents BoldToolStripButton As ToolStripButton
    Friend WithEvents ItalicToolStripButton As ToolStripButton
    Friend WithEvents UnderlineToolStripButton As ToolStripButton
    Friend WithEvents ColorToolStripButton As ToolStripButton
    Friend WithEvents BackColorToolStripButton As ToolStripButton
    Friend WithEvents LeftToolStripButton As ToolStripButton
    Friend WithEvents CenterToolStripButton As ToolStripButton
    Friend WithEvents RightToolStripButton As ToolStripButton
    Friend WithEvents BulletsToolStripButton As ToolStripButton
    Friend WithEvents InsertPictureToolStripButton As ToolStripButton
    Friend WithEvents FindToolStripButton As ToolStripButton
    Friend WithEvents FindNextToolStripButton As ToolStripButton
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents CutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FontDialog1 As FontDialog
    Friend WithEvents ColorDialog1 As ColorDialog

    Public Sub New()
        InitializeComponent()
        ' Toolbar buttons and menu items.
        AddItemClickHandler(BoldToolStripButton, New EventHandler(AddressOf OnBoldClicked))
        AddItemClickHandler(ItalicToolStripButton, New EventHandler(AddressOf OnItalicClicked))
        AddItemClickHandler(ItalicToolStripMenuItem, New EventHandler(AddressOf OnItalicClicked))
        AddItemClickHandler(UnderlineToolStripButton, New EventHandler(AddressOf OnUnderlineClicked))
        AddItemClickHandler(UnderlineToolStripMenuItem, New EventHandler(AddressOf OnUnderlineClicked))
        AddItemClickHandler(ToolStripButton1, New EventHandler(AddressOf HandleCommit))
        AddItemClickHandler(GeneralFontSettingsToolStripMenuItem, New EventHandler(AddressOf HandleCommit))
        AddItemClickHandler(ColorToolStripButton, New EventHandler(AddressOf ConfirmAndApply))
        AddItemClickHandler(BackColorToolStripButton, New EventHandler(AddressOf ApplyFontSelection))
        AddItemClickHandler(LeftToolStripButton, New EventHandler(AddressOf OnAlignLeftClicked))
        AddItemClickHandler(LeftToolStripMenuItem, New EventHandler(AddressOf OnAlignLeftClicked))
        AddItemClickHandler(CenterToolStripButton, New EventHandler(AddressOf OnAlignCenterClicked))
        AddItemClickHandler(CenterToolStripMenuItem, New EventHandler(AddressOf OnAlignCenterClicked))
        AddItemClickHandler(RightToolStripButton, New EventHandler(AddressOf OnAlignRightClicked))
        AddItemClickHandler(RightToolStripMenuItem, New EventHandler(AddressOf OnAlignRightClicked))
        AddItemClickHandler(BulletsToolStripButton, New EventHandler(AddressOf OnBulletsClicked))
        AddItemClickHandler(ToggleBulletToolStripMenuItem, New EventHandler(AddressOf OnBulletsClicked))
        AddItemClickHandler(InsertPictureToolStripButton, New EventHandler(AddressOf OnOpenClicked))
        AddItemClickHandler(InsertPictureToolStripMenuItem, New EventHandler(AddressOf OnOpenClicked))
        AddItemClickHandler(FindToolStripButton, New EventHandler(AddressOf OnFindClicked))
        AddItemClickHandler(FindToolStripMenuItem, New EventHandler(AddressOf OnFindClicked))
        AddItemClickHandler(FindNextToolStripButton, New EventHandler(AddressOf OnFindPreviousClicked))
        AddItemClickHandler(FindNextToolStripMenuItem, New EventHandler(AddressOf OnFindPreviousClicked))
        AddItemClickHandler(CopyToolStripMenuItem, New EventHandler(AddressOf HandleBoldClick))
        AddItemClickHandler(SelectAllToolStripMenuItem, New EventHandler(AddressOf HandleItalicClick))
        AddItemClickHandler(CutToolStripMenuItem, New EventHandler(AddressOf HandleUnderlineClick))
        AddItemClickHandler(PasteToolStripMenuItem, New EventHandler(AddressOf HandleStrikeoutClick))
        AddItemClickHandler(UndoToolStripMenuItem, New EventHandler(AddressOf HandleLeftAlignClick))
        AddItemClickHandler(RedoToolStripMenuItem, New EventHandler(AddressOf HandleRightAlignClick))
        ' Font name box.
        AddComboDropDownHandler(FontNameToolStripComboBox, New EventHandler(AddressOf PopulateFontFamilies))
        AddComboSelectedIndexHandler(FontNameToolStripComboBox, New EventHandler(AddressOf ResetControls))
        AddItemTextChangedHandler(FontNameToolStripComboBox, New EventHandler(AddressOf SetToolStripComboText))
        AddHostLeaveHandler(FontNameToolStripComboBox, New EventHandler(AddressOf SyncFontSizeBox))
        AddHostValidatingHandler(FontNameToolStripComboBox, New System.ComponentModel.CancelEventHandler(AddressOf ValidateCancelable))
        ' Font size box.
        AddComboSelectedIndexHandler(FontSizeToolStripComboBox, New EventHandler(AddressOf ApplyAutoFontSize))
        AddItemTextChangedHandler(FontSizeToolStripComboBox, New EventHandler(AddressOf HandleFontComboChanged))
        AddHostLeaveHandler(FontSizeToolStripComboBox, New EventHandler(AddressOf SyncFontSizeDisplay))
        AddHostValidatingHandler(FontSizeToolStripComboBox, New System.ComponentModel.CancelEventHandler(AddressOf ConfirmClose))
        ' Indent box, editor and the control itself.
        AddItemTextChangedHandler(ToolStripTextBox1, New EventHandler(AddressOf HandleLoad))
        AddControlKeyDownHandler(Editor, New KeyEventHandler(AddressOf ProcessShortcutKey))
        AddSelectionChangedHandler(Editor, New EventHandler(AddressOf RaiseFormatChanged))
        AddControlTextChangedHandler(Editor, New EventHandler(AddressOf RaiseFormatChanged))
        AddHandler Me.Load, AddressOf HandleValidating
        AddHandler Me.Layout, AddressOf HandleLayout
        ToolStripVisible = True
        BulletsEnabled = True
        InsertPicturesEnabled = True
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolStrip1 = New ToolStrip()
        Me.FontNameToolStripComboBox = New ToolStripComboBox()
        Me.FontSizeToolStripComboBox = New ToolStripComboBox()
        Me.ToolStripButton1 = New ToolStripButton()
        Me.BoldToolStripButton = New ToolStripButton()
        Me.ItalicToolStripButton = New ToolStripButton()
        Me.UnderlineToolStripButton = New ToolStripButton()
        Me.ColorToolStripButton = New ToolStripButton()
        Me.BackColorToolStripButton = New ToolStripButton()
        Me.LeftToolStripButton = New ToolStripButton()
        Me.CenterToolStripButton = New ToolStripButton()
        Me.RightToolStripButton = New ToolStripButton()
        Me.BulletsToolStripButton = New ToolStripButton()
        Me.ToolStripTextBox1 = New ToolStripTextBox()
        Me.InsertPictureToolStripButton = New ToolStripButton()
        Me.FindToolStripButton = New ToolStripButton()
        Me.FindNextToolStripButton = New ToolStripButton()
        Me.ToolStripSeparator6 = New ToolStripSeparator()
        Me.ToolStripLabel1 = New ToolStripLabel()
        Me.Editor = New fo.DocumentView()
        Me.ContextMenuStrip1 = New ContextMenuStrip(Me.components)
        Me.CutToolStripMenuItem = New ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New ToolStripMenuItem()
        Me.SelectAllToolStripMenuItem = New ToolStripMenuItem()
        Me.ItalicToolStripMenuItem = New ToolStripMenuItem()
        Me.UnderlineToolStripMenuItem = New ToolStripMenuItem()
        Me.GeneralFontSettingsToolStripMenuItem = New ToolStripMenuItem()
        Me.AlignmentToolStripMenuItem = New ToolStripMenuItem()
        Me.LeftToolStripMenuItem = New ToolStripMenuItem()
        Me.CenterToolStripMenuItem = New ToolStripMenuItem()
        Me.RightToolStripMenuItem = New ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New ToolStripMenuItem()
        Me.FindToolStripMenuItem = New ToolStripMenuItem()
        Me.FindNextToolStripMenuItem = New ToolStripMenuItem()
        Me.ToggleBulletToolStripMenuItem = New ToolStripMenuItem()
        Me.InsertPictureToolStripMenuItem = New ToolStripMenuItem()
        Me.FontDialog1 = New FontDialog()
        Me.ColorDialog1 = New ColorDialog()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = DockStyle.None
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.FontNameToolStripComboBox, Me.FontSizeToolStripComboBox, Me.ToolStripButton1, Me.BoldToolStripButton, Me.ItalicToolStripButton, Me.UnderlineToolStripButton, Me.ColorToolStripButton, Me.BackColorToolStripButton, Me.LeftToolStripButton, Me.CenterToolStripButton, Me.RightToolStripButton, Me.BulletsToolStripButton, Me.ToolStripTextBox1, Me.InsertPictureToolStripButton, Me.FindToolStripButton, Me.FindNextToolStripButton, Me.ToolStripSeparator6, Me.ToolStripLabel1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(400, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.FontNameToolStripComboBox.Name = "FontNameToolStripComboBox"
        Me.FontNameToolStripComboBox.Size = New System.Drawing.Size(121, 25)
        Me.FontNameToolStripComboBox.ToolTipText = "字体"
        Me.FontSizeToolStripComboBox.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48", "72"})
        Me.FontSizeToolStripComboBox.Name = "FontSizeToolStripComboBox"
        Me.FontSizeToolStripComboBox.Size = New System.Drawing.Size(50, 25)
        Me.FontSizeToolStripComboBox.ToolTipText = "字号"
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Text = "字体..."
        Me.BoldToolStripButton.Name = "BoldToolStripButton"
        Me.BoldToolStripButton.Text = "B"
        Me.BoldToolStripButton.ToolTipText = "粗体"
        Me.ItalicToolStripButton.Name = "ItalicToolStripButton"
        Me.ItalicToolStripButton.Text = "I"
        Me.ItalicToolStripButton.ToolTipText = "斜体"
        Me.UnderlineToolStripButton.Name = "UnderlineToolStripButton"
        Me.UnderlineToolStripButton.Text = "U"
        Me.UnderlineToolStripButton.ToolTipText = "下划线"
        Me.ColorToolStripButton.Name = "ColorToolStripButton"
        Me.ColorToolStripButton.Text = "颜色"
        Me.BackColorToolStripButton.Name = "BackColorToolStripButton"
        Me.BackColorToolStripButton.Text = "背景色"
        Me.LeftToolStripButton.Name = "LeftToolStripButton"
        Me.LeftToolStripButton.Text = "左"
        Me.LeftToolStripButton.ToolTipText = "左对齐"
        Me.CenterToolStripButton.Name = "CenterToolStripButton"
        Me.CenterToolStripButton.Text = "中"
        Me.CenterToolStripButton.ToolTipText = "居中"
        Me.RightToolStripButton.Name = "RightToolStripButton"
        Me.RightToolStripButton.Text = "右"
        Me.RightToolStripButton.ToolTipText = "右对齐"
        Me.BulletsToolStripButton.Name = "BulletsToolStripButton"
        Me.BulletsToolStripButton.Text = "项目符号"
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(30, 25)
        Me.ToolStripTextBox1.ToolTipText = "缩进"
        Me.InsertPictureToolStripButton.Name = "InsertPictureToolStripButton"
        Me.InsertPictureToolStripButton.Text = "图片"
        Me.FindToolStripButton.Name = "FindToolStripButton"
        Me.FindToolStripButton.Text = "查找"
        Me.FindNextToolStripButton.Name = "FindNextToolStripButton"
        Me.FindNextToolStripButton.Text = "查找下一个"
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Visible = False
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        '
        'Editor
        '
        Me.Editor.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Editor.HideSelection = False
        Me.Editor.Location = New System.Drawing.Point(0, 25)
        Me.Editor.Name = "Editor"
        Me.Editor.Size = New System.Drawing.Size(400, 275)
        Me.Editor.TabIndex = 1
        Me.Editor.Text = ""
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.SelectAllToolStripMenuItem, Me.ItalicToolStripMenuItem, Me.UnderlineToolStripMenuItem, Me.GeneralFontSettingsToolStripMenuItem, Me.AlignmentToolStripMenuItem, Me.SearchToolStripMenuItem, Me.ToggleBulletToolStripMenuItem, Me.InsertPictureToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.CutToolStripMenuItem.Text = "剪切"
        Me.CopyToolStripMenuItem.Text = "复制"
        Me.PasteToolStripMenuItem.Text = "粘贴"
        Me.UndoToolStripMenuItem.Text = "撤销"
        Me.RedoToolStripMenuItem.Text = "重做"
        Me.SelectAllToolStripMenuItem.Text = "全选"
        Me.ItalicToolStripMenuItem.Text = "斜体"
        Me.UnderlineToolStripMenuItem.Text = "下划线"
        Me.GeneralFontSettingsToolStripMenuItem.Text = "字体..."
        Me.AlignmentToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.LeftToolStripMenuItem, Me.CenterToolStripMenuItem, Me.RightToolStripMenuItem})
        Me.AlignmentToolStripMenuItem.Text = "对齐"
        Me.LeftToolStripMenuItem.Text = "左对齐"
        Me.CenterToolStripMenuItem.Text = "居中"
        Me.RightToolStripMenuItem.Text = "右对齐"
        Me.SearchToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.FindToolStripMenuItem, Me.FindNextToolStripMenuItem})
        Me.SearchToolStripMenuItem.Text = "搜索"
        Me.FindToolStripMenuItem.Text = "查找"
        Me.FindNextToolStripMenuItem.Text = "查找下一个"
        Me.ToggleBulletToolStripMenuItem.Text = "项目符号"
        Me.InsertPictureToolStripMenuItem.Text = "插入图片"
        '
        'RichTextEditor
        '
        Me.Controls.Add(Me.Editor)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "RichTextEditor"
        Me.Size = New System.Drawing.Size(400, 300)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
End Namespace
