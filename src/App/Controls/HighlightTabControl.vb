' An owner-drawn tab control with its tabs on the left that highlights whichever tab the mouse is
' over. OnMouseMove finds the tab under the cursor, stores its index in Sel_index and invalidates.
' OnPaint then draws everything: a dark background, a white bordered content area to the right of
' the tab strip, and each tab in blue if it is the hovered one, otherwise dark. OnMouseLeave
' clears the index so no tab stays highlighted.
Imports System.Drawing.Drawing2D
Namespace App.Controls
Partial Friend Class HighlightTabControl
    Inherits System.Windows.Forms.TabControl

    ''' <summary>
    ''' Index of the tab under the mouse, or -1 when none; this is hover state and is separate from
    ''' SelectedIndex.
    ''' </summary>
    Dim Sel_index As Integer
    Public Sub New()
        ApplyBaseStyle(Me)
        Sel_index = -1
        ItemSize = New Size(70, 70)
        Alignment = TabAlignment.Left
        ' UserPaint with AllPaintingInWmPaint hands all drawing to OnPaint, and double buffering
        ' keeps the repaint that follows every mouse move from flickering.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        UpdateStyles()
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim Brush_bg = New SolidBrush(Color.FromArgb(37, 37, 37))
        Try


            e.Graphics.FillRectangle(Brush_bg, New Rectangle(1, 1, width - 2, height - 2))
            ' The content area starts just past the tab strip; with the 70-pixel ItemSize set in
            ' the constructor it begins at x = 71.
            Dim Selectedcolor = New Rectangle(ItemSize.Width + 1, 1, width - ItemSize.Width - 2, height - 2)

            e.Graphics.FillRectangle(Brushes.White, Selectedcolor)
            e.Graphics.DrawRectangle(Pens.Gray, Selectedcolor)


            Dim tabPage As System.Windows.Forms.TabPage
            For Each tabPage In TabPages
                Dim tabRect As System.Drawing.Rectangle = GetTabRect(TabPages.IndexOf(tabPage))
                ' Moves the tab rectangle one pixel up and left, matching the 1-pixel inset of the
                ' background fill.
                tabRect = New Rectangle(tabRect.X - 1, tabRect.Y - 1, tabRect.Width, tabRect.Height)

                ' A hovered tab gets the blue fill, while all other tabs, including the selected
                ' one, get the background colour.
                If TabPages.IndexOf(tabPage) = Sel_index Then
                    Using selbrush = New SolidBrush(Color.FromArgb(51, 133, 255))
                        e.Graphics.FillRectangle(selbrush, tabRect)
                    End Using
                    ' String-table entry 5008 supplies the font family name; the text is drawn 18
                    ' px right of and 20 px below the tab's corner.
                    Using tabFont = New Font(Localization.StringTable.GetString(5008), 10)
                        e.Graphics.DrawString(tabPage.Text, tabFont, Brushes.White, New PointF(tabRect.X + 18, tabRect.Y + 20))
                    End Using
                Else
                    e.Graphics.FillRectangle(Brush_bg, tabRect)
                    Using tabFont = New Font(Localization.StringTable.GetString(5008), 10)
                        e.Graphics.DrawString(tabPage.Text, tabFont, Brushes.White, New PointF(tabRect.X + 18, tabRect.Y + 20))
                    End Using
                End If
            Next tabPage

        Finally
            If Brush_bg IsNot Nothing Then DirectCast(Brush_bg, IDisposable).Dispose()
        End Try

    End Sub
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Resets first so that moving over empty space clears the highlight instead of leaving the
        ' last tab lit.
        Sel_index = -1
        For Each Page As TabPage In TabPages
            Dim tabRect = Me.GetTabRect(Me.TabPages.IndexOf(Page))
            If tabRect.Contains(e.Location) Then
                Sel_index = Me.TabPages.IndexOf(Page)
                Exit For
            End If
        Next Page
        ' Repaints on every move, even when the hovered tab has not changed.
        Invalidate()
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        Sel_index = -1
        Invalidate()

    End Sub
End Class
End Namespace
