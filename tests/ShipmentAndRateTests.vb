Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient

' The add-shipment screen (App.Search.MainForm), the shipment records (ht.ReportForm), the
' rate-table screen (App.Forms2.MainForm) and the rate picker, driven through their own controls and
' handlers. Where a job needs a database, the screens run behind the login (see LogIn) on the test
' database (APP_TEST_DB) and list, save and delete on their own.
Public Class ShipmentAndRateTests
    Implements IDisposable

    ''' <summary>
    ''' Field initialisers run before the constructor body, so this captures the context that was
    ''' current before New installs the WinForms one. Dispose puts it back, so the test runner's own
    ''' context outlives each test.
    ''' </summary>
    Private ReadOnly _previousContext As SynchronizationContext = SynchronizationContext.Current
    Private ReadOnly _forms As New List(Of Form)
    ''' <summary>
    ''' Read at construction, before any test calls LogIn. Dispose writes it back, so a login or a
    ''' spoilt password set by one test does not reach the next.
    ''' </summary>
    Private ReadOnly _login As fs.CommandArgs = aj.AppContext.UserConnectionArgs

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with a fresh context, an
    ''' empty _forms list and the application clock pinned to the same moment.
    ''' </summary>
    Public Sub New()
        ' Worker completions come back to this thread, as they do to the program's UI thread.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        aj.AppContext.CurrentTime = #5/10/2024 9:30:00 AM#
    End Sub

    ''' <summary>
    ''' The forms are disposed while the WinForms context is still installed. Only then are the
    ''' login and the previous context restored.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In _forms
            f.Dispose()
        Next
        aj.AppContext.UserConnectionArgs = _login
        SynchronizationContext.SetSynchronizationContext(_previousContext)
    End Sub

    ''' <summary>
    ''' Builds the screen without showing it, so its Load does not run. Tests that need a window
    ''' handle force one by reading f.Handle. Registering the form in _forms lets Dispose dispose
    ''' it.
    ''' </summary>
    Private Function NewShipment() As App.Search.MainForm
        Dim f As New App.Search.MainForm()
        _forms.Add(f)
        Return f
    End Function

    ''' <summary>
    ''' Looks the method up on the runtime type with NonPublic|Instance, so it finds the type's own
    ''' private methods and protected ones it inherits, but not private methods declared on a base
    ''' type. A name it cannot find gives Nothing, and the Invoke then throws.
    ''' </summary>
    Private Shared Function Exec(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Reads a non-public instance field by name from the runtime type. The caller casts the boxed
    ''' result.
    ''' </summary>
    Private Shared Function GetField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>
    ''' Plants state the screens keep in private fields, such as a cached record or pager counters.
    ''' The boxed value must suit the field's declared type, or SetValue throws.
    ''' </summary>
    Private Shared Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    ' A key typed into a box: the box raises KeyUp as it does after the text has changed.
    Private Shared Sub Enter(ByVal box As TextBox, ByVal text As String)
        ' The text is set before KeyUp is raised, so the handlers that recalculate on KeyUp
        ' already see the new value. Assigning Text alone does not raise KeyUp.
        box.Text = text
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {New KeyEventArgs(Keys.D0)})
    End Sub

    ' A click on a control of a form that is not shown (PerformClick needs a shown button).
    Private Shared Sub Click(ByVal target As Control)
        ' OnClick is protected on Control, so it is fetched from Control itself. That makes this
        ' work for labels and buttons alike and runs their Click handlers without a visible
        ' window.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Function Picker(ByVal value As Date) As DateTimePicker
        Dim p As New DateTimePicker()
        p.Value = value
        Return p
    End Function

    ''' <summary>
    ''' Busy-waits for up to timeoutMs (10 s by default). DoEvents lets the posted worker
    ''' completions and timer ticks run on this thread. On a timeout it returns quietly, so the
    ''' assertions that follow report the failure.
    ''' </summary>
    Private Shared Sub Pump(ByVal done As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 10000)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not done() AndAlso watch.ElapsedMilliseconds < timeoutMs
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ' Does what a user does in the modal dialog of the given type as soon as it is open.
    Private Shared Function WhenOpen(Of T As Form)(ByVal act As Action(Of T), ByVal seen As List(Of T)) As Windows.Forms.Timer
        ' A WinForms timer rather than a thread is used. A modal dialog runs its own message loop,
        ' so the ticks fire inside ShowDialog and the action runs while the caller is still
        ' blocked in PerformClick.
        Dim closer As New Windows.Forms.Timer()
        closer.Interval = 50
        ' The open forms are copied with ToList first, because closing a form changes
        ' Application.OpenForms during the loop. A dialog still open at the next tick is added to
        ' seen again, so count assertions depend on the action ending the dialog.
        AddHandler closer.Tick, Sub()
                                    For Each open As T In Application.OpenForms.OfType(Of T)().ToList()
                                        seen.Add(open)
                                        act(open)
                                    Next
                                End Sub
        closer.Start()
        Return closer
    End Function

    ''' <summary>
    ''' Setting DialogResult on a modal form ends its ShowDialog with that result. That is how a
    ''' Yes, No or OK answer reaches the screen's code.
    ''' </summary>
    Private Shared Function Answer(Of T As Form)(ByVal result As DialogResult, ByVal seen As List(Of T)) As Windows.Forms.Timer
        Return WhenOpen(Of T)(Sub(open) open.DialogResult = result, seen)
    End Function

    ''' <summary>
    ''' Six flags, each True when its control cannot be edited. The tests assert all six together:
    ''' all True for a picked record and all False in new or edit mode.
    ''' </summary>
    Private Shared Function Locked(ByVal f As App.Search.MainForm) As Boolean()
        Return {f.MyTextBox2.ReadOnly, f.MyTextBox8.ReadOnly, f.MyTextBox14.ReadOnly, Not f.MyComboBox1.Enabled, Not f.lblSearch.Enabled, Not f.Label19.Enabled}
    End Function

    ' ----- App.Search.MainForm: the calculator -----

    <Fact>
    Public Sub ShipmentCalculatorTotalsWeightTimesCountTimesTheCheckedRate()
        ' With rate 1.5 in MyTextBox3, count 2 in MyTextBox5 and weight 3 in MyTextBox7, the total
        ' MyTextBox8 is 1.5 × 2 × 3 = 9. MyTextBox9 is 9 / 3 = 3 and MyTextBox10 is 9 / 2 = 4.5.
        ' MyTextBox1 and MyTextBox6 hold the other two rates, 7 and 10.
        Dim f = NewShipment()
        f.MyTextBox3.Text = "1.5"
        f.MyTextBox1.Text = "7"
        f.MyTextBox6.Text = "10"
        Enter(f.MyTextBox5, "2")
        Enter(f.MyTextBox7, "3")
        Assert.Equal({"9", "3", "4.5"}, {f.MyTextBox8.Text, f.MyTextBox9.Text, f.MyTextBox10.Text})

        ' The radio buttons pick the rate: the second box, then the third.
        f.RadioButton2.Checked = True
        ' Checking RadioButton2 recalculates without any key event, now with MyTextBox1: 7 × 2 × 3
        ' = 42.
        Assert.Equal("42", f.MyTextBox8.Text)
        f.RadioButton3.Checked = True
        ' RadioButton3 switches to MyTextBox6: 10 × 6 = 60. Typing 0.25 there then gives 0.25 × 6
        ' = 1.5.
        Assert.Equal("60", f.MyTextBox8.Text)
        Enter(f.MyTextBox6, "0.25")
        Assert.Equal("1.5", f.MyTextBox8.Text)
    End Sub

    <Fact>
    Public Sub ShipmentCalculatorWorksBackFromTheTotalOrAPerUnitFigureToTheRate()
        ' The calculation also runs in reverse. Setting count and weight directly raises no KeyUp,
        ' so nothing is recalculated until a figure is typed into a result box.
        Dim f = NewShipment()
        f.MyTextBox5.Text = "2"
        f.MyTextBox7.Text = "3"
        ' From the total: per piece, per weight unit and the checked rate.
        Enter(f.MyTextBox8, "12")
        ' 12 typed as the total gives 12 / 3 = 4 and 12 / 2 = 6. The rate in MyTextBox3
        ' (RadioButton1 is still the default) becomes 12 / (2 × 3) = 2.
        Assert.Equal({"4", "6", "2"}, {f.MyTextBox9.Text, f.MyTextBox10.Text, f.MyTextBox3.Text})
        ' From the per-piece figure (count x figure), and from the per-weight figure.
        f.RadioButton2.Checked = True
        Enter(f.MyTextBox9, "5")
        ' Per piece 5 gives total 3 × 5 = 15 and per weight unit 15 / 2 = 7.5. With RadioButton2
        ' checked, the rate written back is MyTextBox1 = 15 / 6 = 2.5.
        Assert.Equal({"15", "7.5", "2.5"}, {f.MyTextBox8.Text, f.MyTextBox10.Text, f.MyTextBox1.Text})
        Enter(f.MyTextBox10, "4")
        ' Per weight unit 4 gives total 4 × 2 = 8, per piece 8 / 3 = 2.6667 and rate 8 / 6 =
        ' 1.3333, so the derived figures show four decimals at most.
        Assert.Equal({"8", "2.6667", "1.3333"}, {f.MyTextBox8.Text, f.MyTextBox9.Text, f.MyTextBox1.Text})
    End Sub

    <Fact>
    Public Sub ShipmentCalculatorShowsNoFigureForAZeroDivisorAndTakesBlankBoxesAsZero()
        ' Blank count and weight count as zero, so the total is 4 × 0 × 0 = 0. Both per-unit
        ' figures divide by zero and are left blank instead of showing an error.
        Dim f = NewShipment()
        f.MyTextBox3.Text = "4"
        Enter(f.MyTextBox5, "")
        Enter(f.MyTextBox7, "")
        Assert.Equal({"0", "", ""}, {f.MyTextBox8.Text, f.MyTextBox9.Text, f.MyTextBox10.Text})
        ' A total over a zero count leaves the rate as it was.
        Enter(f.MyTextBox8, "10")
        ' Working back from total 10 would divide by 2 × 3 = 0, so the rate keeps its 4.
        Assert.Equal("4", f.MyTextBox3.Text)
        ' Blank per-unit boxes with a blank count or weight change nothing.
        Enter(f.MyTextBox9, "")
        Enter(f.MyTextBox10, "")
        ' Blank per-unit figures over a zero divisor leave the earlier total of 10 in place.
        Assert.Equal("10", f.MyTextBox8.Text)
    End Sub

    ' ----- App.Search.MainForm: the ledger jobs, behind the login on the test database -----

    ' The screen as the main window opens it, with the rest of its Load run past the member whose
    ' name is hidden, and its range pickers on the given day.
    Private Function OpenShipment(ByVal day As Date) As App.Search.MainForm
        ' LogIn comes before the form is built, so the connection the screen's workers read is
        ' already the test database.
        LogIn()
        Dim f = NewShipment()
        ' Reading Handle creates the window without showing it. The worker completions that the
        ' list and save jobs post need that handle.
        Assert.NotEqual(IntPtr.Zero, f.Handle)
        App.Search.MainForm.SetSensorPayload(f.MyProgress1, f.Panel2)
        Exec(f, "WriteColumnHeaders")
        Exec(f, "ApplyControlStates")
        ' Both range pickers are set to the same day. ListRange then lists that whole day, as the
        ' listing test shows with rows just before and after midnight.
        CType(GetField(f, "_lateBoundTarget"), DateTimePicker).Value = day
        CType(GetField(f, "_fromPicker"), DateTimePicker).Value = day
        Return f
    End Function

    Private Shared Sub Accounts(ByVal conn As MySqlConnection)
        ' "insert ignore" lets every Seed and test call this repeatedly without a duplicate-key
        ' failure. The listings show 9101 as acct-a and 9102 as acct-b in 支出帐户名称.
        Run(conn, "insert ignore into Account(id, AccountName, BankID) values (9101, 'acct-a', null), (9102, 'acct-b', null)")
    End Sub

    ' A row stored as the screen's insert stores one (every field set), without an ID, with its
    ' account in 帐户ID.
    Private Shared Sub Seed(ByVal conn As MySqlConnection, ByVal code As String, ByVal day As Date, ByVal supplier As String, ByVal account As Integer, Optional ByVal settled As Integer = 0)
        Accounts(conn)
        ' The code is stored in 酒店编号, and 已结算 takes the settled argument, which is 0 unless a test
        ' passes 1. Every other column gets a fixed filler value.
        Run(conn, "insert into 支出流水(酒店编号, 日期, 供应商ID, 帐户ID, 索取费用, 重量, 合计, 易腐费用, 配送费用, 运费, 其他费用, 现金支付, 每件金额, 出库重量, 国际运费, 备注, 领用人, 开始时间, 结束时间, 单号, 已结算) values (@p0, @p1, @p2, @p3, 1, '', '', '', '', '', '', 1, 1, 1, 1, '', 1, 1, 1, '', @p4)", code, day, supplier, account, settled)
    End Sub

    Private Shared Function Stored(ByVal conn As MySqlConnection, ByVal sql As String, ByVal code As String) As Object
        ' One parameter, @p0, is bound to the code. ExecuteScalar returns the first column of the
        ' first row, or Nothing when no row matches. Callers wrap counts and flags in CLng because
        ' MySQL returns them as numeric types other than Integer.
        Dim cmd As New MySqlCommand(sql, conn)
        cmd.Parameters.AddWithValue("@p0", code)
        Return cmd.ExecuteScalar()
    End Function

    ' The values a grid column shows, without the empty rows below the listed ones.
    Private Shared Function Shown(ByVal grid As DataGridView, ByVal column As String) As String()
        ' Only rows whose first cell holds a value count. That drops the grid's new-row
        ' placeholder and the empty filler rows the screen adds below the data.
        Return grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow AndAlso Not IsDBNull(r.Cells(0).Value) AndAlso r.Cells(0).Value IsNot Nothing).Select(Function(r) CStr(r.Cells(column).Value)).ToArray()
    End Function

    Private Shared Sub ListRange(ByVal f As App.Search.MainForm)
        ' Toolbar button 4 starts BackgroundWorker1. Pump lets the worker's completion, which
        ' fills the grid, run here before the test reads the grid.
        f.ToolStripButton4.PerformClick()
        Pump(Function() Not f.BackgroundWorker1.IsBusy)
    End Sub

    ' A click on a grid row: the screen reads the row by its first cell.
    Private Shared Sub Pick(ByVal f As App.Search.MainForm, ByVal row As Integer)
        ' CurrentCell is set first because the handler reads the current row. The handler is the
        ' form's own non-public OnCellMouseClick, taking the grid as sender. Row indexes follow
        ' the grid's order, which is newest first for listings.
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows(row).Cells(0)
        Exec(f, "OnCellMouseClick", f.DataGridView1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    ' A shipment as the screen's fields hold it.
    Private Shared Sub Fill(ByVal f As App.Search.MainForm, ByVal code As String, ByVal supplier As String)
        ' The calculator figures are consistent: 1.5 × 2 × 3 = 9, 9 / 3 = 3 and 9 / 2 = 4.5.
        ' Account 9101 is acct-a. The note is what Pick reads back after a save.
        f.MyTextBox14.Text = code
        f.MyTextBox2.Text = supplier
        f.MyTextBox4.Text = "9101"
        f.MyTextBox5.Text = "2"
        f.MyComboBox1.Text = "s1"
        f.MyComboBox2.Text = "s2"
        f.MyComboBox3.Text = "s3"
        f.MyComboBox4.Text = "s4"
        f.MyTextBox11.Text = "a"
        f.MyTextBox12.Text = "c"
        f.MyTextBox3.Text = "1.5"
        f.MyTextBox1.Text = "0"
        f.MyTextBox6.Text = "0"
        f.MyTextBox7.Text = "3"
        f.MyTextBox8.Text = "9"
        f.MyTextBox9.Text = "3"
        f.MyTextBox10.Text = "4.5"
        f.MyTextBox13.Text = "note"
    End Sub

    <Fact>
    Public Sub ShipmentNewUnlocksTheFieldsBlanksThemAndTheCodeIsTheDaysFirstFreeSerial()
        ' The code prefix is "B" plus the real date. The seeded rows, dated 2003, still occupy
        ' serials 0001 and 0003, so the lookup goes by code and not by date. That leaves 0002 as
        ' the first free serial.
        Dim today As String = "B" & Format(Now, "yyyyMMdd")
        Using conn = Open()
            Run(conn, "delete from 支出流水 where 酒店编号 like @p0", today & "%")
            Seed(conn, today & "0001", #1/1/2003#, "S", 9101)
            Seed(conn, today & "0003", #1/1/2003#, "S", 9101)
        End Using
        Dim f = OpenShipment(#5/10/2024#)
        ' The fields are filled first, so the assertions below show that New blanks them.
        Fill(f, "X", "S")
        f.ToolStripLabel1.PerformClick()
        Assert.All(Locked(f), Sub(isLocked) Assert.False(isLocked))
        ' In new mode only save (ToolStripButton1) and cancel (ToolStripButton3) stay enabled.
        ' New, edit and the record action are off.
        Assert.Equal({False, False, False, True, True}, {f.ToolStripLabel1.Enabled, f.ToolStripLabel2.Enabled, f.ToolStripButton2.Enabled, f.ToolStripButton1.Enabled, f.ToolStripButton3.Enabled})
        Assert.Equal({"", "0", ""}, {f.MyTextBox2.Text, f.MyTextBox8.Text, f.MyComboBox1.Text})
        ' "B", today, and the first serial no row holds.
        Assert.Equal(today & "0002", f.MyTextBox14.Text)
    End Sub

    <Fact>
    Public Sub ShipmentSaveInsertsANewCodeOnceAndTheSavedRowIsListedWithItsAccountAndCanBePicked()
        Using conn = Open()
            ' Saved rows take the work date.
            Run(conn, "delete from 支出流水 where 日期 between '2024-05-10' and '2024-05-10 23:59:59'")
            Accounts(conn)
            Dim f = OpenShipment(#5/10/2024#)
            Dim prompts As New List(Of App.TitleBar.BorderlessForm)
            Dim closer = WhenOpen(Of App.TitleBar.BorderlessForm)(Sub(open) open.Close(), prompts)
            Try
                ' Saved before any range is listed: the row joins the screen's own columns.
                f.ToolStripLabel1.PerformClick()
                Fill(f, "zz15-s1", "SUPB")
                f.ToolStripButton1.PerformClick()
                Assert.Equal({"zz15-s1", "SUPB"}, {CStr(f.DataGridView1.Rows(0).Cells(0).Value), CStr(f.DataGridView1.Rows(0).Cells(2).Value)})
                Assert.Equal("SUPB", Stored(conn, "select 供应商ID from 支出流水 where ID=@p0", "zz15-s1"))

                ' The same code again is refused and the form stays in new-record mode.
                f.ToolStripLabel1.PerformClick()
                Fill(f, "zz15-s1", "SUPC")
                ' The second save reuses zz15-s1. The stored count stays at 1, and save stays
                ' enabled, showing the form is still in new-record mode.
                f.ToolStripButton1.PerformClick()
                Assert.Equal(1L, CLng(Stored(conn, "select count(*) from 支出流水 where 酒店编号=@p0", "zz15-s1")))
                Assert.True(f.ToolStripButton1.Enabled)

                ' Listed, it shows its account's name; saved while listed, a row keeps its ID.
                f.ToolStripButton3.PerformClick()
                ListRange(f)
                Assert.Equal({"zz15-s1"}, Shown(f.DataGridView1, "ID"))
                Assert.Equal({"acct-a"}, Shown(f.DataGridView1, "支出帐户名称"))
                f.ToolStripLabel1.PerformClick()
                Fill(f, "zz15-s2", "SUPD")
                f.MyTextBox4.Text = "9102"
                ' Saved while a day is listed, the new row appears after the listed one with
                ' account acct-b and an unsettled flag of 0.
                f.ToolStripButton1.PerformClick()
                Assert.Equal({"acct-a", "acct-b"}, Shown(f.DataGridView1, "支出帐户名称"))
                Assert.Equal({"0", "0"}, Shown(f.DataGridView1, "已结算"))
                ' Row 1 is zz15-s2. Picking it reads supplier and note back into the fields.
                Pick(f, 1)
                Assert.Equal({"zz15-s2", "SUPD", "note"}, {f.MyTextBox14.Text, f.MyTextBox2.Text, f.MyTextBox13.Text})
            Finally
                closer.Stop()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ShipmentListShowsTheDaysRowsAndEditSaveUpdatesThePickedRow()
        Using conn = Open()
            ' zz15-e0 (2 Feb, 23:59) and zz15-e3 (4 Feb, 00:00) sit just either side of the listed
            ' day. Only e1 and e2 may appear, newest first: e2 at 9:00 before e1 at 8:00.
            Run(conn, "delete from 支出流水 where 日期 between '2004-02-01' and '2004-02-29 23:59:59'")
            Seed(conn, "zz15-e0", #2/2/2004 11:59:00 PM#, "S0", 9101)
            Seed(conn, "zz15-e1", #2/3/2004 8:00:00 AM#, "S1", 9101, 1)
            Seed(conn, "zz15-e2", #2/3/2004 9:00:00 AM#, "S2", 9102)
            Seed(conn, "zz15-e3", #2/4/2004#, "S3", 9102)
            Dim f = OpenShipment(#2/3/2004#)
            ListRange(f)
            Assert.Equal({"zz15-e2", "zz15-e1"}, Shown(f.DataGridView1, "ID"))
            Assert.Equal({"acct-b", "acct-a"}, Shown(f.DataGridView1, "支出帐户名称"))

            ' The picked row fills the locked form; edited and saved, that row changes.
            Pick(f, 1)
            Assert.Equal({"zz15-e1", "S1"}, {f.MyTextBox14.Text, f.MyTextBox2.Text})
            ' A picked row leaves all six controls locked until edit is clicked.
            Assert.All(Locked(f), Sub(isLocked) Assert.True(isLocked))
            Dim prompts As New List(Of App.TitleBar.BorderlessForm)
            Dim closer = WhenOpen(Of App.TitleBar.BorderlessForm)(Sub(open) open.Close(), prompts)
            Try
                f.ToolStripLabel2.PerformClick()
                f.MyTextBox2.Text = "S1-edited"
                f.MyTextBox4.Text = "9102"
                ' The save updates only e1. The later assertions check that e2 keeps S2, the grid
                ' keeps its order, and e1 takes acct-b while keeping its settled 1.
                f.ToolStripButton1.PerformClick()
            Finally
                closer.Stop()
            End Try
            Assert.Equal("S1-edited", Stored(conn, "select 供应商ID from 支出流水 where ID=@p0", "zz15-e1"))
            Assert.Equal("S2", Stored(conn, "select 供应商ID from 支出流水 where ID=@p0", "zz15-e2"))
            Assert.Equal({"S2", "S1-edited"}, Shown(f.DataGridView1, "供应商ID"))
            Assert.Equal({"zz15-e2", "zz15-e1"}, Shown(f.DataGridView1, "ID"))
            ' The edited row shows its new account's name and keeps its settled flag.
            Assert.Equal({"acct-b", "acct-b"}, Shown(f.DataGridView1, "支出帐户名称"))
            Assert.Equal({"0", "1"}, Shown(f.DataGridView1, "已结算"))
        End Using
    End Sub

    <Fact>
    Public Sub ShipmentRecordActionAsksFirstAndSetsThatRowsSettledFlag()
        Using conn = Open()
            Run(conn, "delete from 支出流水 where 酒店编号 like 'zz15-a%'")
            ' Both rows start settled (1). Listed newest first, row 1 is a1 at 10:00. After the
            ' confirmation is answered OK, only a1's flag becomes 0.
            Seed(conn, "zz15-a1", #3/3/2004 10:00:00 AM#, "S", 9101, 1)
            Seed(conn, "zz15-a2", #3/3/2004 11:00:00 AM#, "S", 9101, 1)
            Dim f = OpenShipment(#3/3/2004#)
            ListRange(f)
            Pick(f, 1)
            Assert.Equal("zz15-a1", f.MyTextBox14.Text)
            Dim asked As New List(Of ExitConfirmation.ConfirmationDialog)
            Dim prompts As New List(Of App.TitleBar.BorderlessForm)
            Dim confirm = Answer(DialogResult.OK, asked)
            Dim closer = WhenOpen(Of App.TitleBar.BorderlessForm)(Sub(open) open.Close(), prompts)
            Try
                f.ToolStripButton2.PerformClick()
            Finally
                confirm.Stop()
                closer.Stop()
            End Try
            Assert.NotEmpty(asked)
            Assert.Equal({0L, 1L}, {CLng(Stored(conn, "select 已结算 from 支出流水 where ID=@p0", "zz15-a1")), CLng(Stored(conn, "select 已结算 from 支出流水 where ID=@p0", "zz15-a2"))})
            ' Done, the form is cleared.
            Assert.Equal("", f.MyTextBox14.Text)
            ' This lets any worker the action started finish here, rather than after Dispose has
            ' disposed the form.
            Pump(Function() Not f.BackgroundWorker1.IsBusy)
        End Using
    End Sub

    <Fact>
    Public Sub ShipmentEditUnlocksAPickedRecordAndCancelRestoresIt()
        Dim f = NewShipment()
        Fill(f, "E-3", "SUPD")
        ' No database is involved: the record built from Fill's values is planted as the cached
        ' pick. ApplyControlStates then locks the form as it does after a real pick.
        Dim picked As Timing.TimestampRecord = CType(Exec(f, "BuildRecordFromControls"), Timing.TimestampRecord)
        SetField(f, "_cachedResults", picked)
        Exec(f, "ApplyControlStates")

        f.ToolStripLabel2.PerformClick()
        Assert.All(Locked(f), Sub(isLocked) Assert.False(isLocked))
        ' Edit unlocks the fields and enables save and cancel. New stays off, and _isDirty starts
        ' False.
        Assert.Equal({False, True, True}, {f.ToolStripLabel1.Enabled, f.ToolStripButton1.Enabled, f.ToolStripButton3.Enabled})
        Assert.False(CBool(GetField(f, "_isDirty")))

        f.MyTextBox2.Text = "changed"
        f.MyTextBox8.Text = "1"
        ' Cancel refills the fields from the cached record, undoing both changes: supplier back to
        ' SUPD and total back to 9. The locked, picked-record toolbar returns.
        f.ToolStripButton3.PerformClick()
        Assert.Equal({"SUPD", "9"}, {f.MyTextBox2.Text, f.MyTextBox8.Text})
        Assert.All(Locked(f), Sub(isLocked) Assert.True(isLocked))
        Assert.Equal({True, True, False, False}, {f.ToolStripLabel1.Enabled, f.ToolStripLabel2.Enabled, f.ToolStripButton1.Enabled, f.ToolStripButton3.Enabled})
    End Sub

    <Fact>
    Public Sub ShipmentEditAndTheRecordActionNeedAnEntryCode()
        Dim f = NewShipment()
        Exec(f, "ApplyControlStates")
        Dim seen As New List(Of ExitConfirmation.ConfirmationDialog)
        ' The timer answers No, so if a question is shown it cannot change anything.
        Dim closer = Answer(DialogResult.No, seen)
        Try
            ' With no code in the form, neither does anything.
            f.ToolStripLabel2.PerformClick()
            f.ToolStripButton2.PerformClick()
            ' With MyTextBox14 blank, edit leaves MyTextBox2 read-only and the action asks
            ' nothing.
            Assert.True(f.MyTextBox2.ReadOnly)
            Assert.Empty(seen)

            ' With one, the action asks first; a No leaves the form as it was.
            Fill(f, "E-4", "SUPE")
            ' With a code present, the action asks exactly once. The No leaves the code in place.
            f.ToolStripButton2.PerformClick()
            Assert.Single(seen)
            Assert.Equal("E-4", f.MyTextBox14.Text)
        Finally
            closer.Stop()
        End Try
    End Sub

    ' ----- App.Search.MainForm: the grid rules -----

    <Fact>
    Public Sub ShipmentGridNumbersEveryRowButTheFillerAndNeverKeepsTheFillerSelected()
        Dim f = NewShipment()
        ' The handle must exist before rows are added, so the row events that write the header
        ' numbers are raised.
        Assert.NotEqual(IntPtr.Zero, f.Handle)
        Exec(f, "WriteColumnHeaders")
        For i As Integer = 1 To 4
            f.DataGridView1.Rows.Add("r" & i)
        Next
        ' Four rows are added. The first three are numbered 1 to 3, and the last, taken as the
        ' filler, gets no number.
        Assert.Equal({"1", "2", "3", Nothing}, f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.HeaderCell.Value)).ToArray())
        f.DataGridView1.Rows.RemoveAt(0)
        ' After a removal the numbers start again from 1, and the new last row is again
        ' unnumbered.
        Assert.Equal({"1", "2", Nothing}, f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.HeaderCell.Value)).ToArray())

        f.DataGridView1.Rows(1).Selected = True
        Assert.Equal(1, f.DataGridView1.SelectedRows.Count)
        ' Selecting the filler is undone at once, so no row stays selected.
        f.DataGridView1.Rows(2).Selected = True
        Assert.Equal(0, f.DataGridView1.SelectedRows.Count)
    End Sub

    ' ----- App.Search.MainForm: the rate lookup and the pickers -----

    <Fact>
    Public Sub ShipmentRatePickerListsTheRatesAndFillsRouteCustomerAndWeightFromTheRowPicked()
        ' SeedRates empties the rate table, so the picker lists exactly these two rates.
        SeedRates("zz6-client", "zz6-r1", "zz6-r2")
        LogIn()
        Dim f = NewShipment()
        Dim seen As New List(Of hb.DialogForm)
        Dim lists As New List(Of String())
        ' Closed without a pick, the fields stay; a double-click on a listed row picks that rate.
        Dim closer = WhenOpen(Of hb.DialogForm)(Sub(open) open.Close(), seen)
        Try
            f.ToolStripButton5.PerformClick()
            ' PerformClick returns only after the modal picker closes, so the first timer can be
            ' stopped and replaced before the second opening.
            closer.Stop()
            Assert.Equal({"", ""}, {f.MyTextBox2.Text, f.MyTextBox5.Text})
            closer = WhenOpen(Of hb.DialogForm)(Sub(open)
                                                    ' Only this second opening records its list, so
                                                    ' lists.Single() holds the titles shown in column 1.
                                                    lists.Add(Listed(open.DataGridView1, 1))
                                                    open.DataGridView1.CurrentCell = open.DataGridView1.Rows(1).Cells(1)
                                                    ' OnCellDoubleClick is protected on DataGridView.
                                                    ' Raising it on row 1 picks zz6-r2.
                                                    Exec(open.DataGridView1, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 1))
                                                End Sub, seen)
            f.ToolStripButton5.PerformClick()
        Finally
            closer.Stop()
        End Try
        Assert.Equal({"zz6-r1", "zz6-r2"}, lists.Single())
        ' The pick writes the rate's Title to MyTextBox2 and its Owner to MyTextBox4. MyTextBox5
        ' gets 1.5, which is the seeded Rating.
        Assert.Equal({"zz6-r2", "zz6-client", "1.5"}, {f.MyTextBox2.Text, f.MyTextBox4.Text, f.MyTextBox5.Text})
    End Sub

    <Fact>
    Public Sub ShipmentRateLookupFindsTheFirstRateTheConditionPicks()
        ' The screen builds its condition from hidden fragments; the lookup it calls takes the
        ' condition tail as written here.
        Using conn = Open()
            Run(conn, "delete from rate where Owner='zz6-find'")
            Run(conn, "insert into rate(Title, Owner, Rating, Weight, Width, Height) values ('A', 'zz6-find', 1, 11, 12, 13), ('B', 'zz6-find', 2, 21, 22, 23)")
            ' Of two rates with the same owner, the condition picks Title B. Its Weight, Width and
            ' Height come back as 21, 22 and 23.
            Dim found As App.State2.FormState = Store.Data.DataAccess5.FindEntry("where Owner='zz6-find' and Title='B'", conn)
            Assert.Equal({21.0, 22.0, 23.0}, {found.Weight, found.Width, found.Height})
            ' With no match, FindEntry still returns an object, whose Title is "".
            Assert.Equal("", Store.Data.DataAccess5.FindEntry("where Owner='zz6-none'", conn).Title)
        End Using
    End Sub

    <Fact>
    Public Sub ShipmentPickersFillSupplierAndAccountFromTheirPick()
        Dim f = NewShipment()
        ' Label19 opens the lookup and Label20 the product picker, each as a modal form. The pick
        ' travels through aj.AppContext, not through the form.
        f.MyTextBox11.Text = "kept"
        Dim session As New App.Models2.SessionState()
        session.Suffix = "zz6-supplier"
        Dim config As New App.Records.ConfigRecord()
        config.FirstValue = "zz6-account"
        Dim lookups As New List(Of DataViewer.MainForm)
        Dim products As New List(Of App.Views.MainForm)
        ' Closed without a pick, the lookup leaves the text as it was.
        Dim closer = WhenOpen(Of DataViewer.MainForm)(Sub(open) open.Close(), lookups)
        ' The first lookup closes with no session set, so MyTextBox11 keeps "kept".
        Click(f.Label19)
        closer.Stop()
        Assert.Equal("kept", f.MyTextBox11.Text)
        ' A pick is what each picker leaves in aj.AppContext as it closes.
        closer = WhenOpen(Of DataViewer.MainForm)(Sub(open)
                                                      ' The session is set before Close, which is before
                                                      ' the screen reads it once the modal form returns.
                                                      aj.AppContext.CurrentSession = session
                                                      open.Close()
                                                  End Sub, lookups)
        Dim closeProduct = WhenOpen(Of App.Views.MainForm)(Sub(open)
                                                               aj.AppContext.CurrentConfig = config
                                                               open.Close()
                                                           End Sub, products)
        Try
            Click(f.Label19)
            Click(f.Label20)
        Finally
            closer.Stop()
            closeProduct.Stop()
        End Try
        ' The lookup was opened twice in all, once per pass, and the product picker once.
        Assert.Equal(2, lookups.Count)
        Assert.Single(products)
        Assert.Equal({"zz6-supplier", "zz6-account"}, {f.MyTextBox11.Text, f.MyTextBox12.Text})
    End Sub

    ' ----- ht.ReportForm: the shipment records, behind the login on the test database -----

    ' The screen as the main window opens it; its Load lists today through its own worker.
    Private Function OpenRecords() As ht.ReportForm
        ' LogIn comes before construction. Show runs Load, which starts the worker that lists
        ' today.
        LogIn()
        Dim f As New ht.ReportForm()
        _forms.Add(f)
        f.Show()
        Idle(f)
        Return f
    End Function

    Private Shared Sub Idle(ByVal f As ht.ReportForm)
        ' All three workers are polled. Or evaluates every IsBusy each time, and the wait ends
        ' only when none is running.
        Pump(Function() Not (f.BackgroundWorker1.IsBusy Or f.BackgroundWorker2.IsBusy Or f.BackgroundWorker3.IsBusy))
    End Sub

    <Fact>
    Public Sub ShipmentRecordsListTodayOnOpeningAndThenTheDaysOnTheToolbar()
        Using conn = Open()
            ' The real date is used here, not the pinned clock. zz15-y, one minute before today,
            ' must stay out of the opening list.
            Run(conn, "delete from 支出流水 where date(日期)=@p0 or 日期 between '1997-06-01' and '1997-06-30 23:59:59'", Today)
            Seed(conn, "zz15-t1", Today.AddHours(8), "S", 9101)
            Seed(conn, "zz15-t2", Today.AddHours(17), "S", 9102)
            Seed(conn, "zz15-y", Today.AddMinutes(-1), "S", 9101)
            Seed(conn, "zz15-3", #6/3/1997 11:59:00 PM#, "S", 9101)
            Seed(conn, "zz15-4a", #6/4/1997#, "S", 9101)
            Seed(conn, "zz15-4b", #6/4/1997 12:00:00 PM#, "S", 9102)
            Seed(conn, "zz15-6", #6/6/1997 11:59:00 PM#, "S", 9102)
            Seed(conn, "zz15-7", #6/7/1997#, "S", 9101)
        End Using
        Dim f = OpenRecords()
        Assert.Equal({"zz15-t2", "zz15-t1"}, Shown(f.DataGridView1, "ID"))
        Assert.Equal({"acct-b", "acct-a"}, Shown(f.DataGridView1, "支出帐户名称"))

        ' Whole days from the first to the last, newest first.
        CType(GetField(f, "pdn_dtpicker1"), DateTimePicker).Value = #6/4/1997 3:00:00 PM#
        CType(GetField(f, "pdn_dtpicker2"), DateTimePicker).Value = #6/6/1997 3:00:00 PM#
        f.ToolStripButton4.PerformClick()
        Idle(f)
        Assert.Equal({"zz15-6", "zz15-4b", "zz15-4a"}, Shown(f.DataGridView1, "ID"))
        Assert.Equal({"acct-b", "acct-b", "acct-a"}, Shown(f.DataGridView1, "支出帐户名称"))
    End Sub

    <Fact>
    Public Sub ShipmentRecordsOfTheSupplierInTheSearchBoxAreListed()
        Using conn = Open()
            ' The SQL doubles the quote to delete supplier S'7 as well as S7.
            Run(conn, "delete from 支出流水 where 供应商ID in ('S''7', 'S7')")
            Seed(conn, "zz15-k1", #7/1/1997#, "S'7", 9101)
            Seed(conn, "zz15-k2", #7/2/1997#, "S'7", 9102)
            Seed(conn, "zz15-k3", #7/2/1997#, "S7", 9101)
        End Using
        Dim f = OpenRecords()
        ' The surrounding spaces are trimmed, and the apostrophe is matched as part of the name.
        ' Only S'7 rows appear, newest first; S7 does not.
        f.ToolStripTextBox1.Text = " S'7 "
        f.ToolStripButton1.PerformClick()
        Idle(f)
        Assert.Equal({"zz15-k2", "zz15-k1"}, Shown(f.DataGridView1, "ID"))
        Assert.Equal({"acct-b", "acct-a"}, Shown(f.DataGridView1, "支出帐户名称"))
    End Sub

    <Fact>
    Public Sub ShipmentRecordsFilterListsTheUnsettledRowsItNames()
        Using conn = Open()
            Run(conn, "delete from 支出流水 where 供应商ID in ('S9', 'S8')")
            ' Of the two S9 rows only zz15-u1 is unsettled. The S8 row shows that the supplier
            ' also narrows the list.
            Seed(conn, "zz15-u1", #8/1/1997#, "S9", 9102)
            Seed(conn, "zz15-u2", #8/1/1997#, "S9", 9101, 1)
            Seed(conn, "zz15-u3", #8/1/1997#, "S8", 9101)
        End Using
        Dim f = OpenRecords()
        ' The fragments the filter joins around its values are hidden strings (""), so the
        ' condition it hands over is the value typed alone, which the list takes as the supplier.
        f.MyTextBox1.Text = "S9"
        Click(f.Label8)
        Idle(f)
        Assert.Equal({"zz15-u1"}, Shown(f.DataGridView1, "ID"))
        Assert.Equal({"acct-b"}, Shown(f.DataGridView1, "支出帐户名称"))
    End Sub

    ' ----- App.Forms2.MainForm: the rate table -----

    Private Function NewRates() As App.Forms2.MainForm
        Dim f As New App.Forms2.MainForm()
        _forms.Add(f)
        Return f
    End Function

    ''' <summary>
    ''' Apart from the note, these values match those SeedRates writes. A saved Rate therefore reads
    ''' back from StoredRates as "title,owner,1.5,n,l,s,d,3,4,5".
    ''' </summary>
    Private Shared Function Rate(ByVal title As String, ByVal owner As String, ByVal note As String) As App.State2.FormState
        Dim r As New App.State2.FormState()
        r.Title = title
        r.Owner = owner
        r.Rating = 1.5
        r.Note = note
        r.Label = "l"
        r.Source = "s"
        r.Description = "d"
        r.Weight = 3
        r.Width = 4
        r.Height = 5
        Return r
    End Function

    Private Shared Function RateLocked(ByVal f As App.Forms2.MainForm) As Boolean()
        Return {f.MyTextBox1.ReadOnly, f.MyTextBox6.ReadOnly, Not f.MyComboBox1.Enabled, Not f.MyComboBox4.Enabled}
    End Function

    ''' <summary>
    ''' The order is new, edit, delete, save and cancel, as the tests below use them.
    ''' </summary>
    Private Shared Function RateToolbar(ByVal f As App.Forms2.MainForm) As Boolean()
        Return {f.ToolStripLabel1.Enabled, f.ToolStripLabel2.Enabled, f.ToolStripButton2.Enabled, f.ToolStripButton1.Enabled, f.ToolStripButton3.Enabled}
    End Function

    ' The rate table holds only these rates, each with the values of Rate(title, owner, "n").
    Private Shared Sub SeedRates(ByVal owner As String, ParamArray titles() As String)
        Using conn = Open()
            ' Every rate is deleted, not only this owner's, so listings and StoredRates see
            ' exactly the titles given. Called with none, it leaves the table empty.
            Run(conn, "delete from rate")
            For Each title As String In titles
                Run(conn, "insert into rate(Title,Owner,Rating,Note,Label,Source,Description,Weight,Width,Height) values (@p0,@p1,1.5,'n','l','s','d',3,4,5)", title, owner)
            Next
        End Using
    End Sub

    ' Every rate in the table in its order, its fields joined by commas, the rates by semicolons.
    Private Shared Function StoredRates() As String
        Using conn = Open()
            ' group_concat over no rows yields NULL. The coalesce turns that into "" so CStr gets
            ' a string.
            Return CStr(New MySqlCommand("select coalesce(group_concat(concat_ws(',',Title,Owner,Rating,Note,Label,Source,Description,Weight,Width,Height) order by Number separator ';'),'') from rate", conn).ExecuteScalar())
        End Using
    End Function

    ' The rate table as the main window opens it, behind the login, with its first page loaded.
    Private Function ShownRates() As App.Forms2.MainForm
        LogIn()
        Dim f = NewRates()
        ' Show runs Load, which starts BackgroundWorker1 on the first page. The wait lets its
        ' completion fill the grid.
        f.Show()
        Pump(Function() Not f.BackgroundWorker1.IsBusy)
        Return f
    End Function

    Private Shared Function Listed(ByVal grid As DataGridView, ByVal column As Integer) As String()
        ' Unlike Shown, every row is kept, so an assertion on Listed also pins how many rows the
        ' grid has.
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(column).Value)).ToArray()
    End Function

    ' A click on a listed rate, as the grid raises it.
    Private Shared Sub ClickRate(ByVal f As App.Forms2.MainForm, ByVal row As Integer)
        ' The form handles CellMouseClick. Raising OnCellMouseClick on the grid itself with the
        ' row index, after setting CurrentCell, reaches that handler as a real click would.
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows(row).Cells(1)
        Exec(f.DataGridView1, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(1, row, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
    End Sub

    <Fact>
    Public Sub RateTableListsItsFirstPageOnOpeningAndTheNextPageForward()
        ' 503 rates at 500 per page make two pages. TextBox1 shows the page and Label12 the page
        ' count.
        SeedRates("zz6-page", Enumerable.Range(1, 503).Select(Function(i) "r" & i).ToArray())
        Dim f = ShownRates()
        ' Pages of 500 rates: the first of two, then forward to the last three.
        Assert.Equal(Enumerable.Range(1, 500).Select(Function(i) "r" & i), Listed(f.DataGridView1, 1))
        Assert.Equal({"1", "2"}, {f.TextBox1.Text, f.Label12.Text})
        ' On page 1 back (Button1) is off. Go-to (Button2) and forward (Button3) are on.
        Assert.Equal({False, True, True}, {f.Button1.Enabled, f.Button2.Enabled, f.Button3.Enabled})
        Click(f.Button3)
        ' Forward loads through BackgroundWorker2, not the opening worker. On the last page
        ' forward turns off and back on.
        Pump(Function() Not f.BackgroundWorker2.IsBusy)
        Assert.Equal({"r501", "r502", "r503"}, Listed(f.DataGridView1, 1))
        Assert.Equal({"2", "2"}, {f.TextBox1.Text, f.Label12.Text})
        Assert.Equal({True, True, False}, {f.Button1.Enabled, f.Button2.Enabled, f.Button3.Enabled})
    End Sub

    <Fact>
    Public Sub RatePagerButtonsFollowThePageAndThePageCount()
        Dim f = NewRates()
        ' Mode is the current page and Offset the page count, as the tests here use them. Ticks
        ' takes the row count, and OnQueryCompleted sets the three buttons from these fields.
        Dim states = Function(mode As Integer, pages As Integer, rows As Long) As Boolean()
                         SetField(f, "Mode", mode)
                         SetField(f, "Offset", pages)
                         SetField(f, "Ticks", rows)
                         Exec(f, "OnQueryCompleted", f, Nothing)
                         Return {f.Button1.Enabled, f.Button2.Enabled, f.Button3.Enabled}
                     End Function
        ' With no pages, or only one, every button is off. Page 2 of 3 enables all three.
        Assert.Equal({False, False, False}, states(1, 0, 0))
        Assert.Equal({False, False, False}, states(1, 1, 10))
        Assert.Equal({True, True, True}, states(2, 3, 10))
    End Sub

    <Fact>
    Public Sub RatePagerLoadsOnlyPagesWithinOneToThePageCount()
        Dim f = NewRates()
        Assert.NotEqual(IntPtr.Zero, f.Handle)
        SetField(f, "Offset", 3)
        ' The first line plants the current page, and OnQueryCompleted sets the buttons. A click
        ' that starts a load has BackgroundWorker2 busy right away, so IsBusy is read before
        ' waiting. Offset is reset afterwards so each case starts from three pages.
        Dim asks = Function(button As Button, mode As Integer, typed As String) As Boolean
                       SetField(f, "Mode", mode)
                       SetField(f, "Ticks", 10L)
                       Exec(f, "OnQueryCompleted", f, Nothing)
                       f.TextBox1.Text = typed
                       Click(button)
                       Dim started As Boolean = f.BackgroundWorker2.IsBusy
                       Pump(Function() Not f.BackgroundWorker2.IsBusy)
                       SetField(f, "Offset", 3)
                       Return started
                   End Function
        ' Back from the first page, forward from the last, or to a page out of range or not a
        ' number: nothing is loaded.
        Assert.False(asks(f.Button1, 1, ""))
        Assert.False(asks(f.Button3, 3, ""))
        Assert.False(asks(f.Button2, 1, "4"))
        Assert.False(asks(f.Button2, 2, "0"))
        Assert.False(asks(f.Button2, 2, "x"))
        ' Back from page 2 and going from page 1 to page 3 both start a load.
        Assert.True(asks(f.Button1, 2, ""))
        Assert.True(asks(f.Button2, 1, "3"))
    End Sub

    <Fact>
    Public Sub RateNewUnlocksBlankFieldsAndCancelRestoresTheLockedEntry()
        Dim f = NewRates()
        ' ApplyDefaults runs first, then the planted State fills the fields through RestoreState,
        ' as a listed rate would.
        Exec(f, "ApplyDefaults")
        SetField(f, "State", Rate("zz6-kept", "o", ""))
        Exec(f, "RestoreState", GetField(f, "State"))

        f.ToolStripLabel1.PerformClick()
        Assert.All(RateLocked(f), Sub(isLocked) Assert.False(isLocked))
        Assert.Equal({False, False, False, True, True}, RateToolbar(f))
        ' New blanks the title and shows 0 for the rating. Only save and cancel stay enabled.
        Assert.Equal({"", "0"}, {f.MyTextBox1.Text, f.MyTextBox3.Text})

        f.MyTextBox1.Text = "typed"
        ' Cancel restores the planted state and relocks the fields: title zz6-kept, rating 1.5.
        f.ToolStripButton3.PerformClick()
        Assert.All(RateLocked(f), Sub(isLocked) Assert.True(isLocked))
        Assert.Equal({True, True, True, False, False}, RateToolbar(f))
        Assert.Equal({"zz6-kept", "1.5"}, {f.MyTextBox1.Text, f.MyTextBox3.Text})
    End Sub

    <Fact>
    Public Sub RateSaveNeedsRouteAndCustomerBeforeTheDatabase()
        ' No LogIn: the check on route and customer must refuse the save before any connection is
        ' used.
        Dim f = NewRates()
        f.ToolStripLabel1.PerformClick()
        f.MyTextBox2.Text = "customer only"
        Dim seen As New List(Of App.TitleBar.BorderlessForm)
        Dim closer = Answer(DialogResult.OK, seen)
        Try
            f.ToolStripButton1.PerformClick()
        Finally
            closer.Stop()
        End Try
        ' One message, answered OK. The fields stay unlocked, so the rate can still be completed.
        Assert.Single(seen)
        Assert.False(f.MyTextBox1.ReadOnly)
    End Sub

    <Fact>
    Public Sub RateSaveInsertsTheNewRateListsItAndRefusesItsKeysAgain()
        ' No titles, so the table starts empty.
        SeedRates("zz6-ins")
        Dim f = ShownRates()
        Dim seen As New List(Of App.TitleBar.BorderlessForm)
        Dim closer = Answer(DialogResult.OK, seen)
        Try
            ' Saved, then refused as existing: each shows its message.
            For i As Integer = 1 To 2
                f.ToolStripLabel1.PerformClick()
                Exec(f, "RestoreState", Rate("zz6-a", "zz6-ins", "n"))
                f.ToolStripButton1.PerformClick()
                Pump(Function() Not f.BackgroundWorker1.IsBusy)
            Next
        Finally
            closer.Stop()
        End Try
        Assert.Equal(2, seen.Count)
        ' Only one rate is stored after two saves, and the list shows it.
        Assert.Equal("zz6-a,zz6-ins,1.5,n,l,s,d,3,4,5", StoredRates())
        Assert.Equal({"zz6-a"}, Listed(f.DataGridView1, 1))
    End Sub

    <Fact>
    Public Sub RateEditOfAClickedRowUpdatesThatRateByItsOldKeysAndListsIt()
        SeedRates("zz6-upd", "zz6-b", "zz6-c")
        Dim f = ShownRates()
        ' The clicked row, read back by its keys, fills the locked fields.
        ClickRate(f, 0)
        Assert.Equal({"zz6-b", "zz6-upd", "5"}, {f.MyTextBox1.Text, f.MyTextBox2.Text, f.MyTextBox6.Text})
        f.ToolStripLabel2.PerformClick()
        Assert.All(RateLocked(f), Sub(isLocked) Assert.False(isLocked))
        f.MyTextBox2.Text = "zz6-upd2"
        f.MyTextBox6.Text = "9"
        Dim seen As New List(Of App.TitleBar.BorderlessForm)
        Dim closer = Answer(DialogResult.OK, seen)
        Try
            f.ToolStripButton1.PerformClick()
            Pump(Function() Not f.BackgroundWorker1.IsBusy)
        Finally
            closer.Stop()
        End Try
        Assert.Single(seen)
        ' The update finds the rate by its old keys (zz6-b, zz6-upd), so the owner and height
        ' change on that rate only. zz6-c is untouched, and the Number order is kept.
        Assert.Equal("zz6-b,zz6-upd2,1.5,n,l,s,d,3,4,9;zz6-c,zz6-upd,1.5,n,l,s,d,3,4,5", StoredRates())
        Assert.Equal({"zz6-upd2", "zz6-upd"}, Listed(f.DataGridView1, 2))
        Assert.All(RateLocked(f), Sub(isLocked) Assert.True(isLocked))
    End Sub

    <Fact>
    Public Sub RateDeleteAsksFirstAndRemovesOnlyTheClickedRate()
        SeedRates("zz6-del", "zz6-d", "zz6-e")
        Dim f = ShownRates()
        Dim seen As New List(Of ExitConfirmation.ConfirmationDialog)
        Dim closer = Answer(DialogResult.No, seen)
        Try
            ' No entry in the fields: no question. The clicked rate and a No: nothing else happens.
            f.ToolStripButton2.PerformClick()
            Assert.Empty(seen)
            ClickRate(f, 0)
            ' The click fills the fields, so delete asks. The No keeps zz6-d.
            f.ToolStripButton2.PerformClick()
            Assert.Single(seen)
            Assert.Equal("zz6-d", f.MyTextBox1.Text)
            ' An OK deletes it, tells so and lists the rest.
            closer.Stop()
            closer = Answer(DialogResult.OK, seen)
            ' The OK asks again and then shows a notice of the same dialog type. That gives seen
            ' three entries with the earlier No, and the list is reloaded by BackgroundWorker1.
            f.ToolStripButton2.PerformClick()
            Pump(Function() Not f.BackgroundWorker1.IsBusy)
        Finally
            closer.Stop()
        End Try
        Assert.Equal(3, seen.Count)
        Assert.Equal("zz6-e,zz6-del,1.5,n,l,s,d,3,4,5", StoredRates())
        Assert.Equal({"zz6-e"}, Listed(f.DataGridView1, 1))
        Assert.Equal("", f.MyTextBox1.Text)
    End Sub

    <Fact>
    Public Sub RateGridNumbersEveryRowButTheFillerAndNeverKeepsTheFillerSelected()
        Dim f = NewRates()
        Assert.NotEqual(IntPtr.Zero, f.Handle)
        ' Mono raises RowsAdded only for rows added by hand, so the rows are added that way.
        f.DataGridView1.Columns.Add("Number", "Number")
        For i As Integer = 1 To 3
            f.DataGridView1.Rows.Add(New Object() {i})
        Next
        ' Of the three rows added, the first two are numbered and the last, the filler, is not.
        ' Selecting it is undone, just as on the shipment grid.
        Assert.Equal({"1", "2", Nothing}, f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.HeaderCell.Value)).ToArray())
        f.DataGridView1.Rows(2).Selected = True
        Assert.Equal(0, f.DataGridView1.SelectedRows.Count)
    End Sub
End Class
