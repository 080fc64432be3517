Imports App.State2

Namespace hb
''' <summary>
''' The rate picker: lists the rate table (Store.Data.DataAccess5) and, on Enter or a double-click
''' on a row, leaves that row as a FormState in aj.AppContext.CurrentState and closes with
''' DialogResult.OK. Escape or the close button closes it without a pick.
''' </summary>
Partial Friend Class DialogForm

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub DialogForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim manager As New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.Query)
        manager.MySqlClient.BuildConnectionString(aj.AppContext.UserConnectionArgs)
        If manager.TestConnection() Then
            DataGridView1.DataSource = Store.Data.DataAccess5.GetPage(1, Integer.MaxValue, 0, 0, "", manager.GetMySqlConnection())
        End If
        manager.CheckConnectionState()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Escape Then
            Close()
            Return True
        ElseIf keyData = Keys.Enter Then
            PickRow()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then PickRow()
    End Sub

    Private Sub PngButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PngButton1.Click
        Close()
    End Sub

    ''' <summary>
    ''' The current row's cells, in the order of the rate table's columns, become the pick.
    ''' </summary>
    Private Sub PickRow()
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Dim cells As DataGridViewCellCollection = DataGridView1.CurrentRow.Cells
        Dim state As New FormState()
        state.Number = CLng(cells(0).Value)
        state.Title = CStr(cells(1).Value)
        state.Owner = CStr(cells(2).Value)
        state.Rating = CDbl(cells(3).Value)
        state.Note = CStr(cells(4).Value)
        state.Label = CStr(cells(5).Value)
        state.Source = CStr(cells(6).Value)
        state.Description = CStr(cells(7).Value)
        state.Weight = CDbl(cells(8).Value)
        state.Width = CDbl(cells(9).Value)
        state.Height = CDbl(cells(10).Value)
        aj.AppContext.CurrentState = state
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
End Namespace
