Namespace Diagram.Core
    ''' <summary>
    ''' The font and caption pieces that the map overlays draw their labels with. Lengths come from
    ''' ce.CoordinateConverter in kilometres.
    ''' </summary>
    Friend Module MapText
        ' 字体
        Public ReadOnly ziti As String = "微软雅黑"
        ' In front of the total length.
        Public ReadOnly sx As String = "总长 "
        ' After each length.
        Public ReadOnly sx1 As String = "公里"
    End Module
End Namespace
