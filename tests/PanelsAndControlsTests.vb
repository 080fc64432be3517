Imports System.IO
Imports System.Reflection
Imports Newtonsoft.Json.Linq

' The route and place panels, the small controls, dialogs and helpers, each driven
' through its own members the way a host window would.
Public Class PanelsAndControlsTests

    ' Raises a control's event the way Windows Forms does, through its protected On... method.
    Private Shared Sub Raise(ByVal target As Object, ByVal onMethod As String, ByVal e As EventArgs)
        ' GetMethod looks the handler up by its name and by the exact runtime type of e, so the
        ' args object must be of the type the On method declares: MouseEventArgs for OnMouseMove,
        ' KeyPressEventArgs for OnKeyPress, plain EventArgs.Empty for OnClick or OnMouseEnter. If
        ' no method matches, GetMethod returns Nothing and the Invoke call fails with a
        ' NullReferenceException rather than a clear message.
        target.GetType().GetMethod(onMethod, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
    End Sub

    ''' <summary>
    ''' One left-button press with a click count of one and no wheel delta. It serves as the args
    ''' for mouse down, move, up and click alike, since the controls under test only read the button
    ''' and the position.
    ''' </summary>
    Private Shared Function Left(ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    Private Shared Function Field(ByVal target As Object, ByVal name As String) As Object
        ' The target may be a Type, in which case the field is read as a static one with no
        ' instance. Only non-public fields are searched, so a public field name returns Nothing
        ' here.
        Dim t As Type = If(TypeOf target Is Type, DirectCast(target, Type), target.GetType())
        Return t.GetField(name, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic).GetValue(If(TypeOf target Is Type, Nothing, target))
    End Function

    ' Paints a control into a bitmap through its own OnPaint.
    Private Shared Function Paint(ByVal ctl As Control) As Bitmap
        ' The bitmap matches the control's current size, so a control must be sized before it is
        ' painted.
        Dim bmp As New Bitmap(ctl.Width, ctl.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            ' Pre-filling with white means any pixel the control leaves unpainted reads as white
            ' rather than transparent black.
            g.Clear(Color.White)
            ' OnPaint is called directly with the whole client area as the clip, so no window
            ' handle or visible form is needed for controls that paint only through this path.
            Raise(ctl, "OnPaint", New PaintEventArgs(g, New Rectangle(0, 0, ctl.Width, ctl.Height)))
        End Using
        Return bmp
    End Function

    ' Shows a MessageDialog and hands its window to act once it is on screen.
    Private Shared Function ShowDialogAndAct(ByVal show As Func(Of DialogResult), ByVal act As Action(Of Form)) As DialogResult
        ' The timer ticks on this thread inside the modal loop that show() runs, so it can reach
        ' the dialog while Show is still blocked.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' The dialog is found through MessageDialog's static _WinMsg field,
                               ' because the modal call returns nothing until it closes. The timer
                               ' keeps polling until that window is visible.
                               Dim f = TryCast(Field(GetType(App.Dialogs.MessageDialog), "_WinMsg"), Form)
                               If f IsNot Nothing AndAlso f.Visible Then
                                   ' Stopping before act makes sure act runs only once, even if
                                   ' act itself pumps messages or the dialog stays open.
                                   t.Stop()
                                   act(f)
                               End If
                           End Sub
        t.Start()
        Try
            ' If the dialog never becomes visible, act never runs and show() blocks until
            ' something else closes it.
            Return show()
        Finally
            ' The timer is disposed even when show() throws, so a failed test leaves no poller
            ' behind to touch the next test's dialog.
            t.Dispose()
        End Try
    End Function

    ' ---- the small controls, dialogs and helpers ----

    <Fact>
    Public Sub MessageDialog_ButtonClosesAndAnswers_ClosingWithoutButtonAnswersCancel()
        ' The dialog has exactly one button (Single would throw otherwise), and clicking it makes
        ' Show return OK.
        Dim answer = ShowDialogAndAct(Function() App.Dialogs.MessageDialog.Show("消息", "标题", MessageBoxIcon.Information),
                                      Sub(f) f.Controls.OfType(Of Button)().Single().PerformClick())
        Assert.Equal(DialogResult.OK, answer)

        ' Closed without a button (Alt+F4): Cancel, not the previous dialog's OK. Empty text keeps
        ' the 300 x 135 minimum.
        Dim size As Size
        ' This call uses the overload without an icon. The size is captured inside act, before
        ' Close, while the window is still on screen.
        answer = ShowDialogAndAct(Function() App.Dialogs.MessageDialog.Show("", ""),
                                  Sub(f)
                                      size = f.Size
                                      f.Close()
                                  End Sub)
        Assert.Equal(DialogResult.Cancel, answer)
        Assert.Equal(New Size(300, 135), size)
    End Sub

    <Fact>
    Public Sub TokenMatcher_MatchesWholeTokensExactly()
        ' Tokens are compared exactly and case-sensitively against the comma-separated list, so
        ' "B" does not match "b".
        Assert.True(App.Tokens.TokenMatcher.ContainsToken("b", "a,b,c", False))
        Assert.False(App.Tokens.TokenMatcher.ContainsToken("B", "a,b,c", False))
        ' The separator is a bare comma and nothing is trimmed, so " a" in "b, a" is not the token
        ' "a".
        Assert.False(App.Tokens.TokenMatcher.ContainsToken("a", "b, a", False))
        ' "ab" is not found in "a,b": the match is against whole tokens, not a substring of the
        ' joined text.
        Assert.False(App.Tokens.TokenMatcher.ContainsToken("ab", "a,b", False))
        ' With the last argument True the result is True even though "x" is absent from the list.
        Assert.True(App.Tokens.TokenMatcher.ContainsToken("x", "a,b", True))
    End Sub

    <Fact>
    Public Sub GradientHelper_TwoToneBrushAndToolStripColours()
        Dim bounds As New Rectangle(0, 0, 10, 30)
        ' The brush runs from pure red at the top towards blue at the bottom of a 30-pixel-high
        ' rectangle.
        Using brush = Rendering2.GradientHelper.CreateVerticalGradientBrush(bounds, Color.FromArgb(255, 0, 0), Color.FromArgb(0, 0, 255))
            Using bmp As New Bitmap(10, 30), g As Graphics = Graphics.FromImage(bmp)
                g.FillRectangle(brush, bounds)
                ' Top row is the start colour; the band edge at a third of the height is hard.
                Assert.True(bmp.GetPixel(5, 0).R > 200 AndAlso bmp.GetPixel(5, 0).B < 50)
                ' Rows 9 and 11 straddle row 10, a third of 30. A blue jump of more than 100
                ' across two rows shows a hard band edge rather than a smooth blend.
                Assert.True(bmp.GetPixel(5, 11).B - bmp.GetPixel(5, 9).B > 100)
            End Using
        End Using
        Dim resolver = Rendering2.GradientHelper.ColorResolver
        ' In System mode the menu colour is Transparent whatever colour is passed in.
        Assert.Equal(Color.Transparent, resolver.GetMenuColor(ToolStripRenderMode.System, Color.Red))
        ' In Professional mode the grip colour comes from ProfessionalColors.GripDark and the red
        ' argument is ignored.
        Assert.Equal(ProfessionalColors.GripDark, resolver.GetGripColor(ToolStripRenderMode.Professional, Color.Red))
        ' In ManagerRenderMode the colour passed in comes back unchanged.
        Assert.Equal(Color.Red, resolver.GetButtonColor(ToolStripRenderMode.ManagerRenderMode, Color.Red))
    End Sub

    <Fact>
    Public Sub HighlightTabControl_PaintsTheHoveredTabBlue()
        ' The form is shown so the tab control has a handle; GetTabRect needs one to report real
        ' tab positions.
        Using f As New Form With {.Size = New Size(400, 300)}, tabs As New App.Controls.HighlightTabControl With {.Dock = DockStyle.Fill}
            tabs.TabPages.Add("一")
            tabs.TabPages.Add("二")
            f.Controls.Add(tabs)
            f.Show()
            Dim second = tabs.GetTabRect(1)
            ' A move with no button pressed, five pixels inside the second tab, marks that tab as
            ' hovered.
            Raise(tabs, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, second.X + 5, second.Y + 5, 0))
            Using bmp = Paint(tabs)
                ' Sampling three pixels in from the tab's corner reads the tab's fill rather than
                ' its border. The hovered tab is RGB(51,133,255).
                Assert.Equal(Color.FromArgb(51, 133, 255).ToArgb(), bmp.GetPixel(second.X + 3, second.Y + 3).ToArgb())
                Dim first = tabs.GetTabRect(0)
                ' The tab that is not hovered keeps the dark RGB(37,37,37) fill.
                Assert.Equal(Color.FromArgb(37, 37, 37).ToArgb(), bmp.GetPixel(first.X + 3, first.Y + 3).ToArgb())
            End Using
            ' Leaving the control clears the hover, so the second tab goes back to the dark fill
            ' on the next paint.
            Raise(tabs, "OnMouseLeave", EventArgs.Empty)
            Using bmp = Paint(tabs)
                Assert.Equal(Color.FromArgb(37, 37, 37).ToArgb(), bmp.GetPixel(second.X + 3, second.Y + 3).ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub HoverLabelButton_SwapsImagesShowsCaptionAndTaps()
        Dim normal As New Bitmap(4, 4), hover As New Bitmap(4, 4), pressed As New Bitmap(4, 4)
        Using f As New Form, b As New App.Controls3.HoverLabelButton
            b.SetNormalImage(normal)
            b.SetHoverImage(hover)
            b.SetPressedImage(pressed)
            b.SetCaption("新建")
            Dim taps As Integer
            b.AddTappedHandler(Sub(s, e) taps += 1)
            f.Controls.Add(b)
            f.Show()
            ' Its own drawing styles are set once it loads.
            Dim getStyle = GetType(Control).GetMethod("GetStyle", BindingFlags.Instance Or BindingFlags.NonPublic)
            ' The style is checked after Show, because the button sets OptimizedDoubleBuffer only
            ' once it loads.
            Assert.True(CBool(getStyle.Invoke(b, New Object() {ControlStyles.OptimizedDoubleBuffer})))
            Raise(b, "OnPaint", New PaintEventArgs(b.CreateGraphics(), b.ClientRectangle))
            Assert.Equal("新建", b.Label1.Text)
            ' Mouse events on the child Label1 drive the button's background image, so the label
            ' covering the button does not block hover.
            Raise(b.Label1, "OnMouseEnter", EventArgs.Empty)
            Assert.Same(hover, b.BackgroundImage)
            Raise(b.Label1, "OnMouseLeave", EventArgs.Empty)
            Assert.Same(normal, b.BackgroundImage)
            ' SetIsHovered(True) switches the background to the pressed image, not the hover
            ' image.
            b.SetIsHovered(True)
            Assert.Same(pressed, b.BackgroundImage)
            ' A click on Label1 counts as one tap on the button.
            Raise(b.Label1, "OnClick", EventArgs.Empty)
            Assert.Equal(1, taps)
        End Using
    End Sub

    <Fact>
    Public Sub ImageTile_SelectedTileKeepsItsActiveImage()
        Dim normal As New Bitmap(4, 4), hover As New Bitmap(4, 4), active As New Bitmap(4, 4)
        Using t As New App.Controls4.ImageTile
            t.SetNormalImage(normal)
            t.SetHoverImage(hover)
            t.SetActiveImage(active)
            Dim taps As Integer
            AddHandler t.Tapped, Sub(s, e) taps += 1
            ' No form is needed for this control; entering Label1 shows the hover image.
            Raise(t.Label1, "OnMouseEnter", EventArgs.Empty)
            Assert.Same(hover, t.BackgroundImage)
            t.SetSelected(True)
            ' While the tile is selected, leaving it shows the active image instead of falling
            ' back to the normal one.
            Raise(t.Label1, "OnMouseLeave", EventArgs.Empty)
            Assert.Same(active, t.BackgroundImage)
            ' Deselecting the tile restores the normal image at once, without waiting for a mouse
            ' event.
            t.SetSelected(False)
            Assert.Same(normal, t.BackgroundImage)
            ' A click on the inner Panel2 raises Tapped once.
            Raise(t.Panel2, "OnMouseClick", Left(1, 1))
            Assert.Equal(1, taps)
        End Using
    End Sub

    <Fact>
    Public Sub CalendarCard_ShowsCaptionIconAndStripColour()
        Dim icon As New Bitmap(16, 16)
        Using c As New CalendarWidgets.CalendarCard
            c.Caption = "今日"
            c.Icon = icon
            c.TextColor = Color.FromArgb(200, 30, 30)
            ' Caption goes to Label1 and Icon becomes Panel3's background image.
            Assert.Equal("今日", c.Label1.Text)
            Assert.Same(icon, c.Panel3.BackgroundImage)
            Using bmp = Paint(c.Panel1)
                ' TextColor fills Panel1, sampled at its centre.
                Assert.Equal(Color.FromArgb(200, 30, 30).ToArgb(), bmp.GetPixel(c.Panel1.Width \ 2, c.Panel1.Height \ 2).ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ImageButtonPanel_EnterAndButtonAskForAnUpdate()
        Using f As New Form, p As New AppControls.ImageButtonPanel
            f.Controls.Add(p)
            f.Show()
            Dim values As New List(Of String)
            ' GetValue is read inside the handler, so each entry records the text at the moment of
            ' the request.
            AddHandler p.UpdateRequested, Sub() values.Add(p.GetValue())
            p.FocusInput()
            p.SetValue("上海")
            Dim enter As New KeyPressEventArgs(ChrW(13))
            ' Enter, as character 13, asks for an update and is marked handled so the text box
            ' does not process it further.
            Raise(p.MyTextBox1, "OnKeyPress", enter)
            Assert.True(enter.Handled)
            ' An ordinary key such as "a" raises no update, which is why only two values are
            ' collected in the end.
            Raise(p.MyTextBox1, "OnKeyPress", New KeyPressEventArgs("a"c))
            ' Clicking PngButton1 asks for an update a second time.
            Raise(p.PngButton1, "OnMouseClick", Left(2, 2))
            Assert.Equal(2, values.Count)
            Assert.Equal("上海", values(0))
        End Using
    End Sub

    <Fact>
    Public Sub ResizableLabel_DragMovesAndCornerDragResizesWithAMinimum()
        Using f As New Form With {.Size = New Size(400, 300)}, l As New ResizableLabels.ResizableLabel With {.Location = New Point(50, 50)}
            f.Controls.Add(l)
            ' A drag from the inside moves it.
            Raise(l, "OnMouseDown", Left(10, 10))
            ' The label moves by the pointer's delta from the press point: (15,12) minus (10,10)
            ' is (5,2), and (50,50) plus (5,2) gives (55,52).
            Raise(l, "OnMouseMove", Left(15, 12))
            Assert.Equal(New Point(55, 52), l.Location)
            Raise(l, "OnMouseUp", Left(15, 12))
            ' The lower-right corner band resizes it; a side never drops to 10 or less.
            Raise(l, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 127, 22, 0))
            Assert.Equal(ResizableLabels.ResizeMode.BottomRight, l.GetResizeMode())
            Raise(l, "OnMouseDown", Left(127, 22))
            ' The drag goes 20 pixels right and 20 up, so the width grows while the height
            ' shrinks. The asserted 150 x 25 checks both directions at once.
            Raise(l, "OnMouseMove", Left(147, 2))
            Assert.Equal(New Size(150, 25), l.Size)
            Raise(l, "OnMouseUp", Left(147, 2))
            ' Releasing the button ends the resize: the mode returns to None and the cursor shows
            ' the move cursor.
            Assert.Equal(ResizableLabels.ResizeMode.None, l.GetResizeMode())
            Assert.Equal(Cursors.SizeAll, l.Cursor)
        End Using
    End Sub

    <Fact>
    Public Sub ShadedButtonControl_DrawsArrowOrCross()
        Using b As New ShadedControls.ShadedButtonControl With {.Size = New Size(21, 21), .ForeColor = Color.Black}
            ' Glyph origin is (5, 6): DropDown fills a bar on rows 6-7, the cross leaves (10, 6) empty.
            b.DrawStyle = ShadedControls.ShadeStyle.DropDown
            Using bmp = Paint(b)
                ' DropDown paints (10,6) in the fore colour.
                Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(10, 6).ToArgb())
            End Using
            b.DrawStyle = ShadedControls.ShadeStyle.Close
            Using bmp = Paint(b)
                ' The cross leaves (10,6) unpainted but covers (10,10), five pixels down from its
                ' origin.
                Assert.NotEqual(Color.Black.ToArgb(), bmp.GetPixel(10, 6).ToArgb())
                Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(10, 10).ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PreviewBrowser_OpensPagesThroughOneLocalServerLimitedToItsFolder()
        ' Each run uses its own temporary root, so the server's folder check is tested against a
        ' fresh path.
        Dim root = Path.Combine(Path.GetTempPath(), "preview" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        Using b As New Preview.PreviewBrowser
            b.OpenPage("<p>报价</p>", root)
            Dim server = Field(b, "webserver")
            ' The server's port is read from its private field and falls between 48888 and 65535.
            Dim port = CInt(Field(server, "port"))
            Assert.InRange(port, 48888, 65535)
            Assert.Equal(New Uri("http://localhost:" & port & "/"), server.GetBaseUri)
            ' A second page reuses the same server instance and replaces the HTML it serves,
            ' rather than starting another server.
            b.OpenPage("<p>运单</p>", root)
            Assert.Same(server, Field(b, "webserver"))
            Assert.Equal("<p>运单</p>", Field(server, "htmlone"))

            Dim inside = server.GetType().GetMethod("IsInsideRoot", BindingFlags.Instance Or BindingFlags.NonPublic)
            ' A file under a subfolder of the root counts as inside.
            Assert.True(CBool(inside.Invoke(server, New Object() {Path.Combine(root, "img", "a.png")})))
            ' A path that climbs out through ".." is rejected, even though its text starts with
            ' the root.
            Assert.False(CBool(inside.Invoke(server, New Object() {Path.Combine(root, "..", "a.png")})))
            ' A sibling folder whose name only starts with the root's name ("root2") is rejected,
            ' so the check respects the separator and is not a plain text-prefix test.
            Assert.False(CBool(inside.Invoke(server, New Object() {root & "2" & Path.DirectorySeparatorChar & "a.png"})))
        End Using
    End Sub

    <Fact>
    Public Sub LayoutHelper_NineSliceKeepsCornersAndAligns()
        ' A 60 x 60 frame: red 20-pixel corners, blue elsewhere, drawn as OverlayForm draws its
        ' shadow, into 200 x 100 with 20-pixel margins.
        Using img As New Bitmap(60, 60), target As New Bitmap(200, 100)
            Using g As Graphics = Graphics.FromImage(img)
                g.Clear(Color.Blue)
                For Each corner In {New Point(0, 0), New Point(40, 0), New Point(0, 40), New Point(40, 40)}
                    g.FillRectangle(Brushes.Red, New Rectangle(corner, New Size(20, 20)))
                Next
            End Using
            Using g As Graphics = Graphics.FromImage(target)
                ' The margins are 20 on every side, which matches the 20-pixel red corners of the
                ' 60 x 60 source, so each corner is copied unscaled.
                Global.ImageLayout.LayoutHelper.DrawBorderedImage(g, img, New Rectangle(0, 0, 200, 100), Rectangle.FromLTRB(20, 20, 20, 20), 1, 1)
            End Using
            ' The corners keep their 20 pixels; the centre is stretched between them.
            For Each p In {New Point(5, 5), New Point(194, 5), New Point(5, 94), New Point(194, 94)}
                ' Points 5 pixels in from each corner of the 200 x 100 target fall within the
                ' 20-pixel corner squares.
                Assert.Equal(Color.Red.ToArgb(), target.GetPixel(p.X, p.Y).ToArgb())
            Next
            For Each p In {New Point(25, 25), New Point(100, 50), New Point(174, 74)}
                ' These points lie between the margins, where the blue edges and middle are
                ' stretched to fill the target.
                Assert.Equal(Color.Blue.ToArgb(), target.GetPixel(p.X, p.Y).ToArgb())
            Next
        End Using
        ' Only the width is aligned. With BottomRight, the 40-wide box ends at the rectangle's
        ' right edge (10+100=110), so X is 70, while Y and height stay those of the rectangle.
        Dim r = Global.ImageLayout.LayoutHelper.AlignHorizontally(New Size(40, 10), New Rectangle(10, 0, 100, 50), ContentAlignment.BottomRight)
        Assert.Equal(New Rectangle(70, 0, 40, 50), r)
        ' Only the height is aligned. With MiddleCenter, (50-10)/2 gives Y=20, while X and width
        ' stay the rectangle's 0 and 100.
        r = Global.ImageLayout.LayoutHelper.AlignVertically(New Size(40, 10), New Rectangle(0, 0, 100, 50), ContentAlignment.MiddleCenter)
        Assert.Equal(New Rectangle(0, 20, 100, 10), r)
    End Sub

    <Fact>
    Public Sub StringCipher_CombineValuesIsKeyedAndReversible()
        ' CombineValues is deterministic for the same pair of inputs, and its second argument acts
        ' as the key.
        Dim stored = aj.AppContext.CombineValues("密码123", "account")
        Assert.Equal(stored, aj.AppContext.CombineValues("密码123", "account"))
        Assert.NotEqual(stored, aj.AppContext.CombineValues("密码123", "other"))
        ' StringCipher built with the same key reverses CombineValues.
        Assert.Equal("密码123", New Crypto.StringCipher("account").Decrypt(stored))
        ' A different key does not return wrong text; the decryption throws a
        ' CryptographicException.
        Assert.ThrowsAny(Of System.Security.Cryptography.CryptographicException)(Function() New Crypto.StringCipher("other").Decrypt(stored))

        Dim cipher As New Crypto.StringCipher("unused")
        ' The DES hex result is uppercase hex only and round-trips when the same salt is passed
        ' both ways.
        Dim hex = cipher.EncryptDesHex("abc", "salt")
        Assert.Matches("^[0-9A-F]+$", hex)
        Assert.Equal("abc", cipher.DecryptDesHex(hex, "salt"))
    End Sub

    ' ---- the route and place panels ----

    Private Shared Function Places() As JArray
        ' Two places, each with a name and an address, feed both the panel and single-row tests.
        Return JArray.Parse("[{""name"":""仓库A"",""address"":""路1号""},{""name"":""仓库B"",""address"":""路2号""}]")
    End Function

    <Fact>
    Public Sub PlacesPanel_ListsPlacesFoldsAndReportsThePick()
        Using p As New PlacesUi.PlacesPanel With {.Type = cg.ItemKind.BUSINESS, .Title = "起点"}
            Dim picked As New List(Of String)
            AddHandler p.Place, Sub(name, kind) picked.Add(name & ":" & kind.ToString())
            ' Setting Token twice checks that the second list replaces the first rather than
            ' adding to it.
            p.Token = Places()
            p.Token = Places()
            ' A second list replaces the first.
            Dim rows = p.flpPlaces.Controls.OfType(Of Dashboard.InfoPanel)().ToList()
            Assert.Equal(2, rows.Count)
            ' Row indexes are 1-based and shown as text.
            Assert.Equal({"1", "2"}, rows.Select(Function(r) r.lblIndex.Text))
            Assert.Equal("仓库B", rows(1).lblName.Text)
            Assert.Equal("路2号", rows(1).lblAddress.Text)
            ' In a BUSINESS panel each row's action label reads "筛选".
            Assert.Equal("筛选", rows(1).lblSelect.Text)
            ' The panel starts folded at 50 pixels high.
            Assert.Equal(50, p.Height)
            Raise(p, "OnClick", EventArgs.Empty)
            ' Clicking the panel unfolds it to the header height plus the height of every row.
            Assert.Equal(50 + rows.Sum(Function(r) r.Height), p.Height)
            Raise(rows(1).lblSelect, "OnClick", EventArgs.Empty)
            ' Clicking a row's action label reports the row's name together with the panel's Type.
            Assert.Equal({"仓库B:BUSINESS"}, picked)
        End Using
    End Sub

    <Fact>
    Public Sub InfoPanel_DeliveryRowOffersRemoval()
        Using row As New Dashboard.InfoPanel With {.Type = cg.ItemKind.DELIVERY, .Level = 3}
            row.Payload = DirectCast(Places()(0), JObject)
            ' A DELIVERY row offers removal ("删除") and shows its Level as the index.
            Assert.Equal("删除", row.lblSelect.Text)
            Assert.Equal("3", row.lblIndex.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ImageLinkPanel_ShowsTitleAndReportsItsItem()
        Dim item As New bo.DataChangedArgs("货物详情", cg.ItemKind.File)
        Using f As New Form, link As New App.Widgets.ImageLinkPanel With {.Data = item}
            Dim seen As bo.DataChangedArgs = Nothing
            AddHandler link.ItemSelected, Sub(e) seen = e
            f.Controls.Add(link)
            ' The title is filled in on load, so OnLoad is raised by hand here.
            Raise(link, "OnLoad", EventArgs.Empty)
            Assert.Equal("货物详情", link.label1.Text)
            ' The title follows the row's width.
            Dim titleWidth = link.label1.Width
            link.Width += 100
            ' The title label keeps a fixed distance to the row's right edge, so it widens by the
            ' same 100 pixels.
            Assert.Equal(titleWidth + 100, link.label1.Width)
            Raise(link.label1, "OnClick", EventArgs.Empty)
            ' A click on the title hands back the same args object that was assigned to Data.
            Assert.Same(item, seen)
        End Using
    End Sub

    <Fact>
    Public Sub StepProgressPanel_AClickExpandsItAndHandsOnItsRoute()
        Using p As New Progress.StepProgressPanel
            Dim ready As Integer
            AddHandler p.ReportReady, Sub(r) ready += 1
            ' A Nothing report is accepted, and the click below still expands the panel and raises
            ' ReportReady.
            p.Report = Nothing
            Raise(p, "OnClick", EventArgs.Empty)
            Assert.True(p.Expanded)
            ' Expanded, the panel is 70 pixels high.
            Assert.Equal(70, p.Height)
            Assert.Equal(1, ready)
        End Using
    End Sub

    <Fact>
    Public Sub StepInfoPanel2_ShowsTheStepAndReportsHoverAndClick()
        Using s As New StepWizard2.StepInfoPanel
            Dim events As New List(Of String)
            AddHandler s.StepChanged, Sub(name, click) events.Add(name & ":" & click.ToString())
            s.Settings = JObject.Parse("{""StepName"":""s1"",""StepTitle"":""第 1 步: 装货"",""LeftSpotTitle"":""1""}")
            ' Spaces and the colon are stripped from StepTitle for display.
            Assert.Equal("第1步装货", s.lblStepInfo.Text)
            Raise(s.lblStepInfo, "OnMouseEnter", EventArgs.Empty)
            Raise(s.lblStepInfo, "OnClick", EventArgs.Empty)
            ' Hover reports the step name with False and a click reports it with True, in that
            ' order.
            Assert.Equal({"s1:False", "s1:True"}, events)
            ' LeftSpotTitle must parse as a number; "one" makes the assignment throw
            ' FormatException.
            Assert.Throws(Of FormatException)(Sub() s.Settings = JObject.Parse("{""StepName"":""s2"",""StepTitle"":""x"",""LeftSpotTitle"":""one""}"))
        End Using
    End Sub

    <Fact>
    Public Sub StepInfoPanel_TellsItsHostsUntilDetached()
        Using s As New StepWizard.StepInfoPanel
            ' SetStepDetail gives the name that every event carries.
            s.SetStepDetail("d1")
            Dim events As New List(Of String)
            Dim host As dn.StepChangedHandler = Sub(name, click) events.Add(name & ":" & click.ToString())
            s.AttachHost(host)
            Raise(s, "OnMouseEnter", EventArgs.Empty)
            Raise(s.lblStepInfo, "OnClick", EventArgs.Empty)
            s.DetachHost(host)
            ' After DetachHost the click reaches no host, so only the two earlier events are
            ' recorded.
            Raise(s, "OnClick", EventArgs.Empty)
            Assert.Equal({"d1:False", "d1:True"}, events)
        End Using
    End Sub

    <Fact>
    Public Sub StepsPanel_SelectsOnClickAndPassesOnItsLinkRows()
        Using p As New StepProgress.StepsPanel, source As New App.Widgets.ImageLinkPanel, target As New App.Widgets.ImageLinkPanel
            source.Data = New bo.DataChangedArgs("起点", cg.ItemKind.Folder)
            target.Data = New bo.DataChangedArgs("终点", cg.ItemKind.File)
            p.SetStepSource(source)
            p.SetStepTarget(target)
            Dim changed As New List(Of String)
            AddHandler p.StateChanged, Sub(e) changed.Add(e.GetTitle())
            Dim completed As Integer
            AddHandler p.Completed, Sub(r) completed += 1
            ' Clicks on the link rows' titles pass through the panel as StateChanged, in click
            ' order, carrying each row's title.
            Raise(target.label1, "OnClick", EventArgs.Empty)
            Raise(source.label1, "OnClick", EventArgs.Empty)
            Assert.Equal({"终点", "起点"}, changed)
            ' Clicking the panel itself selects it and raises Completed exactly once.
            Raise(p, "OnClick", EventArgs.Empty)
            Assert.True(p.GetSelected())
            Assert.Equal(1, completed)
        End Using
    End Sub

    <Fact>
    Public Sub StatusPanel_ReportsHoverAndClickUnderItsActionName()
        Using s As New Dashboard2.StatusPanel With {.ActionName = "start"}
            Dim events As New List(Of String)
            AddHandler s.Runner, Sub(name, click) events.Add(name & ":" & click.ToString())
            Raise(s, "OnMouseEnter", EventArgs.Empty)
            ' Hover paints the light blue RGB(235,241,251); leaving restores white.
            Assert.Equal(Color.FromArgb(235, 241, 251), s.BackColor)
            Raise(s, "OnMouseLeave", EventArgs.Empty)
            Raise(s, "OnClick", EventArgs.Empty)
            Assert.Equal({"start:False", "start:True"}, events)
            Assert.Equal(Color.White, s.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub TaxiTipPanel_HoverShowsTheTipOnTheWindow()
        Using f As New Form, holder As New Panel, t As New TaxiTips.TaxiTipPanel
            holder.Controls.Add(t)
            f.Controls.Add(holder)
            f.Show()
            Raise(t.lnkTaxiTip, "OnMouseEnter", EventArgs.Empty)
            Dim tip = DirectCast(Field(t, "tipLabel"), Label)
            ' The tip is re-parented to the top-level form rather than to the holder panel that
            ' directly contains the control.
            Assert.Same(f, tip.Parent)
            Assert.True(tip.Visible)
            Raise(t.lnkTaxiTip, "OnMouseLeave", EventArgs.Empty)
            Assert.False(tip.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub GroupedLabelPanel_ListsGroupsInOrderAndNotifiesItems()
        Using p As New GroupedLabels.GroupedLabelPanel
            Dim notified As New List(Of String)
            AddHandler p.Notified, Sub(text) notified.Add(text)
            p.Mode = GroupedLabels.ViewMode.dictionary
            p.Groups = New Dictionary(Of String, List(Of String)) From {{"b", New List(Of String) From {"x"}}, {"a", New List(Of String) From {"z", "y"}}}
            p.PopulateGroups()
            Dim labels = DirectCast(Field(p, "flpTable"), FlowLayoutPanel).Controls.OfType(Of Label)().ToList()
            ' In dictionary mode groups come out sorted by key ("a" before "b" despite insertion
            ' order), with items in their list order. Each header is prefixed with "【".
            Assert.Equal({"【a", "z", "y", "【b", "x"}, labels.Select(Function(l) l.Text))
            ' Clicking a group header sends no notification; only item labels, such as "y",
            ' notify.
            Raise(labels(0), "OnClick", EventArgs.Empty)
            Raise(labels(2), "OnClick", EventArgs.Empty)
            Assert.Equal({"y"}, notified)

            p.Mode = GroupedLabels.ViewMode.list
            ' In list mode the root's name is not shown. Its child becomes a header and the
            ' grandchild an item, and deeper levels ("too deep") are left out.
            p.SelectedNode = New GroupedLabels.GroupNode("root", New GroupedLabels.GroupNode("华东", New GroupedLabels.GroupNode("上海", New GroupedLabels.GroupNode("too deep"))))
            p.PopulateGroups()
            labels = DirectCast(Field(p, "flpTable"), FlowLayoutPanel).Controls.OfType(Of Label)().ToList()
            Assert.Equal({"【华东", "上海"}, labels.Select(Function(l) l.Text))
        End Using
    End Sub

    <Fact>
    Public Sub EntryDialog_OkWritesNameAndTooltipBack_CancelDoesNot()
        Dim pin As New Diagram.Shapes.NodeLabel With {.Name = "旧"}
        pin.SetTooltip("旧备注")
        Using d As New EntryDialogs.EntryDialog
            ' SetSelectedItem copies the pin's name and tooltip into the two boxes.
            d.SetSelectedItem(pin)
            Assert.Equal("旧", d.txtName.Text)
            Assert.Equal("旧备注", d.txtRemarks.Text)
            d.txtName.Text = "新"
            ' Cancel writes nothing back, even though the name box was already edited.
            Raise(d.btnCancel, "OnClick", EventArgs.Empty)
            Assert.Equal("旧", pin.Name)
            Assert.False(d.GetAccepted())
            d.txtRemarks.Text = "新备注"
            ' OK writes both boxes back, including the earlier name edit, marks the dialog
            ' accepted and hides it.
            Raise(d.btnOK, "OnClick", EventArgs.Empty)
            Assert.Equal("新", pin.Name)
            Assert.Equal("新备注", pin.GetTooltip())
            Assert.True(d.GetAccepted())
            Assert.False(d.Visible)
        End Using
    End Sub
End Class
