' Exposes the editor's designer-visible settings and content as properties, plus helpers that read
' selection colors and return focus to the rich-text box. Several Boolean properties store a flag
' and, in the same setter, show or hide the matching toolbar button and menu item, so the flag and
' the UI always change together. Text and RtfText pass straight through to Editor, so both views
' read and write the same content. HandleLoad turns the text of ToolStripTextBox1 into the
' selection indent.
Namespace TextEditor
Partial Friend Class RichTextEditor
    Inherits System.Windows.Forms.UserControl

    Private _insertPicturesEnabled As Boolean
    Private _hyphenationEnabled As Boolean

    ''' <summary>
    ''' SelectionColor is Color.Empty when the selection mixes colors, so the selection is briefly
    ''' collapsed to its start and the color there is read instead. For example, a selection of red
    ''' then blue text yields red. SelectionStart is never changed, so restoring the saved length
    ''' brings back the original selection.
    ''' </summary>
    Private Function ResolveColor() As Color
        Dim selectedColor As Color = Editor.SelectionColor
        Dim isEmpty As Boolean = (selectedColor = Color.Empty)
        If isEmpty Then
            ' Layout is suspended while the selection is temporarily collapsed and restored.
            Editor.SuspendLayout()
            Dim selectionLength As Integer = Editor.SelectionLength
            Editor.SelectionLength = 0
            selectedColor = Editor.SelectionColor
            Editor.SelectionLength = selectionLength
            Editor.ResumeLayout()
        End If
        Return selectedColor
    End Function

    ''' <summary>
    ''' Same collapse-and-restore approach as ResolveColor, but for the background color of a mixed
    ''' selection.
    ''' </summary>
    Private Function ResolveAltColor() As Color
        Dim selectedColor As Color = Editor.SelectionBackColor
        Dim isEmpty As Boolean = (selectedColor = Color.Empty)
        If isEmpty Then
            Editor.SuspendLayout()
            Dim selectionLength As Integer = Editor.SelectionLength
            Editor.SelectionLength = 0
            selectedColor = Editor.SelectionBackColor
            Editor.SelectionLength = selectionLength
            Editor.ResumeLayout()
        End If
        Return selectedColor
    End Function

    Private Sub UpdateSelection()
        ' Focus goes back to Editor if another child control, such as a toolbar box, currently has
        ' it.
        Dim notActive As Boolean = Not (Me.ActiveControl Is Editor)
        If notActive Then
            Editor.Focus()
        End If
    End Sub

    <System.ComponentModel.Category("Behavior"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Allow or disallow color to be specified in Font Dialog")> _
    Public Property AllowColorSelection() As Boolean
        Get
            Return _allowColorSelection
        End Get
        Set(ByVal value As Boolean)
            _allowColorSelection = value
        End Set
    End Property

    <System.ComponentModel.Category("Behavior"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Show or hide toolstrip bar")> _
    Public Property ToolStripVisible() As Boolean
        Get
            ' The value is kept in _colorsApplied, so any other code that writes that field also
            ' changes what this property returns.
            Return _colorsApplied
        End Get
        Set(ByVal value As Boolean)
            _colorsApplied = value
            ToolStrip1.Visible = _colorsApplied 'assign value to ToolStrip's visible property
        End Set
    End Property

    <System.ComponentModel.Category("Behavior"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Enable or disable spell-checking")> _
    Public Property SpellCheckEnabled() As Boolean
        Get
            Return _bulletsOn
        End Get
        Set(ByVal value As Boolean)
            _bulletsOn = value
        End Set
    End Property

    <System.ComponentModel.Category("Behavior"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Enable or disable bulleting")> _
    Public Property BulletsEnabled() As Boolean
        Get
            ' The flag lives in _alignmentSet, which is shared with any other member that uses
            ' that field.
            Return _alignmentSet
        End Get
        Set(ByVal value As Boolean)
            _alignmentSet = value
            BulletsToolStripButton.Visible = _alignmentSet
            ToggleBulletToolStripMenuItem.Visible = _alignmentSet
            ' The menu item is disabled as well as hidden, so it stays inactive while the flag is
            ' off.
            ToggleBulletToolStripMenuItem.Enabled = _alignmentSet
        End Set
    End Property

    <System.ComponentModel.Category("Behavior"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Enable or disable inserting of pictures")> _
    Public Property InsertPicturesEnabled() As Boolean
        Get
            Return _insertPicturesEnabled
        End Get
        Set(ByVal value As Boolean)
            _insertPicturesEnabled = value
            InsertPictureToolStripButton.Visible = _insertPicturesEnabled
            InsertPictureToolStripMenuItem.Visible = _insertPicturesEnabled
            InsertPictureToolStripMenuItem.Enabled = _insertPicturesEnabled
        End Set
    End Property

    <System.ComponentModel.Category("Behavior"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Enable or disable searching for words to hyphenate")> _
    Public Property HyphenationEnabled() As Boolean
        Get
            Return _hyphenationEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Only stored here; no toolbar or menu item is changed by this setter.
            _hyphenationEnabled = value
        End Set
    End Property

    <System.ComponentModel.Category("Data"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Get or set plain text of rich-text box")> _
    Public Overrides Property Text() As String
        Get
            Return Editor.Text
        End Get
        Set(ByVal value As String)
            ' Assigning plain text replaces the whole content and drops any existing formatting.
            Editor.Text = value
        End Set
    End Property

    <System.ComponentModel.Category("Data"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Get or set RTF text of rich-text box")> _
    Public Property RtfText() As String
        Get
            Return Editor.Rtf
        End Get
        Set(ByVal value As String)
            Editor.Rtf = value
        End Set
    End Property

    <System.ComponentModel.Category("Data"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Get or set path for files")> _
    Public Property FilePath() As String
        Get
            ' The path is stored in _fileFilter.
            Return _fileFilter
        End Get
        Set(ByVal value As String)
            _fileFilter = value
        End Set
    End Property

    <System.ComponentModel.Category("Data"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Get or set path for files")> _
    Public Property FolderPath() As String
        Get
            Return ToolStripLabel1.Text
        End Get
        Set(ByVal value As String)
            ToolStripLabel1.Text = value
            ' VB's = treats Nothing and "" as equal, so clearing the label either way also hides
            ' its separator.
            If ToolStripLabel1.Text = "" Then
                ToolStripSeparator6.Visible = False
            Else
                ToolStripSeparator6.Visible = True
            End If
        End Set
    End Property

    Private Sub HandleLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' CDbl parses using the current culture, and CInt then rounds to the nearest even
            ' integer, so "2.5" gives an indent of 2. Any parse failure is swallowed, which leaves
            ' the indent unchanged.
            Editor.SelectionIndent = CInt(CDbl(ToolStripTextBox1.Text))
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
