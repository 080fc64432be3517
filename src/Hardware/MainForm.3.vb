' Code-behind for a form that adds two date pickers to the first tool strip, keeps a set of linked
' numeric text boxes in step as the user types, and fills fields from a dialog or from a MySQL
' lookup. The lookup builds an escaped filter from the search boxes and combo boxes, runs it
' through a ConnectionManager, and copies the returned FormState into the text boxes. A
' BackgroundWorker reads the range set in `_startPicker` and `_endPicker` and fetches a DataTable.
' The table is marshalled back to the UI thread and bound to the grid. `_dataLoaded` is only set
' once the worker has completed.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports Localization
Imports DataAccess2
Imports App.State2

Namespace Hardware
Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Typed as Object, so the constructor sets its properties late-bound through CallByName and
    ''' casts back to DateTimePicker or Control where a typed value is needed.
    ''' </summary>
    Private _startPicker As Object = New DateTimePicker()
    Private _endPicker As Object = New DateTimePicker()
    ''' <summary>
    ''' Set only in OnLoadDataCompleted, after the background load has ended.
    ''' </summary>
    Private _dataLoaded As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' Each picker gets three properties set by the names held in StringTable: one to
        ' DateTimePickerFormat.Custom, one to a StringTable string and one to 155.
        CallByName(_startPicker, StringTable.acbo(53324), CallType.Set, DateTimePickerFormat.Custom)
        CallByName(_startPicker, StringTable.acbo(53340), CallType.Set, StringTable.acbo(53368))
        CallByName(_startPicker, StringTable.acbo(6110), CallType.Set, 155)
        ' Insertion order matters: the end picker's index 3 counts the start picker already placed
        ' at index 1.
        InsertToolStripItem(GetToolStripItems(GetToolStrip1(Me)), 1, New ToolStripControlHost(CType(_startPicker, Control)))
        CallByName(_endPicker, StringTable.acbo(53324), CallType.Set, DateTimePickerFormat.Custom)
        CallByName(_endPicker, StringTable.acbo(53340), CallType.Set, StringTable.acbo(53368))
        CallByName(_endPicker, StringTable.acbo(6110), CallType.Set, 155)
        InsertToolStripItem(GetToolStripItems(GetToolStrip1(Me)), 3, New ToolStripControlHost(CType(_endPicker, Control)))
    End Sub

    Private Sub HandleKeyDownCalculate(sender As Object, e As KeyEventArgs) Handles MyTextBox9.KeyUp
        ' Key release in MyTextBox9 sets MyTextBox8 = MyTextBox7 × MyTextBox9, then MyTextBox10 =
        ' MyTextBox8 / MyTextBox5, and writes the per-unit value into whichever box the checked
        ' radio button selects. For example, 4 and 2.5 give RoundValue(10); if that reads back as
        ' 10 and MyTextBox5 is 8, MyTextBox10 becomes 1.25 and the per-unit value is 10 / 4 / 8 =
        ' 0.3125.
        If ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) <> 0 Then
            SetTextBoxText(GetMyTextBox8(Me), FormatNumber(RoundValue(ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) * ParseNumber(GetTextBoxText(GetMyTextBox9(Me))))))
            If ParseNumber(GetTextBoxText(ReadTextBox5(Me))) = 0 Then
                ' When MyTextBox5 is zero, a fixed StringTable text is written instead of
                ' dividing.
                SetTextBoxText(GetMyTextBox10(Me), StringTable.acbo(8756))
            Else
                ' The division re-parses MyTextBox8 from its just-formatted text, so any rounding
                ' done by RoundValue or FormatNumber carries into this result and the next one.
                SetTextBoxText(GetMyTextBox10(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(ReadTextBox5(Me))), 4)))
            End If
            If ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) <> 0 And ParseNumber(GetTextBoxText(ReadTextBox5(Me))) <> 0 Then
                If GetRadioChecked(GetRadioButton1(Me)) Then
                    SetTextBoxText(GetMyTextBox3(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) / ParseNumber(GetTextBoxText(ReadTextBox5(Me))), 4)))
                ElseIf GetRadioChecked(GetRadioButton2(Me)) Then
                    SetTextBoxText(GetMyTextBox1(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) / ParseNumber(GetTextBoxText(ReadTextBox5(Me))), 4)))
                Else
                    SetTextBoxText(GetMyTextBox6(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) / ParseNumber(GetTextBoxText(ReadTextBox5(Me))), 4)))
                End If
            End If
        End If
    End Sub

    Private Sub HandleKeyDownRecalculate(sender As Object, e As KeyEventArgs) Handles MyTextBox10.KeyUp
        ' Mirror of the MyTextBox9 handler, driven from MyTextBox10. It sets MyTextBox8 =
        ' MyTextBox5 × MyTextBox10, then back-solves MyTextBox9 = MyTextBox8 / MyTextBox7. With
        ' MyTextBox5 = 8 and MyTextBox10 = 1.25, MyTextBox8 is RoundValue(10). If MyTextBox7 is 4,
        ' MyTextBox9 becomes 2.5.
        If ParseNumber(GetTextBoxText(ReadTextBox5(Me))) <> 0 Then
            SetTextBoxText(GetMyTextBox8(Me), FormatNumber(RoundValue(ParseNumber(GetTextBoxText(ReadTextBox5(Me))) * ParseNumber(GetTextBoxText(GetMyTextBox10(Me))))))
            If ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) = 0 Then
                SetTextBoxText(GetMyTextBox9(Me), StringTable.acbo(8756))
            Else
                SetTextBoxText(GetMyTextBox9(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(GetMyTextBox7(Me))), 4)))
            End If
            If ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) <> 0 And ParseNumber(GetTextBoxText(ReadTextBox5(Me))) <> 0 Then
                If GetRadioChecked(GetRadioButton1(Me)) Then
                    SetTextBoxText(GetMyTextBox3(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) / ParseNumber(GetTextBoxText(ReadTextBox5(Me))), 4)))
                ElseIf GetRadioChecked(GetRadioButton2(Me)) Then
                    SetTextBoxText(GetMyTextBox1(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) / ParseNumber(GetTextBoxText(ReadTextBox5(Me))), 4)))
                Else
                    SetTextBoxText(GetMyTextBox6(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) / ParseNumber(GetTextBoxText(ReadTextBox5(Me))), 4)))
                End If
            End If
        End If
    End Sub

    Private Sub HandleKeyUpRefresh(sender As Object, e As KeyEventArgs) Handles MyTextBox5.KeyUp, MyTextBox7.KeyUp, MyTextBox3.KeyUp, MyTextBox1.KeyUp, MyTextBox6.KeyUp
        ' All five boxes share one handler, so any key release in them reruns the whole Calculate
        ' pass.
        Calculate()
    End Sub

    Private Sub OnFormShownValidate(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        ' CheckedChanged fires on uncheck as well as check. The guard changes Label18 only for the
        ' newly checked button, while Calculate runs in both cases.
        If GetRadioChecked(GetRadioButton1(Me)) Then
            SetLabelText(GetLabel18(Me), StringTable.acbo(53444))
        End If
        Calculate()
    End Sub

    Private Sub OnValidateRange(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If GetRadioChecked(GetRadioButton2(Me)) Then
            SetLabelText(GetLabel18(Me), StringTable.acbo(58640))
        End If
        Calculate()
    End Sub

    Private Sub OnValidateSelection(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        If GetRadioChecked(GetRadioButton3(Me)) Then
            SetLabelText(GetLabel18(Me), StringTable.acbo(27034))
        End If
        Calculate()
    End Sub

    Private Sub ApplyLightThemeToStart(sender As Object, e As EventArgs) Handles Label16.MouseEnter
        ' On hover the label turns a lighter blue (81,163,255); the MouseLeave handler restores
        ' (51,133,255). Both colour pairs must be edited together.
        SetControlForeColor(GetLabel16(Me), GetWhiteColor())
        SetControlBackColor(GetLabel16(Me), CreateColor(81, 163, 255))
    End Sub

    Private Sub ApplyDarkThemeToStart(sender As Object, e As EventArgs) Handles Label16.MouseLeave
        SetControlForeColor(GetLabel16(Me), GetWhiteColor())
        SetControlBackColor(GetLabel16(Me), CreateColor(51, 133, 255))
    End Sub

    Private Sub ApplyLightThemeToEnd(sender As Object, e As EventArgs) Handles lblSearch.MouseEnter
        SetControlForeColor(GetLblSearch(Me), GetWhiteColor())
        SetControlBackColor(GetLblSearch(Me), CreateColor(81, 163, 255))
    End Sub

    Private Sub ApplyDarkThemeToEnd(sender As Object, e As EventArgs) Handles lblSearch.MouseLeave
        SetControlForeColor(GetLblSearch(Me), GetWhiteColor())
        SetControlBackColor(GetLblSearch(Me), CreateColor(51, 133, 255))
    End Sub

    Private Sub OnExportRequested(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        ' The dialog's result is not read from the dialog object itself. It is read from
        ' aj.AppContext.CurrentState after the dialog closes.
        Dim dialog As hb.DialogForm = New hb.DialogForm()
        If ShowModal(dialog) = DialogResult.OK Then
            ' The fields change only on OK. CType throws if CurrentState holds something other
            ' than a FormState.
            SetTextBoxText(ReadTextBox2(Me), CType(aj.AppContext.CurrentState, FormState).Title)
            SetTextBoxText(ReadTextBox4(Me), CType(aj.AppContext.CurrentState, FormState).Owner)
            SetTextBoxText(ReadTextBox5(Me), FormatNumber(CType(aj.AppContext.CurrentState, FormState).Rating))
        End If
    End Sub

    Private Sub BuildFilterQuery(sender As Object, e As EventArgs) Handles lblSearch.Click
        ' Opens a query-mode connection with the user's connection arguments. The lookup only runs
        ' if CheckEntryValid passes.
        Dim connection As ConnectionManager = New ConnectionManager(fv.JobCatalog.JobMode.Query)
        ApplyDocument(connection.MySqlClient, aj.AppContext.UserConnectionArgs)
        If CheckEntryValid(connection) Then
            ' Each non-empty, trimmed field adds one clause. The first clause uses a leading
            ' fragment and later ones a joining fragment. Text values close with one StringTable
            ' suffix, combo values with another. Values go through MySqlHelper.EscapeString before
            ' concatenation.
            Dim filter As String = ""
            If TrimText(GetTextBoxText(ReadTextBox2(Me))) <> "" Then
                If filter <> "" Then
                    filter = filter & StringTable.acbo(57252) & MySqlHelper.EscapeString(TrimText(GetTextBoxText(ReadTextBox2(Me)))) & StringTable.acbo(51694)
                Else
                    filter = StringTable.acbo(57298) & MySqlHelper.EscapeString(TrimText(GetTextBoxText(ReadTextBox2(Me)))) & StringTable.acbo(51694)
                End If
            End If
            If TrimText(GetTextBoxText(ReadTextBox4(Me))) <> "" Then
                If filter <> "" Then
                    filter = filter & StringTable.acbo(57326) & MySqlHelper.EscapeString(TrimText(GetTextBoxText(ReadTextBox4(Me)))) & StringTable.acbo(51694)
                Else
                    filter = StringTable.acbo(57362) & MySqlHelper.EscapeString(TrimText(GetTextBoxText(ReadTextBox4(Me)))) & StringTable.acbo(51694)
                End If
            End If
            If TrimText(GetComboText(GetMyComboBox1(Me))) <> "" Then
                If filter <> "" Then
                    filter = filter & StringTable.acbo(50660) & MySqlHelper.EscapeString(TrimText(GetComboText(GetMyComboBox1(Me)))) & StringTable.acbo(11528)
                Else
                    filter = StringTable.acbo(50682) & MySqlHelper.EscapeString(TrimText(GetComboText(GetMyComboBox1(Me)))) & StringTable.acbo(11528)
                End If
            End If
            If TrimText(GetComboText(GetMyComboBox2(Me))) <> "" Then
                If filter <> "" Then
                    filter = filter & StringTable.acbo(50696) & MySqlHelper.EscapeString(TrimText(GetComboText(GetMyComboBox2(Me)))) & StringTable.acbo(11528)
                Else
                    filter = StringTable.acbo(50718) & MySqlHelper.EscapeString(TrimText(GetComboText(GetMyComboBox2(Me)))) & StringTable.acbo(11528)
                End If
            End If
            If TrimText(GetComboText(GetMyComboBox3(Me))) <> "" Then
                If filter <> "" Then
                    filter = filter & StringTable.acbo(50732) & MySqlHelper.EscapeString(TrimText(GetComboText(GetMyComboBox3(Me)))) & StringTable.acbo(11528)
                Else
                    filter = StringTable.acbo(50758) & MySqlHelper.EscapeString(TrimText(GetComboText(GetMyComboBox3(Me)))) & StringTable.acbo(11528)
                End If
            End If
            If TrimText(GetComboText(GetMyComboBox4(Me))) <> "" Then
                If filter <> "" Then
                    filter = filter & StringTable.acbo(50776) & MySqlHelper.EscapeString(TrimText(GetComboText(GetMyComboBox4(Me)))) & StringTable.acbo(11528)
                Else
                    filter = StringTable.acbo(50802) & MySqlHelper.EscapeString(TrimText(GetComboText(GetMyComboBox4(Me)))) & StringTable.acbo(11528)
                End If
            End If
            If filter <> "" Then
                ' The prefix is added only when at least one clause exists. With every field
                ' blank, an empty string is passed to ExecuteOperation.
                filter = StringTable.acbo(58646) & filter
            End If
            Dim record As FormState = New FormState()
            record = CType(ExecuteOperation(filter, GetEntryValue(connection)), FormState)
            ' A record with both Title and Owner empty is treated as no match, and the form is
            ' left unchanged.
            If record.Title <> "" Or record.Owner <> "" Then
                SetTextBoxText(GetMyTextBox3(Me), FormatNumber(record.Weight))
                SetTextBoxText(GetMyTextBox1(Me), FormatNumber(record.Width))
                SetTextBoxText(GetMyTextBox6(Me), FormatNumber(record.Height))
                ' Rating is copied only when MyTextBox5 parses to zero, so a rating already typed
                ' in is kept.
                If ParseNumber(GetTextBoxText(ReadTextBox5(Me))) = 0 Then
                    SetTextBoxText(ReadTextBox5(Me), FormatNumber(record.Rating))
                End If
                SetTextBoxText(ReadTextBox2(Me), record.Title)
                SetTextBoxText(ReadTextBox4(Me), record.Owner)
            End If
        End If
        ' Called whether or not CheckEntryValid passed.
        CanProceed(connection)
    End Sub

    Private Sub OnLoadDataWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim connection As ConnectionManager = New ConnectionManager(fv.JobCatalog.JobMode.Query)
        ApplyDocument(connection.MySqlClient, aj.AppContext.UserConnectionArgs)
        ' Runs on the worker thread. The picker values are read here and passed to LookupValue
        ' together with the connection's entry value.
        If CheckEntryValid(connection) Then
            ' The table is built on the worker thread and handed to OnDataTableChanged through
            ' InvokeOnControl, not bound to the grid here.
            InvokeOnControl(Me, New EventHandler(AddressOf OnDataTableChanged), New Object() {LookupValue(CType(_startPicker, DateTimePicker), CType(_endPicker, DateTimePicker), GetEntryValue(connection)), EventArgs.Empty})
        End If
        ' Called on both paths, including when the check failed and no table was sent.
        CanProceed(connection)
    End Sub

    Private Sub OnLoadDataCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' RunWorkerCompleted fires after DoWork ends even if no table was delivered, so the flag
        ' and busy indicator reset in every case.
        _dataLoaded = True
        SetBusyFlag(ReadProgress1(Me), False)
        RefreshPageLayout()
    End Sub

    Private Sub OnDataTableChanged(table As DataTable, e As EventArgs)
        ' The old source is detached and its columns cleared so the grid regenerates columns for
        ' the new table. Any exception here is swallowed so that the new binding below still
        ' happens.
        Try
            SetGridDataSource(GetDataGridView1(Me), Nothing)
            ClearGridColumns(GetGridColumns(GetDataGridView1(Me)))
        Catch ex As Exception
        End Try
        SetGridDataSource(GetDataGridView1(Me), table)
    End Sub

End Class
End Namespace
