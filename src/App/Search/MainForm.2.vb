Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports App.State2
Imports DataAccess2

Namespace App.Search
    Partial Friend Class MainForm
        Inherits Form

        Private _cachedResults As Object = New Timing.TimestampRecord()
        ''' <summary>
        ''' Declared As Object, so the property sets in New are late-bound. It is hosted in
        ''' ToolStrip1 and passed to BuildDateRangeTable as the first picker.
        ''' </summary>
        Private _lateBoundTarget As Object = New DateTimePicker()
        ''' <summary>
        ''' Also declared As Object and late-bound. It is hosted in ToolStrip1 and passed to
        ''' BuildDateRangeTable as the second picker.
        ''' </summary>
        Private _fromPicker As Object = New DateTimePicker()
        ''' <summary>
        ''' Set to True by HandleWorkCompleted once the background load has finished.
        ''' </summary>
        Private _isDirty2 As Boolean = False

        ''' <summary>
        ''' Runs on MyTextBox9 KeyUp and only acts when MyTextBox7 is nonzero. For example, with
        ''' 7=12, 9=2.5 and 5=4, it sets 8=30 and 10=7.5. With RadioButton1 checked it also sets
        ''' MyTextBox3 to 30/12/4=0.625.
        ''' </summary>
        Private Sub HandleCalcKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyTextBox9.KeyUp
            If Val(MyTextBox7.Text) <> 0 Then
                ' Math.Round with no digit count rounds to a whole number, and midpoints go to
                ' even (2.5 becomes 2). Val turns non-numeric text into 0, so blank boxes count as
                ' zero.
                MyTextBox8.Text = Math.Round(Val(MyTextBox7.Text) * Val(MyTextBox9.Text))
                If Val(MyTextBox5.Text) = 0 Then
                    ' A zero or blank MyTextBox5 leaves MyTextBox10 empty rather than dividing by
                    ' zero.
                    MyTextBox10.Text = ""
                Else
                    MyTextBox10.Text = Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox5.Text), 4)
                End If
                ' The per-unit ratio 8/7/5 goes into the box chosen by the radio buttons:
                ' RadioButton1 picks MyTextBox3, RadioButton2 picks MyTextBox1, and any other
                ' choice picks MyTextBox6.
                If Val(MyTextBox7.Text) <> 0 And Val(MyTextBox5.Text) <> 0 Then
                    If RadioButton1.Checked Then
                        MyTextBox3.Text = Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox7.Text) / Val(MyTextBox5.Text), 4)
                    ElseIf RadioButton2.Checked Then
                        MyTextBox1.Text = Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox7.Text) / Val(MyTextBox5.Text), 4)
                    Else
                        MyTextBox6.Text = Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox7.Text) / Val(MyTextBox5.Text), 4)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Inverse of HandleCalcKeyDown, driven from MyTextBox10 and gated on MyTextBox5. For
        ''' example, 5=4 and 10=7.5 give 8=30, and then 7=12 gives 9=2.5.
        ''' </summary>
        Private Sub HandleCalcKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyTextBox10.KeyUp
            If Val(MyTextBox5.Text) <> 0 Then
                MyTextBox8.Text = Math.Round(Val(MyTextBox5.Text) * Val(MyTextBox10.Text))
                If Val(MyTextBox7.Text) = 0 Then
                    ' A zero or blank MyTextBox7 leaves MyTextBox9 empty instead of dividing.
                    MyTextBox9.Text = ""
                Else
                    MyTextBox9.Text = Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox7.Text), 4)
                End If
                If Val(MyTextBox7.Text) <> 0 And Val(MyTextBox5.Text) <> 0 Then
                    If RadioButton1.Checked Then
                        MyTextBox3.Text = Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox7.Text) / Val(MyTextBox5.Text), 4)
                    ElseIf RadioButton2.Checked Then
                        MyTextBox1.Text = Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox7.Text) / Val(MyTextBox5.Text), 4)
                    Else
                        MyTextBox6.Text = Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox7.Text) / Val(MyTextBox5.Text), 4)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Edits to these five boxes go through RecalculateTotals instead of the inline formulas
        ''' used for MyTextBox9 and MyTextBox10.
        ''' </summary>
        Private Sub HandleKeyUpReset(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyTextBox5.KeyUp, MyTextBox7.KeyUp, MyTextBox3.KeyUp, MyTextBox1.KeyUp, MyTextBox6.KeyUp
            RecalculateTotals()
        End Sub

        ''' <summary>
        ''' CheckedChanged fires on both check and uncheck. Switching between two radio buttons
        ''' therefore calls RecalculateTotals twice, once from each button's handler, while Label18
        ''' is cleared only by the newly checked one.
        ''' </summary>
        Private Sub HandleLoad(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.CheckedChanged
            If RadioButton1.Checked Then
                Label18.Text = ""
            End If
            RecalculateTotals()
        End Sub

        Private Sub HandleShown(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton2.CheckedChanged
            If RadioButton2.Checked Then
                Label18.Text = ""
            End If
            RecalculateTotals()
        End Sub

        Private Sub HandleFormClosed(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton3.CheckedChanged
            If RadioButton3.Checked Then
                Label18.Text = ""
            End If
            RecalculateTotals()
        End Sub

        ''' <summary>
        ''' Hover highlight: a lighter blue on enter. The leave handler must restore exactly the
        ''' base blue so the label doesn't stay highlighted.
        ''' </summary>
        Private Sub OnFromPickerEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Label16.MouseEnter
            Label16.ForeColor = Color.White
            Label16.BackColor = Color.FromArgb(81, 163, 255)
        End Sub

        Private Sub OnFromPickerLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Label16.MouseLeave
            Label16.ForeColor = Color.White
            Label16.BackColor = Color.FromArgb(51, 133, 255)
        End Sub

        ''' <summary>
        ''' Same hover pair as Label16. lblSearch also starts ProcessRecords when clicked.
        ''' </summary>
        Private Sub OnToPickerEnter(ByVal sender As Object, ByVal e As EventArgs) Handles lblSearch.MouseEnter
            lblSearch.ForeColor = Color.White
            lblSearch.BackColor = Color.FromArgb(81, 163, 255)
        End Sub

        Private Sub OnToPickerLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lblSearch.MouseLeave
            lblSearch.ForeColor = Color.White
            lblSearch.BackColor = Color.FromArgb(51, 133, 255)
        End Sub

        ''' <summary>
        ''' On OK, it copies Title, Owner and Rating from aj.AppContext.CurrentState. CType throws
        ''' InvalidCastException if that object is not a FormState.
        ''' </summary>
        Private Sub LoadSettingsFromDialog(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton5.Click
            Dim dialog As New hb.DialogForm()
            If dialog.ShowDialog() = DialogResult.OK Then
                MyTextBox2.Text = CType(aj.AppContext.CurrentState, FormState).Title
                MyTextBox4.Text = CType(aj.AppContext.CurrentState, FormState).Owner
                MyTextBox5.Text = CType(aj.AppContext.CurrentState, FormState).Rating
            End If
        End Sub

        ''' <summary>
        ''' Builds a filter from up to six fields. Each non-blank trimmed value is escaped with
        ''' MySqlHelper.EscapeString and wrapped in string-table fragments: one leading fragment for
        ''' the first value present, a joining fragment for later ones. Text boxes share one closing
        ''' fragment and combo boxes share another.
        ''' </summary>
        Private Sub ProcessRecords(ByVal sender As Object, ByVal e As EventArgs) Handles lblSearch.Click
            Dim db As New ConnectionManager(fv.JobCatalog.JobMode.Query)
            ApplyItem(db.MySqlClient, aj.AppContext.UserConnectionArgs)
            ' The whole lookup is skipped unless IsReady accepts the connection, but IsDataEnabled
            ' still runs at the end either way.
            If IsReady(db) Then
                Dim condition As String = ""
                If Trim(MyTextBox2.Text) <> "" Then
                    If condition <> "" Then
                        condition = condition & Localization.StringTable.GetString(57252) & MySqlHelper.EscapeString(Trim(MyTextBox2.Text)) & Localization.StringTable.GetString(51694)
                    Else
                        condition = Localization.StringTable.GetString(57298) & MySqlHelper.EscapeString(Trim(MyTextBox2.Text)) & Localization.StringTable.GetString(51694)
                    End If
                End If
                If Trim(MyTextBox4.Text) <> "" Then
                    If condition <> "" Then
                        condition = condition & Localization.StringTable.GetString(57326) & MySqlHelper.EscapeString(Trim(MyTextBox4.Text)) & Localization.StringTable.GetString(51694)
                    Else
                        condition = Localization.StringTable.GetString(57362) & MySqlHelper.EscapeString(Trim(MyTextBox4.Text)) & Localization.StringTable.GetString(51694)
                    End If
                End If
                If Trim(MyComboBox1.Text) <> "" Then
                    If condition <> "" Then
                        condition = condition & Localization.StringTable.GetString(50660) & MySqlHelper.EscapeString(Trim(MyComboBox1.Text)) & Localization.StringTable.GetString(11528)
                    Else
                        condition = Localization.StringTable.GetString(50682) & MySqlHelper.EscapeString(Trim(MyComboBox1.Text)) & Localization.StringTable.GetString(11528)
                    End If
                End If
                If Trim(MyComboBox2.Text) <> "" Then
                    If condition <> "" Then
                        condition = condition & Localization.StringTable.GetString(50696) & MySqlHelper.EscapeString(Trim(MyComboBox2.Text)) & Localization.StringTable.GetString(11528)
                    Else
                        condition = Localization.StringTable.GetString(50718) & MySqlHelper.EscapeString(Trim(MyComboBox2.Text)) & Localization.StringTable.GetString(11528)
                    End If
                End If
                If Trim(MyComboBox3.Text) <> "" Then
                    If condition <> "" Then
                        condition = condition & Localization.StringTable.GetString(50732) & MySqlHelper.EscapeString(Trim(MyComboBox3.Text)) & Localization.StringTable.GetString(11528)
                    Else
                        condition = Localization.StringTable.GetString(50758) & MySqlHelper.EscapeString(Trim(MyComboBox3.Text)) & Localization.StringTable.GetString(11528)
                    End If
                End If
                If Trim(MyComboBox4.Text) <> "" Then
                    If condition <> "" Then
                        condition = condition & Localization.StringTable.GetString(50776) & MySqlHelper.EscapeString(Trim(MyComboBox4.Text)) & Localization.StringTable.GetString(11528)
                    Else
                        condition = Localization.StringTable.GetString(50802) & MySqlHelper.EscapeString(Trim(MyComboBox4.Text)) & Localization.StringTable.GetString(11528)
                    End If
                End If
                ' The prefix fragment is added only when at least one field was filled. An
                ' all-blank form passes an empty string to FindEntry.
                If condition <> "" Then
                    condition = Localization.StringTable.GetString(58646) & condition
                End If
                Dim state As FormState = New FormState()
                ' The looked-up record replaces the freshly constructed FormState, and the cast
                ' assumes FindEntry returns a FormState.
                state = CType(Store.Data.DataAccess5.FindEntry(condition, ReadDataValue(db)), FormState)
                ' Fields are filled only when the match has a Title or Owner. MyTextBox5 is
                ' overwritten only while it reads as zero, so a rating the user typed survives the
                ' lookup.
                If state.Title <> "" Or state.Owner <> "" Then
                    MyTextBox3.Text = state.Weight
                    MyTextBox1.Text = state.Width
                    MyTextBox6.Text = state.Height
                    If Val(MyTextBox5.Text) = 0 Then
                        MyTextBox5.Text = state.Rating
                    End If
                    MyTextBox2.Text = state.Title
                    MyTextBox4.Text = state.Owner
                End If
            End If
            ' Runs whether or not IsReady succeeded.
            IsDataEnabled(db)
        End Sub

        ''' <summary>
        ''' Configures both pickers through late binding and hosts them in ToolStrip1. The insert at
        ''' index 1 happens first, so index 3 counts positions after that item has shifted the rest.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
            _lateBoundTarget.Format = DateTimePickerFormat.Custom
            _lateBoundTarget.CustomFormat = ""
            _lateBoundTarget.Width = 155
            ' ToolStripControlHost is what lets an ordinary Control sit among tool strip items.
            ToolStrip1.Items.Insert(1, New ToolStripControlHost(CType(_lateBoundTarget, Control)))
            _fromPicker.Format = DateTimePickerFormat.Custom
            _fromPicker.CustomFormat = ""
            _fromPicker.Width = 155
            ToolStrip1.Items.Insert(3, New ToolStripControlHost(CType(_fromPicker, Control)))
        End Sub

        ''' <summary>
        ''' Runs on the worker thread. BuildDateRangeTable is evaluated here as an argument, reading
        ''' both pickers, before Me.Invoke marshals OnTableRowChanged onto the UI thread to bind the
        ''' resulting table.
        ''' </summary>
        Private Sub HandleDoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
            Dim db As New ConnectionManager(fv.JobCatalog.JobMode.Query)
            ApplyItem(db.MySqlClient, aj.AppContext.UserConnectionArgs)
            If IsReady(db) Then
                Me.Invoke(New EventHandler(AddressOf OnTableRowChanged), New Object() {App.Data4.DataAccess5.BuildDateRangeTable(CType(_lateBoundTarget, DateTimePicker), CType(_fromPicker, DateTimePicker), ReadDataValue(db)), EventArgs.Empty})
            End If
            IsDataEnabled(db)
        End Sub

        ''' <summary>
        ''' BackgroundWorker raises this on the thread that started it when that thread has a UI
        ''' synchronization context. After setting the flag, it calls SetTaskFlag with MyProgress1
        ''' and False, then RefreshRowPositions.
        ''' </summary>
        Private Sub HandleWorkCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
            _isDirty2 = True
            SetTaskFlag(MyProgress1, False)
            RefreshRowPositions()
        End Sub

        ''' <summary>
        ''' The sender is typed DataTable even though it is invoked through an EventHandler, which
        ''' VB's relaxed delegate conversion allows. The table arrives as sender.
        ''' </summary>
        Private Sub OnTableRowChanged(ByVal sender As DataTable, ByVal e As EventArgs)
            Try
                DataGridView1.DataSource = Nothing
                DataGridView1.Columns.Clear()
            Catch ex As Exception
            End Try
            DataGridView1.DataSource = sender
        End Sub
    End Class
End Namespace
