' A collapsible user control that shows a header strip and, below it, one row for each object in a
' JSON list. Assigning Token rebuilds the rows, totals their heights and collapses the panel.
' Clicking the control toggles Expanded, which sets the height to the 50-pixel header alone, or to
' the header plus the row total. When a row reports a selection, the panel stores that name for
' its header, passes the selection on through the Place event and repaints.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Imports Localization

Namespace PlacesUi
Friend Class PlacesPanel
    Inherits System.Windows.Forms.UserControl
    Public Event Place As cy.PageEntry
    Private _Type As cg.ItemKind
    Private _data As JToken
    ''' <summary>
    ''' Total pixel height of all rows, recomputed on each Token assignment and added to the header
    ''' height when the panel is expanded.
    ''' </summary>
    Private _tmp_count As Integer
    Private _place_name As String
    Private _shown As Boolean
    Private _title As String

    Public Property [Type] As cg.ItemKind
        Get
            Return _Type
        End Get
        Set(value As cg.ItemKind)
            _Type = value
        End Set
    End Property

    Public Property Token As JToken
        Get
            Return _data
        End Get
        Set(value As JToken)
            _data = value
            ' Assigning Nothing leaves the current rows and stored height as they were.
            If Me._data IsNot Nothing Then
                ' A new list replaces the rows and the height of the previous one.
                flpPlaces.Controls.Clear()
                _tmp_count = 0
                Dim index As Integer = 0
                ' Each element is cast to JObject, so any other kind of token in the list makes
                ' the loop throw.
                For Each dd As JObject In DirectCast(_data, IEnumerable(Of JToken))
                    Dim section As New Dashboard.InfoPanel()
                    section.Type = Me.Type
                    ' Level gets the row's 1-based position: once index has been incremented to,
                    ' say, 3, index - 1 is 2, so Max yields 3.
                    section.Level = Math.Max(System.Threading.Interlocked.Increment(index), index - 1)
                    section.Payload = dd
                    section.Width = flpPlaces.Width
                    flpPlaces.Controls.Add(section)
                    section.Margin = New Padding(0)
                    AddHandler section.SelectionChanged, AddressOf section_Place
                Next dd
                ' The heights are summed only after every row has been added and sized; three
                ' 40-pixel rows give 120, so the expanded height becomes 170.
                For Each ju As Control In flpPlaces.Controls
                    _tmp_count += ju.Height
                Next ju
                ' A newly assigned list always starts collapsed.
                Me.Expanded = False
            End If
        End Set
    End Property

    Public Property Expanded As Boolean
        Get
            Return _shown
        End Get
        Set(value As Boolean)
            Me._shown = value
            If Not Me._shown Then
                Me.Height = 50
            Else
                Me.Height = 50 + Me._tmp_count
            End If
        End Set
    End Property

    Public Property Title As String
        Get
            Return _title
        End Get
        Set(value As String)
            _title = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub TabCloudMappingsControl_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Using brush As New SolidBrush(Color.FromArgb(50, Color.Wheat))
            ' The header box spans rows 0 to 49, matching the 50-pixel collapsed height, so the
            ' border stays inside the control.
            e.Graphics.FillRectangle(brush, New Rectangle(0, 0, Me.Width - 1, 49))
        End Using
        e.Graphics.DrawRectangle(Pens.OrangeRed, New Rectangle(0, 0, Me.Width - 1, 49))
        Dim place As String
        ' Once any row has been selected, its name replaces Title in the header.
        place = If(Me._place_name IsNot Nothing, Me._place_name, Me.Title)
        Using font As New Font(StringTable.acbo(5008), 10, FontStyle.Bold)
            e.Graphics.DrawString(Convert.ToString(If(Me.Type = cg.ItemKind.BUSINESS, StringTable.acbo(24788), StringTable.acbo(24778))) & (place), font, Brushes.OrangeRed, New PointF(20, 15))
        End Using
    End Sub

    Private Sub section_Place(ByVal e As String, kind As cg.ItemKind)
        Me._place_name = e
        RaiseEvent Place(e, kind)
        ' Repainting makes the header show the newly selected name.
        Me.Invalidate()
    End Sub

    Private Sub TabCloudMappingsControl_Click(sender As Object, e As System.EventArgs) Handles Me.Click
        Me.Expanded = Not Me.Expanded
    End Sub
End Class
End Namespace
