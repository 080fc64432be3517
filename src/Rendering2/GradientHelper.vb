' Provides tool strip drawing helpers: a factory for a vertical gradient brush whose blend is
' rebuilt from colors sampled off a rendered test strip, and a resolver that maps a
' ToolStripRenderMode plus a caller color to the color to paint. The module keeps one shared
' resolver instance in a module-level field, so callers reach the color lookups through
' ColorResolver. Every resolver lookup uses the same three-way rule. System mode yields a system
' color or Transparent, Professional mode yields a ProfessionalColors entry or a fixed named
' color, and any other mode passes the caller's base color through unchanged. The brush factory
' and the resolver share no state.
Imports System.Drawing.Drawing2D

Namespace Rendering2
Friend Module GradientHelper
    ''' <summary>
    ''' Declared As Object, so calls such as ColorResolver.GetMenuColor(...) are late-bound and
    ''' resolved at run time. A misspelled member name therefore fails with a runtime exception
    ''' rather than a compile error.
    ''' </summary>
    Friend ColorResolver As Object = New ToolStripColorResolver

    ''' <summary>
    ''' Builds the result in two passes. First the plain startColor-to-endColor gradient is painted
    ''' into a 1-pixel-wide bitmap as tall as bounds. Then three rows of that bitmap are sampled to
    ''' build a four-stop blend that replaces the linear gradient. The caller owns the returned
    ''' brush and must dispose it, while the scratch bitmap and Graphics are released here.
    ''' bounds.Height must be positive, since a Bitmap cannot be created with zero height.
    ''' </summary>
    Friend Function CreateVerticalGradientBrush(ByVal bounds As Rectangle, ByVal startColor As Color, ByVal endColor As Color) As LinearGradientBrush
        Dim brush As New LinearGradientBrush(bounds, startColor, endColor, LinearGradientMode.Vertical)
        Dim bmp As New Bitmap(1, bounds.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        ' Shifts drawing up by bounds.Y so that the fill below lands on bitmap row 0. The fill is
        ' placed at bounds.Y to line up with the brush's own coordinates. Without the shift, a
        ' positive bounds.Y would paint past the bitmap's bottom and leave the sampled rows blank.
        g.TranslateTransform(0, -bounds.Y)
        g.FillRectangle(brush, New Rectangle(0, bounds.Y, 1, bounds.Height))
        ' The four stops are sampled from the painted strip. For example, with bounds.Height = 90
        ' the code reads rows 0, 30 (CInt(90/3)) and 89. CInt rounds the Double quotient to the
        ' nearest integer, so a height of 2 samples row 1 for the one-third color, and a height of
        ' 1 reads row 0 for every stop.
        Dim blend As New ColorBlend(4)
        blend.Colors(0) = bmp.GetPixel(0, 0)
        blend.Colors(1) = bmp.GetPixel(0, CInt(bmp.Height / 3))
        blend.Colors(2) = bmp.GetPixel(0, bmp.Height - 1)
        blend.Colors(3) = bmp.GetPixel(0, CInt(bmp.Height / 3))
        ' Positions 1 and 2 are equal. The blend runs from the top color to the one-third color
        ' over the first 33.5%, jumps straight to the bottom color at that point, then fades from
        ' the bottom color back to the one-third color at the end. The result is a hard band edge
        ' rather than a smooth ramp.
        blend.Positions(0) = 0.0F
        blend.Positions(1) = 0.335F
        blend.Positions(2) = 0.335F
        blend.Positions(3) = 1.0F
        ' Assigning InterpolationColors overrides the two-color gradient the brush was created
        ' with, so startColor and endColor reach the result only through the sampled pixels.
        brush.InterpolationColors = blend
        g.Dispose()
        bmp.Dispose()
        Return brush
    End Function

    Friend Partial Class ToolStripColorResolver

        Public Sub New()
            Initialize(Me)
        End Sub

        ''' <summary>
        ''' Each Get method below has the same shape. System returns a fixed system or named color,
        ''' Professional returns a ProfessionalColors entry or a fixed color, and any other mode,
        ''' such as Custom or ManagerRenderMode, returns baseColor untouched. Here System gives
        ''' Transparent and Professional gives the tool strip gradient's end color.
        ''' </summary>
        Public Function GetMenuColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return Color.Transparent
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return ProfessionalColors.ToolStripGradientEnd
            Else
                Return baseColor
            End If
        End Function

        ''' <summary>
        ''' Pairs with GetMenuColor: both give Transparent in System mode, but this one takes the
        ''' gradient's begin color in Professional mode.
        ''' </summary>
        Public Function GetToolStripColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return Color.Transparent
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return ProfessionalColors.ToolStripGradientBegin
            Else
                Return baseColor
            End If
        End Function

        Public Function GetGripColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.ControlDarkDark
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return ProfessionalColors.GripDark
            Else
                Return baseColor
            End If
        End Function

        Public Function GetSeparatorColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.ControlDark
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return ProfessionalColors.SeparatorDark
            Else
                Return baseColor
            End If
        End Function

        Public Function GetButtonColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.ButtonHighlight
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return ProfessionalColors.ButtonSelectedGradientBegin
            Else
                Return baseColor
            End If
        End Function

        ''' <summary>
        ''' Shares the System result ButtonHighlight with GetButtonColor. Only Professional mode
        ''' tells pressed from button apart, using the selected gradient's end rather than its
        ''' begin.
        ''' </summary>
        Public Function GetPressedColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.ButtonHighlight
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return ProfessionalColors.ButtonSelectedGradientEnd
            Else
                Return baseColor
            End If
        End Function

        Public Function GetCheckedColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.HotTrack
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return ProfessionalColors.ButtonPressedBorder
            Else
                Return baseColor
            End If
        End Function

        Public Function GetOverflowColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.Control
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return ProfessionalColors.MenuItemPressedGradientBegin
            Else
                Return baseColor
            End If
        End Function

        ''' <summary>
        ''' In System mode this returns the same Control color as GetOverflowColor,
        ''' GetHighlightColor and GetGradientColor, so those four lookups cannot be told apart by
        ''' color in that mode.
        ''' </summary>
        Public Function GetTextColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.Control
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return ProfessionalColors.MenuItemPressedGradientEnd
            Else
                Return baseColor
            End If
        End Function

        Public Function GetHighlightColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.Control
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return ProfessionalColors.ToolStripDropDownBackground
            Else
                Return baseColor
            End If
        End Function

        Public Function GetGradientColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.Control
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return ProfessionalColors.ToolStripGradientMiddle
            Else
                Return baseColor
            End If
        End Function

        ''' <summary>
        ''' This lookup, along with the drop-down, selected and arrow lookups below, returns
        ''' Transparent in both System and Professional modes. Only another render mode lets
        ''' baseColor show through.
        ''' </summary>
        Public Function GetBorderColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return Color.Transparent
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return Color.Transparent
            Else
                Return baseColor
            End If
        End Function

        Public Function GetDropDownColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return Color.Transparent
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return Color.Transparent
            Else
                Return baseColor
            End If
        End Function

        ''' <summary>
        ''' Professional mode returns a fixed named color here and in GetBackgroundColor, not a
        ''' ProfessionalColors entry.
        ''' </summary>
        Public Function GetImageColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.ButtonHighlight
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return Color.WhiteSmoke
            Else
                Return baseColor
            End If
        End Function

        Public Function GetSelectedColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return Color.Transparent
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return Color.Transparent
            Else
                Return baseColor
            End If
        End Function

        Public Function GetArrowColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return Color.Transparent
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return Color.Transparent
            Else
                Return baseColor
            End If
        End Function

        Public Function GetBackgroundColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.ButtonHighlight
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return Color.LightGray
            Else
                Return baseColor
            End If
        End Function

        ''' <summary>
        ''' Unlike most lookups above, Disabled and Margin give a system color in System mode but
        ''' Transparent in Professional mode.
        ''' </summary>
        Public Function GetDisabledColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.ControlDark
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return Color.Transparent
            Else
                Return baseColor
            End If
        End Function

        Public Function GetMarginColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.GrayText
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return Color.Transparent
            Else
                Return baseColor
            End If
        End Function

        ''' <summary>
        ''' Shadow, icon and focus all give Color.Gray in Professional mode, so only System mode
        ''' separates them.
        ''' </summary>
        Public Function GetShadowColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.HotTrack
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return Color.Gray
            Else
                Return baseColor
            End If
        End Function

        Public Function GetIconColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.ControlText
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return Color.Gray
            Else
                Return baseColor
            End If
        End Function

        Public Function GetFocusColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.GrayText
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return Color.Gray
            Else
                Return baseColor
            End If
        End Function

        ''' <summary>
        ''' Professional mode yields Firebrick, while System mode gives ControlText, the same as
        ''' GetIconColor.
        ''' </summary>
        Public Function GetAccentColor(ByVal renderMode As ToolStripRenderMode, ByVal baseColor As Color) As Color
            If renderMode = ToolStripRenderMode.System Then
                Return SystemColors.ControlText
            ElseIf renderMode = ToolStripRenderMode.Professional Then
                Return Color.Firebrick
            Else
                Return baseColor
            End If
        End Function

    End Class
End Module
End Namespace
