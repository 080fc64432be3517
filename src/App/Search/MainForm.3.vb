' Runs the search form's record editor and its results grid. The grid's last row is a read-only
' filler that RefreshRowPositions stretches over the unused height, and the row-header, selection
' and height handlers keep users off it. BuildRecordFromControls and PopulateControls map the same
' form controls to and from a TimestampRecord. _cachedResults holds the record shown before
' editing, and the form returns to it when editing is abandoned. Two toolbar handlers switch the
' form between a read-only and an editable state, enabling opposite sets of toolbar items, while
' the save path confirms, calls the database and then clears both the form and the cache.
Imports App.TitleBar
Imports ExitConfirmation
Imports DataAccess2
Imports Timing
Imports Localization

Namespace App.Search
    Partial Class MainForm
        Inherits Form

        ''' <summary>
        ''' Sizes the last grid row as a filler. Example: height 300, header 25, template row 22,
        ''' five rows: 25+4×22=113 fits, so the last row gets 300−25−88=187. With fifteen rows,
        ''' 25+14×22=333 exceeds 300, so the last row shrinks to 10. Any exception is swallowed,
        ''' leaving whatever heights were already applied.
        ''' </summary>
        Private Sub RefreshRowPositions()
            Dim overflow As Boolean
            Try
                Dim headerHeight As Integer = GetColumnHeadersHeight(GetDataGridView1(Me))
                Dim rowHeight As Integer = GetRowHeight(GetGridRowTemplate(GetDataGridView1(Me)))
                ' Late-bound call through the data source. A property is read, then a method on
                ' its result is called with an empty string, both named by string-table entries.
                CallByName(CallByName(GetGridDataSource(GetDataGridView1(Me)), StringTable.acbo(50558), CallType.Get), StringTable.acbo(50570), CallType.Method, "")
                Dim lastIndex As Integer = GetGridRowCount(GetDataGridView1(Me)) - 1
                Try
                    ' With one row, that row is the filler and takes the whole height below the
                    ' header, for example 300−25=275.
                    Dim isSingleRow As Boolean = lastIndex = 0
                    If isSingleRow Then
                        SetRowHeight(GetGridRowAt(GetGridRows(GetDataGridView1(Me)), lastIndex), GetControlHeight(GetDataGridView1(Me)) - headerHeight - (GetGridRowCount(GetDataGridView1(Me)) - 1) * rowHeight)
                        SetRowReadOnly(GetGridRowAt(GetGridRows(GetDataGridView1(Me)), lastIndex), True)
                        Return
                    End If

                    ' The row before the last goes back to template height and becomes editable,
                    ' undoing filler settings it may carry from when it was itself the last row.
                    SetRowReadOnly(GetGridRowAt(GetGridRows(GetDataGridView1(Me)), lastIndex - 1), False)
                    SetRowHeight(GetGridRowAt(GetGridRows(GetDataGridView1(Me)), lastIndex - 1), rowHeight)
                    overflow = headerHeight + (GetGridRowCount(GetDataGridView1(Me)) - 1) * rowHeight > GetControlHeight(GetDataGridView1(Me))
                    If overflow Then
                        SetRowHeight(GetGridRowAt(GetGridRows(GetDataGridView1(Me)), lastIndex), 10)
                        SetRowReadOnly(GetGridRowAt(GetGridRows(GetDataGridView1(Me)), lastIndex), True)
                    Else
                        SetRowHeight(GetGridRowAt(GetGridRows(GetDataGridView1(Me)), lastIndex), GetControlHeight(GetDataGridView1(Me)) - headerHeight - (GetGridRowCount(GetDataGridView1(Me)) - 1) * rowHeight)
                        SetRowReadOnly(GetGridRowAt(GetGridRows(GetDataGridView1(Me)), lastIndex), True)
                    End If
                Catch ex As Exception
                End Try
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Numbers the row headers 1, 2, … for every row except the last. With four rows, the
        ''' headers read "1", "2" and "3", and the filler stays blank. With zero or one row, the
        ''' loop does not run.
        ''' </summary>
        Private Sub OnRowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
            Dim lastIndex As Integer = GetRowCollectionCount(GetGridRows(GetDataGridView1(Me))) - 2
            For i As Integer = 0 To lastIndex
                Dim number As Integer = i + 1
                SetCellValue(GetRowHeaderCell(GetGridRowAt(GetGridRows(GetDataGridView1(Me)), i)), number.ToString())
            Next
        End Sub

        ''' <summary>
        ''' Same renumbering as OnRowsAdded, so the numbers stay contiguous after rows are deleted.
        ''' </summary>
        Private Sub OnRowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
            Dim lastIndex As Integer = GetRowCollectionCount(GetGridRows(GetDataGridView1(Me))) - 2
            For i As Integer = 0 To lastIndex
                Dim number As Integer = i + 1
                SetCellValue(GetRowHeaderCell(GetGridRowAt(GetGridRows(GetDataGridView1(Me)), i)), number.ToString())
            Next
        End Sub

        ''' <summary>
        ''' Clears the selection whenever the first selected row is the filler, so it never stays
        ''' highlighted. With nothing selected, indexing the selection fails and the exception is
        ''' swallowed.
        ''' </summary>
        Private Sub OnValidatingData(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
            Try
                Dim isLastRow As Boolean = GetBandIndex(GetSelectedRowAt(GetSelectedRows(GetDataGridView1(Me)), 0)) = GetRowCollectionCount(GetGridRows(GetDataGridView1(Me))) - 1
                If isLastRow Then
                    ClearGridSelection(GetDataGridView1(Me))
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Starts the background worker only when it is idle. A second click while it runs returns
        ''' before the progress display is touched.
        ''' </summary>
        Private Sub OnToolbarClick(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
            SetWorkerReportsProgress(GetDesignerState(Me), True)
            SetWorkerSupportsCancellation(GetDesignerState(Me), True)
            Dim isIdle As Boolean = Not IsWorkerBusy(GetDesignerState(Me))
            If Not isIdle Then
                Return
            End If
            ' The progress count and title are reset and the display started before StartWorker,
            ' so the worker's first reports land on a fresh display.
            SetSensorCount(GetMyProgress1(Me), 0L)
            SetSensorTitle(GetMyProgress1(Me), StringTable.acbo(53296))
            ExecuteTask(GetMyProgress1(Me))
            SetTaskFlag(GetMyProgress1(Me), True)
            StartWorker(GetDesignerState(Me))
        End Sub

        ''' <summary>
        ''' Locks all 21 editable controls (14 text boxes, four combos and three labels);
        ''' ResetControlStates reverses exactly the same set.
        ''' </summary>
        Private Sub ApplyControlStates()
            SetTextBoxReadOnly(GetMyTextBox1(Me), True)
            SetTextBoxReadOnly(GetMyTextBox2(Me), True)
            SetTextBoxReadOnly(GetMyTextBox3(Me), True)
            SetTextBoxReadOnly(GetMyTextBox4(Me), True)
            SetTextBoxReadOnly(GetMyTextBox5(Me), True)
            SetTextBoxReadOnly(GetMyTextBox6(Me), True)
            SetTextBoxReadOnly(GetMyTextBox7(Me), True)
            SetTextBoxReadOnly(GetMyTextBox8(Me), True)
            SetTextBoxReadOnly(GetMyTextBox9(Me), True)
            SetTextBoxReadOnly(GetMyTextBox10(Me), True)
            SetTextBoxReadOnly(GetMyTextBox11(Me), True)
            SetTextBoxReadOnly(GetMyTextBox12(Me), True)
            SetTextBoxReadOnly(GetMyTextBox13(Me), True)
            SetTextBoxReadOnly(GetMyTextBox14(Me), True)
            SetControlEnabled(GetMyComboBox1(Me), False)
            SetControlEnabled(GetMyComboBox2(Me), False)
            SetControlEnabled(GetMyComboBox3(Me), False)
            SetControlEnabled(GetMyComboBox4(Me), False)
            SetControlEnabled(GetLblSearch(Me), False)
            SetControlEnabled(GetLabel19(Me), False)
            SetControlEnabled(GetLabel20(Me), False)
        End Sub

        Private Sub ResetControlStates()
            SetTextBoxReadOnly(GetMyTextBox1(Me), False)
            SetTextBoxReadOnly(GetMyTextBox2(Me), False)
            SetTextBoxReadOnly(GetMyTextBox3(Me), False)
            SetTextBoxReadOnly(GetMyTextBox4(Me), False)
            SetTextBoxReadOnly(GetMyTextBox5(Me), False)
            SetTextBoxReadOnly(GetMyTextBox6(Me), False)
            SetTextBoxReadOnly(GetMyTextBox7(Me), False)
            SetTextBoxReadOnly(GetMyTextBox8(Me), False)
            SetTextBoxReadOnly(GetMyTextBox9(Me), False)
            SetTextBoxReadOnly(GetMyTextBox10(Me), False)
            SetTextBoxReadOnly(GetMyTextBox11(Me), False)
            SetTextBoxReadOnly(GetMyTextBox12(Me), False)
            SetTextBoxReadOnly(GetMyTextBox13(Me), False)
            SetTextBoxReadOnly(GetMyTextBox14(Me), False)
            SetControlEnabled(GetMyComboBox1(Me), True)
            SetControlEnabled(GetMyComboBox2(Me), True)
            SetControlEnabled(GetMyComboBox3(Me), True)
            SetControlEnabled(GetMyComboBox4(Me), True)
            SetControlEnabled(GetLblSearch(Me), True)
            SetControlEnabled(GetLabel19(Me), True)
            SetControlEnabled(GetLabel20(Me), True)
        End Sub

        ''' <summary>
        ''' Reads the form into a new record. The cached record's timestamp is kept when the Label
        ''' box still matches it, otherwise the current time is used. _cachedResults must hold a
        ''' TimestampRecord, or reading its Label throws.
        ''' </summary>
        Private Function BuildRecordFromControls() As TimestampRecord
            Dim record As TimestampRecord = New TimestampRecord
            Dim isSameLabel As Boolean = CType(_cachedResults, TimestampRecord).Label = GetTextBoxText(GetMyTextBox14(Me))
            If isSameLabel Then
                ' Formatting with the table pattern and parsing back with CDate drops any part of
                ' the time the pattern leaves out.
                record.Timestamp = CDate(Format(CType(_cachedResults, TimestampRecord).Timestamp, StringTable.acbo(6240)))
            Else
                record.Timestamp = CDate(Format(aj.AppContext.CurrentTime, StringTable.acbo(6240)))
            End If

            record.Label = GetTextBoxText(GetMyTextBox14(Me))
            record.Title = GetTextBoxText(GetMyTextBox2(Me))
            record.Notes = GetTextBoxText(GetMyTextBox4(Me))
            ' Val reads a blank or non-numeric box as 0, as the twin screens do.
            record.Rate = Val(GetTextBoxText(GetMyTextBox5(Me)))
            record.Source = GetComboText(GetMyComboBox1(Me))
            record.Target = GetComboText(GetMyComboBox2(Me))
            record.Owner = GetComboText(GetMyComboBox3(Me))
            record.Region = GetComboText(GetMyComboBox4(Me))
            record.Author = GetTextBoxText(GetMyTextBox11(Me))
            record.Category = GetTextBoxText(GetMyTextBox12(Me))
            record.Weight = Val(GetTextBoxText(GetMyTextBox3(Me)))
            record.Offset = Val(GetTextBoxText(GetMyTextBox1(Me)))
            record.Ratio = Val(GetTextBoxText(GetMyTextBox6(Me)))
            record.Scale = Val(GetTextBoxText(GetMyTextBox7(Me)))

            ' RadioButton1 wins over RadioButton2. When neither is checked, the third string is
            ' stored, so Kind always gets one of three values.
            If GetRadioChecked(GetRadioButton1(Me)) Then
                record.Kind = StringTable.acbo(53444)
            ElseIf GetRadioChecked(GetRadioButton2(Me)) Then
                record.Kind = StringTable.acbo(58640)
            Else
                record.Kind = StringTable.acbo(27034)
            End If

            record.Margin = Val(GetTextBoxText(GetMyTextBox8(Me)))
            record.Padding = Val(GetTextBoxText(GetMyTextBox9(Me)))
            record.Depth = Val(GetTextBoxText(GetMyTextBox10(Me)))
            record.Comment = GetTextBoxText(GetMyTextBox13(Me))

            Return record
        End Function

        ''' <summary>
        ''' Inverse of BuildRecordFromControls. Numeric fields go through CStr, so a zero shows as
        ''' "0" rather than blank.
        ''' </summary>
        Private Sub PopulateControls(ByVal record As TimestampRecord)
            SetTextBoxText(GetMyTextBox14(Me), record.Label)
            SetTextBoxText(GetMyTextBox2(Me), record.Title)
            SetTextBoxText(GetMyTextBox4(Me), record.Notes)
            SetTextBoxText(GetMyTextBox5(Me), CStr(record.Rate))
            SetComboText(GetMyComboBox1(Me), record.Source)
            SetComboText(GetMyComboBox2(Me), record.Target)
            SetComboText(GetMyComboBox3(Me), record.Owner)
            SetComboText(GetMyComboBox4(Me), record.Region)
            SetTextBoxText(GetMyTextBox11(Me), record.Author)
            SetTextBoxText(GetMyTextBox12(Me), record.Category)
            SetTextBoxText(GetMyTextBox3(Me), CStr(record.Weight))
            SetTextBoxText(GetMyTextBox1(Me), CStr(record.Offset))
            SetTextBoxText(GetMyTextBox6(Me), CStr(record.Ratio))
            SetTextBoxText(GetMyTextBox7(Me), CStr(record.Scale))

            ' Any Kind other than the first two strings, including an empty one, checks
            ' RadioButton3, matching the fallback in BuildRecordFromControls.
            If record.Kind = StringTable.acbo(53444) Then
                SetRadioChecked(GetRadioButton1(Me), True)
            ElseIf record.Kind = StringTable.acbo(58640) Then
                SetRadioChecked(GetRadioButton2(Me), True)
            Else
                SetRadioChecked(GetRadioButton3(Me), True)
            End If

            SetTextBoxText(GetMyTextBox8(Me), CStr(record.Margin))
            SetTextBoxText(GetMyTextBox9(Me), CStr(record.Padding))
            SetTextBoxText(GetMyTextBox10(Me), CStr(record.Depth))
            SetTextBoxText(GetMyTextBox13(Me), record.Comment)
        End Sub

#Region "点击事件"

        ''' <summary>
        ''' Save path: build, require a label, confirm, run the command against the database, and
        ''' then either reset the form or report failure. A blank label or a declined dialog leaves
        ''' everything unchanged.
        ''' </summary>
        Private Sub OnSaveClick(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
            Dim record As TimestampRecord = New TimestampRecord
            record = BuildRecordFromControls()

            Dim hasLabel As Boolean = record.Label <> ""
            If Not hasLabel Then
                Return
            End If

            ' The prompt text is a table string followed by the record's label.
            Dim confirmDialog As ConfirmationDialog = New ConfirmationDialog(CStr(StringTable.acbo(58664) & record.Label), StringTable.acbo(13930))
            Dim confirmed As Boolean = RunDialog(confirmDialog) = DialogResult.OK
            If Not confirmed Then
                Return
            End If

            ' The connection is built in query mode and given the user's connection arguments
            ' before IsReady checks it. If it is not ready, no message is shown.
            Dim connection As ConnectionManager = New ConnectionManager(fv.JobCatalog.JobMode.Query)
            ApplyItem(connection.MySqlClient, aj.AppContext.UserConnectionArgs)
            Dim opened As Boolean = IsReady(connection)
            If opened Then
                ' The Boolean result picks the outcome. True triggers the worker and clears the
                ' form, and False shows the error dialog with the same title string.
                Dim isMatch As Boolean = App.Data4.DataAccess5.ExecuteCommand(record.Label, ReadDataValue(connection))
                If isMatch Then
                    SetWorkerReportsProgress(GetDesignerState(Me), True)
                    SetWorkerSupportsCancellation(GetDesignerState(Me), True)
                    Dim isIdle As Boolean = Not IsWorkerBusy(GetDesignerState(Me))
                    If isIdle Then
                        ' The worker is started only when idle, but the success path continues
                        ' either way.
                        StartWorker(GetDesignerState(Me))
                    End If
                    ' The cache is reset before the form is cleared, so a later cancel or
                    ' timestamp check sees an empty record instead of the deleted one.
                    _cachedResults = New TimestampRecord
                    PopulateControls(New TimestampRecord)
                    Dim doneForm As BorderlessForm = New BorderlessForm(StringTable.acbo(50428), StringTable.acbo(6344))
                    RunDialog(doneForm)
                Else
                    Dim errorForm As BorderlessForm = New BorderlessForm(StringTable.acbo(50442), StringTable.acbo(6344))
                    RunDialog(errorForm)
                End If
            End If
            ' Runs on every path past the confirmation, including when the connection never became
            ' ready.
            IsDataEnabled(connection)
        End Sub

        ''' <summary>
        ''' Enters edit mode, but only when the Label box is non-empty. It unlocks the controls and
        ''' enables ToolStripButton1 and ToolStripButton3 while disabling the other three items, the
        ''' mirror of HandleFormShown.
        ''' </summary>
        Private Sub OnCancelClick(sender As Object, e As EventArgs) Handles ToolStripLabel2.Click
            Dim record As TimestampRecord = New TimestampRecord
            record = BuildRecordFromControls()

            Dim hasLabel As Boolean = record.Label <> ""
            If Not hasLabel Then
                Return
            End If

            ' The dirty flag is cleared on entry, so edits start from a clean state.
            _isDirty = False
            ResetControlStates()
            SetToolStripItemEnabled(GetToolStripLabel1(Me), False)
            SetToolStripItemEnabled(GetToolStripLabel2(Me), False)
            SetToolStripItemEnabled(GetToolStripButton2(Me), False)
            SetToolStripItemEnabled(GetToolStripButton1(Me), True)
            SetToolStripItemEnabled(GetToolStripButton3(Me), True)
        End Sub

#End Region

        Private Sub HandleFormShown(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
            ' Cancel: the form goes back to read-only and shows the cached record again, so
            ' _cachedResults must hold a record, because PopulateControls reads its members.
            ApplyControlStates()
            ' These five toggles are the exact opposite of those in OnCancelClick, so the two
            ' handlers flip the toolbar between two fixed states.
            SetToolStripItemEnabled(GetToolStripLabel1(Me), True)
            SetToolStripItemEnabled(GetToolStripLabel2(Me), True)
            SetToolStripItemEnabled(GetToolStripButton2(Me), True)
            SetToolStripItemEnabled(GetToolStripButton1(Me), False)
            SetToolStripItemEnabled(GetToolStripButton3(Me), False)
            PopulateControls(CType(_cachedResults, TimestampRecord))
        End Sub

    End Class
End Namespace
