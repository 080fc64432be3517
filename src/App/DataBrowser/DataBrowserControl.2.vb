Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports MySql.Data.MySqlClient
Imports Localization
Imports SortDirection = System.Web.UI.WebControls.SortDirection

Namespace App.DataBrowser
    Partial Friend Class DataBrowserControl
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Single connection shared by FetchPage and ReadRowValues on the worker thread.
        ''' OnQueryCompleted closes it after every load, and FetchPage opens it again when it is not
        ''' open.
        ''' </summary>
        Private _connection As MySqlConnection
        ''' <summary>
        ''' Raised on the UI thread once a query has finished and the navigation buttons are
        ''' updated, just before Timer1 is re-enabled.
        ''' </summary>
        Public Event LoadState As Callback

        ''' <summary>
        ''' Paints Panel2. It clears the panel to near-white, fills a horizontal gradient from
        ''' ColorButtomLeft to ColorButtomRight, then outlines it with a 1-pixel _hoverColor pen.
        ''' The pen and brush are disposed here; the Graphics belongs to the paint event and is left
        ''' alone.
        ''' </summary>
        Private Sub DrawBackground(sender As Object, e As PaintEventArgs) Handles Panel2.Paint
            Dim source As Graphics
            Dim borderPen As Pen
            Dim rect As Rectangle
            Dim brush As LinearGradientBrush
            Dim g As Graphics

            source = e.Graphics
            borderPen = New Pen(_hoverColor, 1)
            ' The rectangle starts at y = -1 and is Width - 1 wide. On a 200x30 panel it spans x
            ' 0..199 and y -1..29, so the top border line is clipped off. Only the left, right and
            ' bottom edges show.
            rect = New Rectangle(0, -1, Panel2.Width - 1, Panel2.Height)
            brush = New LinearGradientBrush(rect, ColorButtomLeft, ColorButtomRight, LinearGradientMode.Horizontal)
            g = source
            With g
                .Clear(Color.FromArgb(250, 250, 250))
                .CompositingMode = CompositingMode.SourceOver
                .CompositingQuality = CompositingQuality.HighQuality
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .PixelOffsetMode = PixelOffsetMode.HighSpeed
                .SmoothingMode = SmoothingMode.HighQuality
                .TextRenderingHint = TextRenderingHint.ClearTypeGridFit
                .FillRectangle(brush, rect)
                .DrawRectangle(borderPen, rect)
            End With
            g = Nothing
            brush.Dispose()
            borderPen.Dispose()
        End Sub

        ''' <summary>
        ''' Read by OnRowsAdded and OnRowsRemoved. Changing it does not renumber rows already shown;
        ''' the next row add or removal does.
        ''' </summary>
        <DefaultValue(False),
         Category("BSProperty"),
         Description("表格数据是否自动编号.")>
        Public Property AutoNumber As Boolean
            Get
                Return _autoNumber
            End Get
            Set(value As Boolean)
                If _autoNumber = value Then Exit Property
                _autoNumber = value
            End Set
        End Property

        ''' <summary>
        ''' QueryPageSafe checks only for Descending; every other value gets the other ordering
        ''' suffix.
        ''' </summary>
        <DefaultValue(0),
         Category("BSProperty"),
         Description("排序类型.")>
        Public Property SortOrder As SortDirection
            Get
                Return _sortOrder
            End Get
            Set(value As SortDirection)
                If _sortOrder = value Then Exit Property
                _sortOrder = value
            End Set
        End Property

#Region "Property"
        ''' <summary>
        ''' Used as the ordering column and, for middle pages, as the column ReadRowValues reads
        ''' with GetInt32. Its values must therefore be readable as integers.
        ''' </summary>
        <Category("BSProperty"),
         Description("指定主键.")>
        Public Property PrimaryKey As String
            Get
                Return _primaryKey
            End Get
            Set(value As String)
                If _primaryKey = value Then Exit Property
                _primaryKey = value
            End Set
        End Property

        ''' <summary>
        ''' Inserted as text into the count query and the page queries through String.Format.
        ''' </summary>
        <Category("BSProperty"),
         Description("查询条件.")>
        Public Property FilterCondition As String
            Get
                Return _filterCondition
            End Get
            Set(value As String)
                If _filterCondition = value Then Exit Property
                _filterCondition = value
            End Set
        End Property

        ''' <summary>
        ''' When empty, FetchPage substitutes a fixed column list from StringTable.
        ''' </summary>
        <Category("BSProperty"),
         Description("显示列.")>
        Public Property DisplayColumns As String
            Get
                Return _displayColumns
            End Get
            Set(value As String)
                If _displayColumns = value Then Exit Property
                _displayColumns = value
            End Set
        End Property

        ''' <summary>
        ''' QueryPageSafe wraps this text between two StringTable fragments to form the table
        ''' source.
        ''' </summary>
        <Category("BSProperty"),
         Description("select语句.")>
        Public Property SelectStatement As String
            Get
                Return _selectStatement
            End Get
            Set(value As String)
                If _selectStatement = value Then Exit Property
                _selectStatement = value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Runs on the worker thread. QueryPage takes _columnIndex as the page and _pageSize as the
        ''' size, and writes the page count into _rowCount and the total row count into _currentPage
        ''' by reference. Invoke then hands the DataTable to BindGrid on the UI thread and waits for
        ''' it to finish.
        ''' </summary>
        Private Sub RunBackgroundQuery(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
            ' _pageSize is re-read from pagenum on every run, so a size change takes effect on the
            ' next query.
            _pageSize = CInt(pagenum)
            Invoke(New EventHandler(AddressOf BindGrid), New Object() {QueryPage(_selectStatement, _displayColumns, _primaryKey, _sortOrder, _columnIndex, _pageSize, _rowCount, _currentPage, _filterCondition), EventArgs.Empty})
        End Sub

        ''' <summary>
        ''' Runs on the UI thread after DoWork. Label4 shows the current page (_columnIndex) and the
        ''' page count (_rowCount); Label7 shows the total rows (_currentPage).
        ''' </summary>
        Private Sub OnQueryCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
            Dim pageText As String
            Dim countText As String

            pageText = _columnIndex.ToString
            countText = _rowCount.ToString
            Label4.Text = StringTable.GetString(38258) & pageText & StringTable.GetString(38276) & countText
            Label7.Text = StringTable.GetString(38288) & _currentPage.ToString

            ' No rows or a single page disables all six buttons. On the first page only Button1-3
            ' are enabled, and on the last page only Button4-6. With 25 rows and size 10 (3
            ' pages), page 2 falls to the Else branch and enables all six.
            If _currentPage = 0 OrElse _rowCount = 1 Then
                Button1.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
                Button4.Enabled = False
                Button5.Enabled = False
                Button6.Enabled = False
            ElseIf _columnIndex = 1 Then
                Button1.Enabled = True
                Button2.Enabled = True
                Button3.Enabled = True
                Button4.Enabled = False
                Button5.Enabled = False
                Button6.Enabled = False
            ElseIf _columnIndex = _rowCount Then
                Button1.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
                Button4.Enabled = True
                Button5.Enabled = True
                Button6.Enabled = True
            Else
                Button1.Enabled = True
                Button2.Enabled = True
                Button3.Enabled = True
                Button4.Enabled = True
                Button5.Enabled = True
                Button6.Enabled = True
            End If

            RaiseEvent LoadState()
            Timer1.Enabled = True
            ' Any error from Close is swallowed so the completion handler always finishes. The
            ' next FetchPage reopens the connection.
            Try
                _connection.Close()
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Invoked on the UI thread. Replacing DataSource adds rows, which fires OnRowsAdded.
        ''' </summary>
        Private Sub BindGrid(data As DataTable, e As EventArgs)
            DataGridView1.DataSource = data
        End Sub

        ''' <summary>
        ''' Every row header is rewritten 1..n on each add, not just the new rows, so 3 rows get
        ''' headers "1", "2", "3".
        ''' </summary>
        Private Sub OnRowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
            Dim lastIndex As Integer
            Dim number As Integer

            If _autoNumber Then
                lastIndex = DataGridView1.Rows.Count - 1
                For index As Integer = 0 To lastIndex
                    number = index + 1
                    DataGridView1.Rows(index).HeaderCell.Value = number.ToString()
                Next
            End If
        End Sub

        ''' <summary>
        ''' Renumbers after a removal so numbering stays contiguous; removing the second of three
        ''' rows leaves "1", "2".
        ''' </summary>
        Private Sub OnRowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
            Dim lastIndex As Integer
            Dim number As Integer

            If _autoNumber Then
                lastIndex = DataGridView1.Rows.Count - 1
                For index As Integer = 0 To lastIndex
                    number = index + 1
                    DataGridView1.Rows(index).HeaderCell.Value = number.ToString()
                Next
            End If
        End Sub

        ''' <summary>
        ''' Passes everything straight to QueryPageSafe, including the two ByRef outputs.
        ''' </summary>
        Public Function QueryPage(selectText As String, columns As String, key As String, order As SortDirection, page As Integer, size As Integer, ByRef pageCount As Integer, ByRef total As Integer, condition As String) As DataTable
            Return QueryPageSafe(selectText, columns, key, order, page, size, pageCount, total, condition)
        End Function

        ''' <summary>
        ''' Builds the table source from selectText and an ordering clause from key plus one of two
        ''' suffixes chosen by order. Any exception returns an empty DataTable, and the ByRef
        ''' outputs keep whatever was assigned before the failure.
        ''' </summary>
        Public Function QueryPageSafe(selectText As String, columns As String, key As String, order As SortDirection, page As Integer, size As Integer, ByRef pageCount As Integer, ByRef total As Integer, condition As String) As DataTable
            Try
                Dim table As String
                Dim field As String

                table = StringTable.GetString(11534) & selectText & StringTable.GetString(38304)
                field = columns

                If order = SortDirection.Descending Then
                    Return FetchPage(page, size, key, field, table, condition, StringTable.GetString(11534) & key & StringTable.GetString(38312), pageCount, total)
                End If

                Return FetchPage(page, size, key, field, table, condition, StringTable.GetString(11534) & key & StringTable.GetString(38326), pageCount, total)
            Catch ex As Exception
                Return New DataTable
            End Try
        End Function

        ''' <summary>
        ''' First normalizes its inputs, then opens the connection and counts the matching rows. It
        ''' derives the page count from that total and fills a DataTable from one of three queries,
        ''' chosen by where page falls.
        ''' </summary>
        Public Function FetchPage(page As Integer, size As Integer, key As String, columns As String, table As String, condition As String, orderBy As String, ByRef pageCount As Integer, ByRef total As Integer) As DataTable
            Dim connection As MySqlConnection
            Dim source As String
            Dim countCommand As MySqlCommand
            Dim command As MySqlCommand
            Dim adapter As MySqlDataAdapter
            Dim data As DataTable
            Dim sql As String
            Dim offset As Integer
            Dim skip As Integer
            Dim keys As String

            ' Forcing size to at least 1 keeps the Mod and \ below from dividing by zero.
            If page < 1 Then
                page = 1
            End If
            If size < 1 Then
                size = 10
            End If
            If String.IsNullOrEmpty(columns) Then
                columns = StringTable.GetString(38342)
            End If
            ' The fallback uses the same suffix QueryPageSafe uses for Descending.
            If String.IsNullOrEmpty(orderBy) Then
                orderBy = key & StringTable.GetString(38312)
            End If

            connection = _connection
            ' Each finished load closes the connection, so the next page opens it again.
            If connection.State <> ConnectionState.Open Then connection.Open()
            ' This formatted source is shared by the count query and all three page queries.
            source = String.Format(StringTable.GetString(38348), table)
            countCommand = New MySqlCommand(String.Format(StringTable.GetString(38384), source, condition), connection)
            total = CInt(countCommand.ExecuteScalar())

            ' Rounds up: 25 rows with size 10 gives 25 Mod 10 = 5, so 2 + 1 = 3 pages. 20 rows
            ' gives exactly 2, and 0 rows gives 0.
            If total Mod size > 0 Then
                pageCount = total \ size + 1
            Else
                pageCount = total \ size
            End If

            ' Page 1 is tested first, so it is used even when pageCount is 0. A page past the end
            ' uses a separate template with a fixed fragment in place of condition.
            If page = 1 Then
                sql = String.Format(StringTable.GetString(38476), columns, source, condition, orderBy, size)
                command = New MySqlCommand(sql, connection)
            ElseIf page > pageCount Then
                sql = String.Format(StringTable.GetString(38574), columns, source, StringTable.GetString(38670), orderBy, size)
                command = New MySqlCommand(sql, connection)
            Else
                ' Page 3 with size 10 gives offset 30 and skip 20. The first 30 key values are
                ' read in order, the last 10 (rows 21-30) are kept, and the final query selects
                ' rows whose key is in that list.
                offset = size * page
                skip = offset - size
                keys = ReadRowValues(String.Format(StringTable.GetString(38476), key, source, condition, orderBy, offset), skip)
                sql = String.Format(StringTable.GetString(38692), columns, source, key, keys, orderBy)
                command = New MySqlCommand(sql, connection)
            End If

            adapter = New MySqlDataAdapter(command)
            data = New DataTable
            adapter.Fill(data)
            Return data
        End Function

        ''' <summary>
        ''' Reads column 0 of each row as an integer, ignores the first skip rows and wraps each
        ''' remaining value in two StringTable fragments. The first character of the joined text is
        ''' then dropped. The reader is disposed, but the connection stays open for FetchPage's next
        ''' query.
        ''' </summary>
        Private Function ReadRowValues(sql As String, skip As Integer) As String
            Dim connection As MySqlConnection
            Dim command As MySqlCommand
            Dim result As String

            connection = _connection
            command = New MySqlCommand(sql, connection)
            result = String.Empty

            Using reader As MySqlDataReader = command.ExecuteReader()
                While reader.Read()
                    If skip < 1 Then
                        result &= StringTable.GetString(38800) & reader.GetInt32(0).ToString() & StringTable.GetString(11528)
                    End If
                    skip -= 1
                End While
            End Using

            ' An empty result is returned as-is because Substring(1) on an empty string would
            ' throw.
            If result = String.Empty Then Return result
            Return result.Substring(1)
        End Function

    End Class
End Namespace
