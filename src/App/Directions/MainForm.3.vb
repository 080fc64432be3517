' Shared helpers that each cast an Object argument to a WinForms or app type and then read, set or
' call one member, together with BuildReport, which gathers the form's inputs into an
' hr.BoardRecord. The Assign helpers store controls into the form's fields and the Read helpers
' return those fields, so a Read gives Nothing until its matching Assign has run. Layout changes
' are applied in a fixed order: suspend layout, add controls and set their properties, then resume
' layout so that WinForms runs the deferred layout. BuildReport reads the inputs through
' GetTextBoxText, GetComboBoxText, IsChecked and ParseValue, and ProcessResult hands a record to
' another window. Every cast is a DirectCast, so an argument of the wrong type throws
' InvalidCastException instead of being converted.
Namespace App.Directions
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Builds a new record from the current inputs on each call, with nothing cached, so two
        ''' calls reflect any edits made between them. Numeric fields go through ParseValue (Val),
        ''' so a blank box and a box holding 0 both give 0.0. "12.5 kg" gives 12.5, while "1,000"
        ''' gives 1 because Val stops at the comma whatever the culture. Text fields take the raw
        ''' Text with any leading or trailing spaces, since TrimText is not applied here.
        ''' </summary>
        Private Function BuildReport() As hr.BoardRecord
            ' Fields that are not set below keep whatever BoardRecord starts them with.
            Dim record As New hr.BoardRecord()
            ' Timestamp does not come straight from the current time. The time is first written
            ' out with the table's format string and then read back, so the record keeps only what
            ' that format string preserves.
            record.Timestamp = ToDateValue(FormatValue(aj.AppContext.CurrentTime, Localization.StringTable.GetString(6240)))
            ' Record fields do not follow the box numbers: Title is box 2, Notes box 4, Rate box
            ' 5, Weight box 3, Offset box 1, and Ratio, Scale, Margin, Padding and Depth are boxes
            ' 6 to 10. Check this mapping by hand when moving a control.
            record.Title = GetTextBoxText(Me.MyTextBox2)
            record.Notes = GetTextBoxText(Me.MyTextBox4)
            record.Rate = ParseValue(GetTextBoxText(Me.MyTextBox5))
            ' ComboBox.Text returns what is in the edit portion, which can be typed text that
            ' matches no list item. Source, Target, Owner and Region come from combo boxes 1 to 4
            ' in that order.
            record.Source = GetComboBoxText(Me.MyComboBox1)
            record.Target = GetComboBoxText(Me.MyComboBox2)
            record.Owner = GetComboBoxText(Me.MyComboBox3)
            record.Region = GetComboBoxText(Me.MyComboBox4)
            record.Weight = ParseValue(GetTextBoxText(Me.MyTextBox3))
            record.Offset = ParseValue(GetTextBoxText(Me.MyTextBox1))
            record.Ratio = ParseValue(GetTextBoxText(Me.MyTextBox6))
            record.Scale = ParseValue(GetTextBoxText(Me.MyTextBox7))
            ' Kind is chosen by first match: RadioButton1 wins, then RadioButton2. The third
            ' string covers every other state, both RadioButton3 checked and no button checked at
            ' all.
            Dim firstChecked As Boolean = IsChecked(Me.RadioButton1)
            If firstChecked Then
                record.Kind = Localization.StringTable.GetString(53444)
            Else
                Dim secondChecked As Boolean = IsChecked(Me.RadioButton2)
                If secondChecked Then
                    record.Kind = Localization.StringTable.GetString(58640)
                Else
                    ' RadioButton3 is never read in this method, so its Checked value only matters
                    ' by being neither of the first two.
                    record.Kind = Localization.StringTable.GetString(27034)
                End If
            End If
            ' Each of these assignments reads its own control independently, so their order
            ' relative to Kind has no effect on the record.
            record.Margin = ParseValue(GetTextBoxText(Me.MyTextBox8))
            record.Padding = ParseValue(GetTextBoxText(Me.MyTextBox9))
            record.Depth = ParseValue(GetTextBoxText(Me.MyTextBox10))
            Return record
        End Function

        ''' <summary>
        ''' Shared and takes no form, so it can be called before any MainForm instance exists. It
        ''' only forwards to Runtime2.Bootstrapper.Initialize.
        ''' </summary>
        Friend Shared Sub InitializeApplication()
            Runtime2.Bootstrapper.Initialize()
        End Sub

        ''' <summary>
        ''' The handler must already be a FormClosingEventHandler delegate, because DirectCast does
        ''' not convert between delegate types and a plain EventHandler throws InvalidCastException.
        ''' AddHandler does not check for duplicates, so attaching the same handler twice makes it
        ''' run twice on each closing.
        ''' </summary>
        Friend Shared Sub AttachFormClosingHandler(target As Object, handler As Object)
            AddHandler DirectCast(target, Form).FormClosing, DirectCast(handler, FormClosingEventHandler)
        End Sub

        ''' <summary>
        ''' Same rules as AttachFormClosingHandler, but for Load, and the handler must be an
        ''' EventHandler. Load is raised before the form is first shown, so a handler attached after
        ''' that point never runs for this form.
        ''' </summary>
        Friend Shared Sub AttachLoadHandler(target As Object, handler As Object)
            AddHandler DirectCast(target, Form).Load, DirectCast(handler, EventHandler)
        End Sub

        ''' <summary>
        ''' Returns a constant and keeps no state, so a branch tested on this helper or on
        ''' IsAlwaysFalse always goes the same way.
        ''' </summary>
        Friend Shared Function IsAlwaysTrue() As Boolean
            Return True
        End Function

        Friend Shared Function IsAlwaysFalse() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Works with any IDisposable, not only controls. A target that does not implement it
        ''' throws InvalidCastException, and Nothing throws NullReferenceException at the Dispose
        ''' call.
        ''' </summary>
        Friend Shared Sub DisposeComponent(target As Object)
            DirectCast(target, IDisposable).Dispose()
        End Sub

        ''' <summary>
        ''' Form.Dispose(Boolean) is Protected, and MyBase is usable only inside an instance member,
        ''' so the Shared DisposeForm reaches the base disposal through this private wrapper. The
        ''' call goes straight to the base class, so any Dispose(Boolean) override in MainForm
        ''' itself is not run by this path.
        ''' </summary>
        Private Sub DisposeBase(disposing As Boolean)
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' In the standard dispose pattern, true also releases managed resources such as child
        ''' controls, and false is the finalizer path.
        ''' </summary>
        Friend Shared Sub DisposeForm(target As Object, disposing As Boolean)
            DirectCast(target, MainForm).DisposeBase(disposing)
        End Sub

        ''' <summary>
        ''' Goes through the private SetBackgroundWorker, whereas the other Assign helpers write
        ''' their field directly.
        ''' </summary>
        Friend Shared Sub AssignBackgroundWorker(target As Object, value As Object)
            DirectCast(target, MainForm).SetBackgroundWorker(DirectCast(value, System.ComponentModel.BackgroundWorker))
        End Sub

        ''' <summary>
        ''' Each Assign helper stores one control into its form field. The value must already be of
        ''' the field's type (Panel, Label, MenuTextBox and so on) or the cast throws, and Nothing
        ''' is stored as Nothing. Assigning again replaces the field's reference but leaves the old
        ''' control in whatever Controls collection it was added to.
        ''' </summary>
        Friend Shared Sub AssignPanel1(target As Object, value As Object)
            DirectCast(target, MainForm).Panel1 = DirectCast(value, Panel)
        End Sub

        Friend Shared Sub AssignLabel18(target As Object, value As Object)
            DirectCast(target, MainForm).Label18 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLabel17(target As Object, value As Object)
            DirectCast(target, MainForm).Label17 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLabel16(target As Object, value As Object)
            DirectCast(target, MainForm).Label16 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLabel15(target As Object, value As Object)
            DirectCast(target, MainForm).Label15 = DirectCast(value, Label)
        End Sub

        ''' <summary>
        ''' MyTextBox10 is the source of Depth in BuildReport. If it is still Nothing when that
        ''' method runs, the Text read throws NullReferenceException.
        ''' </summary>
        Friend Shared Sub AssignMyTextBox10(target As Object, value As Object)
            DirectCast(target, MainForm).MyTextBox10 = DirectCast(value, Inputs.MenuTextBox)
        End Sub

        Friend Shared Sub AssignLabel14(target As Object, value As Object)
            DirectCast(target, MainForm).Label14 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignMyTextBox9(target As Object, value As Object)
            DirectCast(target, MainForm).MyTextBox9 = DirectCast(value, Inputs.MenuTextBox)
        End Sub

        Friend Shared Sub AssignLabel13(target As Object, value As Object)
            DirectCast(target, MainForm).Label13 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignMyTextBox8(target As Object, value As Object)
            DirectCast(target, MainForm).MyTextBox8 = DirectCast(value, Inputs.MenuTextBox)
        End Sub

        Friend Shared Sub AssignLabel12(target As Object, value As Object)
            DirectCast(target, MainForm).Label12 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignMyTextBox7(target As Object, value As Object)
            DirectCast(target, MainForm).MyTextBox7 = DirectCast(value, Inputs.MenuTextBox)
        End Sub

        Friend Shared Sub AssignLabel11(target As Object, value As Object)
            DirectCast(target, MainForm).Label11 = DirectCast(value, Label)
        End Sub

        ''' <summary>
        ''' The four SearchComboBox fields feed Source, Target, Owner and Region in BuildReport, in
        ''' reverse of the order they are assigned here.
        ''' </summary>
        Friend Shared Sub AssignMyComboBox4(target As Object, value As Object)
            DirectCast(target, MainForm).MyComboBox4 = DirectCast(value, Selectors.SearchComboBox)
        End Sub

        Friend Shared Sub AssignMyComboBox3(target As Object, value As Object)
            DirectCast(target, MainForm).MyComboBox3 = DirectCast(value, Selectors.SearchComboBox)
        End Sub

        Friend Shared Sub AssignMyComboBox2(target As Object, value As Object)
            DirectCast(target, MainForm).MyComboBox2 = DirectCast(value, Selectors.SearchComboBox)
        End Sub

        Friend Shared Sub AssignMyComboBox1(target As Object, value As Object)
            DirectCast(target, MainForm).MyComboBox1 = DirectCast(value, Selectors.SearchComboBox)
        End Sub

        Friend Shared Sub AssignLabel6(target As Object, value As Object)
            DirectCast(target, MainForm).Label6 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLabel3(target As Object, value As Object)
            DirectCast(target, MainForm).Label3 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLabel1(target As Object, value As Object)
            DirectCast(target, MainForm).Label1 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLabel7(target As Object, value As Object)
            DirectCast(target, MainForm).Label7 = DirectCast(value, Label)
        End Sub

        ''' <summary>
        ''' Radio buttons uncheck one another only when they sit in the same container, so the three
        ''' must be added to one parent to act as one group.
        ''' </summary>
        Friend Shared Sub AssignRadioButton3(target As Object, value As Object)
            DirectCast(target, MainForm).RadioButton3 = DirectCast(value, RadioButton)
        End Sub

        Friend Shared Sub AssignRadioButton2(target As Object, value As Object)
            DirectCast(target, MainForm).RadioButton2 = DirectCast(value, RadioButton)
        End Sub

        Friend Shared Sub AssignRadioButton1(target As Object, value As Object)
            DirectCast(target, MainForm).RadioButton1 = DirectCast(value, RadioButton)
        End Sub

        Friend Shared Sub AssignMyTextBox6(target As Object, value As Object)
            DirectCast(target, MainForm).MyTextBox6 = DirectCast(value, Inputs.MenuTextBox)
        End Sub

        Friend Shared Sub AssignMyTextBox1(target As Object, value As Object)
            DirectCast(target, MainForm).MyTextBox1 = DirectCast(value, Inputs.MenuTextBox)
        End Sub

        Friend Shared Sub AssignMyTextBox3(target As Object, value As Object)
            DirectCast(target, MainForm).MyTextBox3 = DirectCast(value, Inputs.MenuTextBox)
        End Sub

        Friend Shared Sub AssignLabel10(target As Object, value As Object)
            DirectCast(target, MainForm).Label10 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLabel9(target As Object, value As Object)
            DirectCast(target, MainForm).Label9 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignLabel8(target As Object, value As Object)
            DirectCast(target, MainForm).Label8 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignSplitter2(target As Object, value As Object)
            DirectCast(target, MainForm).Splitter2 = DirectCast(value, Splitter)
        End Sub

        Friend Shared Sub AssignLblSearch(target As Object, value As Object)
            DirectCast(target, MainForm).lblSearch = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignMyTextBox5(target As Object, value As Object)
            DirectCast(target, MainForm).MyTextBox5 = DirectCast(value, Inputs.MenuTextBox)
        End Sub

        Friend Shared Sub AssignLabel5(target As Object, value As Object)
            DirectCast(target, MainForm).Label5 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignMyTextBox4(target As Object, value As Object)
            DirectCast(target, MainForm).MyTextBox4 = DirectCast(value, Inputs.MenuTextBox)
        End Sub

        Friend Shared Sub AssignLabel4(target As Object, value As Object)
            DirectCast(target, MainForm).Label4 = DirectCast(value, Label)
        End Sub

        Friend Shared Sub AssignMyTextBox2(target As Object, value As Object)
            DirectCast(target, MainForm).MyTextBox2 = DirectCast(value, Inputs.MenuTextBox)
        End Sub

        Friend Shared Sub AssignLabel2(target As Object, value As Object)
            DirectCast(target, MainForm).Label2 = DirectCast(value, Label)
        End Sub

        ''' <summary>
        ''' Takes an m.DirectionBoard. BsbMapControl1 below takes a q.InfoBox.
        ''' </summary>
        Friend Shared Sub AssignBsbDirectionBoard1(target As Object, value As Object)
            DirectCast(target, MainForm).BsbDirectionBoard1 = DirectCast(value, m.DirectionBoard)
        End Sub

        Friend Shared Sub AssignMtSplitter1(target As Object, value As Object)
            DirectCast(target, MainForm).MtSplitter1 = DirectCast(value, Splitters.ThreeDSplitter)
        End Sub

        Friend Shared Sub AssignPanel2(target As Object, value As Object)
            DirectCast(target, MainForm).Panel2 = DirectCast(value, Panel)
        End Sub

        Friend Shared Sub AssignBsbMapControl1(target As Object, value As Object)
            DirectCast(target, MainForm).BsbMapControl1 = DirectCast(value, q.InfoBox)
        End Sub

        ''' <summary>
        ''' Read helpers return the field typed as Object, so callers must cast it again. Each
        ''' returns Nothing until its Assign counterpart has stored a control.
        ''' </summary>
        Friend Shared Function ReadPanel1(target As Object) As Object
            Return DirectCast(target, MainForm).Panel1
        End Function

        ''' <summary>
        ''' Layout suspension is counted, so each SuspendLayout must be matched by one ResumeLayout
        ''' before automatic layout runs again. SuspendLayoutOfContainer makes the same call.
        ''' </summary>
        Friend Shared Sub SuspendLayoutOfControl(target As Object)
            DirectCast(target, Control).SuspendLayout()
        End Sub

        Friend Shared Function ReadPanel2(target As Object) As Object
            Return DirectCast(target, MainForm).Panel2
        End Function

        Friend Shared Sub SuspendLayoutOfContainer(target As Object)
            DirectCast(target, Control).SuspendLayout()
        End Sub

        ''' <summary>
        ''' Returns the control's live ControlCollection, so adding to it through
        ''' AddToControlCollection changes the parent at once.
        ''' </summary>
        Friend Shared Function ReadControls(target As Object) As Object
            Return DirectCast(target, Control).Controls
        End Function

        Friend Shared Function ReadLabel18(target As Object) As Object
            Return DirectCast(target, MainForm).Label18
        End Function

        ''' <summary>
        ''' Adding a control that already has a parent moves it out of that parent. Docked controls
        ''' are laid out from the end of the collection backward, so the order of these Add calls
        ''' decides which docked control claims its edge first.
        ''' </summary>
        Friend Shared Sub AddToControlCollection(target As Object, value As Object)
            DirectCast(target, Control.ControlCollection).Add(DirectCast(value, Control))
        End Sub

        Friend Shared Function ReadLabel17(target As Object) As Object
            Return DirectCast(target, MainForm).Label17
        End Function

        Friend Shared Function ReadLabel16(target As Object) As Object
            Return DirectCast(target, MainForm).Label16
        End Function

        Friend Shared Function ReadLabel15(target As Object) As Object
            Return DirectCast(target, MainForm).Label15
        End Function

        Friend Shared Function ReadMyTextBox10(target As Object) As Object
            Return DirectCast(target, MainForm).MyTextBox10
        End Function

        Friend Shared Function ReadLabel14(target As Object) As Object
            Return DirectCast(target, MainForm).Label14
        End Function

        Friend Shared Function ReadMyTextBox9(target As Object) As Object
            Return DirectCast(target, MainForm).MyTextBox9
        End Function

        Friend Shared Function ReadLabel13(target As Object) As Object
            Return DirectCast(target, MainForm).Label13
        End Function

        Friend Shared Function ReadMyTextBox8(target As Object) As Object
            Return DirectCast(target, MainForm).MyTextBox8
        End Function

        Friend Shared Function ReadLabel12(target As Object) As Object
            Return DirectCast(target, MainForm).Label12
        End Function

        Friend Shared Function ReadMyTextBox7(target As Object) As Object
            Return DirectCast(target, MainForm).MyTextBox7
        End Function

        Friend Shared Function ReadLabel11(target As Object) As Object
            Return DirectCast(target, MainForm).Label11
        End Function

        Friend Shared Function ReadMyComboBox4(target As Object) As Object
            Return DirectCast(target, MainForm).MyComboBox4
        End Function

        Friend Shared Function ReadMyComboBox3(target As Object) As Object
            Return DirectCast(target, MainForm).MyComboBox3
        End Function

        Friend Shared Function ReadMyComboBox2(target As Object) As Object
            Return DirectCast(target, MainForm).MyComboBox2
        End Function

        Friend Shared Function ReadMyComboBox1(target As Object) As Object
            Return DirectCast(target, MainForm).MyComboBox1
        End Function

        Friend Shared Function ReadLabel6(target As Object) As Object
            Return DirectCast(target, MainForm).Label6
        End Function

        Friend Shared Function ReadLabel3(target As Object) As Object
            Return DirectCast(target, MainForm).Label3
        End Function

        Friend Shared Function ReadLabel1(target As Object) As Object
            Return DirectCast(target, MainForm).Label1
        End Function

        Friend Shared Function ReadLabel7(target As Object) As Object
            Return DirectCast(target, MainForm).Label7
        End Function

        Friend Shared Function ReadRadioButton3(target As Object) As Object
            Return DirectCast(target, MainForm).RadioButton3
        End Function

        Friend Shared Function ReadRadioButton2(target As Object) As Object
            Return DirectCast(target, MainForm).RadioButton2
        End Function

        Friend Shared Function ReadRadioButton1(target As Object) As Object
            Return DirectCast(target, MainForm).RadioButton1
        End Function

        Friend Shared Function ReadMyTextBox6(target As Object) As Object
            Return DirectCast(target, MainForm).MyTextBox6
        End Function

        Friend Shared Function ReadMyTextBox1(target As Object) As Object
            Return DirectCast(target, MainForm).MyTextBox1
        End Function

        Friend Shared Function ReadMyTextBox3(target As Object) As Object
            Return DirectCast(target, MainForm).MyTextBox3
        End Function

        Friend Shared Function ReadLabel10(target As Object) As Object
            Return DirectCast(target, MainForm).Label10
        End Function

        Friend Shared Function ReadLabel9(target As Object) As Object
            Return DirectCast(target, MainForm).Label9
        End Function

        Friend Shared Function ReadLabel8(target As Object) As Object
            Return DirectCast(target, MainForm).Label8
        End Function

        Friend Shared Function ReadSplitter2(target As Object) As Object
            Return DirectCast(target, MainForm).Splitter2
        End Function

        Friend Shared Function ReadLblSearch(target As Object) As Object
            Return DirectCast(target, MainForm).lblSearch
        End Function

        Friend Shared Function ReadMyTextBox5(target As Object) As Object
            Return DirectCast(target, MainForm).MyTextBox5
        End Function

        Friend Shared Function ReadLabel5(target As Object) As Object
            Return DirectCast(target, MainForm).Label5
        End Function

        Friend Shared Function ReadMyTextBox4(target As Object) As Object
            Return DirectCast(target, MainForm).MyTextBox4
        End Function

        Friend Shared Function ReadLabel4(target As Object) As Object
            Return DirectCast(target, MainForm).Label4
        End Function

        Friend Shared Function ReadMyTextBox2(target As Object) As Object
            Return DirectCast(target, MainForm).MyTextBox2
        End Function

        Friend Shared Function ReadLabel2(target As Object) As Object
            Return DirectCast(target, MainForm).Label2
        End Function

        Friend Shared Function ReadBsbDirectionBoard1(target As Object) As Object
            Return DirectCast(target, MainForm).BsbDirectionBoard1
        End Function

        ''' <summary>
        ''' Once layout runs, Dock overrides Location and the size along the docked edge. With Fill,
        ''' the parent's client area replaces both AssignLocation and AssignSize.
        ''' </summary>
        Friend Shared Sub AssignDock(target As Object, value As DockStyle)
            DirectCast(target, Control).Dock = value
        End Sub

        Friend Shared Sub AssignLocation(target As Object, value As Point)
            DirectCast(target, Control).Location = value
        End Sub

        ''' <summary>
        ''' The value must be a String. A number or any other object throws InvalidCastException
        ''' rather than being turned into text. SetControlName below does the same with a typed
        ''' String.
        ''' </summary>
        Friend Shared Sub AssignName(target As Object, value As Object)
            DirectCast(target, Control).Name = DirectCast(value, String)
        End Sub

        Friend Shared Sub AssignSize(target As Object, value As Size)
            DirectCast(target, Control).Size = value
        End Sub

        ''' <summary>
        ''' TabIndex orders focus only among sibling controls in the same container.
        ''' </summary>
        Friend Shared Sub AssignTabIndex(target As Object, value As Integer)
            DirectCast(target, Control).TabIndex = value
        End Sub

        ''' <summary>
        ''' With AutoSize true, a Label sizes itself from its text and font, so a size given through
        ''' AssignSize is replaced.
        ''' </summary>
        Friend Shared Sub AssignLabelAutoSize(target As Object, value As Boolean)
            DirectCast(target, Label).AutoSize = value
        End Sub

        Friend Shared Function GetBlueColor() As Color
            Return Color.Blue
        End Function

        Friend Shared Sub AssignForeColor(target As Object, value As Color)
            DirectCast(target, Control).ForeColor = value
        End Sub

        Friend Shared Sub AssignLabelText(target As Object, value As Object)
            DirectCast(target, Label).Text = DirectCast(value, String)
        End Sub

        ''' <summary>
        ''' Alpha is always 255, and each component must be 0 to 255 or ArgumentException is thrown.
        ''' The result is not a named color, so MakeColorFromArgb(255, 255, 255) compares unequal to
        ''' Color.White even though the two look the same.
        ''' </summary>
        Friend Shared Function MakeColorFromArgb(red As Integer, green As Integer, blue As Integer) As Color
            Return Color.FromArgb(red, green, blue)
        End Function

        Friend Shared Sub AssignBackColor(target As Object, value As Color)
            DirectCast(target, Control).BackColor = value
        End Sub

        ''' <summary>
        ''' Cursors.Hand is a shared instance owned by the Cursors class, so code that assigns it
        ''' should not dispose it.
        ''' </summary>
        Friend Shared Function GetHandCursor() As Object
            Return Cursors.Hand
        End Function

        Friend Shared Sub AssignCursor(target As Object, value As Object)
            DirectCast(target, Control).Cursor = DirectCast(value, Cursor)
        End Sub

        Friend Shared Sub AssignFont(target As Object, value As Object)
            DirectCast(target, Control).Font = DirectCast(value, Font)
        End Sub

        Friend Shared Function GetWhiteColor() As Color
            Return Color.White
        End Function

        Friend Shared Sub AssignLabelTextAlign(target As Object, value As ContentAlignment)
            DirectCast(target, Label).TextAlign = value
        End Sub

        ''' <summary>
        ''' MaxLength limits only what the user types, and Text set in code can be longer. Zero
        ''' means the default limit, not zero characters.
        ''' </summary>
        Friend Shared Sub AssignMaxLength(target As Object, value As Integer)
            DirectCast(target, TextBoxBase).MaxLength = value
        End Sub

        ''' <summary>
        ''' Sets the HintText property rather than Text, while GetTextBoxText reads Text.
        ''' </summary>
        Friend Shared Sub AssignTextBoxText(target As Object, value As Object)
            DirectCast(target, Inputs.MenuTextBox).HintText = DirectCast(value, String)
        End Sub

        ''' <summary>
        ''' Sets ShowCustomContextMenu, and like AssignTextBoxValidationMode below it needs an
        ''' Inputs.MenuTextBox, not just any TextBox.
        ''' </summary>
        Friend Shared Sub AssignTextBoxFlag(target As Object, value As Boolean)
            DirectCast(target, Inputs.MenuTextBox).ShowCustomContextMenu = value
        End Sub

        Friend Shared Sub AssignTextBoxValidationMode(target As Object, value As Inputs.MenuTextBox.TextDataType)
            DirectCast(target, Inputs.MenuTextBox).DataType = value
        End Sub

        Friend Shared Sub AssignFormattingEnabled(target As Object, value As Boolean)
            DirectCast(target, ListControl).FormattingEnabled = value
        End Sub

        ''' <summary>
        ''' Sets PromptText rather than Text, while GetComboBoxText reads Text.
        ''' </summary>
        Friend Shared Sub AssignComboBoxText(target As Object, value As Object)
            DirectCast(target, Selectors.SearchComboBox).PromptText = DirectCast(value, String)
        End Sub

        ''' <summary>
        ''' RadioButton derives from ButtonBase, so this helper and AssignUseVisualStyleBackColor
        ''' work on the radio buttons too.
        ''' </summary>
        Friend Shared Sub AssignButtonAutoSize(target As Object, value As Boolean)
            DirectCast(target, ButtonBase).AutoSize = value
        End Sub

        Friend Shared Sub AssignUseVisualStyleBackColor(target As Object, value As Boolean)
            DirectCast(target, ButtonBase).UseVisualStyleBackColor = value
        End Sub

        ''' <summary>
        ''' With AutoCheck on, setting Checked to true clears the other radio buttons in the same
        ''' container, so the last button set to true is the one BuildReport sees.
        ''' </summary>
        Friend Shared Sub AssignRadioChecked(target As Object, value As Boolean)
            DirectCast(target, RadioButton).Checked = value
        End Sub

        Friend Shared Sub AssignRadioTabStop(target As Object, value As Boolean)
            DirectCast(target, RadioButton).TabStop = value
        End Sub

        ''' <summary>
        ''' Same as AssignDock, but the cast is to Splitter, so any other control throws
        ''' InvalidCastException.
        ''' </summary>
        Friend Shared Sub AssignSplitterDock(target As Object, value As DockStyle)
            DirectCast(target, Splitter).Dock = value
        End Sub

        ''' <summary>
        ''' A disabled control passes its state to its children, which draw disabled and take no
        ''' input even if their own Enabled is true.
        ''' </summary>
        Friend Shared Sub AssignEnabled(target As Object, value As Boolean)
            DirectCast(target, Control).Enabled = value
        End Sub

        Friend Shared Sub AssignSplitterTabStop(target As Object, value As Boolean)
            DirectCast(target, Splitter).TabStop = value
        End Sub

        ''' <summary>
        ''' The value must be an m.PlacesBoard, and it is stored in the board's BPlacesBoard
        ''' property.
        ''' </summary>
        Friend Shared Sub AssignBPlacesBoard(target As Object, value As Object)
            DirectCast(target, m.DirectionBoard).BPlacesBoard = DirectCast(value, m.PlacesBoard)
        End Sub

        Friend Shared Function ReadBsbMapControl1(target As Object) As Object
            Return DirectCast(target, MainForm).BsbMapControl1
        End Function

        ''' <summary>
        ''' Private instance setter behind AssignBackgroundWorker. It is the only code shown here
        ''' that writes BackgroundWorker1.
        ''' </summary>
        Private Sub SetBackgroundWorker(value As System.ComponentModel.BackgroundWorker)
            BackgroundWorker1 = value
        End Sub

        ''' <summary>
        ''' Returns the form's BackgroundWorker1, which is the target the worker helpers below
        ''' expect.
        ''' </summary>
        Friend Shared Function GetDesignerInstance(target As Object) As Object
            Return DirectCast(target, MainForm).BackgroundWorker1
        End Function

        ''' <summary>
        ''' If this is false, calling ReportProgress on the worker throws InvalidOperationException.
        ''' </summary>
        Friend Shared Sub SetWorkerReportsProgress(target As Object, value As Boolean)
            DirectCast(target, System.ComponentModel.BackgroundWorker).WorkerReportsProgress = value
        End Sub

        ''' <summary>
        ''' If this is false, calling CancelAsync on the worker throws InvalidOperationException.
        ''' </summary>
        Friend Shared Sub SetWorkerSupportsCancellation(target As Object, value As Boolean)
            DirectCast(target, System.ComponentModel.BackgroundWorker).WorkerSupportsCancellation = value
        End Sub

        ''' <summary>
        ''' Check this before RunWorker, because RunWorkerAsync throws InvalidOperationException
        ''' while the worker is busy.
        ''' </summary>
        Friend Shared Function IsWorkerBusy(target As Object) As Boolean
            Return DirectCast(target, System.ComponentModel.BackgroundWorker).IsBusy
        End Function

        ''' <summary>
        ''' Starts DoWork on a thread-pool thread and returns at once. Results arrive later through
        ''' the worker's completion event, not as a return value here.
        ''' </summary>
        Friend Shared Sub RunWorker(target As Object)
            DirectCast(target, System.ComponentModel.BackgroundWorker).RunWorkerAsync()
        End Sub

        ''' <summary>
        ''' Hands the quote to the main window, whose UpdateBody opens the add-inquiry screen with
        ''' it.
        ''' </summary>
        Friend Shared Sub ProcessResult(host As Object, record As hr.BoardRecord)
            ' The Global prefix resolves to App.Forms3.MainForm, a different class from this
            ' App.Directions.MainForm, so passing this form as host throws InvalidCastException.
            DirectCast(host, Global.App.Forms3.MainForm).UpdateBody(record)
        End Sub

        ''' <summary>
        ''' This helper, GetSelectedItem and GetLastResult each cast to m.DirectionBoard and return
        ''' one string property: CachedRoute, SelectedItem and LastResult.
        ''' </summary>
        Friend Shared Function GetCachedRoute(board As Object) As String
            Return DirectCast(board, m.DirectionBoard).CachedRoute
        End Function

        Friend Shared Function GetSelectedItem(board As Object) As String
            Return DirectCast(board, m.DirectionBoard).SelectedItem
        End Function

        Friend Shared Function GetLastResult(board As Object) As String
            Return DirectCast(board, m.DirectionBoard).LastResult
        End Function

        ''' <summary>
        ''' Any TextBox subclass is accepted, and the text comes back untrimmed.
        ''' </summary>
        Friend Shared Function GetTextBoxText(target As Object) As String
            Return DirectCast(target, TextBox).Text
        End Function

        ''' <summary>
        ''' When the new value differs, setting Text raises TextChanged, so any handler on the box
        ''' runs during this call.
        ''' </summary>
        Friend Shared Sub SetTextBoxText(target As Object, value As String)
            DirectCast(target, TextBox).Text = value
        End Sub

        Friend Shared Function GetComboBoxText(target As Object) As String
            Return DirectCast(target, ComboBox).Text
        End Function

        ''' <summary>
        ''' Setting Text to a string that matches a list item also selects that item.
        ''' </summary>
        Friend Shared Sub SetComboBoxText(target As Object, value As String)
            DirectCast(target, ComboBox).Text = value
        End Sub

        ''' <summary>
        ''' VB Trim removes leading and trailing spaces but not tabs or line breaks, and it returns
        ''' an empty string for Nothing.
        ''' </summary>
        Friend Shared Function TrimText(value As String) As String
            Return Trim(value)
        End Function

        ''' <summary>
        ''' Returns -1, 0 or 1. With textCompare true, case is ignored under the current culture, so
        ''' CompareStrings("abc", "ABC", True) is 0. With False it is 1, because 'a' has a higher
        ''' code than 'A'. Nothing counts as an empty string.
        ''' </summary>
        Friend Shared Function CompareStrings(left As String, right As String, textCompare As Boolean) As Integer
            Return StrComp(left, right, If(textCompare, CompareMethod.Text, CompareMethod.Binary))
        End Function

        ''' <summary>
        ''' The &amp; operator treats Nothing as an empty string, so ConcatTwo(Nothing, "x") gives
        ''' "x" without throwing, and ConcatThree and ConcatFour behave the same way.
        ''' </summary>
        Friend Shared Function ConcatTwo(first As String, second As String) As String
            Return first & second
        End Function

        Friend Shared Function ConcatThree(first As String, second As String, third As String) As String
            Return first & second & third
        End Function

        Friend Shared Function ConcatFour(first As String, second As String, third As String, fourth As String) As String
            Return first & second & third & fourth
        End Function

        ''' <summary>
        ''' Reads only Checked, so a hidden or disabled radio button still counts if it is checked.
        ''' </summary>
        Friend Shared Function IsChecked(target As Object) As Boolean
            Return DirectCast(target, RadioButton).Checked
        End Function

        ''' <summary>
        ''' Val reads the leading number and gives 0 for empty or non-numeric text, so it never throws.
        ''' </summary>
        Friend Shared Function ParseValue(value As String) As Double
            Return Val(value)
        End Function

        ''' <summary>
        ''' CStr uses the current culture, so 0.5 becomes "0,5" where the decimal separator is a
        ''' comma. That text read back through ParseValue gives 0, because Val accepts only a
        ''' period.
        ''' </summary>
        Friend Shared Function ToText(value As Double) As String
            Return CStr(value)
        End Function

        ''' <summary>
        ''' Halves round to the even neighbour, so RoundToDigits(1.25, 1) is 1.2 and
        ''' RoundToDigits(0.75, 1) is 0.8. Digits must be 0 to 15, or ArgumentOutOfRangeException is
        ''' thrown.
        ''' </summary>
        Friend Shared Function RoundToDigits(value As Double, digits As Integer) As Double
            Return Math.Round(value, digits)
        End Function

        ''' <summary>
        ''' Halves go to the even whole number: 2.5 gives 2, 3.5 gives 4 and -2.5 gives -2.
        ''' </summary>
        Friend Shared Function RoundValue(value As Double) As Double
            Return Math.Round(value)
        End Function

        ''' <summary>
        ''' Format applies the current culture, so the same value and style can give different text
        ''' on machines with different regional settings. BuildReport relies on that text being
        ''' readable by CDate.
        ''' </summary>
        Friend Shared Function FormatValue(value As Object, style As String) As String
            Return Format(value, style)
        End Function

        ''' <summary>
        ''' CDate parses with the current culture and throws InvalidCastException for text it cannot
        ''' read as a date, such as an empty string.
        ''' </summary>
        Friend Shared Function ToDateValue(value As String) As Date
            Return CDate(value)
        End Function

        ''' <summary>
        ''' Passes args to client.BuildConnectionString, and nothing from that call is returned
        ''' here.
        ''' </summary>
        Friend Shared Sub RunCommand(client As App.MySql.MySqlConnector, args As fs.CommandArgs)
            client.BuildConnectionString(args)
        End Sub

        ''' <summary>
        ''' Returns the value of manager.TestConnection unchanged.
        ''' </summary>
        Friend Shared Function HasPendingWork(manager As DataAccess2.ConnectionManager) As Boolean
            Return manager.TestConnection()
        End Function

        ''' <summary>
        ''' Returns manager.GetMySqlConnection typed as Object, so callers must cast it back before
        ''' using it.
        ''' </summary>
        Friend Shared Function ReadNextValue(manager As DataAccess2.ConnectionManager) As Object
            Return manager.GetMySqlConnection()
        End Function

        ''' <summary>
        ''' A Sub with no result: it only calls manager.CheckConnectionState, so any outcome reaches
        ''' the caller through that call's effects or an exception.
        ''' </summary>
        Friend Shared Sub HasValue(manager As DataAccess2.ConnectionManager)
            manager.CheckConnectionState()
        End Sub

        ''' <summary>
        ''' The rate lookup: the first rate that the condition picks, or an empty FormState.
        ''' </summary>
        Friend Shared Function InvokeCustom(condition As String, conn As Object) As App.State2.FormState
            Return Store.Data.DataAccess5.FindEntry(condition, conn)
        End Function

        ''' <summary>
        ''' Returns the ThreeDSplitter field MtSplitter1, which is Nothing until AssignMtSplitter1
        ''' has run.
        ''' </summary>
        Friend Shared Function GetSplitter(target As Object) As Object
            Return DirectCast(target, MainForm).MtSplitter1
        End Function

        Friend Shared Function GetSizeWECursor() As Object
            Return Cursors.SizeWE
        End Function

        ''' <summary>
        ''' Setting a control's BackColor to this value throws ArgumentException if the control does
        ''' not support a transparent back color.
        ''' </summary>
        Friend Shared Function GetTransparentColor() As Color
            Return Color.Transparent
        End Function

        ''' <summary>
        ''' Follows the Windows color scheme, so the actual color can change with the user's theme.
        ''' </summary>
        Friend Shared Function GetButtonHighlightColor() As Color
            Return SystemColors.ButtonHighlight
        End Function

        ''' <summary>
        ''' The four splitter setters write differently named properties: accent goes to
        ''' OutlineColor, border to DarkColor, shadow to LightColor, and line width to GradientAngle
        ''' as a Single.
        ''' </summary>
        Friend Shared Sub SetAccentColor(target As Object, value As Color)
            DirectCast(target, Splitters.ThreeDSplitter).OutlineColor = value
        End Sub

        Friend Shared Sub SetBorderColor(target As Object, value As Color)
            DirectCast(target, Splitters.ThreeDSplitter).DarkColor = value
        End Sub

        Friend Shared Sub SetShadowColor(target As Object, value As Color)
            DirectCast(target, Splitters.ThreeDSplitter).LightColor = value
        End Sub

        Friend Shared Sub SetLineWidth(target As Object, value As Single)
            DirectCast(target, Splitters.ThreeDSplitter).GradientAngle = value
        End Sub

        ''' <summary>
        ''' These setters link the board and the info box in both directions. The board gets
        ''' MapControl and RouteTitle, and the info box gets PlaceBox, PlacesBoard and
        ''' DirectionBoard. Setting one side here does not call the setter for the other side.
        ''' </summary>
        Friend Shared Sub SetMapControl(target As Object, value As Object)
            DirectCast(target, m.DirectionBoard).MapControl = DirectCast(value, q.InfoBox)
        End Sub

        Friend Shared Sub SetRouteTitle(target As Object, value As Object)
            DirectCast(target, m.DirectionBoard).RouteTitle = DirectCast(value, Control)
        End Sub

        Friend Shared Sub SetPlaceBox(target As Object, value As Object)
            DirectCast(target, q.InfoBox).PlaceBox = DirectCast(value, Control)
        End Sub

        Friend Shared Sub SetPlacesBoard(target As Object, value As Object)
            DirectCast(target, q.InfoBox).PlacesBoard = DirectCast(value, m.PlacesBoard)
        End Sub

        Friend Shared Sub SetDirectionBoard(target As Object, value As Object)
            DirectCast(target, q.InfoBox).DirectionBoard = DirectCast(value, m.DirectionBoard)
        End Sub

        ''' <summary>
        ''' Writes LoadMapMode using a gj.CacheMode value.
        ''' </summary>
        Friend Shared Sub SetStartPoint(target As Object, value As gj.CacheMode)
            DirectCast(target, q.InfoBox).LoadMapMode = value
        End Sub

        Friend Shared Sub SetEndPoint(target As Object, value As gk.EndPoint)
            DirectCast(target, q.InfoBox).EndPoint = value
        End Sub

        ''' <summary>
        ''' The value goes straight to ZoomLevel with no range check in this helper.
        ''' </summary>
        Friend Shared Sub SetZoomLevel(target As Object, value As Integer)
            DirectCast(target, q.InfoBox).ZoomLevel = value
        End Sub

        ''' <summary>
        ''' The cast is to ContainerControl, so this works on the form and on user controls but
        ''' throws for a plain Panel.
        ''' </summary>
        Friend Shared Sub SetAutoScaleMode(target As Object, value As AutoScaleMode)
            DirectCast(target, ContainerControl).AutoScaleMode = value
        End Sub

        Friend Shared Sub SetFormBackColor(target As Object, value As Color)
            DirectCast(target, Form).BackColor = value
        End Sub

        ''' <summary>
        ''' ClientSize excludes the title bar and borders, so the form's outer Size ends up larger
        ''' than the value given.
        ''' </summary>
        Friend Shared Sub SetFormClientSize(target As Object, value As Size)
            DirectCast(target, Form).ClientSize = value
        End Sub

        Friend Shared Function GetControls(target As Object) As Object
            Return DirectCast(target, Control).Controls
        End Function

        Friend Shared Sub SetControlName(target As Object, value As String)
            DirectCast(target, Control).Name = value
        End Sub

        ''' <summary>
        ''' Form.Text is the caption shown in the title bar.
        ''' </summary>
        Friend Shared Sub SetFormText(target As Object, value As String)
            DirectCast(target, Form).Text = value
        End Sub

        ''' <summary>
        ''' ResumeLayout(False) ends the suspension without running the pending layout, which then
        ''' waits for PerformControlLayout or the next layout request. True runs it at once.
        ''' </summary>
        Friend Shared Sub ResumeControlLayout(target As Object, performLayout As Boolean)
            DirectCast(target, Control).ResumeLayout(performLayout)
        End Sub

        Friend Shared Sub PerformControlLayout(target As Object)
            DirectCast(target, Control).PerformLayout()
        End Sub

        ''' <summary>
        ''' Makes the same call as ResumeControlLayout, and either one balances a single
        ''' SuspendLayout.
        ''' </summary>
        Friend Shared Sub ResumeLayoutAfterInit(target As Object, performLayout As Boolean)
            DirectCast(target, Control).ResumeLayout(performLayout)
        End Sub
    End Class
End Namespace
