' Paints a folder or file icon at the panel's left edge according to Data's kind, shows Data's
' title in label1 on load, and raises ItemSelected with Data when the panel or its label is
' clicked.
Namespace App.Widgets
Friend Class ImageLinkPanel

    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' Double buffering with all painting in WM_PAINT keeps the icon redraw from flickering.
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        UpdateStyles()
    End Sub

    Public Event ItemSelected As dp.DataChangedHandler

    Public Property Data As bo.DataChangedArgs

    Private Sub ImageLinkPanel_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim bmp As Bitmap
        Dim you As Boolean = Data IsNot Nothing
        ' Without Data, nothing is drawn.
        If Not you Then Return

        bmp = Nothing
        Dim za As Boolean = Data.Type = cg.ItemKind.Folder
        If za Then
            bmp = Properties.Resources2.GetImage3298()
        End If
        Dim tu As Boolean = Data.Type = cg.ItemKind.File
        If tu Then
            bmp = Properties.Resources2.GetImage2064()
        End If
        ' The icon is centred vertically; for example, a panel 40 high with a 16-high icon draws
        ' at y 12.
        e.Graphics.DrawImage(bmp, New Rectangle(5, CInt((Me.Height - bmp.Height) / 2), bmp.Width, bmp.Height))

    End Sub
    Private Sub ImageLinkPanel_Click(sender As Object, e As EventArgs) Handles Me.Click, label1.Click
        RaiseEvent ItemSelected(Data)
    End Sub
    Private Sub ImageLinkPanel_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Data must be assigned before Load runs.
        label1.Text = Data.GetTitle()
    End Sub


End Class
End Namespace
