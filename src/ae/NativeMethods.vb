Imports System.Runtime.InteropServices

Namespace ae
    ''' <summary>
    ''' The Windows calls of Overlay.OverlayForm's layered drop-shadow window (user32 and gdi32).
    ''' They exist only on Windows: elsewhere the first call throws.
    ''' </summary>
    Friend Class NativeMethods
        ''' <summary>
        ''' Sequential layout keeps x before y in native order, so the structure can be passed by
        ''' reference where a POINT pointer is expected.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure POINT
            Public x As Integer
            Public y As Integer
            Public Sub New(ByVal x As Integer, ByVal y As Integer)
                Me.x = x
                Me.y = y
            End Sub
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Public Structure SIZE
            Public cx As Integer
            Public cy As Integer
            Public Sub New(ByVal cx As Integer, ByVal cy As Integer)
                Me.cx = cx
                Me.cy = cy
            End Sub
        End Structure

        ''' <summary>
        ''' Pack 1 keeps the four bytes contiguous with no padding, matching the native four-byte
        ''' blend structure.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, Pack:=1)>
        Public Structure BLENDFUNCTION
            Public BlendOp As Byte
            Public BlendFlags As Byte
            ''' <summary>
            ''' This value scales the opacity of the whole bitmap; 255 leaves the per-pixel alpha
            ''' unchanged.
            ''' </summary>
            Public SourceConstantAlpha As Byte
            Public AlphaFormat As Byte
        End Structure

        ''' <summary>
        ''' The Integer argument and result carry 32-bit window values, such as the extended style;
        ''' nIndex picks which one.
        ''' </summary>
        Public Declare Auto Function GetWindowLong Lib "user32" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
        Public Declare Auto Function SetWindowLong Lib "user32" (ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
        ''' <summary>
        ''' Each device context taken with GetDC must be handed back with ReleaseDC for the same
        ''' window.
        ''' </summary>
        Public Declare Function GetDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
        Public Declare Function ReleaseDC Lib "user32" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
        ''' <summary>
        ''' A nonzero result means success; the ByRef structures are marshalled as pointers.
        ''' </summary>
        Public Declare Function UpdateLayeredWindow Lib "user32" (ByVal hwnd As IntPtr, ByVal hdcDst As IntPtr, ByRef pptDst As POINT, ByRef psize As SIZE, ByVal hdcSrc As IntPtr, ByRef pptSrc As POINT, ByVal crKey As Integer, ByRef pblend As BLENDFUNCTION, ByVal dwFlags As Integer) As Integer
        Public Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hDC As IntPtr) As IntPtr
        ''' <summary>
        ''' This returns the object it replaced, which must be selected back before DeleteObject and
        ''' DeleteDC free the handles.
        ''' </summary>
        Public Declare Function SelectObject Lib "gdi32" (ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr
        Public Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Integer
        Public Declare Function DeleteDC Lib "gdi32" (ByVal hdc As IntPtr) As Integer
    End Class
End Namespace
