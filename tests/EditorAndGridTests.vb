Imports System.Reflection
Imports MySql.Data.MySqlClient

Public Class EditorAndGridTests

    ''' <summary>
    ''' Docks the control to fill a shown 600 by 400 form and pumps messages once. This creates
    ''' handles and runs layout before a test reads sizes, selection or pixels.
    ''' </summary>
    Private Shared Function Host(control As Control) As Form
        Dim f As New Form()
        f.Size = New Size(600, 400)
        control.Dock = DockStyle.Fill
        f.Controls.Add(control)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub EditorToolbarFormatsTheSelection()
        Dim ed As New TextEditor.RichTextEditor()
        Using f = Host(ed)
            ed.Text = "hello world hello"
            ' Selects "hello", the first five characters, so the toolbar buttons act on that
            ' range.
            ed.Editor.Select(0, 5)
            ed.BoldToolStripButton.PerformClick()
            Assert.True(ed.Editor.SelectionFont.Bold)
            Assert.True(ed.BoldToolStripButton.Checked)
            ed.CenterToolStripButton.PerformClick()
            Assert.Equal(HorizontalAlignment.Center, ed.Editor.SelectionAlignment)
            ' Setting the combo's text alone applies the size to the selection, with no Enter key
            ' needed.
            ed.FontSizeToolStripComboBox.Text = "20"
            Assert.Equal(20.0F, ed.Editor.SelectionFont.Size)
        End Using
    End Sub

    <Fact>
    Public Sub EditorSearchesWithTheFindDialog()
        Dim ed As New TextEditor.RichTextEditor()
        Using f = Host(ed)
            ' Find is off while the text is empty and on once there is text. Find Next stays off
            ' until a search has run.
            Assert.False(ed.FindToolStripButton.Enabled)
            ed.Text = "one two one two"
            Assert.True(ed.FindToolStripButton.Enabled)
            Assert.False(ed.FindNextToolStripButton.Enabled)
            ed.Editor.Select(0, 0)
            Dim shownText As String = Nothing, shownUp As Boolean, searchUp As Boolean
            ' The find dialog is modal, so this timer answers it from inside the message loop of
            ' the PerformClick call. The timer stops itself as soon as it sees the dialog, so each
            ' Start gives exactly one search.
            Dim answer As New Timer With {.Interval = 50}
            AddHandler answer.Tick, Sub()
                                        Dim dialog = Application.OpenForms.OfType(Of TextFinder.FindDialog)().FirstOrDefault()
                                        If dialog Is Nothing Then Return
                                        answer.Stop()
                                        shownText = dialog.txtSearchText.Text
                                        shownUp = dialog.rdoSearchUp.Checked
                                        dialog.txtSearchText.Text = "two"
                                        ' The lambda captures searchUp, so setting it before the
                                        ' second Start changes the direction of only that search.
                                        dialog.rdoSearchUp.Checked = searchUp
                                        dialog.btnFind.PerformClick()
                                    End Sub
            answer.Start()
            ed.FindToolStripButton.PerformClick()
            Assert.Equal("", shownText)
            Assert.False(shownUp)
            ' Starting from the caret at 0 in "one two one two", the first "two" is at index 4
            ' with length 3.
            Assert.Equal({4, 3}, {ed.Editor.SelectionStart, ed.Editor.SelectionLength})
            Assert.True(ed.FindNextToolStripButton.Enabled)
            ' Find next goes on from the match it selected.
            ed.FindNextToolStripButton.PerformClick()
            ' The search goes on after the selected match, so it reaches the second "two" at index
            ' 12.
            Assert.Equal({12, 3}, {ed.Editor.SelectionStart, ed.Editor.SelectionLength})
            ' The next search opens with the last term and direction; upwards it ends before the
            ' selection.
            searchUp = True
            answer.Start()
            ed.FindToolStripButton.PerformClick()
            Assert.Equal("two", shownText)
            ' The dialog opens with the last term and the direction of the last search, which went
            ' down.
            Assert.False(shownUp)
            ' Searching up from the selection at 12, the nearest earlier "two" is the one at 4.
            Assert.Equal({4, 3}, {ed.Editor.SelectionStart, ed.Editor.SelectionLength})
        End Using
    End Sub

    <Fact>
    Public Sub EditorInsertsTheSnippetOfACurrentStateHandler()
        Dim ed As New TextEditor.RichTextEditor()
        Using f = Host(ed)
            ed.Text = "ab"
            ' Puts the caret between "a" and "b", where the snippet is expected to land.
            ed.Editor.Select(1, 0)
            AddHandler ed.CurrentState, Sub(sender, e)
                                            If e.KeyArgs.KeyCode = Keys.F2 Then e.Snippet = "XYZ"
                                        End Sub
            Dim key As New KeyEventArgs(Keys.F2)
            ' OnKeyDown is protected, so reflection raises KeyDown on the inner editor. The same
            ' KeyEventArgs object is kept so that SuppressKeyPress can be read afterwards.
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ed.Editor, {key})
            Assert.Equal("aXYZb", ed.Text)
            ' SuppressKeyPress is set, so the key itself adds nothing beyond the snippet "XYZ".
            Assert.True(key.SuppressKeyPress)
        End Using
    End Sub

    ''' <summary>
    ''' Looks up an instance method by name, public or not, and invokes it. Because args is a
    ''' ParamArray, a call such as Invoke(x, "M", Nothing, Nothing) passes a (sender, e) pair.
    ''' </summary>
    Private Shared Function Invoke(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Builds one header row, created with True, and three member rows that all share one group
    ''' object. Collapsing that group is expected to hide the member rows and keep the header.
    ''' </summary>
    Private Shared Function GroupedGrid(group As el.RowGroup) As ek.GridControl
        Dim grid As New ek.GridControl()
        grid.Columns.Add("Name", "Name")
        grid.Columns.Add("City", "City")
        Dim header As New GridRows.DataItemRow(group, True)
        header.CreateCells(grid, "", "")
        grid.Rows.Add(header)
        ' The names are b, a, c and the cities are Beijing, Shanghai, Anshan, so a sort on either
        ' column changes the order.
        For Each pair In {({"b", "Beijing"}), ({"a", "Shanghai"}), ({"c", "Anshan"})}
            Dim row As New GridRows.DataItemRow(group)
            row.CreateCells(grid, pair(0), pair(1))
            grid.Rows.Add(row)
        Next
        Return grid
    End Function

    <Fact>
    Public Sub GridGlyphClickCollapsesAndOpensTheGroup()
        Dim group As New el.RowGroup With {.Text = "Group"}
        Dim grid = GroupedGrid(group)
        Using f = Host(grid)
            ' The click lands 10 px from the left and 10 px above the bottom of the header row,
            ' where the glyph is expected. The click at x 40 below shows that a nearby point does
            ' nothing.
            Dim h = grid.GetRowDisplayRectangle(0, False).Height
            Dim click = New DataGridViewCellMouseEventArgs(0, 0, 10, h - 10, New MouseEventArgs(MouseButtons.Left, 1, 10, h - 10, 0))
            ' The first mouse-down collapses the group and hides the member rows while the header
            ' stays. The same click again reopens the group.
            Invoke(grid, "OnCellMouseDown", click)
            Assert.True(group.Collapsed)
            Assert.False(grid.Rows(1).Visible)
            Assert.True(grid.Rows(0).Visible)
            Invoke(grid, "OnCellMouseDown", click)
            Assert.False(group.Collapsed)
            Assert.True(grid.Rows(2).Visible)
            ' A click beside the glyph changes nothing.
            Invoke(grid, "OnCellMouseDown", New DataGridViewCellMouseEventArgs(0, 0, 40, h - 10, New MouseEventArgs(MouseButtons.Left, 1, 40, h - 10, 0)))
            Assert.False(group.Collapsed)
        End Using
    End Sub

    <Fact>
    Public Sub BinderFlattensAGridAndSortsItsRows()
        Dim grid = GroupedGrid(New el.RowGroup With {.Text = "Group"})
        Using f = Host(grid)
            Dim binder As New Binding.Sources.DataBinder(grid, "")
            Assert.Equal({"Name", "City"}, DirectCast(binder.ColumnNames, ArrayList).Cast(Of String)())
            Dim rows = DirectCast(binder.Rows, ArrayList)
            ' Three rows come back from a grid of four, so the header row is not flattened into
            ' the rows.
            Assert.Equal(3, rows.Count)
            ' Sort2 reorders the same list that rows already points to, because rows was fetched
            ' before the sort and is read after it. Descending on column 1 gives Shanghai,
            ' Beijing, Anshan.
            binder.Sort2(New GridRowSorting.RowCellComparer(1, System.ComponentModel.ListSortDirection.Descending))
            Assert.Equal({"Shanghai", "Beijing", "Anshan"}, rows.Cast(Of Binding.Rows.RowCollection)().Select(Function(r) CStr(r(1))))
        End Using
    End Sub

    <Fact>
    Public Sub BinderReadsADataSetTableAndAListOfEntries()
        Dim ds As New DataSet()
        Dim t = ds.Tables.Add("t")
        t.Columns.Add("k")
        t.Columns.Add("v")
        t.Rows.Add("2", "b")
        t.Rows.Add("10", "a")
        ' A DataSet together with a table name gives the rows of that table.
        Dim binder As New Binding.Sources.DataBinder(ds, "t")
        ' Ascending on column 1 orders the values "a" and "b", so the row that was added second
        ' comes first.
        binder.Sort2(New DataRowSorting.DataRowComparer(1, System.ComponentModel.ListSortDirection.Ascending))
        Assert.Equal({"a", "b"}, DirectCast(binder.Rows, ArrayList).Cast(Of Binding.Rows.RowCollection)().Select(Function(r) CStr(r(1))))
        ' A bare DataTable is not a DataSet: the binder reads nothing instead of failing.
        Assert.Null(New Binding.Sources.DataBinder(t, "t").Rows)

        Dim entries As New List(Of App.Models.SortEntry) From {New App.Models.SortEntry("9", "x"), New App.Models.SortEntry("10", "y")}
        ' For a list of entries the column names are Key and Value, and each entry becomes one
        ' row.
        Dim listBinder As New Binding.Sources.DataBinder(entries, "")
        Assert.Equal({"Key", "Value"}, DirectCast(listBinder.ColumnNames, ArrayList).Cast(Of String)())
        ' Column 0 sorts keys as numbers, so 10 comes after 9.
        listBinder.Sort2(New App.Sorting.RowComparer(0, System.ComponentModel.ListSortDirection.Descending))
        ' As numbers, 10 is greater than 9, so a descending sort puts "10" first. A text sort
        ' would place "9" before "10".
        Assert.Equal({"10", "9"}, DirectCast(listBinder.Rows, ArrayList).Cast(Of Binding.Rows.RowCollection)().Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub RecordComboDrawsThumbnailAndText()
        Dim combo As New Controls.RecordComboBox()
        Dim thumb As New Bitmap(8, 8)
        Using g = Graphics.FromImage(thumb)
            g.Clear(Color.Red)
        End Using
        Using f = Host(combo)
            ' Adding to Records also adds an item to the combo's Items, as the count of 1 shows.
            combo.Records.AddRecord(New Models.Record("Tokyo", thumb))
            Assert.Equal(1, combo.Items.Count)
            Assert.Equal("Tokyo", combo.Records(0).Value)
            Using canvas As New Bitmap(120, combo.ItemHeight), g = Graphics.FromImage(canvas)
                g.Clear(Color.White)
                Dim args As New DrawItemEventArgs(g, combo.Font, New Rectangle(0, 0, 120, combo.ItemHeight), 0, DrawItemState.None, Color.Black, Color.White)
                ' Me_DrawItem is the combo's own draw handler, called here with the combo as
                ' sender and a canvas of item size.
                Invoke(combo, "Me_DrawItem", combo, args)
                ' A red pixel at (2, 2) shows that the thumbnail is drawn at the item's left edge.
                Assert.Equal(Color.Red.ToArgb(), canvas.GetPixel(2, 2).ToArgb())
                ' The text is drawn right of the thumbnail.
                Dim inked = Enumerable.Range(combo.ItemHeight, 120 - combo.ItemHeight).Any(Function(x) Enumerable.Range(0, combo.ItemHeight).Any(Function(y) canvas.GetPixel(x, y).R < 128))
                Assert.True(inked)
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Pumps messages every 10 ms until the condition holds or 10 seconds pass. The final assertion
    ''' makes a timeout fail the test instead of hanging it.
    ''' </summary>
    Private Shared Sub PumpUntil(condition As Func(Of Boolean))
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        While Not condition() AndAlso watch.ElapsedMilliseconds < 10000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(condition())
    End Sub

    <Fact>
    Public Sub BrowserLoadsAPageAndStepsThroughPages()
        Using conn = Open()
            Dim browser As New App.DataBrowser.DataBrowserControl()
            Using f = Host(browser)
                Dim loads = 0
                ' Loads finish asynchronously, so the count of LoadState events is what the waits
                ' below watch.
                AddHandler browser.LoadState, Sub() loads += 1
                browser.SetConnection(conn)
                browser.isPage = True
                browser.LoadRecords()
                ' Panel5 is visible while a load runs and is hidden once the load completes.
                Assert.True(browser.Panel5.Visible)
                PumpUntil(Function() loads = 1)
                ' The page query is a hidden string, so the page comes back empty: no page to go to.
                Assert.IsType(Of DataTable)(browser.DataGridView1.DataSource)
                Dim nav = {browser.Button1, browser.Button2, browser.Button3, browser.Button4, browser.Button5, browser.Button6}
                Assert.All(nav, Sub(b) Assert.False(b.Enabled))
                PumpUntil(Function() Not browser.Panel5.Visible)
                ' The browser closes the connection it was given once the load ends.
                Assert.Equal(ConnectionState.Closed, conn.State)

                ' With 25 rows in 3 pages on page 1, only the forward buttons work.
                Dim t = browser.GetType()
                ' The private fields are set directly and OnQueryCompleted is called, so the
                ' buttons are recomputed without running a query.
                t.GetField("_rowCount", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(browser, 3)
                t.GetField("_currentPage", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(browser, 25)
                Invoke(browser, "OnQueryCompleted", Nothing, Nothing)
                ' The first three buttons are on and the last three are off.
                Assert.Equal({True, True, True, False, False, False}, nav.Select(Function(b) b.Enabled))
                browser.Button1.PerformClick()
                ' Each wait names the running total of LoadState events, so each step waits for
                ' the load that its click starts.
                PumpUntil(Function() loads = 3)
                Assert.True(nav.All(Function(b) b.Enabled))
                browser.Button3.PerformClick()
                PumpUntil(Function() loads = 4)
                ' After Button3 only the last three buttons are on, which is the reverse of the
                ' state at the start.
                Assert.Equal({False, False, False, True, True, True}, nav.Select(Function(b) b.Enabled))
                browser.Button6.PerformClick()
                PumpUntil(Function() loads = 5)
                ' Button6 brings back the state that the test started from.
                Assert.Equal({True, True, True, False, False, False}, nav.Select(Function(b) b.Enabled))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub BrowserFillsTablesOverMySqlAndLoadsWithoutPaging()
        Using conn = Open()
            ' The table is dropped and created again on each run, so it always holds exactly the
            ' three rows inserted here.
            Using cmd As New MySqlCommand("DROP TABLE IF EXISTS browse_items; CREATE TABLE browse_items (id INT PRIMARY KEY, name VARCHAR(20)); INSERT INTO browse_items VALUES (1,'a'),(2,'b'),(3,'c');", conn)
                cmd.ExecuteNonQuery()
            End Using
            Dim browser As New App.DataBrowser.DataBrowserControl()
            Using f = Host(browser)
                Dim table = browser.FillDataTable("SELECT id, name FROM browse_items ORDER BY id", "browse_items", conn)
                Assert.Equal({"a", "b", "c"}, table.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("name"))))
                ' A failing query is passed on, not returned as an empty table.
                Assert.Throws(Of MySqlException)(Function() browser.FillDataTable("SELECT nope FROM browse_items", "browse_items", conn))

                Dim loads = 0
                AddHandler browser.LoadState, Sub() loads += 1
                browser.SetConnection(conn)
                ' With paging off and a table name set, the browser loads by table name instead of
                ' by page.
                browser.isPage = False
                browser.tableName = "browse_items"
                browser.LoadRecords()
                PumpUntil(Function() loads = 1)
                ' The view query is a hidden string: the grid stays empty and the count says so.
                Assert.EndsWith("0", browser.Label7.Text)
                PumpUntil(Function() Not browser.Panel5.Visible)
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Raises KeyPress through the protected OnKeyPress. It returns True when the box let the key
    ''' through, that is, when its handler left Handled False.
    ''' </summary>
    Private Shared Function Typed(box As Control, ch As Char) As Boolean
        Dim e As New KeyPressEventArgs(ch)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {e})
        Return Not e.Handled
    End Function

    <Fact>
    Public Sub SearchComboPromptAndTextBoxHintShowUntilFocusedAndKeepTextSetInCode()
        ' The text is set in the initializer, before the box is shown and before it has a handle.
        Dim box As New Selectors.SearchComboBox() With {.ShowPromptText = True, .PromptText = "city", .Text = "Hankou"}
        Using f = Host(box)
            ' Text set in code, before the box is shown or after, stays when the box is
            ' first entered.
            Assert.Equal("Hankou", box.Text)
            box.Text = "Hanyang"
            Invoke(box, "OnGotFocus", EventArgs.Empty)
            Assert.Equal("Hanyang", box.Text)
            box.Text = ""
            Invoke(box, "OnLostFocus", EventArgs.Empty)
            ' Leaving the box while it is empty shows the prompt in silver.
            Assert.Equal("city", box.Text)
            Assert.Equal(Color.Silver, box.ForeColor)
            Invoke(box, "OnGotFocus", EventArgs.Empty)
            ' Entering the box again clears the prompt, so the user starts typing into an empty
            ' box.
            Assert.Equal("", box.Text)
            ' Text typed before leaving stays when the box is entered again.
            box.Text = "Wuhan"
            Invoke(box, "OnLostFocus", EventArgs.Empty)
            Invoke(box, "OnGotFocus", EventArgs.Empty)
            Assert.Equal("Wuhan", box.Text)
        End Using
        ' The same for the text box's hint, and its value reads as that text.
        Dim input As New Inputs.MenuTextBox() With {.ShowHint = True, .HintText = "city"}
        Using f = Host(input)
            ' ReadText returns an empty string while the hint is shown, so the hint never counts
            ' as the value.
            Assert.Equal("", input.ReadText())
            input.Text = "Hankou"
            Assert.Equal("Hankou", input.ReadText())
            Invoke(input, "OnGotFocus", EventArgs.Empty)
            Assert.Equal("Hankou", input.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SearchComboFiltersKeysByItsDataType()
        Dim box As New Selectors.SearchComboBox() With {.TextKind = Inputs.MenuTextBox.TextDataType.Int}
        Using f = Host(box)
            Assert.True(Typed(box, "7"c))
            ' ChrW(8) is backspace. It passes along with the digits, while letters are refused.
            Assert.True(Typed(box, ChrW(8)))
            Assert.False(Typed(box, "x"c))
            ' An address part may not pass 255.
            box.TextKind = Inputs.MenuTextBox.TextDataType.Emial
            box.Text = "192.168.1.25"
            box.SelectionStart = box.Text.Length
            ' The caret is at the end of the last part "25". A 5 makes it 255, which is allowed,
            ' and a 6 would make it 256, which is refused.
            Assert.True(Typed(box, "5"c))
            Assert.False(Typed(box, "6"c))
            Assert.False(Typed(box, "x"c))
            ' A key typed over a selection replaces it.
            box.SelectAll()
            ' With all text selected, the 6 would replace the whole text and leave just "6", which
            ' is in range.
            Assert.True(Typed(box, "6"c))
            box.TextKind = Inputs.MenuTextBox.TextDataType.Text
            Assert.True(Typed(box, "x"c))
        End Using
        ' The text box's own address filter does the same.
        Dim address As New Inputs.MenuTextBox() With {.DataType = Inputs.MenuTextBox.TextDataType.Emial}
        Using f = Host(address)
            address.Text = "192.168.1.25"
            address.SelectAll()
            ' The text box applies the same replacement rule, so the 6 over a full selection
            ' passes.
            Assert.True(Typed(address, "6"c))
        End Using
    End Sub
End Class
