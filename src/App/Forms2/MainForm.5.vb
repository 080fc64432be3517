Imports System.ComponentModel
Imports Localization

Namespace App.Forms2
    ' The helper members that the other parts of this form call (control getters, value, worker,
    ' dialog and connection wrappers, the filler row) and the pager's handlers.
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Each Read and Get helper below casts the untyped form to this App.Forms2 MainForm and
        ''' hands back one designer control as Object. Any other type throws InvalidCastException,
        ''' and Nothing gets through the cast only to fail with NullReferenceException on the member
        ''' access.
        ''' </summary>
        Friend Shared Function ReadMyTextBox1(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox1
        End Function

        Friend Shared Function ReadMyTextBox2(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox2
        End Function

        Friend Shared Function ReadMyTextBox3(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox3
        End Function

        Friend Shared Function ReadMyTextBox4(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox4
        End Function

        Friend Shared Function ReadMyTextBox5(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox5
        End Function

        Friend Shared Function ReadMyTextBox6(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox6
        End Function

        Friend Shared Function ReadMyComboBox1(form As Object) As Object
            Return DirectCast(form, MainForm).MyComboBox1
        End Function

        Friend Shared Function ReadMyComboBox2(form As Object) As Object
            Return DirectCast(form, MainForm).MyComboBox2
        End Function

        Friend Shared Function ReadMyComboBox3(form As Object) As Object
            Return DirectCast(form, MainForm).MyComboBox3
        End Function

        Friend Shared Function ReadMyComboBox4(form As Object) As Object
            Return DirectCast(form, MainForm).MyComboBox4
        End Function

        Friend Shared Function ReadToolStripLabel1(form As Object) As Object
            Return DirectCast(form, MainForm).ToolStripLabel1
        End Function

        Friend Shared Function ReadToolStripLabel2(form As Object) As Object
            Return DirectCast(form, MainForm).ToolStripLabel2
        End Function

        Friend Shared Function ReadToolStripButton1(form As Object) As Object
            Return DirectCast(form, MainForm).ToolStripButton1
        End Function

        Friend Shared Function ReadToolStripButton2(form As Object) As Object
            Return DirectCast(form, MainForm).ToolStripButton2
        End Function

        Friend Shared Function ReadToolStripButton3(form As Object) As Object
            Return DirectCast(form, MainForm).ToolStripButton3
        End Function

        ''' <summary>
        ''' The grid comes back as Object, and the grid helpers cast it back to DataGridView, so
        ''' this same instance is the one to pass on.
        ''' </summary>
        Friend Shared Function ReadDataGridView1(form As Object) As Object
            Return DirectCast(form, MainForm).DataGridView1
        End Function

        Friend Shared Function GetTextBox1(form As Object) As Object
            Return DirectCast(form, MainForm).TextBox1
        End Function

        Friend Shared Function GetLabel12(form As Object) As Object
            Return DirectCast(form, MainForm).Label12
        End Function

        Friend Shared Function GetButton1(form As Object) As Object
            Return DirectCast(form, MainForm).Button1
        End Function

        Friend Shared Function GetButton2(form As Object) As Object
            Return DirectCast(form, MainForm).Button2
        End Function

        Friend Shared Function GetButton3(form As Object) As Object
            Return DirectCast(form, MainForm).Button3
        End Function

        ''' <summary>
        ''' Returns BackgroundWorker1 as Object. IsWorkerBusy and StartWorkerAsync accept it because
        ''' they cast it back to BackgroundWorker.
        ''' </summary>
        Friend Shared Function GetFormState(form As Object) As Object
            Return DirectCast(form, MainForm).BackgroundWorker1
        End Function

        ''' <summary>
        ''' An instance member, unlike the shared getters above. It returns BackgroundWorker2, the
        ''' worker whose DoWork handler is LoadPageInBackground.
        ''' </summary>
        Friend Function GetWorkerTwo() As Object
            Return BackgroundWorker2
        End Function

        ''' <summary>
        ''' ReadOnly still lets the box take focus and have its text selected and copied.
        ''' SetControlEnabled with False greys the control out and blocks both.
        ''' </summary>
        Friend Shared Sub SetTextBoxBaseReadOnly(textBox As Object, value As Boolean)
            DirectCast(textBox, TextBoxBase).ReadOnly = value
        End Sub

        Friend Shared Sub SetControlEnabled(control As Object, value As Boolean)
            DirectCast(control, Control).Enabled = value
        End Sub

        ''' <summary>
        ''' A ToolStripItem is not a Control, so toolbar buttons and labels need this setter; the
        ''' cast in SetControlEnabled would throw for them.
        ''' </summary>
        Friend Shared Sub BindToolStripItemEnabled(item As Object, value As Boolean)
            DirectCast(item, ToolStripItem).Enabled = value
        End Sub

        Friend Shared Function GetTextBoxText(textBox As Object) As Object
            Return DirectCast(textBox, TextBox).Text
        End Function

        Friend Shared Sub SetTextBoxText(textBox As Object, value As Object)
            DirectCast(textBox, TextBox).Text = CStr(value)
        End Sub

        Friend Shared Function GetComboBoxText(comboBox As Object) As Object
            Return DirectCast(comboBox, ComboBox).Text
        End Function

        Friend Shared Sub SetComboBoxText(comboBox As Object, value As Object)
            DirectCast(comboBox, ComboBox).Text = CStr(value)
        End Sub

        ' Val reads a blank or non-numeric box as 0.
        Friend Shared Function ParseStringAsDouble(text As Object) As Double
            ' Val stops at the first character it cannot read and always takes a period as the
            ' decimal point, whatever the culture. So "12.5 kg" gives 12.5 and "1,5" gives 1.
            Return Val(CStr(text))
        End Function

        Friend Shared Function FormatDoubleAsString(value As Double) As String
            ' CStr formats with the current culture, so under a comma-decimal culture 1.5 becomes
            ' "1,5". ParseStringAsDouble would read that back as 1, so a round trip through these
            ' two helpers is exact only where the separator is a period.
            Return CStr(value)
        End Function

        Friend Shared Sub SetLabelText(label As Object, value As String)
            DirectCast(label, Label).Text = value
        End Sub

        Friend Shared Sub SetDataGridDataSource(grid As Object, table As DataTable)
            DirectCast(grid, DataGridView).DataSource = table
        End Sub

        Friend Shared Function GetDataTableRows(table As DataTable) As Object
            Return table.Rows
        End Function

        Friend Shared Function GetDataRowCollectionCount(rows As Object) As Long
            ' Widens the Integer Count to Long. The argument must be a DataRowCollection, such as
            ' the value GetDataTableRows returns.
            Return DirectCast(rows, DataRowCollection).Count
        End Function

        Friend Shared Function ConvertToInt32(value As Object) As Integer
            ' Convert.ToInt32 rounds halves to even, so 2.5 gives 2 and 3.5 gives 4. It turns
            ' Nothing into 0 and throws for DBNull or for a string that is not a whole number.
            Return Convert.ToInt32(value)
        End Function

        Friend Shared Sub SetWorkerReportsProgress(worker As Object, value As Boolean)
            ' Set both flags before the worker starts. With WorkerReportsProgress False a
            ' ReportProgress call throws InvalidOperationException, and with
            ' WorkerSupportsCancellation False so does CancelAsync.
            DirectCast(worker, BackgroundWorker).WorkerReportsProgress = value
        End Sub

        Friend Shared Sub SetWorkerSupportsCancellation(worker As Object, value As Boolean)
            DirectCast(worker, BackgroundWorker).WorkerSupportsCancellation = value
        End Sub

        Friend Shared Function IsWorkerBusy(worker As Object) As Boolean
            Return DirectCast(worker, BackgroundWorker).IsBusy
        End Function

        Friend Shared Sub StartWorkerAsync(worker As Object)
            ' RunWorkerAsync throws InvalidOperationException while the worker is busy, which is
            ' why HandlePageClick checks IsWorkerBusy first.
            DirectCast(worker, BackgroundWorker).RunWorkerAsync()
        End Sub

        Friend Shared Function ShowFormDialog(form As Object) As DialogResult
            ' Blocks until the dialog closes. A form shown this way is hidden rather than disposed
            ' on closing, so disposing it is left to the caller.
            Return DirectCast(form, Form).ShowDialog()
        End Function

        Friend Shared Sub InvokeOnControl(control As Object, method As [Delegate], args As Object())
            ' Control.Invoke runs the delegate on the thread that owns the control and makes the
            ' calling thread wait until it returns, so a worker thread can update the form. It
            ' throws if the form's handle has not been created yet.
            DirectCast(control, Control).Invoke(method, args)
        End Sub

        ' The connection: the user's login, open, the open connection, close.
        Friend Shared Sub ProcessTransformWith(client As App.MySql.MySqlConnector, args As Object)
            ' The handlers below call the four connection wrappers in one order: build from the
            ' login arguments, test, take the connection, then make the closing call once the work
            ' is done.
            client.BuildConnectionString(CType(args, fs.CommandArgs))
        End Sub

        Friend Shared Function QueryCheckSourceFirst(manager As DataAccess2.ConnectionManager) As Boolean
            ' The cell-click handler reads nothing when this returns False. The page loader does
            ' not look at the result.
            Return manager.TestConnection()
        End Function

        Friend Shared Function QueryCheckSourceObject(manager As DataAccess2.ConnectionManager) As Object
            Return manager.GetMySqlConnection()
        End Function

        Friend Shared Sub QueryCheckSourceSecond(manager As DataAccess2.ConnectionManager)
            manager.CheckConnectionState()
        End Sub

        ' The toolbar art is not in the source: the buttons show no image.
        Friend Shared Function ReadProviderA() As Image
            Return Nothing
        End Function

        Friend Shared Function ReadProviderB() As Image
            Return Nothing
        End Function

        Friend Shared Function ReadProviderC() As Image
            Return Nothing
        End Function

        Friend Shared Function ReadProviderD() As Image
            Return Nothing
        End Function

        Friend Shared Function ReadProviderE() As Image
            Return Nothing
        End Function

        Friend Shared Function ReadProviderF() As Image
            Return Nothing
        End Function

        ''' <summary>
        ''' Adds the filler last row to the loaded page and sizes it to the space left under the
        ''' other rows, read-only (10 px when the rows already overflow), as App.Search sizes its
        ''' own. The member names of the late-bound add are hidden strings; any failure leaves the
        ''' rows as they are.
        ''' </summary>
        Private Sub RefreshLog()
            Try
                Dim grid As DataGridView = DataGridView1
                Dim headerHeight As Integer = GetColumnHeaderHeight(grid)
                ' Data rows take the row template's height rather than whatever height the current
                ' last row was given.
                Dim rowHeight As Integer = GetRowHeight(grid.RowTemplate)
                ' Late-bound: one named member is read from the grid's data source, and another is
                ' called on its result with a single empty string, adding the row that becomes the
                ' filler. This runs before the row count is read so that the count includes the
                ' new row.
                LateCallMember(LateGetMember(GetGridDataSource(grid), Nothing, StringTable.acbo(50558), New Object() {}, Nothing, Nothing, Nothing), Nothing, StringTable.acbo(50570), New Object() {""}, Nothing, Nothing, Nothing, True)
                ' The new filler is taken as the last row. With no rows at all this is -1, and the
                ' Rows(-1) access below throws into the Catch.
                Dim lastIndex As Integer = GetGridColumnRowCount(grid) - 1
                ' The row just above the filler may have been sized and locked as a filler by an
                ' earlier call, so it gets back the template height and is made editable again.
                ' With lastIndex 0 the filler is the only row and there is nothing to restore.
                If lastIndex > 0 Then
                    SetRowReadOnly(grid.Rows(lastIndex - 1), False)
                    grid.Rows(lastIndex - 1).Height = rowHeight
                End If
                ' The filler gets the height left after the header and the lastIndex rows above
                ' it. With grid 400, header 25, rows 22 and lastIndex 4: 400 - 25 - 88 = 287. With
                ' lastIndex 19 the result is -43, so the row is set to 10.
                Dim fill As Integer = GetControlHeight(grid) - headerHeight - lastIndex * rowHeight
                grid.Rows(lastIndex).Height = If(fill < 0, 10, fill)
                ' Locking the filler keeps its empty cells from being typed into, so it never
                ' holds values for the cell-click handler to pick up.
                SetRowReadOnly(grid.Rows(lastIndex), True)
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' The pager: Button1 goes back a page, Button3 forward, and Button2 to the page typed in
        ''' TextBox1. A page outside 1 to the page count (Offset) is not loaded, nor is one asked
        ''' for while a page is loading.
        ''' </summary>
        Private Sub HandlePageClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click
            ' Mode is the page on show and Offset is the page count. The back and forward buttons
            ' step from Mode, so Mode 3 gives 2 or 4.
            Dim page As Integer
            If sender Is Button1 Then
                page = Mode - 1
            ElseIf sender Is Button3 Then
                page = Mode + 1
            Else
                ' If the typed page cannot be parsed, the click ends here and nothing is loaded.
                Try
                    page = ParseInt(GetTextBoxText(TextBox1))
                Catch ex As Exception
                    Return
                End Try
            End If
            ' Mode 1 with Button1 gives 0, and Mode equal to Offset with Button3 gives Offset + 1;
            ' both are turned away. So is any click while the worker runs, which keeps two loads
            ' from overlapping.
            If page < 1 OrElse page > Offset OrElse IsWorkerBusy(GetInnerState(Me)) Then
                Return
            End If
            ' Mode is written before the worker starts because LoadPageInBackground reads it to
            ' choose the page.
            Mode = page
            StartWorkerAsync(GetInnerState(Me))
        End Sub

        ''' <summary>
        ''' A clicked row is read back by its six keys (the page's Title, Owner, Note, Label,
        ''' Source and Description columns) into the fields and kept in State, the values that an
        ''' update is keyed on. The filler row, whose cells are empty, reads nothing.
        ''' </summary>
        Private Sub HandleGridCellClick(ByVal sender As System.Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseClick
            ' A fresh manager is built and opened on every click.
            Dim manager As New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.Orders)
            ProcessTransformWith(manager.MySqlClient, aj.AppContext.UserConnectionArgs)
            If QueryCheckSourceFirst(manager) Then
                Try
                    ' The row is found through the grid's current cell, not through the event's
                    ' RowIndex.
                    Dim cells As Object = GetRowCells(GetGridRowAt(GetGridRows(ReadDataGridView1(Me)), GetCellRowIndex(GetCurrentCell(ReadDataGridView1(Me)))))
                    ' Cells 1, 2, 4, 5, 6 and 7 are read in that order; cells 0 and 3 are skipped.
                    ' The open connection is passed last.
                    Dim entry As Object = CallSharedHelper(ConvertToString(GetCellValue(GetCellAt(cells, 1))), ConvertToString(GetCellValue(GetCellAt(cells, 2))), ConvertToString(GetCellValue(GetCellAt(cells, 4))), ConvertToString(GetCellValue(GetCellAt(cells, 5))), ConvertToString(GetCellValue(GetCellAt(cells, 6))), ConvertToString(GetCellValue(GetCellAt(cells, 7))), QueryCheckSourceObject(manager))
                    If CType(entry, App.State2.FormState).Title <> "" Then
                        ' State is set before RestoreState, so the fields and the saved keys come
                        ' from the same entry.
                        State = entry
                        RestoreState(CType(State, App.State2.FormState))
                    End If
                Catch ex As Exception
                End Try
            End If
            ' Runs whether the connection test passed or failed and whether the read threw.
            QueryCheckSourceSecond(manager)
        End Sub

        ''' <summary>
        ''' Runs on the worker thread of BackgroundWorker2, not on the UI thread.
        ''' </summary>
        Private Sub LoadPageInBackground(ByVal sender As System.Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker2.DoWork
            Dim manager As New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.Orders)
            ProcessTransformWith(manager.MySqlClient, aj.AppContext.UserConnectionArgs)
            ' The test result is not checked here; GetPage runs either way.
            QueryCheckSourceFirst(manager)
            ' GetPage runs while the argument array is built, still on the worker thread, so the
            ' query does not hold up the UI. Only HandleDataTableChanged runs on the UI thread,
            ' and it receives the page's result as its sender. Invoke waits for that handler, so
            ' the closing call below comes after the grid update.
            InvokeOnControl(Me, New EventHandler(AddressOf HandleDataTableChanged), New Object() {Store.Data.DataAccess5.GetPage(Mode, DelayMilliseconds, Offset, RetryCount, FilterText, QueryCheckSourceObject(manager)), EventArgs.Empty})
            QueryCheckSourceSecond(manager)
        End Sub
    End Class
End Namespace
