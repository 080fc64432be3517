' Makes a ComboBox that can show a silver hint while empty, filter typed keys by a chosen text
' kind, suggest and append from its own items, and use its own five-item context menu. The hint is
' run by three handlers that share promptEnabled, promptActive and hasUserText: HandleCreated puts
' the hint in place, LostFocus records whether text was left or restores the hint, and GotFocus
' removes it. KeyPress reads TextKind on every key and, for the address kind, asks IsValidAddress
' about the text the key would produce. The constructor builds the menu items once, and the
' ShowCustomContextMenu setter attaches or detaches them.
Imports System.ComponentModel
Imports Localization
Imports TextDataType = Inputs.MenuTextBox.TextDataType

Namespace Selectors
    Partial Friend Class SearchComboBox
        Inherits ComboBox


#Region "Properties"

        ''' <summary>
        ''' 提示文本.
        ''' </summary>
        <Description("提示文本.")>
        <Category("MyCustomize")>
        <DefaultValue("")>
        Public Property PromptText As String
            Get
                Return promptTextValue
            End Get
            Set(value As String)
                ' Only stores the value; text already on screen is not changed until the next
                ' focus loss or handle creation uses the new hint.
                promptTextValue = value
            End Set
        End Property

        ''' <summary>
        ''' 提示文本开关.
        ''' </summary>
        <Description("提示文本开关.")>
        <Category("MyCustomize")>
        <DefaultValue(False)>
        Public Property ShowPromptText As Boolean
            Get
                Return promptEnabled
            End Get
            Set(value As Boolean)
                ' Only stores the flag, which the focus and handle handlers read. Turning it on
                ' after the handle exists shows the hint only after the next focus loss with an
                ' empty box.
                promptEnabled = value
            End Set
        End Property

        ''' <summary>
        ''' Backs ShowPromptText; every hint handler does nothing while this is False.
        ''' </summary>
        Private promptEnabled As Boolean = False

        ''' <summary>
        ''' 文本数据类型.
        ''' </summary>
        <Description("文本数据类型.")>
        <Category("MyCustomize")>
        <Browsable(True)>
        <DefaultValue(1)>
        Public Property TextKind As TextDataType
            Get
                Return textKindValue
            End Get
            Set(value As TextDataType)
                textKindValue = value
            End Set
        End Property

        Private promptTextValue As String = ""
        ''' <summary>
        ''' Starts True, and the shown code only ever sets it to True again, so the focus handlers'
        ''' checks on it always pass.
        ''' </summary>
        Private promptActive As Boolean = True

        ''' <summary>
        ''' Set at each focus loss. True means the box kept text, so GotFocus leaves it even when it
        ''' equals the hint; for example, typed text identical to the hint is not wiped on the next
        ''' focus.
        ''' </summary>
        Private hasUserText As Boolean = False
        ''' <summary>
        ''' The default kind, Text, is the one KeyPress does not filter.
        ''' </summary>
        Private textKindValue As TextDataType = TextDataType.Text


#End Region


#Region "Declarations"

        ''' <summary>
        ''' 是否显示自定义的右键菜单.
        ''' </summary>
        <Description("是否显示自定义的右键菜单.")>
        <Category("MyCustomize")>
        <DefaultValue(False)>
        Public Property ShowCustomContextMenu As Boolean
            Get
                Return showContextMenuValue
            End Get
            Set(value As Boolean)
                ' Acting only on a change keeps handlers from being added twice, since a second
                ' AddHandler would make one click run its handler twice.
                If showContextMenuValue <> value Then
                    showContextMenuValue = value
                    ApplyContextMenu(showContextMenuValue)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Created once and reused; ApplyContextMenu refills its items each time the menu is
        ''' enabled.
        ''' </summary>
        Dim customMenu As ContextMenuStrip = New ContextMenuStrip()

        Dim showContextMenuValue As Boolean = False
        Dim showQueryListValue As Boolean = False
        Dim menuItem1 As ToolStripMenuItem
        Dim menuItem2 As ToolStripMenuItem
        Dim menuItem3 As ToolStripMenuItem
        Dim menuItem4 As ToolStripMenuItem
        Dim menuItem5 As ToolStripMenuItem

#End Region


#Region "Method"

        ''' <summary>
        ''' 是否显示自定义的查询下拉列表.
        ''' </summary>
        <Description("是否显示自定义的查询下拉列表.")>
        <Category("MyCustomize")>
        <DefaultValue(False)>
        Public Property ShowCustomQueryList As Boolean
            Get
                Return showQueryListValue
            End Get
            Set(value As Boolean)
                ' Acts only on a change. On, suggestions and appended completions come from the
                ' combo's own Items; off turns both settings off.
                If showQueryListValue <> value Then
                    showQueryListValue = value

                    If showQueryListValue Then
                        AutoCompleteMode = AutoCompleteMode.SuggestAppend
                        AutoCompleteSource = AutoCompleteSource.ListItems
                    Else
                        AutoCompleteMode = AutoCompleteMode.None
                        AutoCompleteSource = AutoCompleteSource.None
                    End If
                End If
            End Set
        End Property

        Public Sub New()
            MyBase.New()

            ' The constructor only creates the five items and sets their name and caption from the
            ' string table; they get click handlers and a menu only when ShowCustomContextMenu
            ' becomes True.
            menuItem1 = New ToolStripMenuItem()
            menuItem1.Name = StringTable.acbo(32072)
            menuItem1.Text = StringTable.acbo(32114)

            menuItem2 = New ToolStripMenuItem()
            menuItem2.Name = StringTable.acbo(32122)
            menuItem2.Text = StringTable.acbo(32164)

            menuItem3 = New ToolStripMenuItem()
            menuItem3.Name = StringTable.acbo(32172)
            menuItem3.Text = StringTable.acbo(32214)

            menuItem4 = New ToolStripMenuItem()
            menuItem4.Name = StringTable.acbo(32222)
            menuItem4.Text = StringTable.acbo(32264)

            menuItem5 = New ToolStripMenuItem()
            menuItem5.Name = StringTable.acbo(32272)
            menuItem5.Text = StringTable.acbo(32314)
        End Sub

        ''' <summary>
        ''' 文本框获得焦点.
        ''' </summary>
        Private Sub SearchComboBox_GotFocus(sender As Object, e As System.EventArgs) Handles Me.GotFocus
            ' The hint is cleared on focus only while the box shows it and no user text was
            ' recorded at the last focus loss, so real input or text set in code is never wiped.
            If Me.promptEnabled Then
                If promptActive Then
                    If Not hasUserText AndAlso Me.Text = Me.promptTextValue Then
                        Me.Text = ""
                        Me.ForeColor = Color.Black
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' 文本框失去焦点.
        ''' </summary>
        Private Sub SearchComboBox_LostFocus(sender As Object, e As System.EventArgs) Handles Me.LostFocus
            If Me.promptEnabled Then
                If promptActive Then
                    ' Any non-empty text marks hasUserText so the next GotFocus leaves it alone;
                    ' an empty box gets the hint back in silver and clears the mark.
                    If Len(Me.Text) > 0 Then
                        hasUserText = True
                    Else
                        hasUserText = False
                        Me.Text = Me.promptTextValue
                        Me.ForeColor = Color.Silver
                    End If
                End If
            End If
        End Sub

        Private Sub SearchComboBox_HandleCreated(sender As Object, e As System.EventArgs) Handles Me.HandleCreated
            ' Shows the hint when the handle is created, so the box starts with it visible. With
            ' an empty hint, or with text already set, the text is kept and drawn in black.
            If Me.promptEnabled Then
                ' `And` and `Or` evaluate both sides here. The hint is shown only if it is
                ' non-empty and the box is either empty or holds the hint with no user text
                ' recorded; any other text takes the black branch.
                If Len(Me.promptTextValue) > 0 And (Len(Me.Text) = 0 Or (Me.Text = Me.promptTextValue And Not hasUserText)) Then
                    Me.Text = Me.promptTextValue
                    Me.ForeColor = Color.Silver
                    promptActive = True
                Else
                    Me.Text = Me.Text
                    Me.ForeColor = Color.Black
                End If
            End If
        End Sub

        ''' <summary>
        ''' 文本框输入.
        ''' </summary>
        Private Sub SearchComboBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
            Dim value As String

            ' TextDataType.Text has no case here, so every key passes unfiltered.
            Select Case Me.TextKind
                Case TextDataType.Int
                    ' Digits, backspace (Chr(8)) and the string-table character at 15102 go to the
                    ' finer checks. The 15102 character is refused once the box has text, the
                    ' 32374 character is refused if already present or while the box is empty, and
                    ' the 8756 character is refused when the text is exactly the 8756 or 32380
                    ' entry.
                    If Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8) Or CStr(e.KeyChar) = StringTable.acbo(15102) Then
                        If CStr(e.KeyChar) = StringTable.acbo(15102) And Me.Text.Length > 0 Then
                            e.Handled = True
                        ElseIf CStr(e.KeyChar) = StringTable.acbo(32374) And InStr(Me.Text, StringTable.acbo(32374)) > 0 Then
                            e.Handled = True
                        ElseIf CStr(e.KeyChar) = StringTable.acbo(32374) Then
                            If Me.Text.Length > 0 Then
                                e.Handled = False
                            Else
                                e.Handled = True
                            End If
                        ElseIf (Me.Text = StringTable.acbo(8756) Or Me.Text = StringTable.acbo(32380)) And CStr(e.KeyChar) = StringTable.acbo(8756) Then
                            e.Handled = True
                        Else
                            e.Handled = False
                        End If
                    ElseIf Char.IsDigit(e.KeyChar) Or Char.IsLower(e.KeyChar) Or Char.IsNumber(e.KeyChar) Or
                        Char.IsPunctuation(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or
                        Char.IsUpper(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                        ' Every other printable key is swallowed. Char.IsWhiteSpace also counts
                        ' Tab and Enter, so those are swallowed too; other control characters keep
                        ' Handled False and pass.
                        e.Handled = True
                    End If

                Case TextDataType.Money
                    ' Same rules as Int, except that the 32374 character is also let through the
                    ' outer test, so one occurrence of it after some text is accepted.
                    If Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8) Or CStr(e.KeyChar) = StringTable.acbo(32374) Or CStr(e.KeyChar) = StringTable.acbo(15102) Then
                        If CStr(e.KeyChar) = StringTable.acbo(15102) And Me.Text.Length > 0 Then
                            e.Handled = True
                        ElseIf CStr(e.KeyChar) = StringTable.acbo(32374) And InStr(Me.Text, StringTable.acbo(32374)) > 0 Then
                            e.Handled = True
                        ElseIf CStr(e.KeyChar) = StringTable.acbo(32374) Then
                            If Me.Text.Length > 0 Then
                                e.Handled = False
                            Else
                                e.Handled = True
                            End If
                        ElseIf (Me.Text = StringTable.acbo(8756) Or Me.Text = StringTable.acbo(32380)) And CStr(e.KeyChar) = StringTable.acbo(8756) Then
                            e.Handled = True
                        Else
                            e.Handled = False
                        End If
                    ElseIf Char.IsDigit(e.KeyChar) Or Char.IsLower(e.KeyChar) Or Char.IsNumber(e.KeyChar) Or
                        Char.IsPunctuation(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or
                        Char.IsUpper(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                        e.Handled = True
                    End If

                Case TextDataType.Emial
                    ' The candidate text is the current text with the key in place of the selection.
                    value = Me.Text
                    value = value.Remove(Me.SelectionStart, Me.SelectionLength).Insert(Me.SelectionStart, e.KeyChar.ToString())

                    If Not IsValidAddress(value) Then
                        If Char.IsDigit(e.KeyChar) Or Char.IsLower(e.KeyChar) Or Char.IsNumber(e.KeyChar) Or
                            Char.IsPunctuation(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or
                            Char.IsUpper(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                            e.Handled = True
                        End If
                    ElseIf Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8) Or CStr(e.KeyChar) = StringTable.acbo(32374) Then
                        If CStr(e.KeyChar) = StringTable.acbo(32374) Then
                            If Me.Text.Length > 0 Then
                                e.Handled = False
                            Else
                                e.Handled = True
                            End If
                        ElseIf Me.Text = StringTable.acbo(8756) And CStr(e.KeyChar) = StringTable.acbo(8756) Then
                            e.Handled = True
                        Else
                            e.Handled = False
                        End If
                    ElseIf Char.IsDigit(e.KeyChar) Or Char.IsLower(e.KeyChar) Or Char.IsNumber(e.KeyChar) Or
                        Char.IsPunctuation(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or
                        Char.IsUpper(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                        e.Handled = True
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Judges text split on dots. Example: "192.168.1." has four parts, the last one empty
        ''' after a non-empty part, so it is valid; "256" and "1.2.3.4.5" are invalid. Val gives 0
        ''' for a non-numeric part, so "a" passes this test.
        ''' </summary>
        Private Function IsValidAddress(value As String) As Boolean
            Dim result As Boolean
            result = True

            If value = "" Then
                result = False
            Else
                Dim parts() As String

                parts = value.Split(New Char() {"."c})

                ' More than four dot-separated parts can never be valid.
                If parts.Length > 4 Then
                    result = False
                Else
                    For i As Integer = 0 To parts.Length - 1
                        ' A part above 255 fails. An empty first part fails, so ".1" is refused.
                        ' Any later empty part is accepted only if the part before it is
                        ' non-empty, which allows a trailing dot while typing but refuses "1..".
                        If parts(i) = "" Or Val(parts(i)) > 255 Then
                            If Val(parts(i)) > 255 Then
                                Return False
                            ElseIf i > 0 Then
                                If parts(i - 1) = "" Then
                                    Return False
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Next
                End If
            End If

            ' Stays True when no check returned early.
            Return result
        End Function

        ''' <summary>
        ''' Enabling clears the strip and re-adds items 1 to 5 in that order, each with its click
        ''' handler, then assigns the strip to the control. Disabling removes the handlers and
        ''' detaches the strip but leaves the items in customMenu.
        ''' </summary>
        Private Sub ApplyContextMenu(enabled As Boolean)
            If enabled Then
                customMenu.Items.Clear()

                AddHandler menuItem1.Click, AddressOf MenuItem1_Click
                customMenu.Items.Add(menuItem1)
                AddHandler menuItem2.Click, AddressOf MenuItem2_Click
                customMenu.Items.Add(menuItem2)
                AddHandler menuItem3.Click, AddressOf MenuItem3_Click
                customMenu.Items.Add(menuItem3)
                AddHandler menuItem4.Click, AddressOf MenuItem4_Click
                customMenu.Items.Add(menuItem4)
                AddHandler menuItem5.Click, AddressOf MenuItem5_Click
                customMenu.Items.Add(menuItem5)

                Me.ContextMenuStrip = customMenu
            Else
                RemoveHandler menuItem1.Click, AddressOf MenuItem1_Click
                RemoveHandler menuItem2.Click, AddressOf MenuItem2_Click
                RemoveHandler menuItem3.Click, AddressOf MenuItem3_Click
                RemoveHandler menuItem4.Click, AddressOf MenuItem4_Click
                RemoveHandler menuItem5.Click, AddressOf MenuItem5_Click

                Me.ContextMenuStrip = Nothing
            End If
        End Sub


        ''' <summary>
        ''' Sends the string-table key sequence at 32322 through SendKeys, so the keys reach
        ''' whichever control has focus when they are processed.
        ''' </summary>
        Private Sub MenuItem1_Click(sender As Object, e As EventArgs)
            SendKeys.Send(StringTable.acbo(32322))
        End Sub

        ''' <summary>
        ''' Same as MenuItem1_Click, using the entry at 32330.
        ''' </summary>
        Private Sub MenuItem2_Click(sender As Object, e As EventArgs)
            SendKeys.Send(StringTable.acbo(32330))
        End Sub

        ''' <summary>
        ''' Same as MenuItem1_Click, using the entry at 32338.
        ''' </summary>
        Private Sub MenuItem3_Click(sender As Object, e As EventArgs)
            SendKeys.Send(StringTable.acbo(32338))
        End Sub

        ''' <summary>
        ''' Same as MenuItem1_Click, using the entry at 32346.
        ''' </summary>
        Private Sub MenuItem4_Click(sender As Object, e As EventArgs)
            SendKeys.Send(StringTable.acbo(32346))
        End Sub

        ''' <summary>
        ''' Same as MenuItem1_Click, using the entry at 32354.
        ''' </summary>
        Private Sub MenuItem5_Click(sender As Object, e As EventArgs)
            SendKeys.Send(StringTable.acbo(32354))
        End Sub

#End Region


    End Class
End Namespace
