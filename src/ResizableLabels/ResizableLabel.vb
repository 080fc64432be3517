' Makes a Windows Forms label that the user can drag to move, or drag from a 6-pixel bottom-right
' band to resize, and that deletes itself from a context-menu item. The edge-tracking MouseMove
' handler picks the resize mode and cursor through SetResizeMode. The other MouseMove handler
' moves or resizes according to that mode. MouseDown records the grab point and clears both flags,
' and MouseUp clears them again and returns to move mode.
Namespace ResizableLabels
    Partial Friend Class ResizableLabel
        Inherits Label

        Private _isMoving As Boolean
        Private _isResizing As Boolean
        ''' <summary>
        ''' Pointer position in label coordinates, taken at the grab or at the last resize step.
        ''' </summary>
        Private _lastX As Short
        Private _lastY As Short
        Private _deleteMenuItem As ToolStripMenuItem
        Private _contextMenu As New ContextMenuStrip()
        ''' <summary>
        ''' Object whose method is called by late binding on every mouse-down, with this label as
        ''' the argument.
        ''' </summary>
        Public LateBoundTarget As Object
        Private _resizeMode As ResizeMode = ResizeMode.None

        Private Sub Label_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
            If e.Button = MouseButtons.Left Then
                _lastX = CShort(e.X)
                _lastY = CShort(e.Y)
                _isMoving = False
                _isResizing = False
            End If
            ' Errors from focusing or from the late-bound call are swallowed, so a Nothing target
            ' or a missing method does not break the click.
            Try
                Me.Focus()
                CallByName(LateBoundTarget, Localization.StringTable.acbo(30722), CallType.Method, Me)
            Catch ex As Exception
            End Try
        End Sub

        Private Sub Label_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
            If GetResizeMode() = ResizeMode.None Then
                _isMoving = True
                Dim newLocation As New Point()
                ' During a move the grab offset stays fixed, so _lastX and _lastY are not updated.
                ' For example, grabbed at (20,10) and now at (25,12), the label shifts by (5,2),
                ' which brings the grab point back under the pointer.
                If e.Button = MouseButtons.Left And _isMoving And Not _isResizing Then
                    newLocation.X = CType(sender, Control).Location.X + (e.X - _lastX)
                    newLocation.Y = CType(sender, Control).Location.Y + (e.Y - _lastY)
                    CType(sender, Control).Location = newLocation
                End If
            Else
                _isResizing = True
                If e.Button = MouseButtons.Left And Not _isMoving And _isResizing Then
                    Dim newSize As Size
                    ' Each axis grows by the pointer's travel since the last step, but only while
                    ' the result stays above 10 pixels. For example, width 130, last X 125 and
                    ' pointer X 128 give a width of 133.
                    If CType(sender, Control).Size.Width + (e.X - _lastX) > 10 Then
                        newSize.Width = CType(sender, Control).Size.Width + (e.X - _lastX)
                    Else
                        newSize.Width = CType(sender, Control).Size.Width
                    End If
                    If CType(sender, Control).Size.Height + (e.Y - _lastY) > 10 Then
                        newSize.Height = CType(sender, Control).Size.Height + (e.Y - _lastY)
                    Else
                        newSize.Height = CType(sender, Control).Size.Height
                    End If
                    CType(sender, Control).Size = newSize
                    ' Resizing re-bases on every step because the label's origin stays put while
                    ' the pointer moves.
                    _lastX = CShort(e.X)
                    _lastY = CShort(e.Y)
                End If
            End If
        End Sub

        Private Sub Label_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
            If e.Button = MouseButtons.Left Then
                _isMoving = False
                _isResizing = False
                ' Resetting the mode also restores the SizeAll move cursor.
                SetResizeMode(ResizeMode.None)
            End If
        End Sub

        ''' <summary>
        ''' Starts as a fixed-size 130x25 label in move mode, with a one-item context menu wired to
        ''' DeleteMenuItem_Click.
        ''' </summary>
        Public Sub New()
            oki(Me)
            Me.BackColor = Color.Tomato
            Me.Cursor = Cursors.SizeAll
            Me.Size = New Size(130, 25)
            Me.TextAlign = ContentAlignment.MiddleLeft
            _deleteMenuItem = New ToolStripMenuItem()
            _deleteMenuItem.Name = Localization.StringTable.acbo(30758)
            _deleteMenuItem.Text = Localization.StringTable.acbo(30800)
            _contextMenu.Items.Clear()
            AddHandler _deleteMenuItem.Click, AddressOf DeleteMenuItem_Click
            _contextMenu.Items.Add(_deleteMenuItem)
            Me.ContextMenuStrip = _contextMenu
            Me.AutoSize = False
        End Sub

        Private Sub DeleteMenuItem_Click(sender As Object, e As EventArgs)
            ' Dispose also removes the label from its parent's controls.
            Me.Text = ""
            Me.Dispose()
        End Sub

        Public Function GetResizeMode() As ResizeMode
            Return _resizeMode
        End Function

        Public Sub SetResizeMode(value As ResizeMode)
            _resizeMode = value
            ' Opposite edges and opposite corners share a cursor, so TopLeft and BottomRight both
            ' use NWSE; None falls to SizeAll.
            Select Case value
                Case ResizeMode.Left
                    Me.Cursor = Cursors.SizeWE
                Case ResizeMode.TopLeft
                    Me.Cursor = Cursors.SizeNWSE
                Case ResizeMode.Top
                    Me.Cursor = Cursors.SizeNS
                Case ResizeMode.TopRight
                    Me.Cursor = Cursors.SizeNESW
                Case ResizeMode.Right
                    Me.Cursor = Cursors.SizeWE
                Case ResizeMode.BottomRight
                    Me.Cursor = Cursors.SizeNWSE
                Case ResizeMode.Bottom
                    Me.Cursor = Cursors.SizeNS
                Case ResizeMode.BottomLeft
                    Me.Cursor = Cursors.SizeNESW
                Case Else
                    Me.Cursor = Cursors.SizeAll
            End Select
        End Sub

        Private Sub Label_MouseMoveEdge(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
            ' Edge bands are 6 pixels wide, so for a 130x25 label the bottom-right corner is X
            ' above 124 and Y above 19. Only that corner and the interior set a mode; the other
            ' bands leave the current mode unchanged.
            If e.Location.X < 6 And e.Location.Y < 6 Then
            ElseIf e.Location.X < 6 And e.Location.Y > Me.Height - 6 Then
            ElseIf e.Location.X > Me.Width - 6 And e.Location.Y > Me.Height - 6 Then
                SetResizeMode(ResizeMode.BottomRight)
            ElseIf e.Location.X > Me.Width - 6 And e.Location.Y < 6 Then
            ElseIf e.Location.X < 6 Then
            ElseIf e.Location.X > Me.Width - 6 Then
            ElseIf e.Location.Y < 6 Then
            ElseIf e.Location.Y > Me.Height - 6 Then
            Else
                SetResizeMode(ResizeMode.None)
            End If
        End Sub
    End Class
End Namespace
