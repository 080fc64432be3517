' Abstract overlay whose instances pass themselves to RegisterInstance on construction and draw
' through Render.
Imports cd

Namespace Diagram.Core

    Partial Friend MustInherit Class OverlayBase

        Public MustOverride Sub Render(g As Graphics, ele_temp As GeoPoint, zoomLevel As Integer, area As Size)

        Protected Sub New()
            RegisterInstance(Me)
        End Sub

    End Class

End Namespace
