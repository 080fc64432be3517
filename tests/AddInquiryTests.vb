Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports App.State2

' The add-inquiry screen (Hardware.MainForm) and its three pickers (the lookup picker
' DataViewer.MainForm, the product picker App.Views.MainForm, the rate picker hb.DialogForm), driven
' through their own controls and handlers. Where a job needs the database, the test logs in
' (README, "Behind the login") and the screen and its workers open their own connections.
Public Class AddInquiryTests
    Implements IDisposable

    ''' <summary>
    ''' Read while the field initialisers run, before the constructor installs its own context, so
    ''' this holds the test runner's context, which Dispose puts back.
    ''' </summary>
    Private ReadOnly _previousContext As SynchronizationContext = SynchronizationContext.Current
    ''' <summary>
    ''' Every form a test builds is added here, so Dispose frees it whether or not the test got as
    ''' far as closing it.
    ''' </summary>
    Private ReadOnly _forms As New List(Of Form)

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test and disposes it afterwards, so this
    ''' context and the fields below last for one test only.
    ''' </summary>
    Public Sub New()
        ' Worker completions come back to this thread, as they do to the program's UI thread.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The answering timer goes first, so it cannot click into dialogs of forms being disposed;
        ' the Finally still restores the login and the context when a form's Dispose throws.
        Try
            If _answerer IsNot Nothing Then _answerer.Dispose()
            For Each f As Form In _forms
                f.Dispose()
            Next
        Finally
            ' _login was read by its field initialiser before any test called LogIn, so this
            ' undoes whatever LogIn or the screen left in UserConnectionArgs.
            aj.AppContext.UserConnectionArgs = _login
            SynchronizationContext.SetSynchronizationContext(_previousContext)
        End Try
    End Sub

    ' The whole test connection string in the login's first part, and a server time with a time of
    ' day, as the login leaves them; Dispose gives back the login before.
    Private ReadOnly _login As fs.CommandArgs = aj.AppContext.UserConnectionArgs

    ''' <summary>
    ''' The machine clock replaces whatever CurrentTime TestDatabase.LogIn left; the add test builds
    ''' today's entry numbers from the same clock.
    ''' </summary>
    Private Shared Sub LogIn()
        TestDatabase.LogIn()
        aj.AppContext.CurrentTime = Now
    End Sub

    ' From the call on, each message window is confirmed as it opens and each question answered OK
    ' or No (_ok); the questions' texts and the number of messages are kept.
    Private _answerer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Read on every tick, so a later Answer call changes the answer for dialogs still to come
    ''' without a second timer.
    ''' </summary>
    Private _ok As Boolean
    ''' <summary>
    ''' Counts the BorderlessForm dialogs, which are confirmed with no choice; tests compare it with
    ''' the number of messages a save or delete should show.
    ''' </summary>
    Private _messages As Integer
    Private ReadOnly _asked As New List(Of String)
    ''' <summary>
    ''' HashSet.Add returns False for a dialog already seen, so the filter below hands each dialog
    ''' to the tick once, even if it is still open on the next tick.
    ''' </summary>
    Private ReadOnly _answered As New HashSet(Of Form)

    Private Sub Answer(ByVal ok As Boolean)
        _ok = ok
        ' Only the first call makes the timer; later calls just change _ok.
        If _answerer IsNot Nothing Then Return
        _answerer = New System.Windows.Forms.Timer()
        ' A Windows Forms timer ticks on this thread, and its ticks are still dispatched while a
        ' ShowDialog started by PerformClick blocks in its own message loop, which is how the
        ' dialogs get answered.
        _answerer.Interval = 50
        AddHandler _answerer.Tick,
            Sub()
                ' ToList collects the dialogs before any is clicked, because clicking closes one
                ' and Application.OpenForms must not change while it is being enumerated.
                For Each d In Application.OpenForms.OfType(Of ExitConfirmation.ConfirmationDialog)().Where(Function(x) _answered.Add(x)).ToList()
                    If TypeOf d Is App.TitleBar.BorderlessForm Then
                        _messages += 1
                    Else
                        _asked.Add(d.Label1.Text)
                    End If
                    ' Messages always get CommandLink1; questions get CommandLink1 for OK and
                    ' CommandLink2 for No.
                    If _ok OrElse TypeOf d Is App.TitleBar.BorderlessForm Then d.CommandLink1.PerformClick() Else d.CommandLink2.PerformClick()
                Next
            End Sub
        _answerer.Start()
    End Sub

    ' The screen's constructor builds every control and then stops at its first late-bound
    ' property set, whose member name is a hidden string (the stand-in gives ""); its Load stops the
    ' same way. The test keeps the form that the constructor built.
    Private Function Screen() As Hardware.MainForm
        ' GetUninitializedObject makes the object without running a constructor, and the
        ' constructor then runs on that same object, so when it throws, f still holds every
        ' control built up to that point; New would have lost the object.
        Dim f = DirectCast(FormatterServices.GetUninitializedObject(GetType(Hardware.MainForm)), Hardware.MainForm)
        Try
            ' Only a MissingMemberException, which reflection wraps in TargetInvocationException,
            ' is swallowed; any other failure of the constructor fails the test.
            GetType(Hardware.MainForm).GetConstructor(Type.EmptyTypes).Invoke(f, Nothing)
        Catch ex As TargetInvocationException When TypeOf ex.InnerException Is MissingMemberException
        End Try
        ' Listed before the handle is made, so Dispose frees the form even if that step throws.
        _forms.Add(f)
        ' Its workers hand their table back through Invoke, which needs the window's handle; the
        ' main window's tab would make it by showing the screen, whose Load stops the same way.
        f.Handle.ToString()
        Return f
    End Function

    Private Shared Function [Call](ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        ' The lookup is by name alone, on the runtime type. An overloaded name makes GetMethod
        ' throw AmbiguousMatchException, and a missing one gives Nothing and then a
        ' NullReferenceException. An exception thrown by the method itself arrives wrapped in
        ' TargetInvocationException.
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Private Shared Function Field(ByVal target As Object, ByVal name As String) As Object
        ' Private fields declared on a base class are not found, so the name must be a field of
        ' the object's own class.
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Private Shared Sub Raise(ByVal control As Control, ByVal onEvent As String, ByVal e As EventArgs)
        ' Calls the protected On... method, which raises the event to every handler as real input
        ' would, with no window message or mouse.
        control.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    Private Shared Sub KeyUp(ByVal box As Control)
        ' Setting Text raises no key event, so the calculator tests call this after changing a
        ' box, to make its key-up handler recompute.
        Raise(box, "OnKeyUp", New KeyEventArgs(Keys.D1))
    End Sub

    Private Shared Sub Pump(ByVal done As Func(Of Boolean))
        ' DoEvents lets worker completions, posted through the WindowsFormsSynchronizationContext
        ' set in the constructor, run on this thread; after 10 seconds the loop gives up silently
        ' and the assertions that follow report the failure.
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not done() AndAlso watch.ElapsedMilliseconds < 10000
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ' The pickers' load worker (it finds a connection only where the test logs in).
    Private Shared Function Busy(ByVal picker As Form) As Boolean
        ' Looked up as a property, since Visual Basic turns a WithEvents field into a property; a
        ' picker without it counts as idle.
        Dim worker = picker.GetType().GetProperty("BackgroundWorker1", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return worker IsNot Nothing AndAlso DirectCast(worker.GetValue(picker), ComponentModel.BackgroundWorker).IsBusy
    End Function

    ' Runs the opener, which shows a picker of type T modally; once the picker's own load worker is
    ' done, act works in it (and is expected to close it).
    Private Shared Sub WithPicker(Of T As Form)(ByVal opener As Action, ByVal act As Action(Of T))
        ' The timer is started before opener, because opener does not return until the modal
        ' picker closes; its 50 ms ticks run inside the picker's message loop.
        Dim timer As New System.Windows.Forms.Timer()
        timer.Interval = 50
        AddHandler timer.Tick,
            Sub()
                Dim picker As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                ' A tick that comes before the picker is open, or while its worker still loads,
                ' just waits for the next one.
                If picker Is Nothing Then Return
                If Busy(picker) Then Return
                ' Stopped before act, so a tick during act's own message pumping cannot run act a
                ' second time.
                timer.Stop()
                Try
                    act(picker)
                Finally
                    ' Closes a picker that act left on screen, so the modal call inside opener
                    ' returns and the test cannot hang there.
                    If Not picker.IsDisposed AndAlso picker.Visible Then picker.Close()
                End Try
            End Sub
        timer.Start()
        opener()
        timer.Dispose()
    End Sub

    ' An inquiry row in phy, as the screen's save writes it.
    Private Shared Function Inquiry(ByVal entryNo As String, ByVal day As Date) As hr.BoardRecord
        ' The calculator fields agree with each other: 10 × 2.5 × 3 = 75 for Margin, 75 / 2.5 = 30
        ' for Padding and 75 / 10 = 7.5 for Depth, the three results the calculator test gets from
        ' the same inputs.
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
        ' Values come in the column order of AddRate's insert; Width and Height follow from
        ' weight, so weight 2 gives 2, 3 and 4, as the price lookup test expects.
        Return {title, owner, rating, "n", "l", "s", "d", weight, weight + 1, weight + 2}
    End Function

    Private Shared Sub AddRate(ByVal conn As MySqlConnection, ByVal values As Object())
        ' The values are bound to @p0 to @p9 in order, so an array from Rate fills Title through
        ' Height.
        Run(conn, "insert into rate(Title,Owner,Rating,Note,Label,Source,Description,Weight,Width,Height) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9)", values)
    End Sub

    ' ---- The jobs of the add-inquiry screen ----

    ' Logs in, seeds two inquiries a day from 3 to 7 May 2002 (at midnight and late in the day) as
    ' the screen's save writes them, and lists 4 to 6 May through the refresh button and the
    ' screen's own worker.
    Private Function Listed() As Hardware.MainForm
        ' The login comes first because the screen's worker opens its own connection from it; the
        ' seeding uses a connection of its own.
        LogIn()
        Using conn = Open()
            ' Clearing the whole of May 2002 first lets the test run again on the same database.
            Run(conn, "delete from phy where phyDateTime between '2002-05-01' and '2002-05-31'")
            For d As Integer = 3 To 7
                For n As Integer = 1 To 2
                    ' The entry number is 200205, then the day, then the serial, so day 4 with n =
                    ' 2 gives 200205040002; n = 1 is stored at midnight and n = 2 at 23:30.
                    Database.DataQueries.InsertRecord(Inquiry("200205" & Format(d, "00") & Format(n, "0000"), New Date(2002, 5, d).AddHours(If(n = 1, 0, 23.5))), conn)
                Next
            Next
        End Using
        Dim f = Screen()
        ' The range runs from 15:00 on the 4th to 08:00 on the 6th. Yet the 4th's midnight row and
        ' the 6th's 23:30 row are listed, while the 3rd's 23:30 row and the 7th's midnight row are
        ' not, so the list goes by whole days.
        DirectCast(Field(f, "_startPicker"), DateTimePicker).Value = #5/4/2002 3:00:00 PM#
        DirectCast(Field(f, "_endPicker"), DateTimePicker).Value = #5/6/2002 8:00:00 AM#
        f.ToolStripButton4.PerformClick()
        ' The refresh hands the query to BackgroundWorker1, so the grid is filled only once its
        ' completion has run through Pump.
        Pump(Function() Not f.BackgroundWorker1.IsBusy)
        Return f
    End Function

    Private Shared Function Numbers(ByVal f As Hardware.MainForm) As String()
        ' Kept in the grid's own order, since other tests rely on row positions.
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    Private Shared Function Stored(ByVal sql As String, ByVal entryNo As String) As Object
        ' Each call opens a fresh connection and binds the one parameter, @p0. ExecuteScalar gives
        ' the first column of the first row, and MySQL's count(*) comes back as a Long, hence the
        ' 1L and 0L below.
        Using conn = Open()
            Dim cmd As New MySqlCommand(sql, conn)
            cmd.Parameters.AddWithValue("@p0", entryNo)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' Clicks a cell of the row, as the mouse does.
    Private Shared Sub ClickRow(ByVal f As Hardware.MainForm, ByVal row As Integer)
        ' A mouse click both moves the current cell and raises the click event, so both are done
        ' here, in that order.
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows(row).Cells(0)
        Raise(f.DataGridView1, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(0, row, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
    End Sub

    <Fact>
    Public Sub ListShowsTheInquiriesOfTheChosenDaysWholeInTheScreensColumns()
        Dim f = Listed()
        ' Sorted, since this checks which rows are listed and not their order.
        Assert.Equal(New String() {"200205040001", "200205040002", "200205050001", "200205050002", "200205060001", "200205060002"}, Numbers(f).OrderBy(Function(s) s).ToArray())
        Assert.Equal(20, f.DataGridView1.Columns.Count)
        Assert.Equal(#5/4/2002#, f.DataGridView1.Rows(0).Cells(1).Value)
        Assert.Equal("client", f.DataGridView1.Rows(0).Cells(2).Value)
        Assert.Equal("note", f.DataGridView1.Rows(0).Cells(19).Value)
    End Sub

    <Fact>
    Public Sub AddGivesTheFirstFreeNumberOfTheDayAndSaveStoresTheInquiryOnce()
        Dim f = Listed()
        Dim today As String = Format(Now, "yyyyMMdd")
        Using conn = Open()
            ' The delete clears today's whole range, 0000 to 9999 compared as strings. The insert
            ' then takes 0001, so the first free number is 0002.
            Run(conn, "delete from phy where phyCode between @p0 and @p1", today & "0000", today & "9999")
            Database.DataQueries.InsertRecord(Inquiry(today & "0001", Now), conn)
        End Using
        f.MyTextBox2.Text = "old"
        ' Add clears and unlocks the fields, and disables itself until the inquiry is saved.
        f.ToolStripLabel1.PerformClick()
        Assert.Equal(today & "0002", f.MyTextBox14.Text)
        Assert.Equal("", f.MyTextBox2.Text)
        Assert.False(f.MyTextBox2.ReadOnly)
        Assert.False(f.ToolStripLabel1.Enabled)

        f.MyTextBox2.Text = "client S"
        ' These four boxes are stored in province, phyOrderNo, field4 and field1, which the select
        ' below reads back joined by '|'.
        f.MyTextBox5.Text = "10" : f.MyTextBox7.Text = "2.5" : f.MyTextBox3.Text = "3"
        f.RadioButton2.Checked = True
        ' The save shows a message, and without the answerer that modal message would block
        ' PerformClick.
        Answer(True)
        f.ToolStripButton1.PerformClick()
        Assert.Equal("client S|10|2.5|3", Stored("select concat_ws('|',province,phyOrderNo,field4,field1) from phy where phyCode=@p0", today & "0002"))
        ' The saved row joins the list in the screen's columns, and the fields lock.
        Dim added As DataGridViewRow = f.DataGridView1.Rows(6)
        Assert.Equal(New Object() {today & "0002", "client S"}, {added.Cells(0).Value, added.Cells(2).Value})
        Assert.True(f.MyTextBox2.ReadOnly)

        ' The next add gives 0003; the number of a saved inquiry is refused with a message.
        f.ToolStripLabel1.PerformClick()
        ' 0002 is now stored, so the next free number is 0003.
        Assert.Equal(today & "0003", f.MyTextBox14.Text)
        f.MyTextBox14.Text = today & "0002"
        f.ToolStripButton1.PerformClick()
        ' One message comes from the first save and one from the refused number.
        Assert.Equal(2, _messages)
        Assert.Equal(1L, Stored("select count(*) from phy where phyCode=@p0", today & "0002"))
        ' The refused save changed neither the table nor the grid, and the save button stays
        ' enabled for another try.
        Assert.Equal(7, f.DataGridView1.Rows.Count)
        Assert.True(f.ToolStripButton1.Enabled)
    End Sub

    <Fact>
    Public Sub OpeningARowShowsItsRecordAndLocksTheFields()
        Dim f = Listed()
        ClickRow(f, 3)
        Assert.Equal(Numbers(f)(3), f.MyTextBox14.Text)
        Assert.Equal("client", f.MyTextBox2.Text)
        ' 75 is the Margin that Inquiry stores, shown in the calculator's total box.
        Assert.Equal("75", f.MyTextBox8.Text)
        Assert.True(f.MyTextBox2.ReadOnly)
        Assert.True(f.ToolStripLabel2.Enabled)
    End Sub

    <Fact>
    Public Sub EditUnlocksAndCancelPutsBackTheOpenedRecord()
        Dim f = Screen()
        Dim record = Inquiry("E5", #7/1/2002#)
        ' The record is opened by setting _currentRecord and calling the screen's own display and
        ' mode methods, so no login or list is needed.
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
        ' Cancel shows _currentRecord again, whose Title is client.
        Assert.Equal("client", f.MyTextBox2.Text)
        Assert.True(f.MyTextBox2.ReadOnly)
        Assert.False(f.ToolStripButton1.Enabled)
    End Sub

    <Fact>
    Public Sub EditWithNothingOpenDoesNotUnlock()
        Dim f = Screen()
        ' _currentRecord stays Nothing here, so Edit has no record to unlock.
        [Call](f, "EnableControlsForMode")
        f.ToolStripLabel2.PerformClick()
        Assert.True(f.MyTextBox2.ReadOnly)
        Assert.False(f.ToolStripButton1.Enabled)
    End Sub

    <Fact>
    Public Sub EditedInquiryIsSavedAndRewrittenInItsGridRow()
        Dim f = Listed()
        ClickRow(f, 2)
        ' Edit on the opened row unlocks it, including the entry number box.
        f.ToolStripLabel2.PerformClick()
        ' The edit also changes the entry number.
        Const entryNo As String = "200205069999"
        f.MyTextBox14.Text = entryNo
        f.MyTextBox2.Text = "client T"
        Answer(True)
        f.ToolStripButton1.PerformClick()
        Assert.Equal("client T", Stored("select province from phy where phyCode=@p0", entryNo))
        Assert.Equal(New Object() {entryNo, "client T", "note"}, {f.DataGridView1.Rows(2).Cells(0).Value, f.DataGridView1.Rows(2).Cells(2).Value, f.DataGridView1.Rows(2).Cells(19).Value})
        ' Still six rows: the row is rewritten in place, not added.
        Assert.Equal(6, f.DataGridView1.Rows.Count)
        Assert.True(f.MyTextBox2.ReadOnly)
        Assert.Equal(1, _messages)

        ' Under its new number the inquiry opens, refuses a repeat and deletes.
        ClickRow(f, 0)
        ' Clicking another row first makes row 2 open afresh from the grid, under its new number.
        ClickRow(f, 2)
        Assert.Equal(New String() {entryNo, "client T"}, {f.MyTextBox14.Text, f.MyTextBox2.Text})
        ' A new inquiry given the edited number is refused like any stored number, which is the
        ' second message.
        f.ToolStripLabel1.PerformClick()
        f.MyTextBox14.Text = entryNo
        f.ToolStripButton1.PerformClick()
        Assert.Equal(2, _messages)
        ClickRow(f, 2)
        ' _ok is still True from the Answer above, so the delete question is confirmed.
        f.ToolStripButton2.PerformClick()
        Pump(Function() Not f.BackgroundWorker1.IsBusy)
        Assert.Equal(0L, Stored("select count(*) from phy where city=@p0", entryNo))
    End Sub

    <Fact>
    Public Sub DeleteAsksWithTheEntryNumberAndRemovesTheInquiryOnOk()
        Dim f = Listed()
        Answer(False)
        ' With no entry number, delete asks nothing.
        f.MyTextBox14.Text = ""
        f.ToolStripButton2.PerformClick()
        Assert.Empty(_asked)

        ClickRow(f, 0)
        Dim entryNo As String = f.MyTextBox14.Text
        ' The question is answered No, so the row stays, and the question's text ends with the
        ' entry number.
        f.ToolStripButton2.PerformClick()
        Assert.EndsWith(entryNo, Assert.Single(_asked))
        Assert.Equal(1L, Stored("select count(*) from phy where phyCode=@p0", entryNo))

        ' The same timer now answers OK.
        Answer(True)
        f.ToolStripButton2.PerformClick()
        Pump(Function() Not f.BackgroundWorker1.IsBusy)
        Assert.Equal(0L, Stored("select count(*) from phy where phyCode=@p0", entryNo))
        ' The list loads again without it, and the fields are emptied.
        Assert.Equal(5, f.DataGridView1.Rows.Count)
        ' Five of the six rows are left.
        Assert.DoesNotContain(entryNo, Numbers(f))
        Assert.Equal("", f.MyTextBox14.Text)
        Assert.Equal(1, _messages)
    End Sub

    ' ---- The charge calculator ----

    <Fact>
    Public Sub CalculatorTotalUsesTheRateOfTheCheckedOption()
        Dim f = Screen()
        f.MyTextBox5.Text = "10" : f.MyTextBox7.Text = "2.5"
        f.MyTextBox3.Text = "3" : f.MyTextBox1.Text = "4" : f.MyTextBox6.Text = "0.123456"
        ' With count 10, rating 2.5 and the first option's 3, the click gives 10 × 2.5 × 3 = 75,
        ' 75 / 2.5 = 30 and 75 / 10 = 7.5.
        Raise(f.Label16, "OnClick", EventArgs.Empty)
        Assert.Equal(New String() {"75", "30", "7.5"}, {f.MyTextBox8.Text, f.MyTextBox9.Text, f.MyTextBox10.Text})
        ' Checking an option recomputes at once: the second option uses MyTextBox1, so 10 × 2.5 ×
        ' 4 = 100.
        f.RadioButton2.Checked = True
        Assert.Equal("100", f.MyTextBox8.Text)
        f.RadioButton3.Checked = True
        ' 10 × 2.5 × 0.123456 = 3.08640, kept to 4 places.
        Assert.Equal("3.0864", f.MyTextBox8.Text)
        ' 10 × 5 × 0.123456 = 6.17280, again kept to 4 places.
        f.MyTextBox7.Text = "5"
        KeyUp(f.MyTextBox7)
        Assert.Equal("6.1728", f.MyTextBox8.Text)
    End Sub

    <Fact>
    Public Sub CalculatorWorksBackFromTheTotalAndTheUnitCosts()
        Dim f = Screen()
        f.MyTextBox5.Text = "10" : f.MyTextBox7.Text = "2.5"
        f.RadioButton2.Checked = True
        ' With the second option, a total of 75 gives 75 / 2.5 = 30, 75 / 10 = 7.5 and 75 / (10 ×
        ' 2.5) = 3 for that option's box.
        f.MyTextBox8.Text = "75"
        KeyUp(f.MyTextBox8)
        Assert.Equal(New String() {"30", "7.5", "3"}, {f.MyTextBox9.Text, f.MyTextBox10.Text, f.MyTextBox1.Text})

        ' 40 per unit of rating gives 40 × 2.5 = 100, then 100 / 10 = 10 and 100 / 25 = 4.
        f.MyTextBox9.Text = "40"
        KeyUp(f.MyTextBox9)
        Assert.Equal(New String() {"100", "10", "4"}, {f.MyTextBox8.Text, f.MyTextBox10.Text, f.MyTextBox1.Text})

        ' 5 per count gives 5 × 10 = 50, then 50 / 2.5 = 20 and 50 / 25 = 2.
        f.MyTextBox10.Text = "5"
        KeyUp(f.MyTextBox10)
        Assert.Equal(New String() {"50", "20", "2"}, {f.MyTextBox8.Text, f.MyTextBox9.Text, f.MyTextBox1.Text})
    End Sub

    <Fact>
    Public Sub CalculatorDoesNotDivideByAZeroCountOrRating()
        Dim f = Screen()
        f.MyTextBox5.Text = "10" : f.MyTextBox7.Text = "0" : f.MyTextBox3.Text = "7"
        ' The x's show that both boxes are rewritten, though only the rating's division is by
        ' zero.
        f.MyTextBox9.Text = "x" : f.MyTextBox10.Text = "x"
        f.MyTextBox8.Text = "75"
        KeyUp(f.MyTextBox8)
        ' The zero's box gets the fixed text (a hidden string here) and the rate is kept.
        Assert.Equal("", f.MyTextBox9.Text)
        Assert.Equal("7.5", f.MyTextBox10.Text)
        Assert.Equal("7", f.MyTextBox3.Text)

        ' An empty count reads as 0, so the total is 0 × 2 × 7 = 0 and 0 / 2 = 0, while the
        ' division by the zero count leaves its box at the fixed text.
        f.MyTextBox5.Text = "" : f.MyTextBox7.Text = "2"
        Raise(f.Label16, "OnClick", EventArgs.Empty)
        Assert.Equal(New String() {"0", "0", ""}, {f.MyTextBox8.Text, f.MyTextBox9.Text, f.MyTextBox10.Text})
    End Sub

    ' ---- The price lookup and the rate table ----

    <Fact>
    Public Sub PriceLookupFindsTheFirstRateOfTheCondition()
        Using conn = Open()
            ' Only rows of these two owners are cleared, so other rates in the table stay.
            Run(conn, "delete from rate where Owner in ('lk1','lk2')")
            AddRate(conn, Rate("T-lk", "lk1", 8, 1))
            AddRate(conn, Rate("T-lk", "lk2", 9, 2))
            AddRate(conn, Rate("T-lk", "lk2", 7, 3))
            ' Two rows match, and the result is the first inserted: rating 9 and not 7, with Width
            ' and Height 3 and 4 from its weight 2.
            Dim found As FormState = Hardware.MainForm.ExecuteOperation("where Title='T-lk' and Owner='lk2'", conn)
            Assert.Equal(New Object() {"T-lk", "lk2", 9.0, 2.0, 3.0, 4.0}, {found.Title, found.Owner, found.Rating, found.Weight, found.Width, found.Height})
            ' No match, or a condition that is no SQL, reads as no match (Title and Owner empty).
            Assert.Equal("", Hardware.MainForm.ExecuteOperation("where Owner='none'", conn).Title)
            Assert.Equal("", Hardware.MainForm.ExecuteOperation("lk2", conn).Owner)
        End Using
    End Sub

    ' ---- The pickers, opened from the screen ----

    <Fact>
    Public Sub RatePickerListsTheRatesAndFillsTheClientOwnerAndRating()
        Dim f = Screen()
        Using conn = Open()
            ' The whole rate table is cleared, since the picker lists every rate.
            Run(conn, "delete from rate")
            AddRate(conn, Rate("R-a", "rp", 11, 1))
            AddRate(conn, Rate("R-b", "rp", 12, 2))
        End Using
        ' The login comes after the seeding and before the picker opens, because the picker's load
        ' worker needs it to find a connection.
        LogIn()
        Dim listed As String() = Nothing
        WithPicker(Of hb.DialogForm)(
            Sub() f.ToolStripButton5.PerformClick(),
            Sub(d)
                ' The picker's own load lists every rate.
                listed = d.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Title").Value)).ToArray()
                ' Double-clicking row 1 picks R-b.
                d.DataGridView1.CurrentCell = d.DataGridView1.Rows(1).Cells(0)
                Raise(d.DataGridView1, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 1))
            End Sub)
        Assert.Equal({"R-a", "R-b"}, listed)
        Assert.Equal(New String() {"R-b", "rp", "12"}, {f.MyTextBox2.Text, f.MyTextBox4.Text, f.MyTextBox5.Text})
        ' The picked rate's Weight, 2, is kept in CurrentState as a FormState.
        Assert.Equal(2.0, DirectCast(aj.AppContext.CurrentState, FormState).Weight)
    End Sub

    <Fact>
    Public Sub RatePickerClosedWithoutAPickLeavesTheFields()
        Dim f = Screen()
        ' There is no login here, so the picker's load finds no connection; closing with
        ' PngButton1 must leave the box alone.
        f.MyTextBox2.Text = "kept"
        WithPicker(Of hb.DialogForm)(
            Sub() f.ToolStripButton5.PerformClick(),
            Sub(d) Raise(d.PngButton1, "OnClick", EventArgs.Empty))
        Assert.Equal("kept", f.MyTextBox2.Text)
    End Sub

    Private Shared Function Table(ByVal columns As Integer, ParamArray rows()() As Object) As DataTable
        Dim t As New DataTable()
        For i As Integer = 0 To columns - 1
            ' Columns are named c0, c1 and so on; a row array longer than the column count makes
            ' Rows.Add throw.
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
        ' Label19 opens the picker with this box's text.
        f.MyTextBox11.Text = "cust"
        Dim shown As String = Nothing
        WithPicker(Of DataViewer.MainForm)(
            Sub() Raise(f.Label19, "OnClick", EventArgs.Empty),
            Sub(d)
                shown = d.MyTextBox1.Text
                ' The table is passed as ShowTable's first argument, so the picker shows rows
                ' without a database.
                [Call](d, "ShowTable", Table(3, {"h1", "f1", "s1"}, {"h2", "f2", "s2"}), EventArgs.Empty)
                d.DataGridView1.CurrentCell = d.DataGridView1.Rows(1).Cells(0)
                Raise(d.DataGridView1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
            End Sub)
        Assert.Equal("cust", shown)
        ' Row 1's third cell, s2, goes back to the box, and its first two cells go to the session.
        Assert.Equal("s2", f.MyTextBox11.Text)
        Dim picked = DirectCast(aj.AppContext.CurrentSession, App.Models2.SessionState)
        Assert.Equal(New String() {"h2", "f2"}, {picked.Header, picked.Footer})
    End Sub

    <Fact>
    Public Sub LookupPickerKeepsARowWithoutThirdCellAndClosesOnEscape()
        ' Built directly with an empty text and shown without a modal loop, so the test keeps
        ' control; Pump waits for the picker's own load worker.
        Dim d As New DataViewer.MainForm("")
        _forms.Add(d)
        d.Show()
        Pump(Function() Not Busy(d))
        [Call](d, "ShowTable", Table(3, {"h1", "f1", ""}), EventArgs.Empty)
        d.DataGridView1.CurrentCell = d.DataGridView1.Rows(0).Cells(0)
        d.DataGridView1.Focus()
        ' Enter on a row whose third cell is empty keeps the picker open and gives an empty
        ' Suffix.
        Raise(d, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.True(d.Visible)
        Assert.Equal("", DirectCast(aj.AppContext.CurrentSession, App.Models2.SessionState).Suffix)
        Raise(d, "OnKeyDown", New KeyEventArgs(Keys.Escape))
        Assert.False(d.Visible)
    End Sub

    ' Products whose names hold 螺: two weighed (kinds 1 and 0), one of weight 0; and another name.
    Private Shared Sub SeedProducts()
        Using conn = Open()
            ' Deleting by name first keeps reruns from adding duplicates.
            Run(conn, "delete from product where P_name in ('螺栓','螺母','螺钉','垫片')")
            ' 螺钉 has weight 0 and 垫片 lacks 螺, so only 螺栓 and 螺母 are expected by default.
            Run(conn, "insert into product(P_name,P_weight,P_tpye) values ('螺栓',2,'1'),('螺钉',0,'1'),('垫片',1,'1'),('螺母',1,'0')")
        End Using
    End Sub

    Private Shared Function Names(ByVal p As App.Views.MainForm) As String()
        Return p.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    <Fact>
    Public Sub ProductPickerListsTheWeighedProductsOfTheBoxTextAndHandsBackTheName()
        SeedProducts()
        ' The login comes after the seeding and before the picker, whose load worker needs it.
        LogIn()
        Dim f = Screen()
        ' The box text is the name filter the picker opens with.
        f.MyTextBox12.Text = "螺"
        Dim listed() As String = Nothing
        WithPicker(Of App.Views.MainForm)(
            Sub() Raise(f.Label20, "OnClick", EventArgs.Empty),
            Sub(p)
                listed = Names(p)
                p.DataGridView1.CurrentCell = p.DataGridView1.Rows(1).Cells(0)
                p.DataGridView1.Focus()
                ' Enter picks row 1, 螺母.
                Raise(p, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            End Sub)
        ' In P_id order, and the empty filler row below them.
        Assert.Equal(New String() {"螺栓", "螺母", ""}, listed)
        Assert.Equal("螺母", f.MyTextBox12.Text)
    End Sub

    <Fact>
    Public Sub ProductPickerListsTheChosenKindAndNeverPicksItsFillerRow()
        SeedProducts()
        LogIn()
        Dim f = Screen()
        f.MyTextBox12.Text = "螺"
        Dim listed() As String = Nothing
        Dim stayed As Boolean
        WithPicker(Of App.Views.MainForm)(
            Sub() Raise(f.Label20, "OnClick", EventArgs.Empty),
            Sub(p)
                ' The second option, applied by Label23's click, reloads the list with kind 1
                ' only, so 螺母, of kind 0, drops out; Pump waits for that reload.
                p.RadioButton2.Checked = True
                Raise(p.Label23, "OnClick", EventArgs.Empty)
                Pump(Function() Not Busy(p))
                listed = Names(p)
                p.DataGridView1.CurrentCell = p.DataGridView1.Rows(1).Cells(0)
                ' Row 1 is now the filler row, so the double-click picks nothing, the picker stays
                ' open and the box keeps its text.
                Raise(p.DataGridView1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
                stayed = p.Visible
            End Sub)
        Assert.Equal(New String() {"螺栓", ""}, listed)
        Assert.True(stayed)
        Assert.Equal("螺", f.MyTextBox12.Text)
    End Sub
End Class
