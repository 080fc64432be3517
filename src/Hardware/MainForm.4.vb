' Shows one board record in a grid and a set of text boxes, combo boxes and radio buttons, and
' switches the form between a locked view and an edit mode. BuildRecordFromControls and
' ShowRecordInControls map between the controls and an hr.BoardRecord. _currentRecord keeps the
' record the controls were loaded from: it supplies the kept date when saving and is restored when
' editing is cancelled. The grid handlers number the rows, stretch the last row to fill the grid
' and keep that last row from being selected. The save and toolbar buttons start BackgroundWorker1
' only when it is not already busy.
Imports App.TitleBar
Imports DataAccess2
Imports ExitConfirmation
Imports Localization

Namespace Hardware
Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Typed Object, so every use casts it to hr.BoardRecord. It starts as an empty record so that
    ''' the cast in BuildRecordFromControls works before any record has been loaded.
    ''' </summary>
    Private _currentRecord As Object = New hr.BoardRecord()

    '''<summary>
    '''让最后一行填满表格剩余的高度
    '''</summary>
    Private Sub RefreshPageLayout()
        Try
            Dim headerHeight As Integer = DataGridView1.ColumnHeadersHeight
            Dim rowHeight As Integer = DataGridView1.RowTemplate.Height
            ' Uses late binding to call a method, with an empty string argument, on a member of
            ' the grid's data source. Both names come from string-table entries. The row count is
            ' read only after this call.
            CallByName(CallByName(DataGridView1.DataSource, StringTable.GetString(50558), CallType.Get), StringTable.GetString(50570), CallType.Method, "")
            Dim lastIndex As Integer = DataGridView1.RowCount - 1
            ' An empty grid gives lastIndex -1, so the row indexing throws, and the empty Catch
            ' absorbs it.
            Try
                ' With a single row, that row takes the full height below the headers. For
                ' example, a grid 300 high with 30-pixel headers gives 300 - 30 - 0 = 270.
                If lastIndex = 0 Then
                    DataGridView1.Rows(lastIndex).Height = DataGridView1.Height - headerHeight - (DataGridView1.RowCount - 1) * rowHeight
                    DataGridView1.Rows(lastIndex).ReadOnly = True
                Else
                    ' Resets the row before the last to the template height and makes it editable
                    ' again, clearing filler settings it may have received on an earlier call.
                    DataGridView1.Rows(lastIndex - 1).ReadOnly = False
                    DataGridView1.Rows(lastIndex - 1).Height = rowHeight
                    ' If the rows already overflow the grid, the last row shrinks to 10 pixels.
                    ' For example, with height 300, headers 30, rows 25 and 12 rows, 30 + 11*25 =
                    ' 305 > 300 gives 10. With 5 rows, the last row gets 300 - 30 - 4*25 = 170.
                    If headerHeight + (DataGridView1.RowCount - 1) * rowHeight > DataGridView1.Height Then
                        DataGridView1.Rows(lastIndex).Height = 10
                    Else
                        DataGridView1.Rows(lastIndex).Height = DataGridView1.Height - headerHeight - (DataGridView1.RowCount - 1) * rowHeight
                    End If
                    DataGridView1.Rows(lastIndex).ReadOnly = True
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

    Private Sub NumberAddedRows(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        ' Count - 2 leaves the last row unnumbered. With 4 rows, the headers read 1, 2, 3 and the
        ' last is blank.
        Dim lastIndex As Integer = DataGridView1.Rows.Count - 2
        For i As Integer = 0 To lastIndex
            DataGridView1.Rows(i).HeaderCell.Value = (i + 1).ToString()
        Next
    End Sub

    Private Sub RenumberRemovedRows(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        ' Repeats the numbering after a removal so the numbers stay contiguous from 1.
        Dim lastIndex As Integer = DataGridView1.Rows.Count - 2
        For i As Integer = 0 To lastIndex
            DataGridView1.Rows(i).HeaderCell.Value = (i + 1).ToString()
        Next
    End Sub

    Private Sub ValidateSelection(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        Try
            ' Stops the last row from staying selected. When nothing is selected, SelectedRows(0)
            ' throws and the Catch ignores it.
            If DataGridView1.SelectedRows(0).Index = DataGridView1.Rows.Count - 1 Then
                DataGridView1.ClearSelection()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpdateToolbarState(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        ' A click while the worker is running does nothing. Otherwise the progress control is
        ' reset to 0 and given its message before the work starts.
        If Not BackgroundWorker1.IsBusy Then
            SetLongValue(MyProgress1, 0L)
            SetStringValueB(MyProgress1, StringTable.GetString(53296))
            StartWork(MyProgress1)
            SetBusyFlag(MyProgress1, True)
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Makes all fourteen text boxes read-only and disables the four combo boxes and three labels.
    ''' The method at 101 reverses each setting.
    ''' </summary>
    Private Sub EnableControlsForMode()
        MyTextBox1.ReadOnly = True
        MyTextBox2.ReadOnly = True
        MyTextBox3.ReadOnly = True
        MyTextBox4.ReadOnly = True
        MyTextBox5.ReadOnly = True
        MyTextBox6.ReadOnly = True
        MyTextBox7.ReadOnly = True
        MyTextBox8.ReadOnly = True
        MyTextBox9.ReadOnly = True
        MyTextBox10.ReadOnly = True
        MyTextBox11.ReadOnly = True
        MyTextBox12.ReadOnly = True
        MyTextBox13.ReadOnly = True
        MyTextBox14.ReadOnly = True
        MyComboBox1.Enabled = False
        MyComboBox2.Enabled = False
        MyComboBox3.Enabled = False
        MyComboBox4.Enabled = False
        lblSearch.Enabled = False
        Label19.Enabled = False
        Label20.Enabled = False
    End Sub

    Private Sub DisableControlsForMode()
        MyTextBox1.ReadOnly = False
        MyTextBox2.ReadOnly = False
        MyTextBox3.ReadOnly = False
        MyTextBox4.ReadOnly = False
        MyTextBox5.ReadOnly = False
        MyTextBox6.ReadOnly = False
        MyTextBox7.ReadOnly = False
        MyTextBox8.ReadOnly = False
        MyTextBox9.ReadOnly = False
        MyTextBox10.ReadOnly = False
        MyTextBox11.ReadOnly = False
        MyTextBox12.ReadOnly = False
        MyTextBox13.ReadOnly = False
        MyTextBox14.ReadOnly = False
        MyComboBox1.Enabled = True
        MyComboBox2.Enabled = True
        MyComboBox3.Enabled = True
        MyComboBox4.Enabled = True
        lblSearch.Enabled = True
        Label19.Enabled = True
        Label20.Enabled = True
    End Sub

    Private Function BuildRecordFromControls() As hr.BoardRecord
        Dim record As New hr.BoardRecord()
        ' An unchanged entry number keeps the original date; otherwise today's date is used. Both pass through
        ' the string-table format, so only what that format keeps survives.
        If CType(_currentRecord, hr.BoardRecord).Label = MyTextBox14.Text Then
            record.Timestamp = CDate(Format(CType(_currentRecord, hr.BoardRecord).Timestamp, StringTable.GetString(6240)))
        Else
            record.Timestamp = CDate(Format(aj.AppContext.CurrentTime, StringTable.GetString(6240)))
        End If
        record.Label = MyTextBox14.Text
        record.Title = MyTextBox2.Text
        record.Notes = MyTextBox4.Text
        ' Every numeric field goes through ParseNumber, and ShowRecordInControls writes them back
        ' with FormatNumber.
        record.Rate = ParseNumber(MyTextBox5.Text)
        record.Source = MyComboBox1.Text
        record.Target = MyComboBox2.Text
        record.Owner = MyComboBox3.Text
        record.Region = MyComboBox4.Text
        record.Author = MyTextBox11.Text
        record.Category = MyTextBox12.Text
        record.Weight = ParseNumber(MyTextBox3.Text)
        record.Offset = ParseNumber(MyTextBox1.Text)
        record.Ratio = ParseNumber(MyTextBox6.Text)
        record.Scale = ParseNumber(MyTextBox7.Text)
        If RadioButton1.Checked Then
            record.Kind = StringTable.GetString(53444)
        ElseIf RadioButton2.Checked Then
            record.Kind = StringTable.GetString(58640)
        Else
            ' When neither of the first two radio buttons is checked, the third string-table value
            ' is used.
            record.Kind = StringTable.GetString(27034)
        End If
        record.Margin = ParseNumber(MyTextBox8.Text)
        record.Padding = ParseNumber(MyTextBox9.Text)
        record.Depth = ParseNumber(MyTextBox10.Text)
        record.Comment = MyTextBox13.Text
        Return record
    End Function

    Private Sub ShowRecordInControls(record As hr.BoardRecord)
        MyTextBox14.Text = record.Label
        MyTextBox2.Text = record.Title
        MyTextBox4.Text = record.Notes
        MyTextBox5.Text = FormatNumber(record.Rate)
        MyComboBox1.Text = record.Source
        MyComboBox2.Text = record.Target
        MyComboBox3.Text = record.Owner
        MyComboBox4.Text = record.Region
        MyTextBox11.Text = record.Author
        MyTextBox12.Text = record.Category
        MyTextBox3.Text = FormatNumber(record.Weight)
        MyTextBox1.Text = FormatNumber(record.Offset)
        MyTextBox6.Text = FormatNumber(record.Ratio)
        MyTextBox7.Text = FormatNumber(record.Scale)
        If record.Kind = StringTable.GetString(53444) Then
            RadioButton1.Checked = True
        ElseIf record.Kind = StringTable.GetString(58640) Then
            RadioButton2.Checked = True
        Else
            ' Any Kind that matches neither of the first two strings selects RadioButton3,
            ' mirroring the fallback in BuildRecordFromControls.
            RadioButton3.Checked = True
        End If
        MyTextBox8.Text = FormatNumber(record.Margin)
        MyTextBox9.Text = FormatNumber(record.Padding)
        MyTextBox10.Text = FormatNumber(record.Depth)
        MyTextBox13.Text = record.Comment
    End Sub

    Private Sub HandleSaveClick(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Dim record As hr.BoardRecord = BuildRecordFromControls()
        ' Nothing happens when the entry number is empty. Otherwise the user must confirm with a
        ' dialog whose text ends with that number.
        If record.Label <> "" Then
            Dim dialog As New ConfirmationDialog(StringTable.GetString(58664) & record.Label, StringTable.GetString(13930))
            If dialog.ShowDialog() = DialogResult.OK Then
                Dim manager As New ConnectionManager(fv.JobCatalog.JobMode.Lookup)
                ApplyDocument(manager.MySqlClient, aj.AppContext.UserConnectionArgs)
                If CheckEntryValid(manager) Then
                    ' The entry is processed only when its number matches the value read through
                    ' the manager. If it does not match, only the second message box is shown.
                    If MatchValue(record.Label, GetEntryValue(manager)) Then
                        BackgroundWorker1.WorkerReportsProgress = True
                        BackgroundWorker1.WorkerSupportsCancellation = True
                        If Not BackgroundWorker1.IsBusy Then
                            BackgroundWorker1.RunWorkerAsync()
                        End If
                        ' Resets both the stored record and the controls, so the next edit starts
                        ' from an empty record.
                        _currentRecord = New hr.BoardRecord()
                        ShowRecordInControls(New hr.BoardRecord())
                        Dim doneForm As New BorderlessForm(StringTable.GetString(50428), StringTable.GetString(6344))
                        doneForm.ShowDialog()
                    Else
                        Dim mismatchForm As New BorderlessForm(StringTable.GetString(50442), StringTable.GetString(6344))
                        mismatchForm.ShowDialog()
                    End If
                End If
                ' Runs whenever the confirmation was accepted, whatever the result of the checks.
                CanProceed(manager)
            End If
        End If
    End Sub

    Private Sub HandleEditChanged(sender As Object, e As EventArgs) Handles ToolStripLabel2.Click
        Dim record As hr.BoardRecord = BuildRecordFromControls()
        ' Edit mode can be entered only when a record with an entry number is shown. It clears
        ' _isLoaded, unlocks the fields, disables the two labels and the save button, and enables
        ' buttons 1 and 3.
        If record.Label <> "" Then
            _isLoaded = False
            DisableControlsForMode()
            ToolStripLabel1.Enabled = False
            ToolStripLabel2.Enabled = False
            ToolStripButton2.Enabled = False
            ToolStripButton1.Enabled = True
            ToolStripButton3.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode by locking the fields and restoring the toolbar states. It then reloads the
    ''' controls from _currentRecord, so any unsaved edits are discarded.
    ''' </summary>
    Private Sub InitializeControlStates(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        EnableControlsForMode()
        ToolStripLabel1.Enabled = True
        ToolStripLabel2.Enabled = True
        ToolStripButton2.Enabled = True
        ToolStripButton1.Enabled = False
        ToolStripButton3.Enabled = False
        ShowRecordInControls(CType(_currentRecord, hr.BoardRecord))
    End Sub
End Class
End Namespace
