Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports MySql.Data.MySqlClient

Namespace App.DataBrowser
Partial Friend Class DataBrowserControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each tick hides the progress panel and turns the timer off, so it fires once per load;
    ''' WorkerCompleted re-enables it after the grid is bound.
    ''' </summary>
    Private Sub UpdateProgressVisibility(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        ProgressIndicator1.Stop()
        Panel5.Visible = False
    End Sub

    Private Sub CenterPanelsOnResize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Centers Panel5 over the grid area, e.g. grid width 600 and panel width 200 give Left =
        ' 200; the vertical position is offset by the grid's Top.
        Panel5.Left = CInt((DataGridView1.Width - Panel5.Width) / 2)
        Panel5.Top = CInt((DataGridView1.Height - Panel5.Height) / 2 + DataGridView1.Top)
        Panel1.Refresh()
        Panel2.Refresh()
    End Sub

    Private Sub PaintGradientBackground(sender As Object, e As PaintEventArgs) Handles Panel5.Paint
        Dim g As Graphics = e.Graphics
        Dim borderPen As Pen = New Pen(_normalColor, 1.0F)
        ' One pixel is subtracted so that DrawRectangle, which covers width plus one pixel, keeps
        ' the border inside the panel.
        Dim clientRectangle As Rectangle = New Rectangle(0, 0, Panel5.Width - 1, Panel5.Height - 1)
        Dim gradientBrush As LinearGradientBrush = New LinearGradientBrush(clientRectangle, ColorLeft, ColorRight, LinearGradientMode.Horizontal)
        With g
            .Clear(Color.FromArgb(250, 250, 250))
            .CompositingMode = CompositingMode.SourceOver
            .CompositingQuality = CompositingQuality.HighQuality
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = PixelOffsetMode.HighSpeed
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = TextRenderingHint.ClearTypeGridFit
            .FillRectangle(gradientBrush, clientRectangle)
            .DrawRectangle(borderPen, clientRectangle)
        End With
        ' The brush and pen are created on every paint, so they are disposed here to release their
        ' GDI handles.
        gradientBrush.Dispose()
        borderPen.Dispose()
    End Sub

    Private Sub WorkerDoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker2.DoWork

        ' QueryDataTable runs on the worker thread while the Invoke arguments are evaluated; only
        ' BindGrid runs on the UI thread, receiving the DataTable as its sender. DirectCast throws
        ' if _displayColumns or _filterCondition is not a String.
        Me.Invoke(New EventHandler(AddressOf BindGrid), New Object() {QueryDataTable(Localization.StringTable.GetString(38808) & DirectCast(_displayColumns, String) & Localization.StringTable.GetString(38826) & tableName & Localization.StringTable.GetString(11534) & DirectCast(_filterCondition, String)), EventArgs.Empty})

    End Sub

    Private Sub WorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted

        ' Runs on the UI thread after BindGrid, so RowCount reflects the newly bound rows.
        Label7.Text = Localization.StringTable.GetString(38288) & DataGridView1.RowCount.ToString()
        RaiseEvent LoadState()
        Timer1.Enabled = True

        ' Any error from Close is swallowed, so closing the connection can never disrupt
        ' completion.
        Try
            DirectCast(_connection, MySqlConnection).Close()
        Catch ex As Exception
        End Try

    End Sub

    Public Function QueryDataTable(commandText As String) As DataTable
        Dim searchResult As DataTable
        Dim tableName As String
        Dim connection As MySqlConnection
        connection = DirectCast(_connection, MySqlConnection)
        tableName = Localization.StringTable.GetString(15628)
        ' Queries the shared _connection held by the control, under a table name from the string
        ' table.
        searchResult = FillDataTable(commandText, tableName, connection)
        Return searchResult
    End Function

    Public Function FillDataTable(commandText As String, tableName As String, connection As MySqlConnection) As DataTable

        Dim adapter As MySqlDataAdapter = New MySqlDataAdapter()
        Dim dataset As DataSet = New DataSet()
        Dim data As DataTable = New DataTable()
        Dim cmdString As String = commandText
        Dim mycomd As MySqlCommand = New MySqlCommand(cmdString, connection)

        Try
            adapter.SelectCommand = mycomd
            ' DbDataAdapter.Fill opens the connection if it is closed and closes it again
            ' afterwards.
            adapter.Fill(dataset, tableName)
            ' This replaces the empty DataTable created above with the table that Fill added under
            ' tableName.
            data = dataset.Tables(tableName)
            Return data
        Catch ex As Exception
            ' A bare Throw rethrows the exception with its original stack trace.
            Throw
        End Try

    End Function
End Class
End Namespace
