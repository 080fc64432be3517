' Runs a simple scroll animation over five eu.ScrollItem objects. Load creates the items, and
' StartScrolling enables Timer1. Each tick raises the shared scrollOffset and forces a repaint.
' Paint hands every item the current offset, its index and the panel size. It then uses the shared
' PassedCount to restart the cycle. Paint reads items, so it relies on Load having filled the
' array first.
Namespace App.Forms
    Friend Class ScrollingPanel
        Private items As eu.ScrollItem()
        Private scrollOffset As Single = 0.0F

        Public Sub New()

            ' 此调用是设计器所必需的。
            Me.InitializeComponent()
            ' 在 InitializeComponent() 调用之后添加任何初始化。

        End Sub

        Private Sub ScrollingPanel_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            ' The upper bound 4 gives five slots, 0 through 4, and each item is built with its own
            ' slot index.
            items = New eu.ScrollItem(4) {}
            Dim i As Integer
            Dim lastIndex As Integer = items.Length - 1
            i = 0
            Do Until i > lastIndex
                items(i) = New eu.ScrollItem(i)
                i = i + 1
            Loop

        End Sub

        Private Sub ScrollingPanel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
            Dim lastIndex As Integer = items.Length - 1
            Dim index, itemIndex As Integer

            For index = 0 To lastIndex
                ' All items get the same offset, so they move together, and each item's index
                ' tells it which slot it occupies.
                items(index).Draw(e, scrollOffset, index, Me.Width, Me.Height)
            Next

            ' Once the shared PassedCount reaches 4, the offset restarts from 0 and every item gets Reset.
            If eu.ScrollItem.PassedCount >= 4 Then
                scrollOffset = 0.0F

                For itemIndex = 0 To items.Length - 1
                    Me.items(itemIndex).Reset()
                Next

            Else
                Return
            End If


        End Sub

        Private Sub ScrollingPanel_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
            ' Repainting here lets each item redraw against the new Width and Height.
            Me.Refresh()
        End Sub

        Public Sub StartScrolling()
            Me.Timer1.Enabled = True
            ' Each tick fires about every 10 ms and adds 10 to the offset, so movement is roughly
            ' 1 unit per millisecond.
            Me.Timer1.Interval = 10
        End Sub

        Public Sub StopScrolling()
            Me.Timer1.Enabled = False
        End Sub

        Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
            ' The offset only grows, for example 0, 10, 20 after two ticks, until Paint resets it
            ' to 0.
            Me.scrollOffset = scrollOffset + 10.0F
            Me.Refresh()
        End Sub


    End Class
End Namespace
