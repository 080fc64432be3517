Imports System.Runtime.InteropServices

Namespace ae
    ''' <summary>
    ''' The Windows calls of Overlay.OverlayForm's layered drop-shadow window (user32 and gdi32).
    ''' They exist only on Windows: elsewhere the first call throws.
    ''' </summary>
    Friend Class lc
        ''' <summary>POINT.</summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure lf
            Public x As Integer
            Public y As Integer
            Public Sub New(ByVal x As Integer, ByVal y As Integer)
                Me.x = x
                Me.y = y
            End Sub
        End Structure

        ''' <summary>SIZE.</summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure ld
            Public cx As Integer
            Public cy As Integer
            Public Sub New(ByVal cx As Integer, ByVal cy As Integer)
                Me.cx = cx
                Me.cy = cy
            End Sub
        End Structure

        ''' <summary>BLENDFUNCTION: BlendOp, BlendFlags, SourceConstantAlpha, AlphaFormat.</summary>
        <StructLayout(LayoutKind.Sequential, Pack:=1)>
        Public Structure le
            Public fcs As Byte
            Public fct As Byte
            Public fcu As Byte
            Public fcv As Byte
        End Structure

        Public Declare Auto Function fbz Lib "user32" Alias "GetWindowLong" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
        Public Declare Auto Function fca Lib "user32" Alias "SetWindowLong" (ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
        Public Declare Function fcc Lib "user32" Alias "GetDC" (ByVal hWnd As IntPtr) As IntPtr
        Public Declare Function fce Lib "user32" Alias "ReleaseDC" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
        Public Declare Function fch Lib "user32" Alias "UpdateLayeredWindow" (ByVal hwnd As IntPtr, ByVal hdcDst As IntPtr, ByRef pptDst As lf, ByRef psize As ld, ByVal hdcSrc As IntPtr, ByRef pptSrc As lf, ByVal crKey As Integer, ByRef pblend As le, ByVal dwFlags As Integer) As Integer
        Public Declare Function fcb Lib "gdi32" Alias "CreateCompatibleDC" (ByVal hDC As IntPtr) As IntPtr
        Public Declare Function fcd Lib "gdi32" Alias "SelectObject" (ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr
        Public Declare Function fcg Lib "gdi32" Alias "DeleteObject" (ByVal hObject As IntPtr) As Integer
        Public Declare Function fcf Lib "gdi32" Alias "DeleteDC" (ByVal hdc As IntPtr) As Integer
    End Class
End Namespace
