Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports App.State2

' The add-inquiry screen (Hardware.MainForm) and its three pickers (the lookup picker
' DataViewer.MainForm, the product picker App.Views.MainForm, the rate picker hb.DialogForm), driven
' through their own controls and handlers. The program's connection string is hidden, so a screen
' reaches no database by itself: where a job needs one, the test calls the data function that the
' screen's handler calls, with a connection of its own (APP_TEST_DB), and hands the result to the
' screen as the handler would.
Public Class AddInquiryTests
    Implements IDisposable

    Private ReadOnly _previousContext As SynchronizationContext = SynchronizationContext.Current
    Private ReadOnly _forms As New List(Of Form)

    Public Sub New()
        ' Worker completions come back to this thread, as they do to the program's UI thread.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            For Each f As Form In _forms
                f.Dispose()
            Next
        Finally
            SynchronizationContext.SetSynchronizationContext(_previousContext)
        End Try
    End Sub

    ' The screen's constructor builds every control and then stops at its first late-bound
    ' property set, whose member name is a hidden string (the stand-in gives ""); its Load stops the
    ' same way. The test keeps the form that the constructor built.
    Private Function Screen() As Hardware.MainForm
        Dim f = DirectCast(FormatterServices.GetUninitializedObject(GetType(Hardware.MainForm)), Hardware.MainForm)
        Try
            GetType(Hardware.MainForm).GetConstructor(Type.EmptyTypes).Invoke(f, Nothing)
        Catch ex As TargetInvocationException When TypeOf ex.InnerException Is MissingMemberException
        End Try
        _forms.Add(f)
        Return f
    End Function

    Private Shared Function [Call](ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Private Shared Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Private Shared Sub Raise(ByVal control As Control, ByVal onEvent As String, ByVal e As EventArgs)
        control.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    Private Shared Sub KeyUp(ByVal box As Control)
        Raise(box, "OnKeyUp", New KeyEventArgs(Keys.D1))
    End Sub

    Private Shared Sub Pump(ByVal done As Func(Of Boolean))
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not done() AndAlso watch.ElapsedMilliseconds < 10000
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ' The pickers' load worker, which finds no connection (the connection string is hidden).
    Private Shared Function Busy(ByVal picker As Form) As Boolean
        Dim worker = picker.GetType().GetProperty("BackgroundWorker1", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return worker IsNot Nothing AndAlso DirectCast(worker.GetValue(picker), ComponentModel.BackgroundWorker).IsBusy
    End Function

    ' Runs the opener, which shows a picker of type T modally; once the picker's own load worker is
    ' done, act works in it (and is expected to close it).
    Private Shared Sub WithPicker(Of T As Form)(ByVal opener As Action, ByVal act As Action(Of T))
        Dim timer As New System.Windows.Forms.Timer()
        timer.Interval = 50
        AddHandler timer.Tick,
            Sub()
                Dim picker As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                If picker Is Nothing Then Return
                If Busy(picker) Then Return
                timer.Stop()
                Try
                    act(picker)
                Finally
                    If Not picker.IsDisposed AndAlso picker.Visible Then picker.Close()
                End Try
            End Sub
        timer.Start()
        opener()
        timer.Dispose()
    End Sub

    ' An inquiry row in phy, as the screen's save writes it.
    Private Shared Function Inquiry(ByVal entryNo As String, ByVal day As Date) As hr.BoardRecord
        Dim r As New hr.BoardRecord()
        r.Timestamp = day
        r.Label = entryNo
        r.Title = "client"
        r.Notes = "owner"
        r.Rate = 10
        r.Source = "a" : r.Target = "b" : r.Owner = "c" : r.Region = "d"
        r.Author = "look" : r.Category = "prod"
        r.Weight = 3 : r.Offset = 4 : r.Ratio = 5 : r.Scale = 2.5
        r.Kind = ""
        r.Margin = 75 : r.Padding = 30 : r.Depth = 7.5
        r.Comment = "note"
        Return r
    End Function

    Private Shared Function Rate(ByVal title As String, ByVal owner As String, ByVal rating As Double, ByVal weight As Double) As Object()
        Return {title, owner, rating, "n", "l", "s", "d", weight, weight + 1, weight + 2}
    End Function

    Private Shared Sub AddRate(ByVal conn As MySqlConnection, ByVal values As Object())
        Run(conn, "insert into rate(Title,Owner,Rating,Note,Label,Source,Description,Weight,Width,Height) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9)", values)
    End Sub

    ' ---- The jobs of the add-inquiry screen ----

    <Fact>
    Public Sub ListShowsThePhyRowsOfTheToolbarDateRange()
        Dim f = Screen()
        Using conn = Open()
            Run(conn, "delete from phy where phyDateTime between '2002-05-01' and '2002-05-31'")
            For Each d In {#5/3/2002#, #5/4/2002#, #5/6/2002#, #5/7/2002#}
                Database.DataQueries.InsertRecord(Inquiry("L" & d.Day, d), conn)
            Next
            DirectCast(Field(f, "_savedFilter"), DateTimePicker).Value = #5/4/2002#
            DirectCast(Field(f, "aacr"), DateTimePicker).Value = #5/6/2002#
            ' What the list worker hands to the form.
            Dim table As DataTable = Hardware.MainForm.LookupValue(DirectCast(Field(f, "_savedFilter"), DateTimePicker), DirectCast(Field(f, "aacr"), DateTimePicker), conn)
            [Call](f, "OnDataTableChanged", table, EventArgs.Empty)
        End Using
        Dim entries = f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("city").Value)).OrderBy(Function(s) s).ToArray()
        Assert.Equal(New String() {"L4", "L6"}, entries)
    End Sub

    <Fact>
    Public Sub AddClearsAndUnlocksTheFieldsForANewEntryNumber()
        Dim f = Screen()
        [Call](f, "EnableControlsForMode")
        f.MyTextBox2.Text = "old"
        f.ToolStripLabel1.PerformClick()
        Assert.Equal("", f.MyTextBox2.Text)
        Assert.False(f.MyTextBox2.ReadOnly)
        Assert.True(f.MyComboBox1.Enabled)
        Assert.True(f.ToolStripButton1.Enabled)
        Assert.False(f.ToolStripLabel1.Enabled)
        Assert.True(CBool(Field(f, "_isLoaded")))
        ' The number the add puts in the entry box: today's date and the first free serial.
        Using conn = Open()
            Dim code As String = Hardware.MainForm.ReadValue(conn)
            Assert.Matches("^" & Format(Now, "yyyyMMdd") & "\d{4}$", code)
            Assert.False(Hardware.MainForm.CheckCondition(code, conn))
        End Using
    End Sub

    <Fact>
    Public Sub OpeningARowShowsItsRecordAndLocksTheFields()
        Dim f = Screen()
        Using conn = Open()
            Run(conn, "delete from phy where phyDateTime between '2002-06-01' and '2002-06-30'")
            Database.DataQueries.InsertRecord(Inquiry("O1", #6/2/2002#), conn)
            Database.DataQueries.InsertRecord(Inquiry("O2", #6/3/2002#), conn)
            Dim day As New DateTimePicker()
            day.Value = #6/3/2002#
            [Call](f, "OnDataTableChanged", Hardware.MainForm.LookupValue(day, day, conn), EventArgs.Empty)
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells(0)
            ' What the row's click does with a connection: the key from column 0, then the record.
            Dim key As String = CStr(Hardware.MainForm.GetCellValue(Hardware.MainForm.GetCellAt(Hardware.MainForm.GetRowCells(f.DataGridView1.Rows(Hardware.MainForm.GetCellRowIndex(Hardware.MainForm.GetCurrentCell(f.DataGridView1)))), 0)))
            Dim record As hr.BoardRecord = DirectCast(Hardware.MainForm.ConvertValue(key, conn), hr.BoardRecord)
            [Call](f, "ShowRecordInControls", record)
            [Call](f, "EnableControlsForMode")
        End Using
        Assert.Equal("O2", f.MyTextBox14.Text)
        Assert.Equal("client", f.MyTextBox2.Text)
        Assert.Equal("75", f.MyTextBox8.Text)
        Assert.True(f.MyTextBox2.ReadOnly)
    End Sub

    <Fact>
    Public Sub EditUnlocksAndCancelPutsBackTheOpenedRecord()
        Dim f = Screen()
        Dim record = Inquiry("E5", #7/1/2002#)
        f.GetType().GetField("_currentRecord", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, record)
        [Call](f, "ShowRecordInControls", record)
        [Call](f, "EnableControlsForMode")

        f.ToolStripLabel2.PerformClick()
        Assert.False(f.MyTextBox2.ReadOnly)
        Assert.True(f.ToolStripButton1.Enabled)
        Assert.True(f.ToolStripButton3.Enabled)
        Assert.False(CBool(Field(f, "_isLoaded")))

        f.MyTextBox2.Text = "changed"
        f.ToolStripButton3.PerformClick()
        Assert.Equal("client", f.MyTextBox2.Text)
        Assert.True(f.MyTextBox2.ReadOnly)
        Assert.False(f.ToolStripButton1.Enabled)
    End Sub

    <Fact>
    Public Sub EditWithNothingOpenDoesNotUnlock()
        Dim f = Screen()
        [Call](f, "EnableControlsForMode")
        f.ToolStripLabel2.PerformClick()
        Assert.True(f.MyTextBox2.ReadOnly)
        Assert.False(f.ToolStripButton1.Enabled)
    End Sub

    <Fact>
    Public Sub SaveInsertsTheEnteredRecordAndUpdatesAnOpenedOne()
        Dim f = Screen()
        aj.AppContext.CurrentTime = #8/1/2002 9:30:00 AM#
        f.ToolStripLabel1.PerformClick()
        f.MyTextBox14.Text = "S1"
        f.MyTextBox2.Text = "client S"
        f.MyTextBox5.Text = "10" : f.MyTextBox7.Text = "2.5" : f.MyTextBox3.Text = "3"
        f.RadioButton2.Checked = True
        Dim record = DirectCast([Call](f, "BuildRecordFromControls"), hr.BoardRecord)
        Using conn = Open()
            Assert.True(Hardware.MainForm.TestRelation(record, conn))
            Dim code As Long = CLng(New MySqlCommand("select LAST_INSERT_ID()", conn).ExecuteScalar())
            Dim saved = DirectCast(Hardware.MainForm.ConvertValue(CStr(code), conn), hr.BoardRecord)
            Assert.Equal("S1", saved.Label)
            Assert.Equal("client S", saved.Title)
            Assert.Equal(10.0, saved.Rate)
            Assert.Equal(2.5, saved.Scale)

            ' The opened record edited and saved again: phy's SQL keys it on phyCode.
            f.GetType().GetField("_currentRecord", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, saved)
            f.MyTextBox2.Text = "client T"
            Assert.True(Hardware.MainForm.TestRelationWithOption(DirectCast([Call](f, "BuildRecordFromControls"), hr.BoardRecord), CStr(code), conn))
            Assert.Equal("client T", DirectCast(Hardware.MainForm.ConvertValue(CStr(code), conn), hr.BoardRecord).Title)
            Assert.True(Hardware.MainForm.MatchValue(CStr(code), conn))
            Assert.False(Hardware.MainForm.CheckCondition(CStr(code), conn))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteAsksWithTheEntryNumberAndNothingWithoutOne()
        Dim f = Screen()
        f.MyTextBox14.Text = ""
        f.ToolStripButton2.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of ExitConfirmation.ConfirmationDialog)())

        Dim asked As String = Nothing
        f.MyTextBox14.Text = "D9"
        WithPicker(Of ExitConfirmation.ConfirmationDialog)(
            Sub() f.ToolStripButton2.PerformClick(),
            Sub(d)
                asked = d.Label1.Text
                d.CommandLink2.PerformClick()
            End Sub)
        Assert.EndsWith("D9", asked)
        Assert.Equal("D9", f.MyTextBox14.Text)
    End Sub

    ' ---- The charge calculator ----

    <Fact>
    Public Sub CalculatorTotalUsesTheRateOfTheCheckedOption()
        Dim f = Screen()
        f.MyTextBox5.Text = "10" : f.MyTextBox7.Text = "2.5"
        f.MyTextBox3.Text = "3" : f.MyTextBox1.Text = "4" : f.MyTextBox6.Text = "0.123456"
        Raise(f.Label16, "OnClick", EventArgs.Empty)
        Assert.Equal(New String() {"75", "30", "7.5"}, {f.MyTextBox8.Text, f.MyTextBox9.Text, f.MyTextBox10.Text})
        f.RadioButton2.Checked = True
        Assert.Equal("100", f.MyTextBox8.Text)
        f.RadioButton3.Checked = True
        ' 10 × 2.5 × 0.123456 = 3.08640, kept to 4 places.
        Assert.Equal("3.0864", f.MyTextBox8.Text)
        f.MyTextBox7.Text = "5"
        KeyUp(f.MyTextBox7)
        Assert.Equal("6.1728", f.MyTextBox8.Text)
    End Sub

    <Fact>
    Public Sub CalculatorWorksBackFromTheTotalAndTheUnitCosts()
        Dim f = Screen()
        f.MyTextBox5.Text = "10" : f.MyTextBox7.Text = "2.5"
        f.RadioButton2.Checked = True
        f.MyTextBox8.Text = "75"
        KeyUp(f.MyTextBox8)
        Assert.Equal(New String() {"30", "7.5", "3"}, {f.MyTextBox9.Text, f.MyTextBox10.Text, f.MyTextBox1.Text})

        f.MyTextBox9.Text = "40"
        KeyUp(f.MyTextBox9)
        Assert.Equal(New String() {"100", "10", "4"}, {f.MyTextBox8.Text, f.MyTextBox10.Text, f.MyTextBox1.Text})

        f.MyTextBox10.Text = "5"
        KeyUp(f.MyTextBox10)
        Assert.Equal(New String() {"50", "20", "2"}, {f.MyTextBox8.Text, f.MyTextBox9.Text, f.MyTextBox1.Text})
    End Sub

    <Fact>
    Public Sub CalculatorDoesNotDivideByAZeroCountOrRating()
        Dim f = Screen()
        f.MyTextBox5.Text = "10" : f.MyTextBox7.Text = "0" : f.MyTextBox3.Text = "7"
        f.MyTextBox9.Text = "x" : f.MyTextBox10.Text = "x"
        f.MyTextBox8.Text = "75"
        KeyUp(f.MyTextBox8)
        ' The zero's box gets the fixed text (a hidden string here) and the rate is kept.
        Assert.Equal("", f.MyTextBox9.Text)
        Assert.Equal("7.5", f.MyTextBox10.Text)
        Assert.Equal("7", f.MyTextBox3.Text)

        f.MyTextBox5.Text = "" : f.MyTextBox7.Text = "2"
        Raise(f.Label16, "OnClick", EventArgs.Empty)
        Assert.Equal(New String() {"0", "0", ""}, {f.MyTextBox8.Text, f.MyTextBox9.Text, f.MyTextBox10.Text})
    End Sub

    ' ---- The price lookup and the rate table ----

    <Fact>
    Public Sub PriceLookupFindsTheFirstRateOfTheCondition()
        Using conn = Open()
            Run(conn, "delete from rate where Owner in ('lk1','lk2')")
            AddRate(conn, Rate("T-lk", "lk1", 8, 1))
            AddRate(conn, Rate("T-lk", "lk2", 9, 2))
            AddRate(conn, Rate("T-lk", "lk2", 7, 3))
            Dim found As FormState = Hardware.MainForm.ExecuteOperation("where Title='T-lk' and Owner='lk2'", conn)
            Assert.Equal(New Object() {"T-lk", "lk2", 9.0, 2.0, 3.0, 4.0}, {found.Title, found.Owner, found.Rating, found.Weight, found.Width, found.Height})
            ' No match, or a condition that is no SQL, reads as no match (Title and Owner empty).
            Assert.Equal("", Hardware.MainForm.ExecuteOperation("where Owner='none'", conn).Title)
            Assert.Equal("", Hardware.MainForm.ExecuteOperation("lk2", conn).Owner)
        End Using
    End Sub

    <Fact>
    Public Sub RateTableIsListedByPagesAndReadByItsKeys()
        Using conn = Open()
            Run(conn, "delete from rate where Owner='pg'")
            For i As Integer = 1 To 5
                AddRate(conn, Rate("P" & i, "pg", i, i))
            Next
            Dim page As Integer = 3, size As Integer = 2, pages As Integer, rows As Integer
            Dim table As DataTable = Store.Data.DataAccess5.GetPage(page, size, pages, rows, "where Owner='pg'", conn)
            Assert.Equal(New Integer() {3, 5, 3}, {pages, rows, page})
            Assert.Equal("P5", table.Rows.Cast(Of DataRow)().Single()("Title"))
            page = 9
            Store.Data.DataAccess5.GetPage(page, size, pages, rows, "where Owner='pg'", conn)
            Assert.Equal(3, page)

            Dim entry As FormState = Store.Data.DataAccess5.ReadEntry("P2", "pg", "n", "l", "s", "d", conn)
            Assert.Equal(2.0, entry.Rating)
            Assert.Equal("", Store.Data.DataAccess5.ReadEntry("P2", "pg", "n", "l", "s", "other", conn).Title)
        End Using
    End Sub

    ' ---- The pickers, opened from the screen ----

    <Fact>
    Public Sub RatePickerFillsTheClientOwnerAndRating()
        Dim f = Screen()
        Using conn = Open()
            Run(conn, "delete from rate where Owner='rp'")
            AddRate(conn, Rate("R-a", "rp", 11, 1))
            AddRate(conn, Rate("R-b", "rp", 12, 2))
            WithPicker(Of hb.DialogForm)(
                Sub() f.ToolStripButton5.PerformClick(),
                Sub(d)
                    ' What the picker's load lists with a connection.
                    d.DataGridView1.DataSource = Store.Data.DataAccess5.GetPage(1, 100, 0, 0, "where Owner='rp'", conn)
                    d.DataGridView1.CurrentCell = d.DataGridView1.Rows(1).Cells(0)
                    Raise(d.DataGridView1, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 1))
                End Sub)
        End Using
        Assert.Equal(New String() {"R-b", "rp", "12"}, {f.MyTextBox2.Text, f.MyTextBox4.Text, f.MyTextBox5.Text})
        Assert.Equal(2.0, DirectCast(aj.AppContext.CurrentState, FormState).Weight)
    End Sub

    <Fact>
    Public Sub RatePickerClosedWithoutAPickLeavesTheFields()
        Dim f = Screen()
        f.MyTextBox2.Text = "kept"
        WithPicker(Of hb.DialogForm)(
            Sub() f.ToolStripButton5.PerformClick(),
            Sub(d) Raise(d.PngButton1, "OnClick", EventArgs.Empty))
        Assert.Equal("kept", f.MyTextBox2.Text)
    End Sub

    Private Shared Function Table(ByVal columns As Integer, ParamArray rows()() As Object) As DataTable
        Dim t As New DataTable()
        For i As Integer = 0 To columns - 1
            t.Columns.Add("c" & i)
        Next
        For Each r In rows
            t.Rows.Add(r)
        Next
        Return t
    End Function

    <Fact>
    Public Sub LookupPickerOpensWithTheBoxTextAndHandsBackTheRowsThirdCell()
        Dim f = Screen()
        f.MyTextBox11.Text = "cust"
        Dim shown As String = Nothing
        WithPicker(Of DataViewer.MainForm)(
            Sub() Raise(f.Label19, "OnClick", EventArgs.Empty),
            Sub(d)
                shown = d.MyTextBox1.Text
                [Call](d, "ShowTable", Table(3, {"h1", "f1", "s1"}, {"h2", "f2", "s2"}), EventArgs.Empty)
                d.DataGridView1.CurrentCell = d.DataGridView1.Rows(1).Cells(0)
                Raise(d.DataGridView1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
            End Sub)
        Assert.Equal("cust", shown)
        Assert.Equal("s2", f.MyTextBox11.Text)
        Dim picked = DirectCast(aj.AppContext.CurrentSession, App.Models2.SessionState)
        Assert.Equal(New String() {"h2", "f2"}, {picked.Header, picked.Footer})
    End Sub

    <Fact>
    Public Sub LookupPickerKeepsARowWithoutThirdCellAndClosesOnEscape()
        Dim d As New DataViewer.MainForm("")
        _forms.Add(d)
        d.Show()
        Pump(Function() Not Busy(d))
        [Call](d, "ShowTable", Table(3, {"h1", "f1", ""}), EventArgs.Empty)
        d.DataGridView1.CurrentCell = d.DataGridView1.Rows(0).Cells(0)
        d.DataGridView1.Focus()
        Raise(d, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.True(d.Visible)
        Assert.Equal("", DirectCast(aj.AppContext.CurrentSession, App.Models2.SessionState).Suffix)
        Raise(d, "OnKeyDown", New KeyEventArgs(Keys.Escape))
        Assert.False(d.Visible)
    End Sub

    <Fact>
    Public Sub ProductPickerOpensWithTheBoxTextAndHandsBackTheFirstFourCells()
        Dim f = Screen()
        f.MyTextBox12.Text = "bolt"
        Dim shown As String = Nothing
        WithPicker(Of App.Views.MainForm)(
            Sub() Raise(f.Label20, "OnClick", EventArgs.Empty),
            Sub(p)
                shown = p.MyTextBox1.Text
                [Call](p, "SetGridRows", Table(4, {"7", "bolt M6", "2", "1"}), EventArgs.Empty)
                [Call](p, "AdjustGrid")
                p.DataGridView1.CurrentCell = p.DataGridView1.Rows(0).Cells(0)
                Raise(p, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            End Sub)
        Assert.Equal("bolt", shown)
        Assert.Equal("7", f.MyTextBox12.Text)
        Dim picked = DirectCast(aj.AppContext.CurrentConfig, App.Records.ConfigRecord)
        Assert.Equal(New Object() {"bolt M6", "2", "1"}, {picked.SecondValue, picked.ThirdValue, picked.FourthValue})
    End Sub

    <Fact>
    Public Sub ProductPickerNeverPicksItsFillerRow()
        Dim p As New App.Views.MainForm("")
        _forms.Add(p)
        p.Show()
        Pump(Function() Not Busy(p))
        [Call](p, "SetGridRows", Table(4, {"7", "bolt", "2", "1"}), EventArgs.Empty)
        [Call](p, "AdjustGrid")
        Assert.Equal(2, p.DataGridView1.Rows.Count)
        p.DataGridView1.CurrentCell = p.DataGridView1.Rows(1).Cells(0)
        p.DataGridView1.Focus()
        Raise(p, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.True(p.Visible)
        Assert.Equal("", DirectCast(aj.AppContext.CurrentConfig, App.Records.ConfigRecord).FirstValue)
    End Sub

    <Fact>
    Public Sub ProductQueryListsTheWeighedProductsOfTheChosenKind()
        Dim p As New App.Views.MainForm("螺")
        _forms.Add(p)
        p.Show()
        Pump(Function() Not Busy(p))
        p.RadioButton2.Checked = True
        Raise(p.Label23, "OnClick", EventArgs.Empty)
        Pump(Function() Not Busy(p))
        Using conn = Open()
            Run(conn, "delete from product where P_name like '%螺%'")
            Run(conn, "insert into product(P_name,P_weight,P_tpye) values ('螺栓',2,'1'),('螺母',1,'0'),('螺钉',0,'1'),('垫片',1,'1')")
            ' What the picker's worker runs with a connection: the statement the picker built.
            Dim t As DataTable = App.Data3.SqlDataGateway.FillTable(Field(p, "QuerySql"), "product", conn)
            Assert.Equal(New String() {"螺栓"}, t.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("P_name"))).ToArray())
        End Using
    End Sub
End Class
