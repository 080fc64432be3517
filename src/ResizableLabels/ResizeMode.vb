Namespace ResizableLabels
    ''' <summary>
    ''' Which edge or corner of a ResizableLabel a drag resizes; None moves the label.
    ''' </summary>
    Friend Enum ResizeMode
        None = 0
        Left
        TopLeft
        Top
        TopRight
        Right
        BottomRight
        Bottom
        BottomLeft
    End Enum
End Namespace
