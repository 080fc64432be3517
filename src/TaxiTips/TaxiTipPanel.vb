' Shows a link-label summary built from a JSON token and, on hover, a bordered tip label placed on
' the outermost ancestor control. ApplyTaxiData stores the token, builds both texts from its
' fields and list items, sizes the panel to the link and centers it. The mouse handlers add the
' label to the top ancestor once, place it below the link and hide it again.
Imports Localization
Imports Newtonsoft.Json.Linq

Namespace TaxiTips
Partial Friend Class TaxiTipPanel

    Private taxiData As JToken
    Private tipLabel As Label = New Label()

    Public Sub New()
        InitializeComponent()
        ' Double buffering plus ResizeRedraw makes the Paint border redraw cleanly whenever the
        ' size changes.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        Me.UpdateStyles()
        tipLabel.BackColor = Color.White
        tipLabel.BorderStyle = BorderStyle.FixedSingle
        tipLabel.Padding = New Padding(5)
        tipLabel.Visible = False
        tipLabel.AutoSize = True
    End Sub

    Public Function GetTaxiData() As JToken
        Return taxiData
    End Function

    Public Sub ApplyTaxiData(ByVal value As JToken)
        taxiData = value
        Dim hasData As Boolean = taxiData IsNot Nothing
        ' A Nothing token is stored but leaves the previous link and tip texts unchanged.
        If Not hasData Then
            Return
        End If
        lnkTaxiTip.Text = StringTable.acbo(26734)
        ' A missing key makes ToString throw; e.g. 12345 gives 12.3 and 125 gives 2.
        Dim tip As String = StringTable.acbo(26748) & Math.Round(Double.Parse(taxiData(StringTable.acbo(9122)).ToString()) / 1000, 1).ToString() & StringTable.acbo(26760) & Math.Round(Double.Parse(taxiData(StringTable.acbo(9142)).ToString()) / 60, 0).ToString() & StringTable.acbo(26778)
        ' Every list element must be a JObject or the implicit cast throws.
        For Each item As JObject In taxiData(StringTable.acbo(26788))
            tip = tip & (((item(StringTable.acbo(26804)).ToString() & StringTable.acbo(11534)) & item(StringTable.acbo(26816)).ToString() & StringTable.acbo(26836)) & item(StringTable.acbo(26858)).ToString() & StringTable.acbo(26884)) & item(StringTable.acbo(26898)).ToString() & StringTable.acbo(26924)
            lnkTaxiTip.Text = lnkTaxiTip.Text & (item(StringTable.acbo(26804)).ToString() & StringTable.acbo(26930)) & item(StringTable.acbo(26898)).ToString() & StringTable.acbo(26936)
        Next
        lnkTaxiTip.Text = lnkTaxiTip.Text.TrimEnd(New Char() {"|"c})
        ' Adding 20 and centering below leaves a 10-pixel margin above and below the link.
        Me.Height = lnkTaxiTip.Height + 20
        ' E.g. panel width 300 and link width 200 put the link at x 50.
        lnkTaxiTip.Location = New Point(CInt((Me.Width - lnkTaxiTip.Width) / 2), CInt((Me.Height - lnkTaxiTip.Height) / 2))
        tip = tip & StringTable.acbo(26944) & taxiData(StringTable.acbo(26956)).ToString()
        tipLabel.Text = tip
    End Sub

    Private Sub TaxiTipPanel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawRectangle(Pens.LightGray, New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
    End Sub

    Private Sub lnkTaxiTip_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles lnkTaxiTip.MouseEnter
        Dim topParent As Control = FindTopParent()
        If Not topParent.Controls.Contains(tipLabel) Then
            topParent.Controls.Add(tipLabel)
            tipLabel.BringToFront()
        End If
        ' Maps the link's panel-relative location through screen coordinates into the ancestor's
        ' client space.
        Dim pt As Point = topParent.PointToClient(Me.PointToScreen(lnkTaxiTip.Location))
        tipLabel.Location = New Point(pt.X + 2, pt.Y + lnkTaxiTip.Height)
        tipLabel.Visible = True
    End Sub

    Private Sub lnkTaxiTip_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lnkTaxiTip.MouseLeave
        tipLabel.Visible = False
    End Sub

    Private Function FindTopParent() As Control
        Dim topParent As Control = Me.Parent
        ' Assumes the panel already has a parent, which holds once it can receive mouse events.
        Do While topParent.Parent IsNot Nothing
            topParent = topParent.Parent
        Loop
        Return topParent
    End Function

End Class
End Namespace
