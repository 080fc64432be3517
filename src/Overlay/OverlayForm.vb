' Draws a translucent frame as a layered, click-through window that sits 5 pixels outside a host
' form on every side and follows the host. The constructor copies the host's placement and
' appearance and subscribes to its location, size and visibility events. It then renders the frame
' once and applies the click-through extended style. Moving the host only repositions the overlay,
' while resizing re-renders the frame at the new size, because the layered bitmap has to match the
' window's dimensions.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Namespace Overlay
    Friend Class OverlayForm

        Partial Friend Class HandleStyler
            ''' <summary>
            ''' Passes each new instance to RegisterInstance.
            ''' </summary>
            Public Sub New()
                RegisterInstance(Me)
            End Sub

            ''' <summary>
            ''' Reads the window's style (index -16) through the control's handle and writes it back
            ''' with two extra bits ORed in, so existing style bits are kept.
            ''' </summary>
            Public Shared Sub AddWindowStyleFlags(window As Object)
                Dim style As Integer = ae.NativeMethods.GetWindowLong(New HandleRef(window, DirectCast(window, Control).Handle).Handle, -16)
                ae.NativeMethods.SetWindowLong(New HandleRef(window, DirectCast(window, Control).Handle).Handle, -16, style Or 524288 Or 131072)
            End Sub
        End Class

        Private hostForm As Form

        ''' <summary>
        ''' The window is offset by -5 and grown by 10 so the frame overlaps the host by 5 pixels
        ''' per side, e.g. a host at (100,200) sized 400x300 yields an overlay at (95,195) sized
        ''' 410x310.
        ''' </summary>
        Public Sub New(host As ab.BaseForm)
            RegisterForm(Me)
            hostForm = host
            InitializeComponent()
            Me.TopMost = host.TopMost
            host.BringToFront()
            Me.ShowInTaskbar = False
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.Location = New Point(host.Location.X - 5, host.Location.Y - 5)
            Me.Icon = host.Icon
            Me.ShowIcon = host.ShowIcon
            Me.Width = host.Width + 10
            Me.Height = host.Height + 10
            Me.Text = host.Text
            AddHandler host.LocationChanged, AddressOf OnHostLocationChanged
            AddHandler host.SizeChanged, AddressOf OnHostSizeChanged
            AddHandler host.VisibleChanged, AddressOf OnHostVisibleChanged
            UpdateLayeredBitmap()
            MakeClickThrough()
        End Sub

        ''' <summary>
        ''' Repeats the constructor's setup against hostForm, so calling it on an already attached
        ''' overlay subscribes each host handler a second time and every host event then runs twice.
        ''' </summary>
        Private Sub AttachToHost()
            Me.TopMost = hostForm.TopMost
            hostForm.BringToFront()
            Me.ShowInTaskbar = False
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.Location = New Point(hostForm.Location.X - 5, hostForm.Location.Y - 5)
            Me.Icon = hostForm.Icon
            Me.ShowIcon = hostForm.ShowIcon
            Me.Width = hostForm.Width + 10
            Me.Height = hostForm.Height + 10
            Me.Text = hostForm.Text
            AddHandler hostForm.LocationChanged, AddressOf OnHostLocationChanged
            AddHandler hostForm.SizeChanged, AddressOf OnHostSizeChanged
            AddHandler hostForm.VisibleChanged, AddressOf OnHostVisibleChanged
            UpdateLayeredBitmap()
            MakeClickThrough()
        End Sub

        Protected Overrides ReadOnly Property CreateParams() As CreateParams
            Get
                Dim cp As CreateParams = MyBase.CreateParams
                ' ORs in the layered extended style at creation time, which UpdateLayeredWindow
                ' requires.
                cp.ExStyle = cp.ExStyle Or 524288
                Return cp
            End Get
        End Property

        Private Sub ConfigureStyles()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.OptimizedDoubleBuffer, True)
            UpdateStyles()
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        End Sub

        ''' <summary>
        ''' Only repositions the window, since the layered content keeps the bitmap last supplied to
        ''' UpdateLayeredWindow.
        ''' </summary>
        Private Sub OnHostLocationChanged(sender As Object, e As EventArgs)
            Me.Location = New Point(hostForm.Left - 5, hostForm.Top - 5)
        End Sub

        Private Sub OnHostSizeChanged(sender As Object, e As EventArgs)
            Me.Width = hostForm.Width + 10
            Me.Height = hostForm.Height + 10
            UpdateLayeredBitmap()
        End Sub

        Private Sub OnHostVisibleChanged(sender As Object, e As EventArgs)
            Me.Visible = hostForm.Visible
        End Sub

        ''' <summary>
        ''' Overwrites extended style -20 with 524320, which is the layered bit 524288 plus 32, so
        ''' mouse input passes through to windows beneath.
        ''' </summary>
        Private Sub MakeClickThrough()
            Dim exStyle As Integer = ae.NativeMethods.GetWindowLong(Me.Handle, -20)
            Dim result As Integer = ae.NativeMethods.SetWindowLong(Me.Handle, -20, 524320)
        End Sub

        ''' <summary>
        ''' Renders the frame into a 32-bit bitmap the size of the host plus 10, checks that it has
        ''' a canonical alpha format, and then hands it to UpdateLayeredWindow through a memory DC.
        ''' </summary>
        Public Sub UpdateLayeredBitmap()
            Dim img As Bitmap = New Bitmap(hostForm.Width + 10, hostForm.Height + 10)
            Dim border As Rectangle = New Rectangle(20, 20, 20, 20)
            Dim g As Graphics = Graphics.FromImage(img)
            g.SmoothingMode = SmoothingMode.HighQuality
            g.PixelOffsetMode = PixelOffsetMode.HighQuality
            Global.ImageLayout.LayoutHelper.DrawBorderedImage(g, Global.Properties.Resources2.GetImage3736(), Me.ClientRectangle, Rectangle.FromLTRB(border.X, border.Y, border.Width, border.Height), 1, 1)
            g.Dispose()
            Dim invalidFormat As Boolean = Not Image.IsCanonicalPixelFormat(img.PixelFormat) Or Not Image.IsAlphaPixelFormat(img.PixelFormat)
            If invalidFormat Then
                Throw New ApplicationException(Localization.StringTable.acbo(10554))
            End If
            Dim oldBitmap As IntPtr = IntPtr.Zero
            Dim screenDc As IntPtr = ae.NativeMethods.GetDC(IntPtr.Zero)
            Dim hBitmap As IntPtr = IntPtr.Zero
            Dim memDc As IntPtr = ae.NativeMethods.CreateCompatibleDC(screenDc)
            Try
                ' Destination is the overlay's own position and size, so each update also places
                ' the window.
                Dim ptDst As New ae.NativeMethods.POINT(Me.Left, Me.Top)
                Dim windowSize As New ae.NativeMethods.SIZE(Me.Width, Me.Height)
                Dim blend As New ae.NativeMethods.BLENDFUNCTION()
                Dim ptSrc As New ae.NativeMethods.POINT(0, 0)
                ' A fully transparent background colour keeps the per-pixel alpha in the GDI
                ' bitmap.
                hBitmap = img.GetHbitmap(Color.FromArgb(0))
                oldBitmap = ae.NativeMethods.SelectObject(memDc, hBitmap)
                blend.BlendOp = 0
                blend.SourceConstantAlpha = Byte.Parse(Localization.StringTable.acbo(10598))
                ' AlphaFormat 1 and flag 2 tell UpdateLayeredWindow to use per-pixel alpha
                ' combined with SourceConstantAlpha.
                blend.AlphaFormat = 1
                blend.BlendFlags = 0
                ae.NativeMethods.UpdateLayeredWindow(Me.Handle, screenDc, ptDst, windowSize, memDc, ptSrc, 0, blend, 2)
            Finally
                ' The previous bitmap is selected back into memDc before hBitmap is deleted, and
                ' the DCs are released with the calls matching how each was obtained.
                If hBitmap <> IntPtr.Zero Then
                    ae.NativeMethods.SelectObject(memDc, oldBitmap)
                    ae.NativeMethods.DeleteObject(hBitmap)
                End If
                ae.NativeMethods.ReleaseDC(IntPtr.Zero, screenDc)
                ae.NativeMethods.DeleteDC(memDc)
                img.Dispose()
            End Try
        End Sub

        Private Sub OverlayForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        End Sub
    End Class
End Namespace
