' Drives a one-record editor beside DataGridView1 for TimestampRecord rows, switching the toolbar
' between an entry state (ToolStripButton1 and ToolStripButton3 live) and a browse state
' (ToolStripLabel1, ToolStripLabel2 and ToolStripButton2 live). _isDirty decides whether a save
' inserts or updates, and _cachedResults holds the record last picked or saved, with its Sequence
' set to its grid row index. Each database step builds a ConnectionManager, applies
' AppContext.UserConnectionArgs, acts only when IsReady returns True, then passes the connection
' to IsDataEnabled. WriteColumnHeaders and WriteRecordFields must agree on the order of the twenty
' columns.
Option Explicit On

Imports fv.JobCatalog
Imports aj
Imports App.Models2
Imports App.Records
Imports App.TitleBar
Imports DataAccess2
Imports Localization
Imports Timing

Namespace App.Search
    Partial Class MainForm
        Inherits Form

        Friend WithEvents bgwload As System.ComponentModel.BackgroundWorker

        ''' <summary>
        ''' Enters the entry state for a brand-new record: _isDirty = True makes OnSaveClick2 insert
        ''' rather than update, the controls are cleared with an empty TimestampRecord, and
        ''' MyTextBox14 gets a code generated from the database.
        ''' </summary>
        Private Sub ProcessRequest(sender As Object, e As EventArgs) Handles ToolStripLabel1.Click
            _isDirty = True
            ResetControlStates()
            ToolStripLabel1.Enabled = False
            ToolStripLabel2.Enabled = False
            ToolStripButton2.Enabled = False
            ToolStripButton1.Enabled = True
            ToolStripButton3.Enabled = True
            PopulateControls(New TimestampRecord())
            Dim conn As New ConnectionManager(JobMode.MySql)
            ApplyItem(conn.MySqlClient, AppContext.UserConnectionArgs)
            Dim opened As Boolean = IsReady(conn)
            If opened Then
                ' The code is filled in only when the connection opened; otherwise MyTextBox14
                ' stays as PopulateControls left it.
                MyTextBox14.Text = App.Data4.DataAccess5.GenerateUniqueCode(ReadDataValue(conn))
            End If
            ' Runs on both outcomes of the IsReady check.
            IsDataEnabled(conn)
        End Sub

        ''' <summary>
        ''' With _isDirty set it validates and inserts; otherwise it updates the record cached in
        ''' _cachedResults. If the connection does not open, only IsDataEnabled runs.
        ''' </summary>
        Private Sub OnSaveClick2(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
            Dim conn As New ConnectionManager(JobMode.MySql)
            ApplyItem(conn.MySqlClient, AppContext.UserConnectionArgs)
            Dim opened As Boolean = IsReady(conn)
            If opened Then
                Dim isNew As Boolean = _isDirty
                If isNew Then
                    Dim record As New TimestampRecord()
                    record = BuildRecordFromControls()
                    ' Trim makes a label of only spaces count as empty, so "   " is refused like
                    ' "" before any database lookup.
                    Dim labelEmpty As Boolean = Trim(record.Label) = ""
                    If labelEmpty Then
                        Dim emptyPrompt As New BorderlessForm(StringTable.GetText(58682), StringTable.GetText(6344))
                        emptyPrompt.ShowDialog()
                    Else
                        ' Duplicate labels are refused: HasRecords runs before SaveRecord, so an
                        ' existing label shows a prompt and nothing is written.
                        Dim exists As Boolean = App.Data4.DataAccess5.HasRecords(record.Label, ReadDataValue(conn))
                        If exists Then
                            Dim existsPrompt As New BorderlessForm(StringTable.GetText(58700), StringTable.GetText(6344))
                            existsPrompt.ShowDialog()
                        Else
                            Dim inserted As Boolean = App.Data4.DataAccess5.SaveRecord(record, ReadDataValue(conn))
                            If inserted Then
                                ' The inserted record becomes _cachedResults and gets its own grid
                                ' row before RefreshRowPositions runs.
                                _cachedResults = record
                                AppendRecordRow(record)
                                RefreshRowPositions()
                                Dim donePrompt As New BorderlessForm(StringTable.GetText(50502), StringTable.GetText(6344))
                                donePrompt.ShowDialog()
                                ' Only a successful insert returns the toolbar to the browse
                                ' state; on failure the form stays in the entry state so the user
                                ' can retry.
                                ApplyControlStates()
                                ToolStripLabel1.Enabled = True
                                ToolStripLabel2.Enabled = True
                                ToolStripButton2.Enabled = True
                                ToolStripButton1.Enabled = False
                                ToolStripButton3.Enabled = False
                                PopulateControls(New TimestampRecord())
                            Else
                                Dim failPrompt As New BorderlessForm(StringTable.GetText(50516), StringTable.GetText(6344))
                                failPrompt.ShowDialog()
                            End If
                        End If
                    End If
                Else
                    ' Update branch: _cachedResults must already hold a TimestampRecord, set by
                    ' OnCellMouseClick or an earlier save, or the CType and Sequence reads below
                    ' fail.
                    Dim record As New TimestampRecord()
                    record = BuildRecordFromControls()
                    ' The edited record keeps the grid row it was picked from.
                    record.Sequence = CType(_cachedResults, TimestampRecord).Sequence
                    ' UpdateRecord gets both the edited record and the label it had when picked,
                    ' so an edit that changes the label still names the original entry.
                    Dim updated As Boolean = App.Data4.DataAccess5.UpdateRecord(record, CType(_cachedResults, TimestampRecord).Label, ReadDataValue(conn))
                    If updated Then
                        ' The grid row at record.Sequence is rewritten in place instead of
                        ' reloading the grid.
                        WriteRecordFields(record)
                        Dim donePrompt As New BorderlessForm(StringTable.GetText(50530), StringTable.GetText(6344))
                        donePrompt.ShowDialog()
                        ApplyControlStates()
                        ToolStripLabel1.Enabled = True
                        ToolStripLabel2.Enabled = True
                        ToolStripButton2.Enabled = True
                        ToolStripButton1.Enabled = False
                        ToolStripButton3.Enabled = False
                        ' _cachedResults changes only after a successful update, so a failed
                        ' attempt keeps the old label as the key for the next try.
                        _cachedResults = record
                        PopulateControls(CType(_cachedResults, TimestampRecord))
                    Else
                        Dim failPrompt As New BorderlessForm(StringTable.GetText(50544), StringTable.GetText(6344))
                        failPrompt.ShowDialog()
                    End If
                End If
            End If
            IsDataEnabled(conn)
        End Sub

        ''' <summary>
        ''' Loads the clicked row: column 0 holds the key, ReadRecord fetches the full record, and
        ''' Sequence is set to the row index so a later update writes back to the same grid row.
        ''' </summary>
        Private Sub OnCellMouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.CellMouseClick
            Dim conn As ConnectionManager = Nothing
            Try
                conn = New ConnectionManager(JobMode.MySql)
                ApplyItem(conn.MySqlClient, AppContext.UserConnectionArgs)
                Dim opened As Boolean = IsReady(conn)
                If opened Then
                    Dim rowIndex As Long = -1
                    ' The row comes from CurrentCell because the handler's MouseEventArgs carries
                    ' no row index; a missing cell or an empty column-0 value throws, and the
                    ' empty Catch drops it silently.
                    rowIndex = DataGridView1.CurrentCell.RowIndex
                    Dim record As New TimestampRecord()
                    Dim key As String = ""
                    key = DataGridView1.Rows(CInt(rowIndex)).Cells(0).Value.ToString()
                    record = CType(App.Data4.DataAccess5.ReadRecord(key, ReadDataValue(conn)), TimestampRecord)
                    record.Sequence = rowIndex
                    ' The record is cached even when its label is empty, but only a non-empty
                    ' label loads the controls and switches to the browse state.
                    _cachedResults = record
                    Dim hasLabel As Boolean = record.Label <> ""
                    If hasLabel Then
                        PopulateControls(record)
                        ApplyControlStates()
                        ToolStripLabel1.Enabled = True
                        ToolStripLabel2.Enabled = True
                        ToolStripButton2.Enabled = True
                        ToolStripButton1.Enabled = False
                        ToolStripButton3.Enabled = False
                    End If
                End If
            Catch ex As Exception
            Finally
                ' Guarded because conn stays Nothing if the ConnectionManager constructor threw.
                If conn IsNot Nothing Then IsDataEnabled(conn)
            End Try
        End Sub

        ''' <summary>
        ''' Copies a record into the grid row at record.Sequence, either through the bound
        ''' DataRowView or cell by cell; any exception, such as a Sequence outside the row range, is
        ''' swallowed and the row keeps its old values.
        ''' </summary>
        Private Sub WriteRecordFields(record As TimestampRecord)
            Try
                ' A listed range binds the 支出流水 rows, whose columns come in the table's order.
                Dim listed As DataRowView = TryCast(DataGridView1.Rows(CInt(record.Sequence)).DataBoundItem, DataRowView)
                If listed IsNot Nothing Then
                    ' ListedRowValues then ListedRowTail are written in column order through
                    ' ItemArray in one assignment, and the Return skips the unbound path.
                    listed.Row.ItemArray = ListedRowValues(record).Concat(ListedRowTail(record, Nothing)).ToArray()
                    Return
                End If
                ' Unbound path: cell indices 0 to 19 follow the column order built by
                ' WriteColumnHeaders, so adding or moving a column means changing both methods.
                DataGridView1.Rows(CInt(record.Sequence)).Cells(0).Value = record.Label
                ' Timestamp is the only field formatted before display, using the pattern from
                ' StringTable entry 6240.
                DataGridView1.Rows(CInt(record.Sequence)).Cells(1).Value = Format(record.Timestamp, StringTable.GetText(6240))
                DataGridView1.Rows(CInt(record.Sequence)).Cells(2).Value = record.Title
                DataGridView1.Rows(CInt(record.Sequence)).Cells(3).Value = record.Notes
                DataGridView1.Rows(CInt(record.Sequence)).Cells(4).Value = record.Rate
                DataGridView1.Rows(CInt(record.Sequence)).Cells(5).Value = record.Source
                DataGridView1.Rows(CInt(record.Sequence)).Cells(6).Value = record.Target
                DataGridView1.Rows(CInt(record.Sequence)).Cells(7).Value = record.Owner
                DataGridView1.Rows(CInt(record.Sequence)).Cells(8).Value = record.Region
                DataGridView1.Rows(CInt(record.Sequence)).Cells(9).Value = record.Author
                DataGridView1.Rows(CInt(record.Sequence)).Cells(10).Value = record.Category
                DataGridView1.Rows(CInt(record.Sequence)).Cells(11).Value = record.Weight
                DataGridView1.Rows(CInt(record.Sequence)).Cells(12).Value = record.Offset
                DataGridView1.Rows(CInt(record.Sequence)).Cells(13).Value = record.Ratio
                DataGridView1.Rows(CInt(record.Sequence)).Cells(14).Value = record.Scale
                DataGridView1.Rows(CInt(record.Sequence)).Cells(15).Value = record.Kind
                DataGridView1.Rows(CInt(record.Sequence)).Cells(16).Value = record.Margin
                DataGridView1.Rows(CInt(record.Sequence)).Cells(17).Value = record.Padding
                DataGridView1.Rows(CInt(record.Sequence)).Cells(18).Value = record.Depth
                DataGridView1.Rows(CInt(record.Sequence)).Cells(19).Value = record.Comment
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds DataGridView1 as twenty unbound columns named "0" to "19" with localized
        ''' headers; with DataSource cleared, rows can be added to the grid directly, as the unbound
        ''' branch of WriteRecordFields expects.
        ''' </summary>
        Private Sub WriteColumnHeaders()
            DataGridView1.Columns.Clear()
            DataGridView1.DataSource = Nothing
            DataGridView1.Columns.Add(CStr(0), StringTable.GetText(57062))
            DataGridView1.Columns.Add(CStr(1), StringTable.GetText(57038))
            DataGridView1.Columns.Add(CStr(2), StringTable.GetText(50280))
            DataGridView1.Columns.Add(CStr(3), StringTable.GetText(50270))
            DataGridView1.Columns.Add(CStr(4), StringTable.GetText(50260))
            DataGridView1.Columns.Add(CStr(5), StringTable.GetText(50252))
            DataGridView1.Columns.Add(CStr(6), StringTable.GetText(50244))
            DataGridView1.Columns.Add(CStr(7), StringTable.GetText(51346))
            DataGridView1.Columns.Add(CStr(8), StringTable.GetText(51338))
            DataGridView1.Columns.Add(CStr(9), StringTable.GetText(57160))
            DataGridView1.Columns.Add(CStr(10), StringTable.GetText(51540))
            DataGridView1.Columns.Add(CStr(11), StringTable.GetText(58714))
            DataGridView1.Columns.Add(CStr(12), StringTable.GetText(58726))
            DataGridView1.Columns.Add(CStr(13), StringTable.GetText(58738))
            DataGridView1.Columns.Add(CStr(14), StringTable.GetText(58606))
            DataGridView1.Columns.Add(CStr(15), StringTable.GetText(58750))
            DataGridView1.Columns.Add(CStr(16), StringTable.GetText(58552))
            DataGridView1.Columns.Add(CStr(17), StringTable.GetText(58758))
            DataGridView1.Columns.Add(CStr(18), StringTable.GetText(58770))
            DataGridView1.Columns.Add(CStr(19), StringTable.GetText(23856))
        End Sub

        ''' <summary>
        ''' Enters the same entry state as ProcessRequest, but prefills the controls from the given
        ''' record instead of a blank one. MyTextBox14 is then overwritten with a newly generated
        ''' code when the connection opens, and RecalculateTotals runs last.
        ''' </summary>
        Public Sub SaveRecord(record As TimestampRecord)
            _isDirty = True
            ResetControlStates()
            ToolStripLabel1.Enabled = False
            ToolStripLabel2.Enabled = False
            ToolStripButton2.Enabled = False
            ToolStripButton1.Enabled = True
            ToolStripButton3.Enabled = True
            PopulateControls(record)
            Dim conn As New ConnectionManager(JobMode.MySql)
            ApplyItem(conn.MySqlClient, AppContext.UserConnectionArgs)
            Dim opened As Boolean = IsReady(conn)
            If opened Then
                MyTextBox14.Text = App.Data4.DataAccess5.GenerateUniqueCode(ReadDataValue(conn))
            End If
            IsDataEnabled(conn)
            RecalculateTotals()
        End Sub

        ''' <summary>
        ''' Opens DataViewer.MainForm modally with the current MyTextBox11 text, then reads the
        ''' result from AppContext.CurrentSession; an empty Suffix leaves the text box unchanged.
        ''' </summary>
        Private Sub LoadDefaultTitle(sender As Object, e As EventArgs) Handles Label19.Click
            Dim viewer As New DataViewer.MainForm(MyTextBox11.Text)
            viewer.ShowDialog()
            ' CurrentSession must be a SessionState here, or the CType throws.
            Dim hasValue As Boolean = CType(AppContext.CurrentSession, SessionState).Suffix <> ""
            If hasValue Then
                MyTextBox11.Text = CType(AppContext.CurrentSession, SessionState).Suffix
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as LoadDefaultTitle: App.Views.MainForm runs modally and MyTextBox12 takes
        ''' the FirstValue of AppContext.CurrentConfig, which must be a ConfigRecord, only when that
        ''' value is non-empty.
        ''' </summary>
        Private Sub LoadDefaultCaption(sender As Object, e As EventArgs) Handles Label20.Click
            Dim viewer As New App.Views.MainForm(MyTextBox12.Text)
            viewer.ShowDialog()
            Dim hasValue As Boolean = CType(AppContext.CurrentConfig, ConfigRecord).FirstValue <> ""
            If hasValue Then
                MyTextBox12.Text = CType(AppContext.CurrentConfig, ConfigRecord).FirstValue
            End If
        End Sub

    End Class
End Namespace
