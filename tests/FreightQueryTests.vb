Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports App.State2

' The freight-query screen (App.Directions.MainForm), driven through its own controls and handlers.
' The rate lookup's conditions are hidden strings, so through the screen it finds nothing: it is
' checked through the function its handler calls, with a connection of the test's own.
Public Class FreightQueryTests
    Implements IDisposable

    ''' <summary>
    ''' Every screen a test builds is kept here, so that Dispose, which xUnit calls after each test,
    ''' disposes all of them.
    ''' </summary>
    Private ReadOnly _forms As New List(Of Form)

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In _forms
            f.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Builds a screen without showing it and registers it for disposal. Only the load test shows
    ''' one.
    ''' </summary>
    Private Function Screen() As App.Directions.MainForm
        Dim f As New App.Directions.MainForm()
        _forms.Add(f)
        Return f
    End Function

    Private Shared Sub Raise(ByVal control As Control, ByVal onEvent As String, ByVal e As EventArgs)
        ' Looks up the control's protected handler by name, with the exact argument type, and
        ' calls it, so the screen's own handlers run as if the user acted. A handler's exception
        ' comes back wrapped in TargetInvocationException.
        control.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(control, {e})
    End Sub

    Private Shared Sub KeyUp(ByVal box As Control)
        ' The key code is fixed. Each test types into the box directly before sending the key-up.
        Raise(box, "OnKeyUp", New KeyEventArgs(Keys.D1))
    End Sub

    Private Shared Sub Click(ByVal label As Control)
        Raise(label, "OnClick", EventArgs.Empty)
    End Sub

    ' The main window's default instance (My.Forms of the program), which the screen reaches as
    ' Global.App.Forms3.MainForm.
    Private Shared Function MainWindowSlot(ByRef forms As Object) As PropertyInfo
        ' The program's My.MyProject type holds the Friend shared Forms property, which can only
        ' be reached by reflection.
        Dim project As Type = GetType(App.Directions.MainForm).Assembly.GetType("My.MyProject")
        forms = project.GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' First throws if no property of that window type exists.
        Return forms.GetType().GetProperties(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).First(Function(p) p.PropertyType Is GetType(App.Forms3.MainForm))
    End Function

    <Fact>
    Public Sub CalculatorTotalIsRatingTimesCountTimesTheCheckedOption()
        Dim f = Screen()
        f.MyTextBox5.Text = "10" : f.MyTextBox7.Text = "2.5"
        f.MyTextBox3.Text = "3" : f.MyTextBox1.Text = "4" : f.MyTextBox6.Text = "0.123456"
        Click(f.Label16)
        ' The first option is checked from the start. Total = 10 × 2.5 × 3 = 75. Price per count =
        ' 75 / 2.5 = 30. Price per rating unit = 75 / 10 = 7.5.
        Assert.Equal(New String() {"75", "30", "7.5"}, {f.MyTextBox8.Text, f.MyTextBox9.Text, f.MyTextBox10.Text})
        ' Checking an option recalculates without a click: 10 × 2.5 × 4 = 100.
        f.RadioButton2.Checked = True
        Assert.Equal("100", f.MyTextBox8.Text)
        f.RadioButton3.Checked = True
        ' 10 × 2.5 × 0.123456 = 3.08640, kept to 4 places.
        Assert.Equal("3.0864", f.MyTextBox8.Text)
        f.MyTextBox7.Text = "5"
        ' A key-up in the count box recalculates: 10 × 5 × 0.123456 = 6.1728, and 6.1728 / 5 =
        ' 1.23456 is shown as 1.2346.
        KeyUp(f.MyTextBox7)
        Assert.Equal(New String() {"6.1728", "1.2346"}, {f.MyTextBox8.Text, f.MyTextBox9.Text})
    End Sub

    <Fact>
    Public Sub CalculatorWorksBackFromTheTotalOrAUnitPriceToTheCheckedOption()
        Dim f = Screen()
        f.RadioButton2.Checked = True
        f.MyTextBox5.Text = "10" : f.MyTextBox7.Text = "2.5" : f.MyTextBox3.Text = "9"
        f.MyTextBox8.Text = "75"
        KeyUp(f.MyTextBox8)
        ' A typed total of 75 gives 75 / 2.5 = 30 per count and 75 / 10 = 7.5 per rating unit. The
        ' checked second option becomes 75 / (10 × 2.5) = 3, while the first option's box keeps
        ' its 9.
        Assert.Equal(New String() {"30", "7.5", "3", "9"}, {f.MyTextBox9.Text, f.MyTextBox10.Text, f.MyTextBox1.Text, f.MyTextBox3.Text})

        ' Per count: the total is count × price, rounded to a whole number.
        f.MyTextBox9.Text = "40.1"
        KeyUp(f.MyTextBox9)
        ' 2.5 × 40.1 = 100.25, which rounds to 100. Then 100 / 10 = 10 per rating unit, and the
        ' option is 100 / 25 = 4.
        Assert.Equal(New String() {"100", "10", "4"}, {f.MyTextBox8.Text, f.MyTextBox10.Text, f.MyTextBox1.Text})

        ' Per rating unit: the total is rating × price.
        f.MyTextBox10.Text = "5"
        KeyUp(f.MyTextBox10)
        ' 10 × 5 = 50. Then 50 / 2.5 = 20 per count, and the option is 50 / 25 = 2.
        Assert.Equal(New String() {"50", "20", "2"}, {f.MyTextBox8.Text, f.MyTextBox9.Text, f.MyTextBox1.Text})
    End Sub

    <Fact>
    Public Sub CalculatorNeverDividesByAZeroCountOrRating()
        Dim f = Screen()
        f.MyTextBox5.Text = "10" : f.MyTextBox7.Text = "0" : f.MyTextBox3.Text = "7"
        f.MyTextBox9.Text = "x" : f.MyTextBox10.Text = "x"
        f.MyTextBox8.Text = "75"
        ' With a count of 0, only the price per rating unit (75 / 10) can be worked out.
        KeyUp(f.MyTextBox8)
        ' The zero's box gets the fixed text (a hidden string here) and the option is kept.
        Assert.Equal(New String() {"", "7.5", "7"}, {f.MyTextBox9.Text, f.MyTextBox10.Text, f.MyTextBox3.Text})
        ' A price per count of nothing changes nothing.
        f.MyTextBox9.Text = "40"
        KeyUp(f.MyTextBox9)
        ' The total keeps the 75 that was typed.
        Assert.Equal("75", f.MyTextBox8.Text)

        f.MyTextBox5.Text = "" : f.MyTextBox7.Text = "2"
        ' An empty rating makes the total 0, and the price per count 0 / 2 = 0.
        Click(f.Label16)
        Assert.Equal(New String() {"0", "0", ""}, {f.MyTextBox8.Text, f.MyTextBox9.Text, f.MyTextBox10.Text})
        f.MyTextBox10.Text = "5"
        KeyUp(f.MyTextBox10)
        ' A per-rating price with no rating leaves the total and the first option as they were.
        Assert.Equal(New String() {"0", "7"}, {f.MyTextBox8.Text, f.MyTextBox3.Text})
    End Sub

    <Fact>
    Public Sub ClearEmptiesEveryBoxAndCombo()
        Dim f = Screen()
        Dim boxes As TextBox() = {f.MyTextBox1, f.MyTextBox2, f.MyTextBox3, f.MyTextBox4, f.MyTextBox5, f.MyTextBox6, f.MyTextBox7, f.MyTextBox8, f.MyTextBox9, f.MyTextBox10}
        Dim combos As ComboBox() = {f.MyComboBox1, f.MyComboBox2, f.MyComboBox3, f.MyComboBox4}
        For Each box As TextBox In boxes
            box.Text = "5"
        Next
        For Each combo As ComboBox In combos
            combo.Text = "c"
        Next
        ' The clear label resets all ten boxes and all four combos in one click.
        Click(f.Label17)
        Assert.All(boxes, Sub(b) Assert.Equal("", b.Text))
        Assert.All(combos, Sub(c) Assert.Equal("", c.Text))
    End Sub

    <Fact>
    Public Sub RateLookupFindsTheFirstRateOfTheCondition()
        ' Without a database the click leaves the fields as they are.
        Dim f = Screen()
        f.MyTextBox2.Text = "T-fq" : f.MyTextBox3.Text = "x"
        Click(f.lblSearch)
        Assert.Equal(New String() {"T-fq", "x"}, {f.MyTextBox2.Text, f.MyTextBox3.Text})

        Using conn As MySqlConnection = Open()
            ' Rows left by earlier runs are removed, so that only the three rows below match.
            Call New MySqlCommand("delete from rate where Title='T-fq'", conn).ExecuteNonQuery()
            ' Width and Height are Weight + 1 and Weight + 2, so each row's six columns identify
            ' it.
            Dim add As New MySqlCommand("insert into rate(Title,Owner,Rating,Weight,Width,Height) values ('T-fq',@o,@r,@w,@w+1,@w+2)", conn)
            add.Parameters.AddWithValue("@o", "")
            add.Parameters.AddWithValue("@r", 0.0)
            add.Parameters.AddWithValue("@w", 0.0)
            ' Two rows share owner fq2. The first one added has rating 9 and weight 2, so its
            ' width is 3 and its height is 4.
            For Each row As Object() In {New Object() {"fq1", 8.0, 1.0}, New Object() {"fq2", 9.0, 2.0}, New Object() {"fq2", 7.0, 3.0}}
                add.Parameters("@o").Value = row(0) : add.Parameters("@r").Value = row(1) : add.Parameters("@w").Value = row(2)
                add.ExecuteNonQuery()
            Next
            ' The shared function takes the condition text and the test's open connection, and
            ' returns the matching rate as a FormState.
            Dim found As FormState = App.Directions.MainForm.InvokeCustom("where Title='T-fq' and Owner='fq2'", conn)
            Assert.Equal(New Object() {"T-fq", "fq2", 9.0, 2.0, 3.0, 4.0}, {found.Title, found.Owner, found.Rating, found.Weight, found.Width, found.Height})
            ' No match, or a condition that is no SQL, reads as no match (Title and Owner empty).
            Assert.Equal("", App.Directions.MainForm.InvokeCustom("where Title='none'", conn).Title)
            Assert.Equal("", App.Directions.MainForm.InvokeCustom("T-fq", conn).Owner)
        End Using
    End Sub

    <Fact>
    Public Sub QuoteRecordForTheMainWindowCarriesTheFormsValues()
        Dim f = Screen()
        ' A fixed clock, so the record's timestamp can be compared exactly.
        aj.AppContext.CurrentTime = #5/10/2024 2:30:00 PM#
        f.RadioButton2.Checked = True
        f.MyTextBox2.Text = "client" : f.MyTextBox4.Text = "owner" : f.MyTextBox5.Text = "10"
        f.MyComboBox1.Text = "a" : f.MyComboBox2.Text = "b" : f.MyComboBox3.Text = "c" : f.MyComboBox4.Text = "d"
        f.MyTextBox3.Text = "3" : f.MyTextBox1.Text = "4" : f.MyTextBox6.Text = "5" : f.MyTextBox7.Text = "2.5"
        ' The empty per-rating box is read as 0 (Depth).
        f.MyTextBox8.Text = "100" : f.MyTextBox9.Text = "40" : f.MyTextBox10.Text = ""
        ' BuildReport is private, so it is called by reflection.
        Dim record As hr.BoardRecord = DirectCast(GetType(App.Directions.MainForm).GetMethod("BuildReport", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing), hr.BoardRecord)
        Assert.Equal(#5/10/2024 2:30:00 PM#, record.Timestamp)
        Assert.Equal(New Object() {"client", "owner", "a", "b", "c", "d"}, {record.Title, record.Notes, record.Source, record.Target, record.Owner, record.Region})
        ' The numbers map in order: rating, the two options, the third option, count, total, per
        ' count, per rating.
        Assert.Equal(New Double() {10, 3, 4, 5, 2.5, 100, 40, 0}, {record.Rate, record.Weight, record.Offset, record.Ratio, record.Scale, record.Margin, record.Padding, record.Depth})
    End Sub

    <Fact>
    Public Sub LoadReplacesThePickedRateAndCloseTellsTheMainWindow()
        Dim forms As Object = Nothing
        Dim slot As PropertyInfo = MainWindowSlot(forms)
        Try
            Dim window As App.Forms3.MainForm = DirectCast(slot.GetValue(forms), App.Forms3.MainForm)
            ' Set beforehand, so the close can be seen clearing it.
            window.FooterViewReady = True
            Dim picked As New FormState()
            ' The screen's Load replaces the picked state with a new FormState.
            aj.AppContext.CurrentState = picked
            Dim f = Screen()
            f.Show()
            Assert.IsType(Of FormState)(aj.AppContext.CurrentState)
            Assert.NotSame(picked, aj.AppContext.CurrentState)
            f.Close()
            Assert.False(window.FooterViewReady)
        Finally
            ' Setting the My.Forms slot to Nothing disposes this window, so the next access makes
            ' a new default instance.
            slot.SetValue(forms, Nothing)
        End Try
    End Sub
End Class
