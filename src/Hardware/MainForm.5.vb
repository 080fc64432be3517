' Manages hardware board records on a form, moving them between a toolbar, a set of entry fields
' and a 20-column grid. The field _isLoaded decides whether a save adds a new record or edits an
' existing one, and _currentRecord holds the record last selected or saved, with its grid row
' index in Sequence. The add, save, row-click and ShowRecord paths each build a ConnectionManager,
' apply the user connection arguments, gate their work on CheckEntryValid and then call
' CanProceed. The toolbar switches between two states: an editing state with ToolStripButton1 and
' ToolStripButton3 on, and a browsing state with ToolStripLabel1, ToolStripLabel2 and
' ToolStripButton2 on.
Imports App.TitleBar
Imports App.Models2
Imports App.Records
Imports DataAccess2
Imports Localization
Imports hr
Imports fv

Namespace Hardware
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

#Region "新增按钮事件"

        ''' <summary>
        ''' Starts a new record with blank fields. It sets the form to the editing toolbar state and
        ''' fills text box 14 from the connection.
        ''' </summary>
        Private Sub OnAddClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripLabel1.Click
            ' Setting _isLoaded to True makes the next OnSaveClicked take its add branch instead
            ' of its edit branch.
            _isLoaded = True
            DisableControlsForMode()
            ' The five toolbar calls here set the editing state, which is the reverse of the state
            ' the save and row-click handlers restore.
            SetToolStripItemEnabled(GetToolStripLabel1(Me), False)
            SetToolStripItemEnabled(GetToolStripLabel2(Me), False)
            SetToolStripItemEnabled(GetToolStripButton2(Me), False)
            SetToolStripItemEnabled(GetToolStripButton1(Me), True)
            SetToolStripItemEnabled(GetToolStripButton3(Me), True)
            ' A fresh BoardRecord clears every entry field before text box 14 is filled.
            ShowRecordInControls(New BoardRecord())
            Dim connection As New ConnectionManager(JobCatalog.JobMode.Hardware)
            ApplyDocument(connection.MySqlClient, aj.AppContext.UserConnectionArgs)
            ' Text box 14 is filled only when CheckEntryValid passes. Otherwise it keeps the value
            ' the blank record gave it.
            Dim ok As Boolean = CheckEntryValid(connection)
            If ok Then
                SetTextBoxText(GetMyTextBox14(Me), ReadValue(GetEntryValue(connection)))
            End If
            ' CanProceed runs whether or not the validity check passed.
            CanProceed(connection)
        End Sub

#End Region

#Region "保存按钮事件"

        ''' <summary>
        ''' Saves the entry fields as a new record or as an edit, depending on _isLoaded. Nothing is
        ''' saved if CheckEntryValid fails.
        ''' </summary>
        Private Sub OnSaveClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click
            Dim connection As New ConnectionManager(JobCatalog.JobMode.Hardware)
            ApplyDocument(connection.MySqlClient, aj.AppContext.UserConnectionArgs)
            Dim ok As Boolean = CheckEntryValid(connection)
            If ok Then
                If _isLoaded Then
                    Dim record As New BoardRecord()
                    ' The BoardRecord made on the previous line is replaced at once by the one
                    ' built from the controls.
                    record = BuildRecordFromControls()
                    ' The label is trimmed before the test. A label of "  " counts as empty, so
                    ' the message is shown and nothing is stored.
                    If CompareText(TrimText(record.Label), "", False) = 0 Then
                        Dim message As New BorderlessForm(StringTable.acbo(58682), StringTable.acbo(6344))
                        ShowModal(message)
                    ElseIf CheckCondition(record.Label, GetEntryValue(connection)) Then
                        Dim message As New BorderlessForm(StringTable.acbo(58700), StringTable.acbo(6344))
                        ShowModal(message)
                    ElseIf TestRelation(record, GetEntryValue(connection)) Then
                        _currentRecord = record
                        AddRecordRow(record)
                        RefreshPageLayout()
                        Dim message As New BorderlessForm(StringTable.acbo(50502), StringTable.acbo(6344))
                        ShowModal(message)
                        EnableControlsForMode()
                        SetToolStripItemEnabled(GetToolStripLabel1(Me), True)
                        SetToolStripItemEnabled(GetToolStripLabel2(Me), True)
                        SetToolStripItemEnabled(GetToolStripButton2(Me), True)
                        SetToolStripItemEnabled(GetToolStripButton1(Me), False)
                        SetToolStripItemEnabled(GetToolStripButton3(Me), False)
                        ' After a successful add the fields are cleared rather than left showing
                        ' the saved record, though _currentRecord still holds it.
                        ShowRecordInControls(New BoardRecord())
                    Else
                        ' On failure the form stays in the editing state with the user's input
                        ' intact, so the save can be tried again.
                        Dim message As New BorderlessForm(StringTable.acbo(50516), StringTable.acbo(6344))
                        ShowModal(message)
                    End If
                Else
                    Dim record As New BoardRecord()
                    record = BuildRecordFromControls()
                    ' The edited record keeps the grid row it was opened from.
                    record.Sequence = DirectCast(_currentRecord, BoardRecord).Sequence
                    ' TestRelationWithOption receives the edited record together with the Label
                    ' that _currentRecord had before the edit.
                    If TestRelationWithOption(record, DirectCast(_currentRecord, BoardRecord).Label, GetEntryValue(connection)) Then
                        ' The edit updates the existing grid row found through Sequence instead of
                        ' adding a row.
                        WriteRecordFields(record)
                        Dim message As New BorderlessForm(StringTable.acbo(50530), StringTable.acbo(6344))
                        ShowModal(message)
                        EnableControlsForMode()
                        SetToolStripItemEnabled(GetToolStripLabel1(Me), True)
                        SetToolStripItemEnabled(GetToolStripLabel2(Me), True)
                        SetToolStripItemEnabled(GetToolStripButton2(Me), True)
                        SetToolStripItemEnabled(GetToolStripButton1(Me), False)
                        SetToolStripItemEnabled(GetToolStripButton3(Me), False)
                        ' _currentRecord is replaced only after a successful edit. On failure it
                        ' keeps the pre-edit values, so a retry uses the same original label and
                        ' row.
                        _currentRecord = record
                        ShowRecordInControls(DirectCast(_currentRecord, BoardRecord))
                    Else
                        Dim message As New BorderlessForm(StringTable.acbo(50544), StringTable.acbo(6344))
                        ShowModal(message)
                    End If
                End If
            End If
            ' CanProceed is reached on every path, including a failed validity check.
            CanProceed(connection)
        End Sub

#End Region

#Region "单行选择事件"

        ''' <summary>
        ''' Loads the clicked grid row into the fields and switches to the browsing toolbar state.
        ''' </summary>
        Private Sub OnMouseSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.CellMouseClick
            ' The whole handler is inside a Try whose Catch discards every exception. A failed
            ' lookup leaves the form unchanged, and CanProceed is not reached in that case.
            Try
                Dim connection As New ConnectionManager(JobCatalog.JobMode.Hardware)
                ApplyDocument(connection.MySqlClient, aj.AppContext.UserConnectionArgs)
                Dim ok As Boolean = CheckEntryValid(connection)
                If ok Then
                    Dim rowIndex As Long = -1
                    ' The row comes from the grid's current cell, not from the mouse event
                    ' arguments.
                    rowIndex = GetCellRowIndex(GetCurrentCell(GetDataGridView1(Me)))
                    Dim record As New BoardRecord()
                    Dim key As String = ""
                    ' Column 0 holds the record Label, the same column WriteRecordFields writes
                    ' first. Its text is the key passed to ConvertValue.
                    key = DirectCast(FormatObject(GetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(rowIndex))), 0))), String)
                    record = DirectCast(ConvertValue(key, GetEntryValue(connection)), BoardRecord)
                    ' The grid row index is kept in Sequence so that WriteRecordFields can later write
                    ' back to this same row.
                    record.Sequence = rowIndex
                    ' _currentRecord is replaced even when the lookup returns a record with an
                    ' empty Label. In that case the fields and toolbar below are left unchanged.
                    _currentRecord = record
                    ' A record counts as found only when its Label is not empty.
                    Dim hasKey As Boolean = CompareText(record.Label, "", False) <> 0
                    If hasKey Then
                        ShowRecordInControls(record)
                        EnableControlsForMode()
                        SetToolStripItemEnabled(GetToolStripLabel1(Me), True)
                        SetToolStripItemEnabled(GetToolStripLabel2(Me), True)
                        SetToolStripItemEnabled(GetToolStripButton2(Me), True)
                        SetToolStripItemEnabled(GetToolStripButton1(Me), False)
                        SetToolStripItemEnabled(GetToolStripButton3(Me), False)
                    End If
                End If
                CanProceed(connection)
            Catch ex As Exception
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' Writes cells in grid row record.Sequence. The column indexes 0 to 19 must match the order in
        ''' ApplyColumnCaptions.
        ''' </summary>
        Private Sub WriteRecordFields(ByVal record As BoardRecord)
            ' The cells are set one at a time. An exception such as an out-of-range Sequence is
            ' swallowed, so a row can end up only partly written.
            Try
                ' Each call walks from the grid to row Sequence and then to the numbered cell,
                ' using the same column order that ApplyColumnCaptions creates.
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 0), record.Label)
                ' Only the timestamp is formatted, using a format string from StringTable. The
                ' other fields are written as they are.
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 1), FormatText(record.Timestamp, StringTable.acbo(6240)))
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 2), record.Title)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 3), record.Notes)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 4), record.Rate)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 5), record.Source)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 6), record.Target)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 7), record.Owner)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 8), record.Region)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 9), record.Author)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 10), record.Category)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 11), record.Weight)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 12), record.Offset)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 13), record.Ratio)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 14), record.Scale)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 15), record.Kind)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 16), record.Margin)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 17), record.Padding)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 18), record.Depth)
                SetCellValue(GetCellAt(GetRowCells(GetRowAt(GetGridRows(GetDataGridView1(Me)), CInt(record.Sequence))), 19), record.Comment)
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds the grid's 20 columns that WriteRecordFields and the row-click handler index
        ''' into.
        ''' </summary>
        Private Sub ApplyColumnCaptions()
            ' Clearing the columns and unbinding the data source first makes repeated calls
            ' rebuild the same layout instead of appending columns.
            ClearGridColumns(GetGridColumns(GetDataGridView1(Me)))
            SetGridDataSource(GetDataGridView1(Me), Nothing)
            ' Each column is named by its index through FormatInteger, from "0" to "19", and takes
            ' its caption from StringTable. For example, column "1" is the one WriteRecordFields
            ' fills with the formatted timestamp.
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(0), StringTable.acbo(57062))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(1), StringTable.acbo(53432))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(2), StringTable.acbo(50280))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(3), StringTable.acbo(50270))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(4), StringTable.acbo(50260))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(5), StringTable.acbo(50252))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(6), StringTable.acbo(50244))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(7), StringTable.acbo(51346))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(8), StringTable.acbo(51338))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(9), StringTable.acbo(57160))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(10), StringTable.acbo(51540))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(11), StringTable.acbo(58714))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(12), StringTable.acbo(58726))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(13), StringTable.acbo(58738))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(14), StringTable.acbo(58606))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(15), StringTable.acbo(58750))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(16), StringTable.acbo(58552))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(17), StringTable.acbo(58758))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(18), StringTable.acbo(58770))
            AddGridColumn(GetGridColumns(GetDataGridView1(Me)), FormatInteger(19), StringTable.acbo(23856))
        End Sub

        ''' <summary>
        ''' Opens the given record in the same editing state as OnAddClicked. Because _isLoaded
        ''' becomes True, saving it takes the add branch.
        ''' </summary>
        Public Sub ShowRecord(ByVal record As BoardRecord)
            _isLoaded = True
            DisableControlsForMode()
            SetToolStripItemEnabled(GetToolStripLabel1(Me), False)
            SetToolStripItemEnabled(GetToolStripLabel2(Me), False)
            SetToolStripItemEnabled(GetToolStripButton2(Me), False)
            SetToolStripItemEnabled(GetToolStripButton1(Me), True)
            SetToolStripItemEnabled(GetToolStripButton3(Me), True)
            ' Unlike OnAddClicked, the supplied record fills the fields instead of a blank one.
            ShowRecordInControls(record)
            Dim connection As New ConnectionManager(JobCatalog.JobMode.Hardware)
            ApplyDocument(connection.MySqlClient, aj.AppContext.UserConnectionArgs)
            Dim ok As Boolean = CheckEntryValid(connection)
            If ok Then
                SetTextBoxText(GetMyTextBox14(Me), ReadValue(GetEntryValue(connection)))
            End If
            CanProceed(connection)
            ' Calculate runs last, after the fields and text box 14 have been filled.
            Calculate()
        End Sub

        ''' <summary>
        ''' Runs on a click of Label19. It opens a viewer seeded with text box 11 and copies the
        ''' chosen Suffix back into that box.
        ''' </summary>
        Private Sub OnFormLoaded(ByVal sender As Object, ByVal e As EventArgs) Handles Label19.Click
            ' The box text is passed to the viewer, and the result is read from the shared
            ' AppContext.CurrentSession once the modal window closes.
            Dim viewer As New DataViewer.MainForm(DirectCast(GetTextBoxText(GetMyTextBox11(Me)), String))
            ShowModal(viewer)
            ' An empty Suffix after the viewer closes leaves text box 11 as it was.
            Dim hasSuffix As Boolean = CompareText(DirectCast(aj.AppContext.CurrentSession, SessionState).Suffix, "", False) <> 0
            If hasSuffix Then
                SetTextBoxText(GetMyTextBox11(Me), DirectCast(aj.AppContext.CurrentSession, SessionState).Suffix)
            End If
        End Sub

        ''' <summary>
        ''' Runs on a click of Label20. It works like the Label19 handler but uses text box 12 and
        ''' the shared config.
        ''' </summary>
        Private Sub OnDetailsLoaded(ByVal sender As Object, ByVal e As EventArgs) Handles Label20.Click
            Dim details As New App.Views.MainForm(DirectCast(GetTextBoxText(GetMyTextBox12(Me)), String))
            ShowModal(details)
            ' The result comes back through AppContext.CurrentConfig, not from the form. An empty FirstValue
            ' leaves box 12 as it was.
            Dim hasValue As Boolean = CompareText(DirectCast(aj.AppContext.CurrentConfig, ConfigRecord).FirstValue, "", False) <> 0
            If hasValue Then
                SetTextBoxText(GetMyTextBox12(Me), DirectCast(aj.AppContext.CurrentConfig, ConfigRecord).FirstValue)
            End If
        End Sub

        ''' <summary>
        ''' Casts target to IDisposable and disposes it. A target that does not implement
        ''' IDisposable throws InvalidCastException.
        ''' </summary>
        Friend Shared Sub DisposeObject(ByVal target As Object)
            DirectCast(target, IDisposable).Dispose()
        End Sub

        ''' <summary>
        ''' Calls the form's Dispose(disposing) on a target passed as Object. The target must be a
        ''' MainForm.
        ''' </summary>
        Friend Shared Sub DisposeForm(ByVal target As Object, ByVal disposing As Boolean)
            DirectCast(target, MainForm).Dispose(disposing)
        End Sub

        ''' <summary>
        ''' These shared setters assign a control to a field of a form passed as Object. Both
        ''' arguments are cast with DirectCast, so a wrong type throws instead of being ignored.
        ''' </summary>
        Friend Shared Sub SetMainToolStrip(ByVal target As Object, ByVal value As Object)
            DirectCast(target, MainForm).ToolStrip1 = DirectCast(value, System.Windows.Forms.ToolStrip)
        End Sub

        Friend Shared Sub SetToolStripLabel3(ByVal target As Object, ByVal value As Object)
            DirectCast(target, MainForm).ToolStripLabel3 = DirectCast(value, System.Windows.Forms.ToolStripLabel)
        End Sub

        Friend Shared Sub SetToolStripLabel4(ByVal target As Object, ByVal value As Object)
            DirectCast(target, MainForm).ToolStripLabel4 = DirectCast(value, System.Windows.Forms.ToolStripLabel)
        End Sub

        Friend Shared Sub SetToolStripButton4(ByVal target As Object, ByVal value As Object)
            DirectCast(target, MainForm).ToolStripButton4 = DirectCast(value, System.Windows.Forms.ToolStripButton)
        End Sub

        Friend Shared Sub SetToolStripSeparator5(ByVal target As Object, ByVal value As Object)
            DirectCast(target, MainForm).ToolStripSeparator5 = DirectCast(value, System.Windows.Forms.ToolStripSeparator)
        End Sub

        ''' <summary>
        ''' The ToolStripLabel1 field is typed as ToolStripButton, so value must be a button.
        ''' Because OnAddClicked uses Handles on this field, assigning a new button moves that
        ''' handler to it.
        ''' </summary>
        Friend Shared Sub SetToolStripLabel1(ByVal target As Object, ByVal value As Object)
            DirectCast(target, MainForm).ToolStripLabel1 = DirectCast(value, System.Windows.Forms.ToolStripButton)
        End Sub

        Friend Shared Sub SetToolStripSeparator1(ByVal target As Object, ByVal value As Object)
            DirectCast(target, MainForm).ToolStripSeparator1 = DirectCast(value, System.Windows.Forms.ToolStripSeparator)
        End Sub

        ''' <summary>
        ''' Like ToolStripLabel1, this field takes a ToolStripButton despite its name.
        ''' </summary>
        Friend Shared Sub SetToolStripLabel2(ByVal target As Object, ByVal value As Object)
            DirectCast(target, MainForm).ToolStripLabel2 = DirectCast(value, System.Windows.Forms.ToolStripButton)
        End Sub

        Friend Shared Sub SetToolStripSeparator2(ByVal target As Object, ByVal value As Object)
            DirectCast(target, MainForm).ToolStripSeparator2 = DirectCast(value, System.Windows.Forms.ToolStripSeparator)
        End Sub

        ''' <summary>
        ''' Assigning this button changes the control that the toolbar-state code enables and
        ''' disables as ToolStripButton2.
        ''' </summary>
        Friend Shared Sub SetToolStripButton2(ByVal target As Object, ByVal value As Object)
            DirectCast(target, MainForm).ToolStripButton2 = DirectCast(value, System.Windows.Forms.ToolStripButton)
        End Sub

        Friend Shared Sub SetToolStripSeparator3(ByVal target As Object, ByVal value As Object)
            DirectCast(target, MainForm).ToolStripSeparator3 = DirectCast(value, System.Windows.Forms.ToolStripSeparator)
        End Sub

    End Class
End Namespace
