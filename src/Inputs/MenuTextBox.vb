' Extends the standard text box with three features: an optional right-click menu whose items send
' keystrokes, a grey hint shown while the box is empty and unfocused, and per-key filtering chosen
' by DataType. The hint state lives in _showHint, _hintText, _hintReady, _hasInput and _isFocused.
' The HandleCreated, GotFocus and LostFocus handlers update that state, and ReadText reads it. The
' KeyPress handler refuses a key by setting e.Handled, and for Emial it first asks CheckEmail
' about the text as it would look after the key. The menu items are built once in the constructor
' and are only attached and wired when ShowCustomContextMenu is turned on.
Imports System.ComponentModel

Namespace Inputs
Partial Friend Class MenuTextBox
    Inherits TextBox

    ''' <summary>
    ''' When this is False, the handle-created and focus handlers return at once, and ReadText
    ''' returns Text unchanged.
    ''' </summary>
    Private _showHint As Boolean = False
    Private _hintText As String = ""
    ''' <summary>
    ''' This starts True and is only ever assigned True in this class, so the focus handlers always
    ''' go on once ShowHint is on.
    ''' </summary>
    Private _hintReady As Boolean = True
    ''' <summary>
    ''' Records whether the box held text at the last focus loss or at handle creation. This tells
    ''' user text that happens to equal the hint apart from the hint itself.
    ''' </summary>
    Private _hasInput As Boolean = False
    Private _dataType As TextDataType = TextDataType.Text
    ''' <summary>
    ''' 自定义的右键菜单
    ''' </summary>
    Private cm As New ContextMenuStrip()
    ''' <summary>
    ''' The setter compares against this field, so the menu is attached or detached only on a real
    ''' change.
    ''' </summary>
    Private _showCustomContextMenu As Boolean = False
    ''' <summary>
    ''' Kept up to date by the focus handlers, so ReadText never blanks out text while the user is
    ''' editing it.
    ''' </summary>
    Private _isFocused As Boolean = False

    ''' <summary>
    ''' 文本数据类型
    ''' </summary>
    Public Enum TextDataType
        ''' <summary>
        ''' 整数
        ''' </summary>
        Int = 2
        ''' <summary>
        ''' 货币
        ''' </summary>
        Money = 3
        ''' <summary>
        ''' 文本,无校验.
        ''' </summary>
        Text = 1
        ''' <summary>
        ''' IP地址
        ''' </summary>
        Emial = 4
    End Enum

#Region "复制,粘贴,剪切,删除,全选菜单"
    ''' <summary>
    ''' 是否显示自定义的右键菜单.
    ''' </summary>
    <Description("是否显示自定义的右键菜单.")> _
    <Category("MyCustomize")> _
    <DefaultValue(False)> _
    Public Property ShowCustomContextMenu As Boolean
        Get
            Return _showCustomContextMenu
        End Get
        Set(ByVal value As Boolean)
            ' Assigning the same value twice does nothing, which keeps each Click handler attached
            ' only once.
            If _showCustomContextMenu <> value Then
                _showCustomContextMenu = value
                Me.CreateCustomMenu(_showCustomContextMenu)
            End If
        End Set
    End Property

    ''' <summary>
    ''' 全选菜单项
    ''' </summary>
    Private selectAllItem As ToolStripMenuItem
    ''' <summary>
    ''' 复制菜单项
    ''' </summary>
    Private copyItem As ToolStripMenuItem
    ''' <summary>
    ''' 粘贴菜单项
    ''' </summary>
    Private paster As ToolStripMenuItem
    ''' <summary>
    ''' 剪切菜单项
    ''' </summary>
    Private cutItem As ToolStripMenuItem
    ''' <summary>
    ''' 删除菜单项
    ''' </summary>
    Private oilDelete As ToolStripMenuItem

    ''' <summary>
    ''' Names and captions for the five menu items come from the localized string table. The items
    ''' are not placed in the strip until ShowCustomContextMenu becomes True.
    ''' </summary>
    Public Sub New()
        rdk(Me)
        Me.selectAllItem = New ToolStripMenuItem()
        Me.selectAllItem.Name = Localization.StringTable.acbo(32072)
        Me.selectAllItem.Text = Localization.StringTable.acbo(32114)
        Me.copyItem = New ToolStripMenuItem()
        Me.copyItem.Name = Localization.StringTable.acbo(32122)
        Me.copyItem.Text = Localization.StringTable.acbo(32164)
        Me.paster = New ToolStripMenuItem()
        Me.paster.Name = Localization.StringTable.acbo(32172)
        Me.paster.Text = Localization.StringTable.acbo(32214)
        Me.cutItem = New ToolStripMenuItem()
        Me.cutItem.Name = Localization.StringTable.acbo(32222)
        Me.cutItem.Text = Localization.StringTable.acbo(32264)
        Me.oilDelete = New ToolStripMenuItem()
        Me.oilDelete.Name = Localization.StringTable.acbo(32272)
        Me.oilDelete.Text = Localization.StringTable.acbo(32314)
    End Sub

    ''' <summary>
    ''' 创建自定义菜单.
    ''' </summary>
    Private Sub CreateCustomMenu(ByVal show As Boolean)
        ' The items are cleared first so that enabling again after a disable does not add
        ' duplicates. The handlers were removed on disable, so each enable wires every Click
        ' exactly once.
        If show Then
            Me.cm.Items.Clear()
            AddHandler Me.selectAllItem.Click, AddressOf SelectAllMenuClick
            Me.cm.Items.Add(Me.selectAllItem)
            AddHandler Me.copyItem.Click, AddressOf CopyMenuClick
            Me.cm.Items.Add(Me.copyItem)
            AddHandler Me.paster.Click, AddressOf PasteMenuClick
            Me.cm.Items.Add(Me.paster)
            AddHandler Me.cutItem.Click, AddressOf CutMenuClick
            Me.cm.Items.Add(Me.cutItem)
            AddHandler Me.oilDelete.Click, AddressOf DeleteMenuClick
            Me.cm.Items.Add(Me.oilDelete)
            Me.ContextMenuStrip = Me.cm
        Else
            RemoveHandler Me.selectAllItem.Click, AddressOf SelectAllMenuClick
            RemoveHandler Me.copyItem.Click, AddressOf CopyMenuClick
            RemoveHandler Me.paster.Click, AddressOf PasteMenuClick
            RemoveHandler Me.cutItem.Click, AddressOf CutMenuClick
            RemoveHandler Me.oilDelete.Click, AddressOf DeleteMenuClick
            ' The items stay in cm until the next enable clears them. Any ContextMenuStrip
            ' assigned from outside is replaced on enable and dropped here.
            Me.ContextMenuStrip = Nothing
        End If
    End Sub

    ''' <summary>
    ''' 右键菜单被点击后的事件
    ''' </summary>
    Private Sub SelectAllMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Each menu handler works through SendKeys rather than calling TextBox methods. The keys
        ' go to whichever control has focus when they are processed.
        SendKeys.Send(Localization.StringTable.acbo(32322))
    End Sub

    Private Sub CopyMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        SendKeys.Send(Localization.StringTable.acbo(32330))
    End Sub

    Private Sub PasteMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        SendKeys.Send(Localization.StringTable.acbo(32338))
    End Sub

    Private Sub CutMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        SendKeys.Send(Localization.StringTable.acbo(32346))
    End Sub

    Private Sub DeleteMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        SendKeys.Send(Localization.StringTable.acbo(32354))
    End Sub
#End Region

#Region "提示文字"
    ''' <summary>
    ''' The value is stored as is. It only reaches the screen at handle creation or on focus loss,
    ''' and only while ShowHint is True, so changing it later does not update text already shown.
    ''' </summary>
    <Description("提示文本.")> _
    <Category("MyCustomize"), DefaultValue(0)>
    Public Property HintText() As String
        Get
            Return _hintText
        End Get
        Set(ByVal value As String)
            _hintText = value
        End Set
    End Property


    ''' <summary>
    ''' Only the event handlers read this flag. Turning it on after the handle exists shows no hint
    ''' until the next focus loss.
    ''' </summary>
    <Description("提示文本开关.")> _
    <Category("MyCustomize")> _
    <DefaultValue(False)> _
    Public Property ShowHint() As Boolean
        Get
            Return _showHint
        End Get
        Set(ByVal value As Boolean)
            _showHint = value
        End Set
    End Property
#End Region

#Region "保存文本数据类型"
    ''' <summary>
    ''' The KeyPress handler reads this on every key, so a change applies from the next key. Text
    ''' that is already in the box is not checked again.
    ''' </summary>
    <Description("文本数据类型.")> _
    <DefaultValue(TextDataType.Text)> _
    <Category("MyCustomize")> _
    <Browsable(True)> _
    Public Property DataType() As TextDataType
        Get
            Return _dataType
        End Get
        Set(ByVal value As TextDataType)
            _dataType = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' 当前文本
    ''' </summary>
    Public Function ReadText() As String
        ' While the hint is displayed, Text holds the hint, so callers should read the value
        ' through this method. It returns an empty string when the last focus loss left the box
        ' empty, the box is not focused now and it shows the hint.
        If Not Me._hasInput And Not Me._isFocused And Me._showHint And Me.Text = Me._hintText Then
            Return ""
        End If
        Return Me.Text
    End Function

    Private Sub OilChangeWhenGetFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        Me._isFocused = True
        ' Focus is recorded before the ShowHint check, so ReadText sees the correct focus state
        ' even when no hint is used.
        If Not Me._showHint Then Return
        If Me._hintReady Then
            ' The box is cleared only when the last focus loss found it empty and it still shows the
            ' hint, so text the user typed or code set is not wiped on focus.
            If Not Me._hasInput AndAlso Me.Text = Me._hintText Then
                Me.Text = ""
                ' Black undoes the Silver colour that marked the hint.
                Me.ForeColor = Color.Black
            End If
        End If
    End Sub

    Private Sub OilChangeWhenLostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        Me._isFocused = False
        If Not Me._showHint Then Return
        If Me._hintReady Then
            ' Non-empty text sets _hasInput, so the next GotFocus keeps it. Empty text puts the
            ' hint back in Silver and clears the flag.
            If Len(Me.Text) > 0 Then
                Me._hasInput = True
            Else
                Me._hasInput = False
                Me.Text = Me._hintText
                Me.ForeColor = Color.Silver
            End If
        End If
    End Sub

    Private Sub OilChangeWhenHandled(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleCreated
        If Not Me._showHint Then Return
        ' With an empty hint, or with text already set, the current text is kept and drawn in black.
        If Len(Me._hintText) > 0 And (Len(Me.Text) = 0 Or (Me.Text = Me._hintText And Not Me._hasInput)) Then
            Me.Text = Me._hintText
            Me.ForeColor = Color.Silver
            Me._hintReady = True
        Else
            Me.Text = Me.Text
            Me.ForeColor = Color.Black
            ' Preset text counts as input, so the first GotFocus does not clear it.
            Me._hasInput = Len(Me.Text) > 0
        End If
    End Sub

    ''' <summary>
    ''' 每一个输入字符都会触发的方法.
    ''' </summary>
    Private Sub DoWithKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        ' Setting e.Handled to True drops the character. In the Text case every key passes. A key
        ' that matches none of the tested categories, such as Back, leaves e.Handled False and
        ' reaches the box. The checks look at Text before the key is applied and ignore the
        ' selection.
        Dim inputText As String
        Dim txtType As TextDataType = Me.DataType
        Select Case txtType
            Case TextDataType.Text

            Case TextDataType.Int
                ' For Int, the keys allowed are digits, Back and acbo(15102). That last character
                ' is refused once the box has any text, so it can only come first: an empty box
                ' accepts it and "12" refuses it.
                If Char.IsDigit(e.KeyChar) Or e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = Localization.StringTable.acbo(15102) Then
                    If e.KeyChar = Localization.StringTable.acbo(15102) And Me.Text.Length > 0 Then
                        e.Handled = True
                    ElseIf e.KeyChar = Localization.StringTable.acbo(32374) And InStr(Me.Text, Localization.StringTable.acbo(32374)) > 0 Then
                        e.Handled = True
                    ElseIf e.KeyChar = Localization.StringTable.acbo(32374) Then
                        If Me.Text.Length > 0 Then
                            e.Handled = False
                        Else
                            e.Handled = True
                        End If
                    ElseIf (Me.Text = Localization.StringTable.acbo(8756) Or Me.Text = Localization.StringTable.acbo(32380)) And e.KeyChar = Localization.StringTable.acbo(8756) Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                ElseIf Char.IsDigit(e.KeyChar) Or Char.IsLower(e.KeyChar) Or Char.IsNumber(e.KeyChar) Or Char.IsPunctuation(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or Char.IsUpper(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                    e.Handled = True
                End If
            Case TextDataType.Money
                ' Money also allows acbo(32374), but only once and never into an empty box. For
                ' example, "" refuses it, "12" accepts it, and text already holding it refuses
                ' another.
                If Char.IsDigit(e.KeyChar) Or e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = Localization.StringTable.acbo(32374) Or e.KeyChar = Localization.StringTable.acbo(15102) Then
                    If e.KeyChar = Localization.StringTable.acbo(15102) And Me.Text.Length > 0 Then
                        e.Handled = True
                    ElseIf e.KeyChar = Localization.StringTable.acbo(32374) And InStr(Me.Text, Localization.StringTable.acbo(32374)) > 0 Then
                        e.Handled = True
                    ElseIf e.KeyChar = Localization.StringTable.acbo(32374) Then
                        If Me.Text.Length > 0 Then
                            e.Handled = False
                        Else
                            e.Handled = True
                        End If
                    ElseIf (Me.Text = Localization.StringTable.acbo(8756) Or Me.Text = Localization.StringTable.acbo(32380)) And e.KeyChar = Localization.StringTable.acbo(8756) Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                ElseIf Char.IsDigit(e.KeyChar) Or Char.IsLower(e.KeyChar) Or Char.IsNumber(e.KeyChar) Or Char.IsPunctuation(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or Char.IsUpper(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                    e.Handled = True
                End If
            Case TextDataType.Emial
                inputText = Me.Text
                ' The check runs on the text as it would read with the key in place of the selection.
                inputText = inputText.Remove(Me.SelectionStart, Me.SelectionLength).Insert(Me.SelectionStart, e.KeyChar.ToString())
                ' If the resulting text fails CheckEmail, printable keys are refused. Back is in
                ' none of the tested categories, so it still passes.
                If Not CheckEmail(inputText) Then
                    If Char.IsDigit(e.KeyChar) Or Char.IsLower(e.KeyChar) Or Char.IsNumber(e.KeyChar) Or Char.IsPunctuation(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or Char.IsUpper(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                        e.Handled = True
                    End If
                ElseIf Char.IsDigit(e.KeyChar) Or e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = Localization.StringTable.acbo(32374) Then
                    If e.KeyChar = Localization.StringTable.acbo(32374) Then
                        If Me.Text.Length > 0 Then
                            e.Handled = False
                        Else
                            e.Handled = True
                        End If
                    ElseIf Me.Text = Localization.StringTable.acbo(8756) And e.KeyChar = Localization.StringTable.acbo(8756) Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                ElseIf Char.IsDigit(e.KeyChar) Or Char.IsLower(e.KeyChar) Or Char.IsNumber(e.KeyChar) Or Char.IsPunctuation(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or Char.IsUpper(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' 验证用户输入的IP地址是否合法.
    ''' </summary>
    ''' <param name="email">待验证的IP地址</param>
    Private Function CheckEmail(ByVal email As String) As Boolean
        Dim result As Boolean = True
        ' Empty text counts as valid, so the box can be emptied and the first key is judged on its
        ' own.
        If email = "" Then
            result = True
            Return result
        End If
        ' The text is split on dots, and more than four parts is invalid. For example, "1.2.3.4.5"
        ' gives five parts and returns False.
        Dim temp As String() = email.Split(New Char() {"."c})
        If temp.Length > 4 Then
            result = False
            Return result
        End If
        For i As Integer = 0 To temp.Length - 1
            ' Val reads only the leading number of a part, so "12a" counts as 12 and "abc" counts
            ' as 0. Only values above 255, such as "300", fail on size.
            If temp(i) = "" Or Val(temp(i)) > 255 Then
                If Val(temp(i)) > 255 Then
                    result = False
                    Return result
                End If
                ' An empty part fails when it comes first or follows another empty part. For
                ' example, ".1" fails and "1...2" fails at its third part. "1..2" passes, because
                ' its one empty part follows "1".
                If i > 0 Then
                    If temp(i - 1) = "" Then
                        result = False
                        Return result
                    End If
                Else
                    result = False
                    Return result
                End If
            End If
        Next

        Return result
    End Function
End Class
End Namespace
