' Abstract base for drawable overlay objects: each instance passes itself to RegisterInstance when
' constructed, and subclasses must implement DrawSelection.
Namespace App.Base
Partial Friend MustInherit Class PaintableBase

    Protected Sub New()
        RegisterInstance(Me)
    End Sub

#Region "主绘制函数"

    Public MustOverride Sub DrawSelection(ByVal g As Graphics, ByVal pe As cd.GeoPoint, ByVal scale As Integer, ByVal Size As Size)

#End Region

End Class
End Namespace
