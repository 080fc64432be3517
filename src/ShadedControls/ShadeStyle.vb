Namespace ShadedControls
    ''' <summary>
    ''' The glyph a ShadedButtonControl draws: a bar over a down arrow, or a cross.
    ''' </summary>
    Friend Enum ShadeStyle
        DropDown = 0
        Close
    End Enum
End Namespace
