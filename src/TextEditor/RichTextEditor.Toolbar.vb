' Toolbar handlers for the rich-text editor: bold, italic and underline toggles, alignment,
' bullets, font name and size entry, inserting a picture from a file, and text search. Each
' On...Clicked handler just forwards to a worker that changes the editor's selection and then
' calls UpdateSelection so the toolbar state follows. Font changes all start from the private
' GetSelectionFont, which still gives a font when the selection mixes fonts. The search text and
' flags are kept in _cachedItems and _findOptions between calls, so FindPrevious repeats whatever
' the last FindText dialog set up.
Namespace TextEditor
    Partial Friend Class RichTextEditor
        Inherits UserControl

        ''' <summary>
        ''' Search flags from the last accepted find dialog; FindText and FindPrevious both test its
        ''' Reverse bit to pick the search direction.
        ''' </summary>
        Private _findOptions As RichTextBoxFinds
        ''' <summary>
        ''' Re-entry guard for HandleFontComboChanged while it rewrites the size box's own text.
        ''' </summary>
        Private _isUpdating As Boolean
        ' The largest point size a rich-text box takes.
        Private _maxFontSize As Single = 1638
        ''' <summary>
        ''' Passed to the open dialog as its initial directory.
        ''' </summary>
        Private _fileFilter As Object

        ''' <summary>
        ''' Applies the typed size; if it is rejected, focus goes back to the size box so the entry
        ''' can be corrected.
        ''' </summary>
        Private Sub ApplyAutoFontSize(ByVal sender As Object, ByVal e As EventArgs)
            Dim applied As Boolean = TryApplyFontSize(_autoApply)
            If Not applied Then
                FocusToolStripHost(GetFontSizeToolStripComboBox(Me))
            Else
                UpdateSelection()
            End If
        End Sub

        ''' <summary>
        ''' Applies the typed size, then puts the caret at the end of the size box text.
        ''' </summary>
        Private Sub SyncFontSizeDisplay(ByVal sender As Object, ByVal e As EventArgs)
            Dim applied As Boolean = TryApplyFontSize(_autoApplyFormat)
            SetComboSelectionStart(GetFontSizeToolStripComboBox(Me), GetStringLength(GetToolStripHostText(GetFontSizeToolStripComboBox(Me))))
        End Sub

        ''' <summary>
        ''' Skips nested calls while a previous call is still restoring the box text.
        ''' </summary>
        Private Sub HandleFontComboChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim canUpdate As Boolean = Not _isUpdating
            If Not canUpdate Then Return

            Dim comboBox As ToolStripComboBox = GetFontSizeToolStripComboBox(Me)
            _isUpdating = True

            ' The text and selection are saved first because TryApplyFontSize may overwrite the
            ' box with the current size; they are put back afterwards so typing is not disturbed.
            Dim text As String = GetToolStripHostText(comboBox)
            Dim selectionStart As Integer = GetComboSelectionStart(comboBox)
            Dim selectionLength As Integer = GetComboSelectionLength(comboBox)

            Dim applied As Boolean = TryApplyFontSize(_autoApplyFormat)
            SetControlHostText(comboBox, text)
            SelectComboRange(comboBox, selectionStart, selectionLength)

            ' Cleared only after the text is restored, so if restoring raises this handler again
            ' it returns at once.
            _isUpdating = False
            comboBox = Nothing
        End Sub

        ''' <summary>
        ''' Cancels the pending operation when the size in the box cannot be applied, keeping the
        ''' user on the invalid entry.
        ''' </summary>
        Private Sub ConfirmClose(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            Dim applied As Boolean = TryApplyFontSize(_autoApply)
            If Not applied Then
                SetCancelRequested(e, True)
            End If
        End Sub

        ''' <summary>
        ''' The other style bits are kept and only Bold is flipped with Xor, e.g. Bold|Italic (3)
        ''' Xor Bold (1) gives Italic (2).
        ''' </summary>
        Private Sub ToggleBold(ByVal sender As Object, ByVal e As EventArgs)
            Dim currentFont As Font = GetSelectionFont()
            Dim hasFont As Boolean = currentFont IsNot Nothing
            If Not hasFont Then Return

            Dim newStyle As FontStyle = GetFontStyle(currentFont) Xor FontStyle.Bold
            Try
                SetSelectionFont(GetEditorTextBox(Me), New Font(CType(GetFontFamily(currentFont), FontFamily), GetFontSize(currentFont), newStyle))
            Catch ex As Exception
                PlayBeep()
            End Try
            Try
                SetButtonChecked(GetBoldToolStripButton(Me), IsFontBold(GetSelectionFont(GetEditorTextBox(Me))))
            Catch ex As Exception
                SetButtonChecked(GetBoldToolStripButton(Me), Not IsButtonChecked(GetBoldToolStripButton(Me)))
            End Try
            UpdateSelection()
        End Sub

        Private Sub OnBoldClicked(ByVal sender As Object, ByVal e As EventArgs)
            ToggleBold(sender, e)
        End Sub

        ''' <summary>
        ''' Same pattern as ToggleBold, flipping only the Italic bit.
        ''' </summary>
        Private Sub ToggleItalic(ByVal sender As Object, ByVal e As EventArgs)
            Dim currentFont As Font = GetSelectionFont()
            Dim hasFont As Boolean = currentFont IsNot Nothing
            If Not hasFont Then Return

            Dim newStyle As FontStyle = GetFontStyle(currentFont) Xor FontStyle.Italic
            Try
                SetSelectionFont(GetEditorTextBox(Me), New Font(CType(GetFontFamily(currentFont), FontFamily), GetFontSize(currentFont), newStyle))
            Catch ex As Exception
                PlayBeep()
            End Try
            Try
                SetButtonChecked(GetItalicToolStripButton(Me), IsFontItalic(GetSelectionFont(GetEditorTextBox(Me))))
            Catch ex As Exception
                SetButtonChecked(GetItalicToolStripButton(Me), Not IsButtonChecked(GetItalicToolStripButton(Me)))
            End Try
            UpdateSelection()
        End Sub

        Private Sub OnItalicClicked(ByVal sender As Object, ByVal e As EventArgs)
            ToggleItalic(sender, e)
        End Sub

        ''' <summary>
        ''' Same pattern as ToggleBold, flipping only the Underline bit.
        ''' </summary>
        Private Sub ToggleUnderline(ByVal sender As Object, ByVal e As EventArgs)
            Dim currentFont As Font = GetSelectionFont()
            Dim hasFont As Boolean = currentFont IsNot Nothing
            If Not hasFont Then Return

            Dim newStyle As FontStyle = GetFontStyle(currentFont) Xor FontStyle.Underline
            Try
                SetSelectionFont(GetEditorTextBox(Me), New Font(CType(GetFontFamily(currentFont), FontFamily), GetFontSize(currentFont), newStyle))
            Catch ex As Exception
                PlayBeep()
            End Try
            Try
                SetButtonChecked(GetUnderlineToolStripButton(Me), IsFontUnderlined(GetSelectionFont(GetEditorTextBox(Me))))
            Catch ex As Exception
                SetButtonChecked(GetUnderlineToolStripButton(Me), Not IsButtonChecked(GetUnderlineToolStripButton(Me)))
            End Try
            UpdateSelection()
        End Sub

        Private Sub OnUnderlineClicked(ByVal sender As Object, ByVal e As EventArgs)
            ToggleUnderline(sender, e)
        End Sub

        ''' <summary>
        ''' Alignment applies to the paragraphs the selection touches; the three alignment handlers
        ''' differ only in the value passed.
        ''' </summary>
        Private Sub SetAlignLeft(ByVal sender As Object, ByVal e As EventArgs)
            SetSelectionAlignment(GetEditorTextBox(Me), HorizontalAlignment.Left)
            UpdateSelection()
        End Sub

        Private Sub OnAlignLeftClicked(ByVal sender As Object, ByVal e As EventArgs)
            SetAlignLeft(sender, e)
        End Sub

        Private Sub SetAlignCenter(ByVal sender As Object, ByVal e As EventArgs)
            SetSelectionAlignment(GetEditorTextBox(Me), HorizontalAlignment.Center)
            UpdateSelection()
        End Sub

        Private Sub OnAlignCenterClicked(ByVal sender As Object, ByVal e As EventArgs)
            SetAlignCenter(sender, e)
        End Sub

        Private Sub SetAlignRight(ByVal sender As Object, ByVal e As EventArgs)
            SetSelectionAlignment(GetEditorTextBox(Me), HorizontalAlignment.Right)
            UpdateSelection()
        End Sub

        Private Sub OnAlignRightClicked(ByVal sender As Object, ByVal e As EventArgs)
            SetAlignRight(sender, e)
        End Sub

        ''' <summary>
        ''' The button state is read back from the editor after the change rather than taken from
        ''' the toggled value.
        ''' </summary>
        Private Sub ToggleBullets(ByVal sender As Object, ByVal e As EventArgs)
            SetSelectionBulleted(GetEditorTextBox(Me), Not IsSelectionBulleted(GetEditorTextBox(Me)))
            SetButtonChecked(GetBulletsToolStripButton(Me), IsSelectionBulleted(GetEditorTextBox(Me)))
            RaiseFormatChanged(sender, e)
            UpdateSelection()
        End Sub

        Private Sub OnBulletsClicked(ByVal sender As Object, ByVal e As EventArgs)
            ToggleBullets(sender, e)
        End Sub

        ''' <summary>
        ''' Inserts a picture by loading the chosen file as a Bitmap, placing it on the clipboard
        ''' and pasting it into the editor, so whatever the clipboard held before is replaced.
        ''' </summary>
        Private Sub ShowOpenFileDialog(ByVal sender As Object, ByVal e As EventArgs)
            Dim openDialog As OpenFileDialog
            Dim accepted As Boolean

            openDialog = New OpenFileDialog
            With openDialog
                SetFileDialogDefaultExt(openDialog, Localization.StringTable.GetString(37016))
                SetCheckPathExists(openDialog, True)
                SetCheckFileExists(openDialog, True)
                SetFileFilter(openDialog, Localization.StringTable.GetString(37026))
                SetInitialDirectory(openDialog, _fileFilter)
                SetRestoreDirectory(openDialog, True)
                SetShowHelp(openDialog, False)
                accepted = ShowCommonDialog(openDialog) = DialogResult.OK
                If accepted Then
                    Try
                        ' Using disposes the bitmap once the paste is done; a file that is not a
                        ' readable image throws here and ends in the beep and message below.
                        Using image As New Bitmap(CStr(GetFileName(openDialog)))
                            SetClipboardImage(image)
                            PasteSelection(GetEditorTextBox(Me))
                        End Using
                    Catch ex As Exception
                        PlayBeep()
                        ShowMessage(Localization.StringTable.GetString(37288))
                    End Try
                End If
            End With
        End Sub

        Private Sub OnOpenClicked(ByVal sender As Object, ByVal e As EventArgs)
            ShowOpenFileDialog(sender, e)
        End Sub

        ''' <summary>
        ''' Runs the find dialog with the previous search text and flags, stores what the user
        ''' accepted, then searches from the caret.
        ''' </summary>
        Private Sub FindText(ByVal sender As Object, ByVal e As EventArgs)
            Dim position As Integer = -1
            Dim findDialog As New TextFinder.FindDialog(CStr(_cachedItems), _findOptions)
            Dim result As DialogResult = ShowFormDialog(findDialog)
            Dim accepted As Boolean = result = DialogResult.OK

            If accepted Then
                _cachedItems = GetSearchState(findDialog)
                _findOptions = GetSearchFlags(findDialog)

                ' Forward searches run from the selection start to the end of the text (-1);
                ' reverse searches cover from 0 up to the selection start.
                Dim forward As Boolean = (_findOptions And RichTextBoxFinds.Reverse) = 0
                If forward Then
                    position = FindTextInEditor(GetEditorTextBox(Me), _cachedItems, GetSelectionStart(GetEditorTextBox(Me)), -1, _findOptions)
                Else
                    position = FindTextInEditor(GetEditorTextBox(Me), _cachedItems, 0, GetSelectionStart(GetEditorTextBox(Me)), _findOptions)
                End If

                Dim notFound As Boolean = position = -1
                If notFound Then
                    PlayBeep()
                    ShowMessage(Localization.StringTable.GetString(37306))
                End If

                ' Find-next is enabled only when the editor has text and the search text is not
                ' empty.
                SetToolStripItemEnabled(GetFindNextToolStripButton(Me), GetTextLength(GetEditorTextBox(Me)) > 0 AndAlso GetStringLength(_cachedItems) > 0)
            End If

            RaiseFormatChanged(sender, e)
            UpdateSelection()
        End Sub

        Private Sub OnFindClicked(ByVal sender As Object, ByVal e As EventArgs)
            FindText(sender, e)
        End Sub

        ''' <summary>
        ''' Repeats the last search, moving one character past the selection start so the match
        ''' already selected is not found again.
        ''' </summary>
        Private Sub FindPrevious(ByVal sender As Object, ByVal e As EventArgs)
            Dim position As Integer = -1
            Dim isEmpty As Boolean = IsTextEmpty(_cachedItems)

            If isEmpty Then
                PlayBeep()
            Else
                Dim forward As Boolean = (_findOptions And RichTextBoxFinds.Reverse) = 0
                If forward Then
                    ' Skips the search when no match can fit after the caret, e.g. text length 20
                    ' and search length 5 allow starts up to 15; from 16 the search is not run and
                    ' position stays -1.
                    Dim canSearch As Boolean = GetSelectionStart(GetEditorTextBox(Me)) <= GetTextLength(GetEditorTextBox(Me)) - GetStringLength(_cachedItems)
                    If canSearch Then
                        position = FindTextInEditor(GetEditorTextBox(Me), _cachedItems, GetSelectionStart(GetEditorTextBox(Me)) + 1, -1, _findOptions)
                    End If
                Else
                    ' In reverse a match must end before the caret, so the caret must be at least
                    ' the search length from the start; the range then ends one character before
                    ' the caret.
                    Dim canSearch As Boolean = GetSelectionStart(GetEditorTextBox(Me)) >= GetStringLength(_cachedItems)
                    If canSearch Then
                        position = FindTextInEditor(GetEditorTextBox(Me), _cachedItems, 0, GetSelectionStart(GetEditorTextBox(Me)) - 1, _findOptions)
                    End If
                End If

                Dim notFound As Boolean = position = -1
                If notFound Then
                    PlayBeep()
                    ShowMessage(Localization.StringTable.GetString(37326))
                End If
            End If

            RaiseFormatChanged(sender, e)
            UpdateSelection()
        End Sub

        Private Sub OnFindPreviousClicked(ByVal sender As Object, ByVal e As EventArgs)
            FindPrevious(sender, e)
        End Sub

        ''' <summary>
        ''' Applies the font name typed in the name box, but only when it matches an installed
        ''' family by CompareStrings returning 0.
        ''' </summary>
        Private Function PopulateFontFamilies(ByVal showError As Boolean) As Boolean
            Dim fontName As String = GetToolStripHostText(GetFontNameToolStripComboBox(Me))
            Dim hasName As Boolean = Not IsTextEmpty(fontName)

            If hasName Then
                Dim families As FontFamily() = GetInstalledFontFamilies()
                For index As Integer = 0 To families.Length - 1
                    Dim family As FontFamily = families(index)
                    Dim matches As Boolean = CompareStrings(GetFontFamilyName(family), fontName, False) = 0
                    If matches Then
                        Dim currentFont As Font = GetSelectionFont()
                        Dim hasFont As Boolean = currentFont IsNot Nothing
                        If hasFont Then
                            Try
                                SetSelectionFont(GetEditorTextBox(Me), New Font(fontName, GetFontSize(currentFont), GetFontStyle(currentFont)))
                            Catch ex As Exception
                                PlayBeep()
                            End Try
                        End If
                        ' Returns True on the first matching family even when there is no
                        ' selection font or the font could not be created.
                        Return True
                    End If
                Next
            End If

            ' On failure the message is shown and the name box is reset to the selection's current
            ' font name.
            If showError Then
                PlayBeep()
                ShowMessageWithCaption(Localization.StringTable.GetString(37348), Localization.StringTable.GetString(37366))
                SetControlHostText(GetFontNameToolStripComboBox(Me), GetFontName(GetSelectionFont(GetEditorTextBox(Me))))
            End If
            Return False
        End Function

        ''' <summary>
        ''' Returns True for any size that parses and lies above 0 and up to _maxFontSize, e.g.
        ''' "12.5" applies, while "0", "2000" or "abc" fail; family and style are kept from the
        ''' selection font.
        ''' </summary>
        Private Function TryApplyFontSize(ByVal showError As Boolean) As Boolean
            Dim size As Single
            Dim parsed As Boolean = Single.TryParse(CStr(GetToolStripHostText(GetFontSizeToolStripComboBox(Me))), size)

            If parsed Then
                Dim inRange As Boolean = size > 0.0F And size <= _maxFontSize
                If inRange Then
                    Dim currentFont As Font = GetSelectionFont()
                    Dim hasFont As Boolean = currentFont IsNot Nothing
                    If hasFont Then
                        Try
                            SetSelectionFont(GetEditorTextBox(Me), New Font(CType(GetFontFamily(currentFont), FontFamily), size, GetFontStyle(currentFont)))
                        Catch ex As Exception
                            PlayBeep()
                        End Try
                    End If
                    ' Success is reported even when there is no selection font or creating the
                    ' font failed, so callers only learn whether the text was a valid size.
                    Return True
                End If
            End If

            If showError Then
                PlayBeep()
                ShowMessageWithCaption(Localization.StringTable.GetString(37388), Localization.StringTable.GetString(37406))
                ' After the error the box is reset to the selection's current point size so a
                ' valid value shows again.
                Dim resetFont As Font = GetSelectionFont()
                If resetFont IsNot Nothing Then
                    SetControlHostText(GetFontSizeToolStripComboBox(Me), FloatToString(GetFontSizeInPoints(resetFont)))
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Gives a font for the selection even when it spans several fonts, in which case the
        ''' editor reports no font.
        ''' </summary>
        Private Function GetSelectionFont() As Font
            Dim selectionFont As Font = GetSelectionFont(GetEditorTextBox(Me))
            Dim isMixed As Boolean = selectionFont Is Nothing

            ' The selection is collapsed to zero length to read the font at its start, then its
            ' length is restored; layout is suspended so the temporary change does not show.
            If isMixed Then
                SuspendControlLayout(GetEditorTextBox(Me))
                Dim selectionLength As Integer = GetSelectionLength(GetEditorTextBox(Me))
                SetSelectionLength(GetEditorTextBox(Me), 0)
                selectionFont = GetSelectionFont(GetEditorTextBox(Me))
                SetSelectionLength(GetEditorTextBox(Me), selectionLength)
                ResumeControlLayout(GetEditorTextBox(Me))
            End If

            Return selectionFont
        End Function
    End Class
End Namespace
