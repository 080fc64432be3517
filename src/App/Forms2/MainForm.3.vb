' Drives the main form's record toolbar and its result grid. Toolbar clicks switch between a
' browsing layout (ToolStripLabel1, ToolStripLabel2 and ToolStripButton2 enabled) and an editing
' layout (ToolStripButton1 and ToolStripButton3 enabled). IsBusy, set when editing is entered,
' decides which DataAccess5 rule the save handler runs, and State holds the record values shown
' again when editing ends. A successful database change starts the background worker obtained
' through GetFormState. BackgroundWorker1's DoWork handler fetches a page and hands the table to
' the UI thread. The completion handler then uses Ticks, Mode and Offset to enable Button1 to
' Button3.
Imports System.ComponentModel
Imports App.State2
Imports App.TitleBar
Imports DataAccess2
Imports ExitConfirmation
Imports Localization
Imports Store.Data

Namespace App.Forms2
Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Runs only when the captured Title is non-empty and the user confirms. On success it clears
    ''' both State and the visible fields, so the record just processed is no longer held.
    ''' </summary>
    Private Sub HandleSearchClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim current As FormState = New FormState()
        current = CaptureState()

        If current.Title <> "" Then
            Dim confirm As ConfirmationDialog = New ConfirmationDialog(StringTable.GetString(50406), StringTable.GetString(13930))
            If ShowFormDialog(confirm) = DialogResult.OK Then
                ' Every database call in this file follows the same pattern: it opens a
                ' ConnectionManager, applies the user's connection arguments, and brackets the
                ' work between QueryCheckSourceFirst and QueryCheckSourceSecond.
                Dim manager As ConnectionManager = New ConnectionManager(fv.JobCatalog.JobMode.Orders)
                ProcessTransformWith(manager.MySqlClient, aj.AppContext.UserConnectionArgs)
                QueryCheckSourceFirst(manager)

                ' The rule receives the six captured field values, and its Boolean result picks
                ' the success or failure message.
                If DataAccess5.RunTsrRule(current.Title, current.Owner, current.Note, current.Label, current.Source, current.Description, QueryCheckSourceObject(manager)) Then
                    SetWorkerReportsProgress(GetFormState(Me), True)
                    SetWorkerSupportsCancellation(GetFormState(Me), True)
                    ' The worker is started only when it is not already running, so repeated
                    ' clicks don't overlap a run in progress.
                    If Not IsWorkerBusy(GetFormState(Me)) Then
                        StartWorkerAsync(GetFormState(Me))
                    End If
                    State = New FormState()
                    RestoreState(New FormState())

                    Dim done As BorderlessForm = New BorderlessForm(StringTable.GetString(50428), StringTable.GetString(6344))
                    ShowFormDialog(done)
                Else
                    Dim failed As BorderlessForm = New BorderlessForm(StringTable.GetString(50442), StringTable.GetString(6344))
                    ShowFormDialog(failed)
                End If

                ' Runs after both the success and the failure branch, but only when the dialog
                ' returned OK.
                QueryCheckSourceSecond(manager)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enters editing with IsBusy False, so the next save takes the branch that passes both the
    ''' edited values and the stored State. A blank Title leaves the form unchanged.
    ''' </summary>
    Private Sub HandleRefreshClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripLabel2.Click
        Dim current As FormState = New FormState()
        current = CaptureState()

        If current.Title <> "" Then
            IsBusy = False
            ReverseDefaults()
            ' Switches to the editing layout: browse-mode items are disabled and ToolStripButton1
            ' and ToolStripButton3 are enabled.
            BindToolStripItemEnabled(ReadToolStripLabel1(Me), False)
            BindToolStripItemEnabled(ReadToolStripLabel2(Me), False)
            BindToolStripItemEnabled(ReadToolStripButton2(Me), False)
            BindToolStripItemEnabled(ReadToolStripButton1(Me), True)
            BindToolStripItemEnabled(ReadToolStripButton3(Me), True)
        End If
    End Sub

    ''' <summary>
    ''' Leaves editing without saving and returns the toolbar to the browsing layout.
    ''' </summary>
    Private Sub HandleNextClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ApplyDefaults()
        BindToolStripItemEnabled(ReadToolStripLabel1(Me), True)
        BindToolStripItemEnabled(ReadToolStripLabel2(Me), True)
        BindToolStripItemEnabled(ReadToolStripButton2(Me), True)
        BindToolStripItemEnabled(ReadToolStripButton1(Me), False)
        BindToolStripItemEnabled(ReadToolStripButton3(Me), False)
        ' Shows the stored State again, discarding anything typed since editing began.
        RestoreState(CType(State, FormState))
    End Sub

    ''' <summary>
    ''' Enters editing with IsBusy True and blank fields, so the save handler takes its validated
    ''' branch.
    ''' </summary>
    Private Sub HandleCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripLabel1.Click
        IsBusy = True
        ReverseDefaults()
        BindToolStripItemEnabled(ReadToolStripLabel1(Me), False)
        BindToolStripItemEnabled(ReadToolStripLabel2(Me), False)
        BindToolStripItemEnabled(ReadToolStripButton2(Me), False)
        BindToolStripItemEnabled(ReadToolStripButton1(Me), True)
        BindToolStripItemEnabled(ReadToolStripButton3(Me), True)
        RestoreState(New FormState())
    End Sub

    ''' <summary>
    ''' The connection is opened before the Try, and QueryCheckSourceSecond sits in the Finally. The
    ''' connection is therefore released even if a rule or dialog throws.
    ''' </summary>
    Private Sub HandleSaveClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim manager As ConnectionManager = New ConnectionManager(fv.JobCatalog.JobMode.Orders)
        ProcessTransformWith(manager.MySqlClient, aj.AppContext.UserConnectionArgs)
        QueryCheckSourceFirst(manager)
        Try

            If IsBusy Then
                Dim current As FormState = New FormState()
                current = CaptureState()

                ' Both Title and Owner must contain non-space text. For example, a Title of "   "
                ' trims to "" and stops the save here.
                If Trim(current.Title) = "" Or Trim(current.Owner) = "" Then
                    Dim missing As BorderlessForm = New BorderlessForm(StringTable.GetString(50456), StringTable.GetString(6344))
                    ShowFormDialog(missing)
                ElseIf DataAccess5.RunTsmRule(current.Title, current.Owner, current.Note, current.Label, current.Source, current.Description, QueryCheckSourceObject(manager)) Then
                    Dim exists As BorderlessForm = New BorderlessForm(StringTable.GetString(50482), StringTable.GetString(6344))
                    ShowFormDialog(exists)
                ElseIf DataAccess5.RunTspRule(current, QueryCheckSourceObject(manager)) Then
                    SetWorkerReportsProgress(GetFormState(Me), True)
                    SetWorkerSupportsCancellation(GetFormState(Me), True)
                    If Not IsWorkerBusy(GetFormState(Me)) Then
                        StartWorkerAsync(GetFormState(Me))
                    End If

                    Dim saved As BorderlessForm = New BorderlessForm(StringTable.GetString(50502), StringTable.GetString(6344))
                    ShowFormDialog(saved)

                    ApplyDefaults()
                    BindToolStripItemEnabled(ReadToolStripLabel1(Me), True)
                    BindToolStripItemEnabled(ReadToolStripLabel2(Me), True)
                    BindToolStripItemEnabled(ReadToolStripButton2(Me), True)
                    BindToolStripItemEnabled(ReadToolStripButton1(Me), False)
                    BindToolStripItemEnabled(ReadToolStripButton3(Me), False)
                    RestoreState(New FormState())
                Else
                    Dim failed As BorderlessForm = New BorderlessForm(StringTable.GetString(50516), StringTable.GetString(6344))
                    ShowFormDialog(failed)
                End If
            Else
                Dim edited As FormState = New FormState()
                edited = CaptureState()

                ' Passes the edited state together with the six values stored in State before
                ' editing began.
                If DataAccess5.RunTsqRule(edited, CType(State, FormState).Title, CType(State, FormState).Owner, CType(State, FormState).Note, CType(State, FormState).Label, CType(State, FormState).Source, CType(State, FormState).Description, QueryCheckSourceObject(manager)) Then
                    SetWorkerReportsProgress(GetFormState(Me), True)
                    SetWorkerSupportsCancellation(GetFormState(Me), True)
                    If Not IsWorkerBusy(GetFormState(Me)) Then
                        StartWorkerAsync(GetFormState(Me))
                    End If

                    Dim saved As BorderlessForm = New BorderlessForm(StringTable.GetString(50530), StringTable.GetString(6344))
                    ShowFormDialog(saved)

                    ApplyDefaults()
                    BindToolStripItemEnabled(ReadToolStripLabel1(Me), True)
                    BindToolStripItemEnabled(ReadToolStripLabel2(Me), True)
                    BindToolStripItemEnabled(ReadToolStripButton2(Me), True)
                    BindToolStripItemEnabled(ReadToolStripButton1(Me), False)
                    BindToolStripItemEnabled(ReadToolStripButton3(Me), False)
                    ' Stores the edited values so that later edits and ToolStripButton3 start from
                    ' them.
                    State = edited
                    RestoreState(CType(State, FormState))
                Else
                    Dim failed As BorderlessForm = New BorderlessForm(StringTable.GetString(50544), StringTable.GetString(6344))
                    ShowFormDialog(failed)
                End If
            End If

        Finally
            QueryCheckSourceSecond(manager)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through InvokeOnControl. It binds the grid and records the row count
    ''' in Ticks, which the completion handler checks.
    ''' </summary>
    Private Sub HandleDataTableChanged(ByVal table As System.Data.DataTable, ByVal e As System.EventArgs)
        SetDataGridDataSource(ReadDataGridView1(Me), table)
        Ticks = GetDataRowCollectionCount(GetDataTableRows(table))
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, so it must not touch controls directly; the result reaches the
    ''' grid only through InvokeOnControl.
    ''' </summary>
    Private Sub RunQueryInBackground(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim manager As ConnectionManager = New ConnectionManager(fv.JobCatalog.JobMode.Orders)
        ProcessTransformWith(manager.MySqlClient, aj.AppContext.UserConnectionArgs)
        QueryCheckSourceFirst(manager)
        Try

            ' Resets the paging inputs before each fetch: Mode 1, Offset 0, a 500 ms delay and an
            ' empty filter.
            RetryCount = 0
            Mode = 1
            Offset = 0
            DelayMilliseconds = ConvertToInt32(500)
            FilterText = ""

            ' Passes the fetched table as the first argument of HandleDataTableChanged and
            ' EventArgs.Empty as the second.
            InvokeOnControl(Me, New EventHandler(AddressOf HandleDataTableChanged), New Object() {DataAccess5.GetPage(Mode, DelayMilliseconds, Offset, RetryCount, FilterText, QueryCheckSourceObject(manager)), EventArgs.Empty})

        Finally
            QueryCheckSourceSecond(manager)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both workers. Any exception raised while updating the controls is caught and
    ''' ignored, and the buttons keep their previous state.
    ''' </summary>
    Private Sub OnQueryCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted, BackgroundWorker2.RunWorkerCompleted
        RefreshLog()
        Try
            SetTextBoxText(GetTextBox1(Me), Mode.ToString())
            SetLabelText(GetLabel12(Me), Offset.ToString())

            ' Branch order matters. With Ticks 20 and Offset 1, all buttons are disabled even
            ' though Mode is also 1.
            If Ticks = 0 OrElse Offset = 1 Then
                SetControlEnabled(GetButton1(Me), False)
                SetControlEnabled(GetButton2(Me), False)
                SetControlEnabled(GetButton3(Me), False)
            ElseIf Mode = 1 Then
                SetControlEnabled(GetButton1(Me), False)
                SetControlEnabled(GetButton2(Me), True)
                SetControlEnabled(GetButton3(Me), True)
            ElseIf Mode = Offset Then
                SetControlEnabled(GetButton1(Me), True)
                SetControlEnabled(GetButton2(Me), True)
                SetControlEnabled(GetButton3(Me), False)
            Else
                SetControlEnabled(GetButton1(Me), True)
                SetControlEnabled(GetButton2(Me), True)
                SetControlEnabled(GetButton3(Me), True)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the row headers from 1 after every insertion, leaving the last row unnumbered.
    ''' </summary>
    Private Sub OnRowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        ' The upper bound is the row count minus 2. With 4 rows, rows 0 to 2 get "1" to "3"; with
        ' 0 or 1 rows the loop does not run.
        For i As Integer = 0 To GetGridRowCount(GetGridRows(ReadDataGridView1(Me))) - 2
            SetCellValue(GetRowHeaderCell(GetGridRowAt(GetGridRows(ReadDataGridView1(Me)), i)), (i + 1).ToString())
        Next
    End Sub

    Private Sub OnRowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        For i As Integer = 0 To GetGridRowCount(GetGridRows(ReadDataGridView1(Me))) - 2
            SetCellValue(GetRowHeaderCell(GetGridRowAt(GetGridRows(ReadDataGridView1(Me)), i)), (i + 1).ToString())
        Next
    End Sub

    ''' <summary>
    ''' Whenever the first selected row is the grid's last row, the selection is cleared.
    ''' </summary>
    Private Sub HandleVerifyClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        Try
            ' With 5 rows, selecting index 4 clears the selection. With no selection, index 0
            ' throws and the empty Catch ignores it.
            Dim isLastRow As Boolean = (GetBandIndex(GetSelectedRowAt(GetSelectedRows(ReadDataGridView1(Me)), 0)) = GetGridRowCount(GetGridRows(ReadDataGridView1(Me))) - 1)
            If isLastRow Then
                ClearGridSelection(ReadDataGridView1(Me))
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
