Namespace App.Directions
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents CyrivoDirectionBoard1 As m.DirectionBoard

End Class
End Namespace
