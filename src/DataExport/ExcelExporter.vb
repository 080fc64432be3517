' Moves table data between a DataGridView and Excel files using NPOI, reporting problems through
' modal BorderlessForm dialogs. Export writes the DataTable bound to a grid as a legacy binary
' HSSF workbook: a header row of column names, then one text cell per value. Tables over 60000
' rows are split into several workbook files instead. Each workbook is first serialized to a
' MemoryStream and then written out by SaveBytesToFile. Import goes the other way:
' ReadTableFromFile turns the first sheet of an XSSF or HSSF file into an all-string DataTable,
' and LoadGridFromFile binds that table to a grid.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel
Imports App.TitleBar
Imports Localization

Namespace DataExport
    Class ExcelExporter
        ''' <summary>
        ''' obj must be a DataGridView whose DataSource is a DataTable or Nothing; any other source
        ''' type makes DirectCast throw. A missing table and an empty table show the same dialog
        ''' pair. The method returns False for either of those, for a cancelled dialog and for an
        ''' unrecognised file ending. Otherwise it returns the result of WriteDataTableToXls, and
        ''' write errors propagate as exceptions.
        ''' </summary>
        Public Shared Function ExportWithSaveDialog(obj As Object, Optional ByVal title As String = "导出数据") As Boolean
            Dim tabel As DataTable
            Dim savefile As SaveFileDialog

            savefile = New SaveFileDialog
            tabel = DirectCast(DirectCast(obj, DataGridView).DataSource, DataTable)
            Dim flag = (tabel Is Nothing)
            If flag Then
                Dim nullForm As New BorderlessForm(StringTable.acbo(10648), StringTable.acbo(6344))
                nullForm.ShowDialog()
                Return False
            End If

            Dim hasRows = tabel.Rows.Count > 0
            If Not hasRows Then
                Dim emptyForm As New BorderlessForm(StringTable.acbo(10648), StringTable.acbo(6344))
                emptyForm.ShowDialog()
                Return False
            End If

            ' Stays empty when the dialog is cancelled, so Right yields an empty string and the
            ' check below returns False.
            Dim filename = ""
            With savefile
                .RestoreDirectory = True
                .AddExtension = True
                .DefaultExt = StringTable.acbo(10672)
                .Filter = StringTable.acbo(10682)
                .Title = StringTable.acbo(10726)
                .FileName = title
                Dim confirmed As Boolean = .ShowDialog() = DialogResult.OK
                If confirmed Then
                    filename = .FileName
                End If
            End With

            ' Right returns the whole name when it has fewer than four characters, which then
            ' fails the ending test.
            Dim extendfilename = Right(filename, 4)
            If extendfilename = "" Then Return False

            Dim isExcel = extendfilename = StringTable.acbo(10740) Or extendfilename = StringTable.acbo(10752)
            If Not isExcel Then Return False

            ' The workbook is always HSSF, so the xlsx ending is replaced by the xls one.
            If extendfilename = StringTable.acbo(10752) Then filename = Path.ChangeExtension(filename, StringTable.acbo(10740))
            Return WriteDataTableToXls(DirectCast(DirectCast(obj, DataGridView).DataSource, DataTable), filename)
        End Function

        ''' <summary>
        ''' Skips the dialog and all checks: a grid with no bound table raises
        ''' NullReferenceException at Rows.Count in WriteDataTableToXls. The path must be a full
        ''' String path, since SaveBytesToFile casts it.
        ''' </summary>
        Public Shared Function ExportDataTable(obj As Object, path As Object) As Boolean
            Return WriteDataTableToXls(DirectCast(DirectCast(obj, DataGridView).DataSource, DataTable), path)
        End Function

        Public Shared Function WriteDataTableToXls(e As Object, file_path As Object) As Boolean
            Dim result As Boolean
            Dim tabel As DataTable = DirectCast(e, DataTable)
            Dim sheet As HSSFSheet
            Dim workbook As HSSFWorkbook
            Dim datarow As HSSFRow
            Dim tfulltitle As HSSFRow
            Dim column As Integer
            Dim row As Integer
            Dim ms As MemoryStream

            ' Allows up to 60000 data rows in one sheet, which with the header is 60001 rows,
            ' inside the HSSF limit of 65536. For example, 60000 rows gives 59999 < 60000 and a
            ' single file, while 60001 rows goes to the split path. An empty table gives -1 <
            ' 60000 and produces a header-only file.
            Dim fitsOneSheet = tabel.Rows.Count - 1 < 60000
            If fitsOneSheet Then
                workbook = New HSSFWorkbook()
                sheet = DirectCast(workbook.CreateSheet(StringTable.acbo(10764)), HSSFSheet)
                ' Row 0 holds the column names, so table row r is written to sheet row r + 1.
                tfulltitle = DirectCast(sheet.CreateRow(0), HSSFRow)

                For column = 0 To tabel.Columns.Count - 1
                    tfulltitle.CreateCell(column).SetCellValue(tabel.Columns(column).ColumnName)
                Next

                For row = 0 To tabel.Rows.Count - 1
                    datarow = DirectCast(sheet.CreateRow(1 + row), HSSFRow)
                    For column = 0 To tabel.Columns.Count - 1
                        ' Every value is stored as text through ToString, so numbers and dates
                        ' become string cells and DBNull becomes an empty string.
                        datarow.CreateCell(column).SetCellValue(tabel.Rows(row)(column).ToString())
                    Next
                Next

                ' The workbook is serialized fully in memory before SaveBytesToFile opens the
                ' target. An NPOI failure therefore leaves any existing file at that path
                ' untouched.
                ms = New MemoryStream
                workbook.Write(ms)
                SaveBytesToFile(ms, file_path)
                workbook = Nothing
                ms.Close()
                ms.Dispose()
                result = True
            Else
                ' For oversized tables file_path acts only as a prefix for the numbered files, so
                ' a file with exactly that name is not written.
                result = WriteTimeSpanSheets(e, file_path)
            End If

            Return result
        End Function

        ''' <summary>
        ''' Writes one independent workbook per block of 60000 table rows, each with its own header
        ''' row. The prefix o is joined with a separator, the block index and a suffix from
        ''' StringTable to name each file.
        ''' </summary>
        Public Shared Function WriteTimeSpanSheets(e As Object, o As Object) As Boolean
            Dim tabel As DataTable = DirectCast(e, DataTable)
            Dim rowTotal As Long = 0
            Dim lastFileIndex As Long = 0
            Dim workbook As HSSFWorkbook
            Dim sheet As HSSFSheet
            Dim tfulltitle As HSSFRow
            Dim datarow As HSSFRow
            Dim sheetRowIndex As Long
            Dim ms As MemoryStream

            ' Integer division gives the last block index. For example, 150000 rows gives 149999 \
            ' 60000 = 2, so three files of 60000, 60000 and 30000 rows are written. An empty table
            ' gives -1 \ 60000 = 0, so one header-only file is written.
            lastFileIndex = CLng((tabel.Rows.Count - 1) \ 60000)
            rowTotal = tabel.Rows.Count

            For fileIndex As Long = 0 To lastFileIndex
                workbook = New HSSFWorkbook()
                sheet = DirectCast(workbook.CreateSheet(StringTable.acbo(10764)), HSSFSheet)
                tfulltitle = DirectCast(sheet.CreateRow(0), HSSFRow)

                For column As Integer = 0 To tabel.Columns.Count - 1
                    tfulltitle.CreateCell(column).SetCellValue(tabel.Columns(column).ColumnName)
                Next

                sheetRowIndex = 0
                ' Block fileIndex covers table rows fileIndex*60000 through fileIndex*60000+59999.
                ' In the 150000-row example, block 2 spans 120000 to 179999 and stops when
                ' rowIndex reaches 150000.
                For rowIndex As Long = fileIndex * 60000 To fileIndex * 60000 + 60000 - 1
                    If rowIndex + 1 > rowTotal Then Exit For

                    ' sheetRowIndex restarts at zero for each file, so every sheet's data begins
                    ' directly under its own header.
                    datarow = DirectCast(sheet.CreateRow(CInt(sheetRowIndex + 1)), HSSFRow)
                    For column As Integer = 0 To tabel.Columns.Count - 1
                        datarow.CreateCell(column).SetCellValue(tabel.Rows(CInt(rowIndex))(column).ToString())
                    Next
                    sheetRowIndex += 1
                Next

                ms = New MemoryStream
                workbook.Write(ms)
                SaveBytesToFile(ms, DirectCast(o, String) & StringTable.acbo(5810) & CStr(fileIndex) & StringTable.acbo(10780))
                workbook = Nothing
                ms.Close()
                ms.Dispose()
            Next

            ' Returns True whenever the loop finishes, so failures surface only as exceptions.
            Return True
        End Function

        ''' <summary>
        ''' FileMode.Create creates the file or truncates an existing one. ToArray copies the whole
        ''' buffer regardless of Position, so callers need not rewind the stream after
        ''' workbook.Write.
        ''' </summary>
        Public Shared Function SaveBytesToFile(e As Object, path As Object) As Boolean
            Dim fs As FileStream
            Dim bytes() As Byte

            fs = New FileStream(DirectCast(path, String), FileMode.Create, FileAccess.Write)
            bytes = DirectCast(e, MemoryStream).ToArray()
            fs.Write(bytes, 0, bytes.Length)
            fs.Flush()
            fs.Close()
            fs.Dispose()
            bytes = Nothing
            Return True
        End Function

        ''' <summary>
        ''' If reading or binding throws, the same read and assignment are repeated once, and a
        ''' second exception leaves the method. ReadTableFromFile handles its own read errors by
        ''' returning Nothing. In that case the grid's DataSource is cleared and the method returns
        ''' False.
        ''' </summary>
        Public Shared Function LoadGridFromFile(grid As Object, fileName As Object) As Boolean
            Dim result As Boolean
            Dim loaded As Boolean
            Dim retryLoaded As Boolean

            Try
                DirectCast(grid, DataGridView).DataSource = ReadTableFromFile(fileName, loaded)
                result = loaded
            Catch ex As Exception
                DirectCast(grid, DataGridView).DataSource = ReadTableFromFile(fileName, retryLoaded)
                result = retryLoaded
            End Try

            grid = Nothing
            Return result
        End Function

        ''' <summary>
        ''' Chooses the reader by comparing the extension without regard to case: one ending selects
        ''' XSSF, the HSSF ending used by export selects HSSF, and anything else shows a format
        ''' dialog. succeeded is reset first, so every path that does not reach the end of a reader
        ''' reports failure and returns Nothing.
        ''' </summary>
        Public Shared Function ReadTableFromFile(fileName As Object, ByRef succeeded As Boolean) As DataTable
            Dim result As DataTable = Nothing
            Dim filePath As String
            Dim extension As String

            succeeded = False
            filePath = DirectCast(fileName, String)
            extension = Path.GetExtension(DirectCast(fileName, String))

            Try
                If String.Equals(extension, StringTable.acbo(10794), StringComparison.OrdinalIgnoreCase) Then
                    Try
                        Dim workbook As XSSFWorkbook
                        Dim fs As New FileStream(filePath, FileMode.Open, FileAccess.Read)
                        Dim sheet As XSSFSheet
                        Dim rows As IEnumerator
                        Dim table As DataTable

                        ' The stream is closed as soon as the workbook is built, and sheets are
                        ' read afterwards, so the workbook must already hold the file content.
                        Using fs
                            workbook = New XSSFWorkbook(fs)
                        End Using

                        sheet = DirectCast(workbook.GetSheetAt(0), XSSFSheet)
                        rows = sheet.GetRowEnumerator()
                        table = New DataTable()

                        ' LastCellNum is one past the last cell index, so each header cell becomes
                        ' a column. A missing header cell, a non-text header or a duplicate name
                        ' throws, and that exception lands in the error dialog below.
                        For columnIndex As Integer = 0 To sheet.GetRow(0).LastCellNum - 1
                            table.Columns.Add(sheet.GetRow(0).GetCell(columnIndex).StringCellValue)
                        Next

                        ' The enumerator includes the header row, so it is first added as data and
                        ' removed after the loop. A row with more cells than the header has
                        ' columns throws on the indexer.
                        While rows.MoveNext()
                            Dim sheetRow As XSSFRow = DirectCast(rows.Current, XSSFRow)
                            Dim newRow As DataRow = table.NewRow()
                            For cellIndex As Integer = 0 To sheetRow.LastCellNum - 1
                                Dim cell As XSSFCell = DirectCast(sheetRow.GetCell(cellIndex), XSSFCell)
                                If cell Is Nothing Then
                                    newRow(cellIndex) = Nothing
                                Else
                                    newRow(cellIndex) = cell.ToString()
                                End If
                            Next
                            table.Rows.Add(newRow)
                        End While

                        table.Rows.RemoveAt(0)
                        succeeded = True
                        result = table
                    Catch ex As Exception
                        succeeded = False
                        ' The message is followed by the full exception text, and result stays
                        ' Nothing.
                        Dim errorForm As New BorderlessForm(StringTable.acbo(10808) & ex.ToString(), StringTable.acbo(6344))
                        errorForm.ShowDialog()
                    End Try
                ElseIf String.Equals(extension, StringTable.acbo(10740), StringComparison.OrdinalIgnoreCase) Then
                    Try
                        Dim workbook As HSSFWorkbook
                        Dim fs As New FileStream(filePath, FileMode.Open, FileAccess.Read)
                        Dim sheet As HSSFSheet
                        Dim rows As IEnumerator
                        Dim table As DataTable

                        Using fs
                            workbook = New HSSFWorkbook(fs)
                        End Using

                        sheet = DirectCast(workbook.GetSheetAt(0), HSSFSheet)
                        rows = sheet.GetRowEnumerator()
                        table = New DataTable()

                        For columnIndex As Integer = 0 To sheet.GetRow(0).LastCellNum - 1
                            table.Columns.Add(sheet.GetRow(0).GetCell(columnIndex).StringCellValue)
                        Next

                        While rows.MoveNext()
                            Dim sheetRow As HSSFRow = DirectCast(rows.Current, HSSFRow)
                            Dim newRow As DataRow = table.NewRow()
                            For cellIndex As Integer = 0 To sheetRow.LastCellNum - 1
                                Dim cell As HSSFCell = DirectCast(sheetRow.GetCell(cellIndex), HSSFCell)
                                If cell Is Nothing Then
                                    newRow(cellIndex) = Nothing
                                Else
                                    newRow(cellIndex) = cell.ToString()
                                End If
                            Next
                            table.Rows.Add(newRow)
                        End While

                        table.Rows.RemoveAt(0)
                        succeeded = True
                        result = table
                    Catch ex As Exception
                        succeeded = False
                        Dim errorForm As New BorderlessForm(StringTable.acbo(10808) & ex.ToString(), StringTable.acbo(6344))
                        errorForm.ShowDialog()
                    End Try
                Else
                    succeeded = False
                    Dim formatForm As New BorderlessForm(StringTable.acbo(10874), StringTable.acbo(6344))
                    formatForm.ShowDialog()
                End If
            Catch ex As Exception
                succeeded = False
                Dim failForm As New BorderlessForm(StringTable.acbo(10874), StringTable.acbo(6344))
                failForm.ShowDialog()
            End Try

            Return result
        End Function

        ''' <summary>
        ''' This is the only instance member. Columns take the grid columns' Name rather than their
        ''' header text. The uncommitted new-row placeholder is skipped. Convert.ToString turns
        ''' Nothing and DBNull into empty strings, so the result is an all-string table that
        ''' WriteDataTableToXls can write.
        ''' </summary>
        Public Function ConvertGridToDataTable(grid As DataGridView) As DataTable
            Dim table As DataTable
            Dim column As DataColumn
            Dim newRow As DataRow

            table = New DataTable()
            For columnIndex As Integer = 0 To grid.Columns.Count - 1
                column = New DataColumn(grid.Columns(columnIndex).Name.ToString())
                table.Columns.Add(column)
            Next

            For rowIndex As Integer = 0 To grid.Rows.Count - 1
                If grid.Rows(rowIndex).IsNewRow Then Continue For
                newRow = table.NewRow()
                For cellIndex As Integer = 0 To grid.Columns.Count - 1
                    newRow(cellIndex) = Convert.ToString(grid.Rows(rowIndex).Cells(cellIndex).Value)
                Next
                table.Rows.Add(newRow)
            Next

            Return table
        End Function
    End Class
End Namespace
