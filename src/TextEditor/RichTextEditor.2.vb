' Wraps individual Windows Forms operations in shared helpers that take Object arguments and cast
' them with DirectCast to the concrete control, dialog, font or event-args type before acting. A
' wrong type throws InvalidCastException, while Nothing passes through the cast and fails only
' when a member is used. The helpers fall into four groups: Add/Remove pairs for event wiring,
' RichTextBox selection and formatting, dialog setup and reading, and accessors that return the
' RichTextEditor's own toolbar items and dialogs. Order matters in two places:
' SuspendControlLayout must be balanced by ResumeControlLayout, and a handler is detached only by
' passing an equal delegate to the matching Remove helper.
Namespace TextEditor
    Partial Friend Class RichTextEditor
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Any ToolStripItem subclass works here, such as buttons and menu items. Each AddHandler
        ''' adds one more invocation, so attaching the same delegate twice makes it run twice per
        ''' click.
        ''' </summary>
        Friend Shared Sub AddItemClickHandler(target As Object, handler As Object)
            AddHandler DirectCast(target, ToolStripItem).Click, DirectCast(handler, EventHandler)
        End Sub

        ''' <summary>
        ''' RemoveHandler matches by delegate equality, meaning the same method on the same target
        ''' object. The delegate must therefore equal the one given to AddComboDropDownHandler.
        ''' Removing a delegate that was never attached changes nothing.
        ''' </summary>
        Friend Shared Sub RemoveComboDropDownHandler(target As Object, handler As Object)
            RemoveHandler DirectCast(target, ToolStripComboBox).DropDown, DirectCast(handler, EventHandler)
        End Sub

        ''' <summary>
        ''' ToolStripControlHost raises Leave and Validating on behalf of the control it hosts, so
        ''' these follow focus leaving the hosted combo box.
        ''' </summary>
        Friend Shared Sub RemoveHostLeaveHandler(target As Object, handler As Object)
            RemoveHandler DirectCast(target, ToolStripControlHost).Leave, DirectCast(handler, EventHandler)
        End Sub

        Friend Shared Sub RemoveComboSelectedIndexHandler(target As Object, handler As Object)
            RemoveHandler DirectCast(target, ToolStripComboBox).SelectedIndexChanged, DirectCast(handler, EventHandler)
        End Sub

        ''' <summary>
        ''' ToolStripComboBox derives from ToolStripItem, so this overload also covers combo boxes
        ''' on the strip.
        ''' </summary>
        Friend Shared Sub RemoveItemTextChangedHandler(target As Object, handler As Object)
            RemoveHandler DirectCast(target, ToolStripItem).TextChanged, DirectCast(handler, EventHandler)
        End Sub

        ''' <summary>
        ''' Validating uses CancelEventHandler, not EventHandler, so passing a plain EventHandler
        ''' fails in the cast.
        ''' </summary>
        Friend Shared Sub RemoveHostValidatingHandler(target As Object, handler As Object)
            RemoveHandler DirectCast(target, ToolStripControlHost).Validating, DirectCast(handler, System.ComponentModel.CancelEventHandler)
        End Sub

        Friend Shared Sub AddComboDropDownHandler(target As Object, handler As Object)
            AddHandler DirectCast(target, ToolStripComboBox).DropDown, DirectCast(handler, EventHandler)
        End Sub

        Friend Shared Sub AddHostLeaveHandler(target As Object, handler As Object)
            AddHandler DirectCast(target, ToolStripControlHost).Leave, DirectCast(handler, EventHandler)
        End Sub

        Friend Shared Sub AddComboSelectedIndexHandler(target As Object, handler As Object)
            AddHandler DirectCast(target, ToolStripComboBox).SelectedIndexChanged, DirectCast(handler, EventHandler)
        End Sub

        Friend Shared Sub AddItemTextChangedHandler(target As Object, handler As Object)
            AddHandler DirectCast(target, ToolStripItem).TextChanged, DirectCast(handler, EventHandler)
        End Sub

        ''' <summary>
        ''' A handler attached here can call SetCancelRequested to keep focus in the hosted control.
        ''' </summary>
        Friend Shared Sub AddHostValidatingHandler(target As Object, handler As Object)
            AddHandler DirectCast(target, ToolStripControlHost).Validating, DirectCast(handler, System.ComponentModel.CancelEventHandler)
        End Sub

        ''' <summary>
        ''' The KeyEventArgs delivered to this handler are what IsControlKeyPressed,
        ''' GetPressedKeyCode and SetSuppressKeyPress read and write.
        ''' </summary>
        Friend Shared Sub RemoveControlKeyDownHandler(target As Object, handler As Object)
            RemoveHandler DirectCast(target, Control).KeyDown, DirectCast(handler, KeyEventHandler)
        End Sub

        ''' <summary>
        ''' SelectionChanged exists only on RichTextBox. It fires when the caret moves as well as
        ''' when a range is selected.
        ''' </summary>
        Friend Shared Sub RemoveSelectionChangedHandler(target As Object, handler As Object)
            RemoveHandler DirectCast(target, RichTextBox).SelectionChanged, DirectCast(handler, EventHandler)
        End Sub

        ''' <summary>
        ''' Takes a Control such as the RichTextBox itself, unlike RemoveItemTextChangedHandler,
        ''' which takes a ToolStripItem.
        ''' </summary>
        Friend Shared Sub RemoveControlTextChangedHandler(target As Object, handler As Object)
            RemoveHandler DirectCast(target, Control).TextChanged, DirectCast(handler, EventHandler)
        End Sub

        Friend Shared Sub AddControlKeyDownHandler(target As Object, handler As Object)
            AddHandler DirectCast(target, Control).KeyDown, DirectCast(handler, KeyEventHandler)
        End Sub

        Friend Shared Sub AddSelectionChangedHandler(target As Object, handler As Object)
            AddHandler DirectCast(target, RichTextBox).SelectionChanged, DirectCast(handler, EventHandler)
        End Sub

        Friend Shared Sub AddControlTextChangedHandler(target As Object, handler As Object)
            AddHandler DirectCast(target, Control).TextChanged, DirectCast(handler, EventHandler)
        End Sub

        ''' <summary>
        ''' If one argument is Nothing the other is returned, and if both are Nothing the result is
        ''' Nothing. Otherwise the new invocation list is first's list followed by second's, so
        ''' Combine(A, B) runs A and then B.
        ''' </summary>
        Friend Shared Function CombineHandlers(first As Object, second As Object) As Object
            Return [Delegate].Combine(DirectCast(first, [Delegate]), DirectCast(second, [Delegate]))
        End Function

        ''' <summary>
        ''' Removes the last occurrence of value's invocation list from source. Remove(A+B+A, A)
        ''' leaves A+B. It returns source unchanged when value is not found, and Nothing when
        ''' nothing remains.
        ''' </summary>
        Friend Shared Function RemoveHandlers(source As Object, value As Object) As Object
            Return [Delegate].Remove(DirectCast(source, [Delegate]), DirectCast(value, [Delegate]))
        End Function

        ''' <summary>
        ''' Returns the argument as is, with no conversion.
        ''' </summary>
        Friend Shared Function UnwrapObjectValue(value As Object) As Object
            Return value
        End Function

        Friend Shared Function GetControlWidth(target As Object) As Integer
            Return DirectCast(target, Control).Width
        End Function

        ''' <summary>
        ''' Reads the same Control.Height property as ReadControlHeight.
        ''' </summary>
        Friend Shared Function GetControlHeight(target As Object) As Integer
            Return DirectCast(target, Control).Height
        End Function

        ''' <summary>
        ''' Sets location and size in one call, with x and y relative to the parent's client area.
        ''' </summary>
        Friend Shared Sub SetControlBounds(target As Object, x As Integer, y As Integer, width As Integer, height As Integer)
            DirectCast(target, Control).SetBounds(x, y, width, height)
        End Sub

        Friend Shared Function ReadControlHeight(target As Object) As Integer
            Return DirectCast(target, Control).Height
        End Function

        ''' <summary>
        ''' AutoValidate decides what a canceled Validating does; EnablePreventFocusChange keeps
        ''' focus in place. The target must be a UserControl such as RichTextEditor itself.
        ''' </summary>
        Friend Shared Sub SetAutoValidateMode(target As Object, mode As AutoValidate)
            DirectCast(target, UserControl).AutoValidate = mode
        End Sub

        ''' <summary>
        ''' Focus returns False when the control cannot take focus, for example when it is hidden or
        ''' disabled, so callers can tell whether focus actually moved.
        ''' </summary>
        Friend Shared Function FocusControl(target As Object) As Boolean
            Return DirectCast(target, Control).Focus()
        End Function

        ''' <summary>
        ''' Runs the handler synchronously on the calling thread. Invoking on Nothing throws
        ''' NullReferenceException, so the handler must be non-Nothing. The args must be an
        ''' fn.EditorEventArgs.
        ''' </summary>
        Friend Shared Sub RaiseEditorEvent(handler As Object, sender As Object, args As Object)
            DirectCast(handler, EditorEventHandler).Invoke(sender, DirectCast(args, fn.EditorEventArgs))
        End Sub

        ''' <summary>
        ''' Returns whatever GetSnippet yields, typed as Object.
        ''' </summary>
        Friend Shared Function GetEventArgsValue(args As Object) As Object
            Return DirectCast(args, fn.EditorEventArgs).GetSnippet()
        End Function

        ''' <summary>
        ''' Returns True for both Nothing and "", so callers need no separate Nothing check.
        ''' </summary>
        Friend Shared Function IsTextEmpty(value As Object) As Boolean
            Return String.IsNullOrEmpty(DirectCast(value, String))
        End Function

        Friend Shared Function IsControlKeyPressed(args As Object) As Boolean
            Return DirectCast(args, KeyEventArgs).Control
        End Function

        Friend Shared Function IsAltKeyPressed(args As Object) As Boolean
            Return DirectCast(args, KeyEventArgs).Alt
        End Function

        ''' <summary>
        ''' KeyCode has the modifier bits stripped. For Ctrl+F it is Keys.F, while
        ''' IsControlKeyPressed reports True.
        ''' </summary>
        Friend Shared Function GetPressedKeyCode(args As Object) As Keys
            Return DirectCast(args, KeyEventArgs).KeyCode
        End Function

        Friend Shared Function IsShiftKeyPressed(args As Object) As Boolean
            Return DirectCast(args, KeyEventArgs).Shift
        End Function

        ''' <summary>
        ''' Setting SuppressKeyPress to True also sets Handled, so neither KeyPress nor the
        ''' control's default handling of the key runs.
        ''' </summary>
        Friend Shared Sub SetSuppressKeyPress(args As Object, suppress As Boolean)
            DirectCast(args, KeyEventArgs).SuppressKeyPress = suppress
        End Sub

        ''' <summary>
        ''' Replaces the selected range with plain text, or inserts at the caret when
        ''' SelectionLength is 0.
        ''' </summary>
        Friend Shared Sub SetSelectedText(editor As Object, value As Object)
            DirectCast(editor, RichTextBox).SelectedText = DirectCast(value, String)
        End Sub

        ''' <summary>
        ''' Returns RTF for just the selected range, which SetSelectedRtf can insert elsewhere with
        ''' its formatting kept.
        ''' </summary>
        Friend Shared Function GetSelectedRtf(editor As Object) As Object
            Return DirectCast(editor, RichTextBox).SelectedRtf
        End Function

        ''' <summary>
        ''' Returns -1 when ch is absent. Together with the two substring helpers this splits around
        ''' the last occurrence. For "a.b.c" and '.', it returns 3, SubstringByLength(s, 0, 3) gives
        ''' "a.b" and SubstringFrom(s, 4) gives "c".
        ''' </summary>
        Friend Shared Function FindLastIndexOfChar(value As Object, ch As Char) As Integer
            Return DirectCast(value, String).LastIndexOf(ch)
        End Function

        ''' <summary>
        ''' Throws ArgumentOutOfRangeException when either index is negative or startIndex + length
        ''' exceeds the string's length.
        ''' </summary>
        Friend Shared Function SubstringByLength(value As Object, startIndex As Integer, length As Integer) As Object
            Return DirectCast(value, String).Substring(startIndex, length)
        End Function

        ''' <summary>
        ''' A startIndex equal to the length returns "", so "abc" from 3 gives "". One position
        ''' further throws.
        ''' </summary>
        Friend Shared Function SubstringFrom(value As Object, startIndex As Integer) As Object
            Return DirectCast(value, String).Substring(startIndex)
        End Function

        ''' <summary>
        ''' String.Concat treats Nothing as an empty string: ("a", Nothing, "c") gives "ac".
        ''' </summary>
        Friend Shared Function ConcatThreeStrings(first As Object, second As Object, third As Object) As Object
            Return String.Concat(DirectCast(first, String), DirectCast(second, String), DirectCast(third, String))
        End Function

        ''' <summary>
        ''' The value must be RTF markup; text that is not valid RTF raises ArgumentException.
        ''' </summary>
        Friend Shared Sub SetSelectedRtf(editor As Object, value As Object)
            DirectCast(editor, RichTextBox).SelectedRtf = DirectCast(value, String)
        End Sub

        ''' <summary>
        ''' Accepts any TextBoxBase. With no selection this is the caret index.
        ''' </summary>
        Friend Shared Function GetSelectionStart(editor As Object) As Integer
            Return DirectCast(editor, TextBoxBase).SelectionStart
        End Function

        Friend Shared Function GetSelectionLength(editor As Object) As Integer
            Return DirectCast(editor, RichTextBox).SelectionLength
        End Function

        ''' <summary>
        ''' A start beyond the text places the caret at the end instead of throwing, while a
        ''' negative start throws ArgumentOutOfRangeException.
        ''' </summary>
        Friend Shared Sub SelectTextRange(editor As Object, start As Integer, length As Integer)
            DirectCast(editor, TextBoxBase).Select(start, length)
        End Sub

        Friend Shared Sub ResumeControlLayout(target As Object)
            DirectCast(target, Control).ResumeLayout()
        End Sub

        ''' <summary>
        ''' SelectionFont is Nothing when the selection spans more than one font, so the font
        ''' readers below can receive Nothing.
        ''' </summary>
        Friend Shared Function GetSelectionFont(editor As Object) As Object
            Return DirectCast(editor, RichTextBox).SelectionFont
        End Function

        Friend Shared Function GetFontName(fontValue As Object) As Object
            Return DirectCast(fontValue, Font).Name
        End Function

        ''' <summary>
        ''' SizeInPoints converts from the font's Unit, whereas GetFontSize returns Size in that
        ''' Unit. For a Pixel font at 96 DPI, a Size of 16 gives 12 points.
        ''' </summary>
        Friend Shared Function GetFontSizeInPoints(fontValue As Object) As Single
            Return DirectCast(fontValue, Font).SizeInPoints
        End Function

        ''' <summary>
        ''' CStr formats with the current culture, so 10.5 becomes "10.5" or "10,5" depending on the
        ''' decimal separator in effect.
        ''' </summary>
        Friend Shared Function FloatToString(value As Single) As Object
            Return CStr(value)
        End Function

        ''' <summary>
        ''' Bold, Italic and Underline each read one flag of Font.Style; GetFontStyle returns all
        ''' the flags together.
        ''' </summary>
        Friend Shared Function IsFontBold(fontValue As Object) As Boolean
            Return DirectCast(fontValue, Font).Bold
        End Function

        ''' <summary>
        ''' Sets Checked rather than toggling it, so the button ends up in exactly the state passed.
        ''' </summary>
        Friend Shared Sub SetButtonChecked(button As Object, isChecked As Boolean)
            DirectCast(button, ToolStripButton).Checked = isChecked
        End Sub

        Friend Shared Function IsFontItalic(fontValue As Object) As Boolean
            Return DirectCast(fontValue, Font).Italic
        End Function

        Friend Shared Function IsFontUnderlined(fontValue As Object) As Boolean
            Return DirectCast(fontValue, Font).Underline
        End Function

        ''' <summary>
        ''' Alignment and bullets are paragraph properties, so they apply to every paragraph the
        ''' selection touches.
        ''' </summary>
        Friend Shared Function GetSelectionAlignment(editor As Object) As HorizontalAlignment
            Return DirectCast(editor, RichTextBox).SelectionAlignment
        End Function

        Friend Shared Function IsSelectionBulleted(editor As Object) As Boolean
            Return DirectCast(editor, RichTextBox).SelectionBullet
        End Function

        ''' <summary>
        ''' TextLength gives the character count without building the Text string.
        ''' </summary>
        Friend Shared Function GetTextLength(editor As Object) As Integer
            Return DirectCast(editor, RichTextBox).TextLength
        End Function

        Friend Shared Function GetStringLength(value As Object) As Integer
            Return DirectCast(value, String).Length
        End Function

        ''' <summary>
        ''' Like RaiseEditorEvent, but for a plain EventHandler with EventArgs; the handler must not
        ''' be Nothing.
        ''' </summary>
        Friend Shared Sub InvokeEventHandler(handler As Object, sender As Object, args As Object)
            DirectCast(handler, EventHandler).Invoke(sender, DirectCast(args, EventArgs))
        End Sub

        ''' <summary>
        ''' Copy, Cut and Paste go through the system clipboard. Undo works on any TextBoxBase, but
        ''' Redo below requires a RichTextBox.
        ''' </summary>
        Friend Shared Sub CopySelection(editor As Object)
            DirectCast(editor, TextBoxBase).Copy()
        End Sub

        Friend Shared Sub SelectAllText(editor As Object)
            DirectCast(editor, TextBoxBase).SelectAll()
        End Sub

        Friend Shared Sub CutSelection(editor As Object)
            DirectCast(editor, TextBoxBase).Cut()
        End Sub

        Friend Shared Sub PasteSelection(editor As Object)
            DirectCast(editor, TextBoxBase).Paste()
        End Sub

        Friend Shared Sub UndoEdit(editor As Object)
            DirectCast(editor, TextBoxBase).Undo()
        End Sub

        Friend Shared Sub RedoEdit(editor As Object)
            DirectCast(editor, RichTextBox).Redo()
        End Sub

        ''' <summary>
        ''' Values set on the dialog before ShowCommonDialog are its initial selection.
        ''' GetDialogFont and GetDialogColor read the user's choice afterwards.
        ''' </summary>
        Friend Shared Sub SetDialogFont(dialog As Object, fontValue As Object)
            DirectCast(dialog, FontDialog).Font = DirectCast(fontValue, Font)
        End Sub

        Friend Shared Sub SetDialogColor(dialog As Object, colorValue As Color)
            DirectCast(dialog, FontDialog).Color = colorValue
        End Sub

        ''' <summary>
        ''' Shows the dialog modally. OK means the user confirmed and Cancel means they dismissed
        ''' it, so dialog values are only meaningful after OK.
        ''' </summary>
        Friend Shared Function ShowCommonDialog(dialog As Object) As DialogResult
            Return DirectCast(dialog, CommonDialog).ShowDialog()
        End Function

        Friend Shared Function GetDialogFont(dialog As Object) As Object
            Return DirectCast(dialog, FontDialog).Font
        End Function

        Friend Shared Sub SetSelectionFont(editor As Object, fontValue As Object)
            DirectCast(editor, RichTextBox).SelectionFont = DirectCast(fontValue, Font)
        End Sub

        Friend Shared Function GetDialogColor(dialog As Object) As Color
            Return DirectCast(dialog, FontDialog).Color
        End Function

        Friend Shared Sub SetSelectionColor(editor As Object, colorValue As Color)
            DirectCast(editor, RichTextBox).SelectionColor = colorValue
        End Sub

        ''' <summary>
        ''' Goes through the instance method GetColorDialog, so every call for the same editor
        ''' returns the same ColorDialog and the last chosen Color carries over.
        ''' </summary>
        Friend Shared Function ForwardToInitializer(owner As Object) As Object
            Return DirectCast(owner, RichTextEditor).GetColorDialog()
        End Function

        Friend Shared Sub SetColorDialogColor(dialog As Object, colorValue As Color)
            DirectCast(dialog, ColorDialog).Color = colorValue
        End Sub

        Friend Shared Function GetColorDialogColor(dialog As Object) As Color
            Return DirectCast(dialog, ColorDialog).Color
        End Function

        ''' <summary>
        ''' SelectionBackColor is the highlight colour behind the selected text.
        ''' </summary>
        Friend Shared Sub SetSelectionBackColor(editor As Object, colorValue As Color)
            DirectCast(editor, RichTextBox).SelectionBackColor = colorValue
        End Sub

        Friend Shared Sub ClearComboItems(items As Object)
            DirectCast(items, ComboBox.ObjectCollection).Clear()
        End Sub

        ''' <summary>
        ''' Returns an array of the font families installed for the session. Pairing it with
        ''' GetFontFamilyName and AddComboItem fills a combo with family names.
        ''' </summary>
        Friend Shared Function GetInstalledFontFamilies() As Object
            Return FontFamily.Families
        End Function

        Friend Shared Function GetFontFamilyName(family As Object) As Object
            Return DirectCast(family, FontFamily).Name
        End Function

        ''' <summary>
        ''' Returns the zero-based index where the item was placed; with Sorted set, this need not
        ''' be the last index.
        ''' </summary>
        Friend Shared Function AddComboItem(items As Object, item As Object) As Integer
            Return DirectCast(items, ComboBox.ObjectCollection).Add(item)
        End Function

        Friend Shared Sub FocusToolStripHost(host As Object)
            DirectCast(host, ToolStripControlHost).Focus()
        End Sub

        ''' <summary>
        ''' The host's Text is the hosted control's text, so for a combo box it is whatever was
        ''' typed, not necessarily a list item.
        ''' </summary>
        Friend Shared Function GetToolStripHostText(host As Object) As Object
            Return DirectCast(host, ToolStripControlHost).Text
        End Function

        ''' <summary>
        ''' SelectionStart and SelectionLength refer to the combo box's editable text area.
        ''' </summary>
        Friend Shared Sub SetComboSelectionStart(combo As Object, start As Integer)
            DirectCast(combo, ToolStripComboBox).SelectionStart = start
        End Sub

        Friend Shared Function GetComboSelectionStart(combo As Object) As Integer
            Return DirectCast(combo, ToolStripComboBox).SelectionStart
        End Function

        Friend Shared Function GetComboSelectionLength(combo As Object) As Integer
            Return DirectCast(combo, ToolStripComboBox).SelectionLength
        End Function

        Friend Shared Sub SelectComboRange(combo As Object, start As Integer, length As Integer)
            DirectCast(combo, ToolStripComboBox).Select(start, length)
        End Sub

        ''' <summary>
        ''' Setting Cancel to True inside a Validating handler stops focus from leaving, subject to
        ''' the AutoValidate mode.
        ''' </summary>
        Friend Shared Sub SetCancelRequested(args As Object, cancel As Boolean)
            DirectCast(args, System.ComponentModel.CancelEventArgs).Cancel = cancel
        End Sub

        Friend Shared Function GetFontStyle(fontValue As Object) As FontStyle
            Return DirectCast(fontValue, Font).Style
        End Function

        Friend Shared Function GetFontFamily(fontValue As Object) As Object
            Return DirectCast(fontValue, Font).FontFamily
        End Function

        ''' <summary>
        ''' Size is measured in the font's own Unit, not necessarily in points.
        ''' </summary>
        Friend Shared Function GetFontSize(fontValue As Object) As Single
            Return DirectCast(fontValue, Font).Size
        End Function

        Friend Shared Function IsButtonChecked(button As Object) As Boolean
            Return DirectCast(button, ToolStripButton).Checked
        End Function

        Friend Shared Sub SetSelectionAlignment(editor As Object, alignment As HorizontalAlignment)
            DirectCast(editor, RichTextBox).SelectionAlignment = alignment
        End Sub

        Friend Shared Sub SetSelectionBulleted(editor As Object, bulleted As Boolean)
            DirectCast(editor, RichTextBox).SelectionBullet = bulleted
        End Sub

        Friend Shared Sub SetCheckPathExists(dialog As Object, check As Boolean)
            DirectCast(dialog, FileDialog).CheckPathExists = check
        End Sub

        ''' <summary>
        ''' CheckFileExists is cast to OpenFileDialog, so a SaveFileDialog fails here, while the
        ''' other file settings accept any FileDialog.
        ''' </summary>
        Friend Shared Sub SetCheckFileExists(dialog As Object, check As Boolean)
            DirectCast(dialog, OpenFileDialog).CheckFileExists = check
        End Sub

        ''' <summary>
        ''' Filter takes description and pattern pairs separated by '|', as in "Rich Text|*.rtf|All
        ''' files|*.*". An odd number of parts raises ArgumentException.
        ''' </summary>
        Friend Shared Sub SetFileFilter(dialog As Object, filter As Object)
            DirectCast(dialog, FileDialog).Filter = DirectCast(filter, String)
        End Sub

        Friend Shared Sub SetInitialDirectory(dialog As Object, directory As Object)
            DirectCast(dialog, FileDialog).InitialDirectory = DirectCast(directory, String)
        End Sub

        ''' <summary>
        ''' True puts the process's current directory back after the dialog closes.
        ''' </summary>
        Friend Shared Sub SetRestoreDirectory(dialog As Object, restore As Boolean)
            DirectCast(dialog, FileDialog).RestoreDirectory = restore
        End Sub

        Friend Shared Sub SetShowHelp(dialog As Object, show As Boolean)
            DirectCast(dialog, FileDialog).ShowHelp = show
        End Sub

        Friend Shared Function GetFileName(dialog As Object) As Object
            Return DirectCast(dialog, FileDialog).FileName
        End Function

        ''' <summary>
        ''' Replaces the clipboard contents; Clipboard requires an STA thread and rejects Nothing
        ''' with ArgumentNullException.
        ''' </summary>
        Friend Shared Sub SetClipboardImage(image As Object)
            Clipboard.SetImage(DirectCast(image, Image))
        End Sub

        ''' <summary>
        ''' With no buttons specified, the message box shows only OK, so the result is OK.
        ''' </summary>
        Friend Shared Function ShowMessage(message As Object) As DialogResult
            Return MessageBox.Show(DirectCast(message, String))
        End Function

        ''' <summary>
        ''' Closing a modally shown form hides it rather than disposing it, so the same instance can
        ''' still be read after ShowDialog returns.
        ''' </summary>
        Friend Shared Function ShowFormDialog(dialogForm As Object) As DialogResult
            Return DirectCast(dialogForm, Form).ShowDialog()
        End Function

        Friend Shared Function GetSearchState(dialog As Object) As Object
            Return DirectCast(dialog, TextFinder.FindDialog).SearchText()
        End Function

        ''' <summary>
        ''' Returns the RichTextBoxFinds flags that the dialog builds, the same type
        ''' FindTextInEditor takes as options.
        ''' </summary>
        Friend Shared Function GetSearchFlags(dialog As Object) As RichTextBoxFinds
            Return DirectCast(dialog, TextFinder.FindDialog).FindOptions()
        End Function

        ''' <summary>
        ''' Returns -1 when no match exists. An endPosition of -1 searches to the end of the text.
        ''' A match is selected, which Mono's Find does not do by itself.
        ''' </summary>
        Friend Shared Function FindTextInEditor(editor As Object, searchValue As Object, start As Integer, endPosition As Integer, options As RichTextBoxFinds) As Integer
            ' The selection length is the search string's length, so a match for "cat" at 10
            ' selects positions 10 to 12.
            Dim position As Integer = DirectCast(editor, RichTextBox).Find(DirectCast(searchValue, String), start, endPosition, options)
            If position >= 0 Then DirectCast(editor, RichTextBox).Select(position, DirectCast(searchValue, String).Length)
            Return position
        End Function

        ''' <summary>
        ''' StrComp returns -1, 0 or 1. With textCompare, "abc" and "ABC" give 0; with a binary
        ''' comparison they give 1 because 'a' sorts after 'A'.
        ''' </summary>
        Friend Shared Function CompareStrings(left As Object, right As Object, textCompare As Boolean) As Integer
            Return StrComp(DirectCast(left, String), DirectCast(right, String), If(textCompare, CompareMethod.Text, CompareMethod.Binary))
        End Function

        Friend Shared Function ShowMessageWithCaption(message As Object, caption As Object) As DialogResult
            Return MessageBox.Show(DirectCast(message, String), DirectCast(caption, String))
        End Function

        ''' <summary>
        ''' Changes only the length and keeps SelectionStart; a length of 0 collapses the selection
        ''' to the caret.
        ''' </summary>
        Friend Shared Sub SetSelectionLength(editor As Object, length As Integer)
            DirectCast(editor, RichTextBox).SelectionLength = length
        End Sub

        ''' <summary>
        ''' SelectionColor is Color.Empty when the selection holds more than one colour.
        ''' </summary>
        Friend Shared Function GetSelectionColor(editor As Object) As Color
            Return DirectCast(editor, RichTextBox).SelectionColor
        End Function

        ''' <summary>
        ''' Color's = operator compares the name as well as the ARGB value, so Color.Red =
        ''' Color.FromArgb(255, 0, 0) is False.
        ''' </summary>
        Friend Shared Function AreColorsEqual(first As Color, second As Color) As Boolean
            Return first = second
        End Function

        Friend Shared Function GetSelectionBackColor(editor As Object) As Color
            Return DirectCast(editor, RichTextBox).SelectionBackColor
        End Function

        ''' <summary>
        ''' ActiveControl can be a nested container rather than the innermost focused control.
        ''' </summary>
        Friend Shared Function GetActiveControl(container As Object) As Object
            Return DirectCast(container, ContainerControl).ActiveControl
        End Function

        Friend Shared Sub SetControlVisible(target As Object, isVisible As Boolean)
            DirectCast(target, Control).Visible = isVisible
        End Sub

        Friend Shared Function GetEditorText(editor As Object) As Object
            Return DirectCast(editor, RichTextBox).Text
        End Function

        ''' <summary>
        ''' Rtf is the whole document as markup; setting it replaces all content, and text that is
        ''' not valid RTF raises ArgumentException.
        ''' </summary>
        Friend Shared Function GetEditorRtf(editor As Object) As Object
            Return DirectCast(editor, RichTextBox).Rtf
        End Function

        Friend Shared Sub SetEditorRtf(editor As Object, value As Object)
            DirectCast(editor, RichTextBox).Rtf = DirectCast(value, String)
        End Sub

        Friend Shared Function GetItemText(item As Object) As Object
            Return DirectCast(item, ToolStripItem).Text
        End Function

        ''' <summary>
        ''' Val reads the leading numeric part and always treats '.' as the decimal point, whatever
        ''' the culture. It also skips spaces, so "12pt" gives 12, "1 2" gives 12 and "abc" gives 0.
        ''' </summary>
        Friend Shared Function ParseDoubleValue(value As Object) As Double
            Return Val(DirectCast(value, String))
        End Function

        ''' <summary>
        ''' Math.Round rounds halves to the even neighbour, so 10.5 gives 10 and 11.5 gives 12.
        ''' </summary>
        Friend Shared Function RoundValue(value As Double) As Double
            Return Math.Round(value)
        End Function

        ''' <summary>
        ''' SelectionIndent is a pixel offset from the left edge and applies to whole paragraphs.
        ''' </summary>
        Friend Shared Sub SetSelectionIndent(editor As Object, indent As Integer)
            DirectCast(editor, RichTextBox).SelectionIndent = indent
        End Sub

        ''' <summary>
        ''' The editor's parts, read from the control the helpers are given. CreateFontDialog hands
        ''' back the one FontDialog1, so settings made on it before ShowDialog are the ones read after.
        ''' </summary>
        Friend Shared Function GetEditorTextBox(owner As Object) As RichTextBox
            Return DirectCast(owner, RichTextEditor).Editor
        End Function

        Friend Shared Function GetToolStrip(owner As Object) As ToolStrip
            Return DirectCast(owner, RichTextEditor).ToolStrip1
        End Function

        Friend Shared Function GetFontNameToolStripComboBox(owner As Object) As ToolStripComboBox
            Return DirectCast(owner, RichTextEditor).FontNameToolStripComboBox
        End Function

        Friend Shared Function GetFontSizeToolStripComboBox(owner As Object) As ToolStripComboBox
            Return DirectCast(owner, RichTextEditor).FontSizeToolStripComboBox
        End Function

        Friend Shared Function GetBoldToolStripButton(owner As Object) As ToolStripButton
            Return DirectCast(owner, RichTextEditor).BoldToolStripButton
        End Function

        Friend Shared Function GetItalicToolStripButton(owner As Object) As ToolStripButton
            Return DirectCast(owner, RichTextEditor).ItalicToolStripButton
        End Function

        Friend Shared Function GetUnderlineToolStripButton(owner As Object) As ToolStripButton
            Return DirectCast(owner, RichTextEditor).UnderlineToolStripButton
        End Function

        Friend Shared Function GetLeftToolStripButton(owner As Object) As ToolStripButton
            Return DirectCast(owner, RichTextEditor).LeftToolStripButton
        End Function

        Friend Shared Function GetCenterToolStripButton(owner As Object) As ToolStripButton
            Return DirectCast(owner, RichTextEditor).CenterToolStripButton
        End Function

        Friend Shared Function GetRightToolStripButton(owner As Object) As ToolStripButton
            Return DirectCast(owner, RichTextEditor).RightToolStripButton
        End Function

        Friend Shared Function GetBulletsToolStripButton(owner As Object) As ToolStripButton
            Return DirectCast(owner, RichTextEditor).BulletsToolStripButton
        End Function

        Friend Shared Function GetFindToolStripButton(owner As Object) As ToolStripButton
            Return DirectCast(owner, RichTextEditor).FindToolStripButton
        End Function

        Friend Shared Function GetFindNextToolStripButton(owner As Object) As ToolStripButton
            Return DirectCast(owner, RichTextEditor).FindNextToolStripButton
        End Function

        Friend Shared Function GetSearchMenuItem(owner As Object) As ToolStripMenuItem
            Return DirectCast(owner, RichTextEditor).SearchToolStripMenuItem
        End Function

        Friend Shared Function GetFindMenuItem(owner As Object) As ToolStripMenuItem
            Return DirectCast(owner, RichTextEditor).FindToolStripMenuItem
        End Function

        Friend Shared Function GetFindNextMenuItem(owner As Object) As ToolStripMenuItem
            Return DirectCast(owner, RichTextEditor).FindNextToolStripMenuItem
        End Function

        Friend Shared Function CreateFontDialog(owner As Object) As FontDialog
            Return DirectCast(owner, RichTextEditor).FontDialog1
        End Function

        ''' <summary>
        ''' An instance member rather than a shared helper, so it returns this editor's own
        ''' ColorDialog1.
        ''' </summary>
        Friend Function GetColorDialog() As ColorDialog
            Return ColorDialog1
        End Function

        ''' <summary>
        ''' The collection is the combo box's own list, so ClearComboItems and AddComboItem change
        ''' the combo directly.
        ''' </summary>
        Friend Shared Function GetComboItems(combo As Object) As ComboBox.ObjectCollection
            Return DirectCast(combo, ToolStripComboBox).Items
        End Function

        ''' <summary>
        ''' CStr converts values that are not Strings, so a Single 12 becomes "12" where DirectCast
        ''' would throw. SetFileDialogDefaultExt converts the same way.
        ''' </summary>
        Friend Shared Sub SetControlHostText(host As Object, value As Object)
            DirectCast(host, ToolStripControlHost).Text = CStr(value)
        End Sub

        Friend Shared Sub SetMenuEnabled(item As Object, enabled As Boolean)
            DirectCast(item, ToolStripMenuItem).Enabled = enabled
        End Sub

        Friend Shared Sub SetToolStripItemEnabled(item As Object, enabled As Boolean)
            ' A disabled item is drawn greyed out and does not raise Click.
            DirectCast(item, ToolStripItem).Enabled = enabled
        End Sub

        ''' <summary>
        ''' Pair with ResumeControlLayout.
        ''' </summary>
        Friend Shared Sub SuspendControlLayout(target As Object)
            ' Suspend calls nest, and layout runs again only after an equal number of
            ' ResumeControlLayout calls.
            DirectCast(target, Control).SuspendLayout()
        End Sub

        Friend Shared Sub PlayBeep()
            ' Plays the default system sound.
            Beep()
        End Sub

        Friend Shared Sub SetFontDialogShowColor(dialog As Object, show As Boolean)
            ' When ShowColor is False the dialog shows no colour choice, so GetDialogColor returns
            ' the value set before it was shown.
            DirectCast(dialog, FontDialog).ShowColor = show
        End Sub

        Friend Shared Sub SetFileDialogDefaultExt(dialog As Object, extension As Object)
            ' The extension is given without the leading period and is appended when the entered
            ' file name has none.
            DirectCast(dialog, FileDialog).DefaultExt = CStr(extension)
        End Sub

        ''' <summary>
        ''' The signature RaiseEditorEvent casts its handler to: a sender plus an
        ''' fn.EditorEventArgs.
        ''' </summary>
        Friend Delegate Sub EditorEventHandler(sender As Object, e As fn.EditorEventArgs)
    End Class
End Namespace
