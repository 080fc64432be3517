' A Windows Forms user control that puts a rich text box under a toolstrip, keeps the toolbar and
' find items in step with the current selection, and can insert RTF snippets from keyboard
' shortcuts. Validation runs through ValidateAndRaise, then RaiseFormatChanged, which enables the
' find items, refreshes the formatting buttons through RefreshFormatControls and then raises
' FormatChanged. The font and color dialog handlers apply their result to the selection and then
' take the same RaiseFormatChanged path followed by UpdateSelection. Private Boolean flags set
' layout (_colorsApplied), the search item (_bulletsOn), one shortcut (_alignmentSet) and whether
' the font dialog offers color (_allowColorSelection).
Imports System.ComponentModel

Namespace TextEditor
    Partial Friend Class RichTextEditor
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Read as a string length in RaiseFormatChanged, so the find-next items stay disabled
        ''' while this is empty, as it is at start.
        ''' </summary>
        Private _cachedItems As Object = String.Empty
        Private _updatingFontSize As Boolean
        Private _autoApply As Boolean
        Private _autoApplyFormat As Boolean
        ''' <summary>
        ''' When set, the font dialog shows its color picker, is seeded with ResolveColor, and its
        ''' chosen color is applied to the selection on OK.
        ''' </summary>
        Private _allowColorSelection As Boolean
        ''' <summary>
        ''' Decides in ApplyLayout whether the toolstrip gets room at the top or the editor fills
        ''' the whole control.
        ''' </summary>
        Private _colorsApplied As Boolean
        ''' <summary>
        ''' The search menu item is enabled only when this is set and the editor holds text.
        ''' </summary>
        Private _bulletsOn As Boolean
        ''' <summary>
        ''' While this is false, Ctrl+Shift+L is swallowed and nothing is inserted.
        ''' </summary>
        Private _alignmentSet As Boolean

        Public Event FormatChanged As EventHandler
        ''' <summary>
        ''' Raised for each key before the built-in shortcuts, so a handler can supply a snippet
        ''' through the args; a non-empty snippet from it overrides every built-in case.
        ''' </summary>
        Public Event CurrentState As EditorEventHandler

        Private Sub HandleValidating(sender As Object, e As EventArgs)
            ValidateAndRaise(sender, e)
        End Sub

        ''' <summary>
        ''' With a 400x300 control and a 25-pixel toolstrip, the toolstrip gets (0, 0, 400, 25) and
        ''' the editor gets (0, 25, 400, 275); without the toolstrip the editor takes (0, 0, 400,
        ''' 300).
        ''' </summary>
        Private Sub ApplyLayout(sender As Object, e As EventArgs)
            If _colorsApplied Then
                SetControlBounds(GetToolStrip(Me), 0, 0, GetControlWidth(Me), GetControlHeight(GetToolStrip(Me)))
                SetControlBounds(GetEditorTextBox(Me), 0, GetControlHeight(GetToolStrip(Me)), GetControlWidth(Me), ReadControlHeight(Me) - GetControlHeight(GetToolStrip(Me)))
            Else
                SetControlBounds(GetEditorTextBox(Me), 0, 0, GetControlWidth(Me), ReadControlHeight(Me))
            End If
        End Sub

        Private Sub ValidateAndRaise(sender As Object, e As EventArgs)
            ' With EnablePreventFocusChange, a failed validation keeps focus on the control; focus
            ' then returns to the editor after listeners have run.
            SetAutoValidateMode(Me, AutoValidate.EnablePreventFocusChange)
            RaiseFormatChanged(sender, e)
            FocusControl(GetEditorTextBox(Me))
        End Sub

        Private Sub HandleLayout(sender As Object, e As EventArgs)
            ApplyLayout(sender, e)
        End Sub

        Private Sub ProcessShortcutKey(sender As Object, e As KeyEventArgs)
            Dim args As New fn.EditorEventArgs(e)
            RaiseEvent CurrentState(Me, args)
            Dim snippet As String = GetEventArgsValue(args)

            ' Built-in shortcuts are checked only when no handler supplied a snippet and Ctrl or
            ' Alt is down, so the tilde and quote cases also need one of those keys.
            If IsTextEmpty(snippet) AndAlso (IsControlKeyPressed(e) OrElse IsAltKeyPressed(e)) Then
                Select Case GetPressedKeyCode(e)
                    Case Keys.C
                        If IsControlKeyPressed(e) AndAlso IsAltKeyPressed(e) Then
                            snippet = Localization.StringTable.GetString(36998)
                        End If
                    Case Keys.L
                        If IsControlKeyPressed(e) AndAlso IsShiftKeyPressed(e) Then
                            If Not _alignmentSet Then
                                ' Blocking the key press and returning here skips both snippet
                                ' insertion and the editor's own handling of this shortcut.
                                SetSuppressKeyPress(e, True)
                                Return
                            End If
                        End If
                    Case Keys.R
                        If IsControlKeyPressed(e) AndAlso IsAltKeyPressed(e) Then
                            snippet = Localization.StringTable.GetString(37004)
                        End If
                    Case Keys.T
                        If IsControlKeyPressed(e) AndAlso IsAltKeyPressed(e) Then
                            snippet = Localization.StringTable.GetString(37010)
                        End If
                    Case Keys.Subtract, Keys.OemMinus
                        If IsControlKeyPressed(e) Then
                            If IsAltKeyPressed(e) Then
                                snippet = Localization.StringTable.GetString(36900)
                            Else
                                snippet = Localization.StringTable.GetString(36906)
                            End If
                        End If
                    Case Keys.Oemtilde
                        If IsShiftKeyPressed(e) Then
                            snippet = Localization.StringTable.GetString(36914)
                        Else
                            snippet = Localization.StringTable.GetString(36938)
                        End If
                    Case Keys.OemQuotes
                        If IsShiftKeyPressed(e) Then
                            snippet = Localization.StringTable.GetString(36956)
                        Else
                            snippet = Localization.StringTable.GetString(36980)
                        End If
                End Select
            End If

            If Not IsTextEmpty(snippet) Then
                ' Layout is suspended while the selection is cleared and rebuilt as RTF, and
                ' resumed once the caret has moved.
                SuspendControlLayout(GetEditorTextBox(Me))
                SetSelectedText(GetEditorTextBox(Me), "")
                Dim rtf As String = GetSelectedRtf(GetEditorTextBox(Me))
                ' The selected RTF is a complete RTF group, so the snippet is spliced in just
                ' before its final closing brace.
                Dim closingIndex As Integer = FindLastIndexOfChar(rtf, "}"c)
                ' The first closingIndex - 1 characters are kept, which drops the character just
                ' before the brace; with the last brace at index 50, characters 0 to 48 are kept,
                ' then the snippet, then the text from index 50 on.
                rtf = SubstringByLength(rtf, 0, closingIndex - 1) & snippet & SubstringFrom(rtf, closingIndex)
                SetSelectedRtf(GetEditorTextBox(Me), rtf)
                ' Collapses the selection to a caret placed after the inserted text.
                SelectTextRange(GetEditorTextBox(Me), GetSelectionStart(GetEditorTextBox(Me)) + GetSelectionLength(GetEditorTextBox(Me)), 0)
                ResumeControlLayout(GetEditorTextBox(Me))
                ' Suppressing the key press stops the shortcut from also typing a character.
                SetSuppressKeyPress(e, True)
            End If
        End Sub

        Private Sub RefreshFormatControls(sender As Object, e As EventArgs)
            Dim selectionFont As Font
            ' SelectionFont is Nothing when the selection mixes fonts; the name, size and style
            ' controls are then left as they were, but alignment and bullets are still refreshed.
            If GetSelectionFont(GetEditorTextBox(Me)) IsNot Nothing Then
                selectionFont = GetSelectionFont(GetEditorTextBox(Me))
                SetControlHostText(GetFontNameToolStripComboBox(Me), GetFontName(selectionFont))
                ' _isUpdating is true while the size box is written from the selection, so the
                ' box's change handler does not apply that size back to the selection.
                _isUpdating = True
                SetControlHostText(GetFontSizeToolStripComboBox(Me), FloatToString(GetFontSizeInPoints(selectionFont)))
                _isUpdating = False
                SetButtonChecked(GetBoldToolStripButton(Me), IsFontBold(selectionFont))
                SetButtonChecked(GetItalicToolStripButton(Me), IsFontItalic(selectionFont))
                SetButtonChecked(GetUnderlineToolStripButton(Me), IsFontUnderlined(selectionFont))
                selectionFont = Nothing
            End If
            SetButtonChecked(GetLeftToolStripButton(Me), GetSelectionAlignment(GetEditorTextBox(Me)) = HorizontalAlignment.Left)
            SetButtonChecked(GetCenterToolStripButton(Me), GetSelectionAlignment(GetEditorTextBox(Me)) = HorizontalAlignment.Center)
            SetButtonChecked(GetRightToolStripButton(Me), GetSelectionAlignment(GetEditorTextBox(Me)) = HorizontalAlignment.Right)
            SetButtonChecked(GetBulletsToolStripButton(Me), IsSelectionBulleted(GetEditorTextBox(Me)))
        End Sub

        Private Sub RaiseFormatChanged(sender As Object, e As EventArgs)
            Dim hasText As Boolean = GetTextLength(GetEditorTextBox(Me)) > 0
            ' The find and find-next items need text to search; find-next also needs a non-empty
            ' _cachedItems, so an empty editor disables all of these items.
            SetMenuEnabled(GetSearchMenuItem(Me), hasText AndAlso _bulletsOn)
            SetToolStripItemEnabled(GetFindToolStripButton(Me), hasText)
            SetMenuEnabled(GetFindMenuItem(Me), hasText)
            Dim canFindNext As Boolean = hasText AndAlso GetStringLength(_cachedItems) > 0
            SetToolStripItemEnabled(GetFindNextToolStripButton(Me), canFindNext)
            SetMenuEnabled(GetFindNextMenuItem(Me), canFindNext)
            ' The buttons are refreshed before FormatChanged is raised, so listeners see toolbar
            ' state that already matches the selection.
            RefreshFormatControls(sender, e)
            RaiseEvent FormatChanged(sender, e)
        End Sub

        ''' <summary>
        ''' Each of these click handlers forwards to one editor operation: copy here, then select
        ''' all, cut, paste, undo and redo in turn.
        ''' </summary>
        Private Sub HandleBoldClick(sender As Object, e As EventArgs)
            CopySelection(GetEditorTextBox(Me))
        End Sub

        Private Sub HandleItalicClick(sender As Object, e As EventArgs)
            SelectAllText(GetEditorTextBox(Me))
        End Sub

        Private Sub HandleUnderlineClick(sender As Object, e As EventArgs)
            CutSelection(GetEditorTextBox(Me))
        End Sub

        Private Sub HandleStrikeoutClick(sender As Object, e As EventArgs)
            PasteSelection(GetEditorTextBox(Me))
        End Sub

        Private Sub HandleLeftAlignClick(sender As Object, e As EventArgs)
            UndoEdit(GetEditorTextBox(Me))
        End Sub

        Private Sub HandleRightAlignClick(sender As Object, e As EventArgs)
            RedoEdit(GetEditorTextBox(Me))
        End Sub

        Private Sub CommitFormatDialog(sender As Object, e As EventArgs)
            ' The dialog opens on the current selection font, so OK without changes reapplies the
            ' same font.
            SetDialogFont(CreateFontDialog(Me), GetSelectionFont())
            SetFontDialogShowColor(CreateFontDialog(Me), _allowColorSelection)
            If _allowColorSelection Then
                SetDialogColor(CreateFontDialog(Me), ResolveColor())
            End If
            ' Cancel leaves the selection untouched and skips the format refresh.
            If ShowCommonDialog(CreateFontDialog(Me)) = DialogResult.Cancel Then
                Return
            End If
            Try
                SetSelectionFont(GetEditorTextBox(Me), GetDialogFont(CreateFontDialog(Me)))
                If _allowColorSelection Then
                    SetSelectionColor(GetEditorTextBox(Me), GetDialogColor(CreateFontDialog(Me)))
                End If
            Catch ex As Exception
                PlayBeep()
            End Try
            RaiseFormatChanged(sender, e)
            UpdateSelection()
        End Sub

        Private Sub HandleCommit(sender As Object, e As EventArgs)
            CommitFormatDialog(sender, e)
        End Sub

        ''' <summary>
        ''' Opens the color dialog on ResolveColor and applies the chosen color as the selection's
        ''' text color, then refreshes like the font dialog does.
        ''' </summary>
        Private Sub ConfirmAndApply(sender As Object, e As EventArgs)
            SetColorDialogColor(ForwardToInitializer(Me), ResolveColor())
            If ShowCommonDialog(ForwardToInitializer(Me)) = DialogResult.Cancel Then
                Return
            End If
            SetSelectionColor(GetEditorTextBox(Me), GetColorDialogColor(ForwardToInitializer(Me)))
            RaiseFormatChanged(sender, e)
            UpdateSelection()
        End Sub

        ''' <summary>
        ''' Uses the same color dialog, seeded from ResolveAltColor, but applies the result as the
        ''' selection's background color.
        ''' </summary>
        Private Sub ApplyFontSelection(sender As Object, e As EventArgs)
            SetColorDialogColor(ForwardToInitializer(Me), ResolveAltColor())
            If ShowCommonDialog(ForwardToInitializer(Me)) = DialogResult.Cancel Then
                Return
            End If
            SetSelectionBackColor(GetEditorTextBox(Me), GetColorDialogColor(ForwardToInitializer(Me)))
            RaiseFormatChanged(sender, e)
            UpdateSelection()
        End Sub

        Private Sub PopulateFontFamilies(sender As Object, e As EventArgs)
            ' The items are cleared first, so repeated calls rebuild the list from the installed
            ' font families instead of adding duplicates.
            Dim items As ComboBox.ObjectCollection = GetComboItems(GetFontNameToolStripComboBox(Me))
            ClearComboItems(items)
            Dim families As FontFamily() = GetInstalledFontFamilies()
            For Each family As FontFamily In families
                AddComboItem(items, GetFontFamilyName(family))
            Next
        End Sub

        Private Sub ResetControls(sender As Object, e As EventArgs)
            ' The result picks which box gets focus next: the size box, or otherwise the font-name
            ' box again.
            If PopulateFontFamilies(_autoApply) Then
                FocusToolStripHost(GetFontSizeToolStripComboBox(Me))
            Else
                FocusToolStripHost(GetFontNameToolStripComboBox(Me))
            End If
        End Sub

        Private Sub SyncFontSizeBox(sender As Object, e As EventArgs)
            PopulateFontFamilies(_autoApplyFormat)
            ' Puts the caret at the end of the font-name text.
            SetComboSelectionStart(GetFontNameToolStripComboBox(Me), GetStringLength(GetToolStripHostText(GetFontNameToolStripComboBox(Me))))
        End Sub

        Private Sub SetToolStripComboText(sender As Object, e As EventArgs)
            ' The box's text and selection are saved before the list is rebuilt and restored after
            ' it, so what the user typed and the caret position survive the refresh.
            Dim fontComboBox As ToolStripComboBox = GetFontNameToolStripComboBox(Me)
            Dim fontText As String = GetToolStripHostText(fontComboBox)
            Dim selectionStart As Integer = GetComboSelectionStart(fontComboBox)
            Dim selectionLength As Integer = GetComboSelectionLength(fontComboBox)
            PopulateFontFamilies(_autoApplyFormat)
            SetControlHostText(fontComboBox, fontText)
            SelectComboRange(fontComboBox, selectionStart, selectionLength)
        End Sub

        Private Sub ValidateCancelable(sender As Object, e As CancelEventArgs)
            If PopulateFontFamilies(_autoApply) Then
                UpdateSelection()
            Else
                ' Cancelling validation keeps focus in the control, so the font name must be
                ' corrected before focus can move on.
                SetCancelRequested(e, True)
            End If
        End Sub

    End Class
End Namespace
