Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports MySql.Data.MySqlClient

Namespace App.Forms3
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

#Region "标签页"
        Friend Shared Function GetTabControl(ByVal form As Object) As Object
            Return DirectCast(form, MainForm).ContentTabControl1
        End Function

        Friend Shared Function GetTabControlHost(ByVal tabControl As Object) As Object
            Return DirectCast(tabControl, i.ContentTabControl).TabBinder
        End Function

        ''' <summary>
        ''' Puts the screen on a new tab, shows it and returns the tab.
        ''' </summary>
        Friend Shared Function LoadFormIntoTab(ByVal host As Object, ByVal form As Object) As Object
            Return DirectCast(host, i.ContentTabControl.PageBinder).AddPage(DirectCast(form, Form))
        End Function

        ''' <summary>
        ''' Brings back the tab of a screen opened before.
        ''' </summary>
        Friend Shared Sub BindRecordToTab(ByVal host As Object, ByVal view As k.DataTableView)
            DirectCast(host, i.ContentTabControl.PageBinder).ShowPage(view)
        End Sub

        Friend Shared Function GetTabPageData(ByVal e As Object) As Point()
            Return DirectCast(e, i.ContentTabControl.TabDrawEventArgs).Points
        End Function

        Friend Shared Function GetTabPageIndex(ByVal e As Object) As Integer
            Return DirectCast(e, i.ContentTabControl.TabDrawEventArgs).Center
        End Function
#End Region

#Region "窗体与退出"
        Friend Shared Sub ShowModalDialog(ByVal form As Object)
            DirectCast(form, Form).ShowDialog()
        End Sub

        ''' <summary>
        ''' Ends the process at once, so nothing after the call runs and no open screen can cancel
        ''' the exit.
        ''' </summary>
        Friend Shared Sub ExitApplication()
            End
        End Sub

        Friend Shared Sub LogEntry(ByVal text As String)
            Trace.WriteLine(text)
        End Sub

        Friend Shared Sub DisposeObject(ByVal target As Object)
            DirectCast(target, IDisposable).Dispose()
        End Sub

        ''' <summary>
        ''' MyBase makes this a non-virtual call, so it cannot come back into MainForm's Dispose.
        ''' </summary>
        Private Sub DisposeBase(ByVal disposing As Boolean)
            MyBase.Dispose(disposing)
        End Sub

        Friend Shared Sub DisposeForm(ByVal target As Object, ByVal disposing As Boolean)
            DirectCast(target, MainForm).DisposeBase(disposing)
        End Sub
#End Region

#Region "控件访问"
        Friend Shared Function ReadSessionState(ByVal form As Object) As Object
            Return DirectCast(form, MainForm).Timer1
        End Function

        Friend Shared Function ReadStartupValue(ByVal form As Object) As Object
            Return DirectCast(form, MainForm).Timer2
        End Function

        Friend Shared Function ReadCacheValue(ByVal form As Object) As Object
            Return DirectCast(form, MainForm).BackgroundWorker1
        End Function

        Friend Shared Function GetSavedState(ByVal form As Object) As Object
            Return DirectCast(form, MainForm).BackgroundWorker2
        End Function

        Friend Shared Function GetStatusLabel1(ByVal form As Object) As Object
            Return DirectCast(form, MainForm).StatusLabel1
        End Function

        Friend Shared Function GetStatusLabel2(ByVal form As Object) As Object
            Return DirectCast(form, MainForm).StatusLabel2
        End Function

        Friend Shared Sub SetTimerEnabled(ByVal timer As Object, ByVal value As Boolean)
            DirectCast(timer, Timer).Enabled = value
        End Sub

        Friend Shared Sub SetTimerInterval(ByVal timer As Object, ByVal value As Integer)
            DirectCast(timer, Timer).Interval = value
        End Sub

        Friend Shared Sub SetItemText(ByVal item As Object, ByVal value As String)
            DirectCast(item, ToolStripItem).Text = value
        End Sub

        Friend Shared Sub SetWorkerReportsProgress(ByVal worker As Object, ByVal value As Boolean)
            DirectCast(worker, BackgroundWorker).WorkerReportsProgress = value
        End Sub

        Friend Shared Sub SetWorkerSupportsCancellation(ByVal worker As Object, ByVal value As Boolean)
            DirectCast(worker, BackgroundWorker).WorkerSupportsCancellation = value
        End Sub

        Friend Shared Function IsWorkerBusy(ByVal worker As Object) As Boolean
            Return DirectCast(worker, BackgroundWorker).IsBusy
        End Function

        Friend Shared Sub StartBackgroundWork(ByVal worker As Object)
            DirectCast(worker, BackgroundWorker).RunWorkerAsync()
        End Sub
#End Region

#Region "数据"
        Friend Shared Function ConcatText(ByVal first As String, ByVal second As String) As String
            Return first & second
        End Function

        Friend Shared Sub ProcessItem(ByVal connector As Object, ByVal args As Object)
            DirectCast(connector, App.MySql.MySqlConnector).BuildConnectionString(DirectCast(args, fs.CommandArgs))
        End Sub

        Friend Shared Function MoveNextRow(ByVal connection As Object) As Boolean
            Return DirectCast(connection, DataAccess2.ConnectionManager).TestConnection()
        End Function

        Friend Shared Function GetCurrentRow(ByVal connection As Object) As MySqlConnection
            Return DirectCast(connection, DataAccess2.ConnectionManager).GetMySqlConnection()
        End Function

        ''' <summary>
        ''' The account's licence row (registration and expiry dates).
        ''' </summary>
        Friend Shared Function ResolveValue(ByVal account As String, ByVal connection As Object) As Licensing.LicenseRecord
            Return AccountData.AccountDataAccess.ReadAccountWhere(account, connection)
        End Function

        ''' <summary>
        ''' The machine the account is bound to, from the licence store.
        ''' </summary>
        Friend Shared Function VerifyCode(ByVal account As String, ByVal connection As Object) As App.Profiles.AccountProfile
            Return az.LicenseService.FetchRecord(account, DirectCast(connection, MySqlConnection))
        End Function

        ''' <summary>
        ''' Stamps this machine's binding with the server time, as the login does, so that the
        ''' single-seat rule sees the account in use here.
        ''' </summary>
        Friend Shared Sub ValidateDate(ByVal account As String, ByVal time As Date, ByVal connection As Object)
            az.LicenseService.ValidateLicense(account, aj.AppContext.MachineId, time, DirectCast(connection, MySqlConnection))
        End Sub

        Friend Shared Function GetExpiryDate(ByVal record As Object) As String
            Return DirectCast(record, Licensing.LicenseRecord).ExpireDate
        End Function

        Friend Shared Function GetMachineCode(ByVal profile As Object) As String
            Return DirectCast(profile, App.Profiles.AccountProfile).DianNaoShiBieMa
        End Function

        Friend Shared Function ParseDateTime(ByVal value As Object) As Date
            Return CDate(value)
        End Function

        Friend Shared Function FormatValue(ByVal value As Object, ByVal style As String) As String
            Return Format(value, style)
        End Function

        Friend Shared Function ToDateValue(ByVal value As Object) As Date
            Return CDate(value)
        End Function

        Friend Shared Function CompareDates(ByVal first As Date, ByVal second As Date) As Integer
            Return Date.Compare(first, second)
        End Function

        Friend Shared Function CompareStrings(ByVal first As String, ByVal second As String, ByVal ignoreCase As Boolean) As Integer
            Return String.Compare(first, second, ignoreCase)
        End Function
#End Region

#Region "设计器图片"
        ' The art is not in the source (the resource names are hidden), so each picture is blank.
        Friend Shared Function GetSharedImage() As Image
            Return Nothing
        End Function

        Friend Shared Function GetSharedIcon() As Image
            Return Nothing
        End Function

        Friend Shared Function GetSharedResource() As Image
            Return Nothing
        End Function

        Friend Shared Function GetToolbarImages() As Image
            Return Nothing
        End Function

        Friend Shared Function GetStatusImages() As Image
            Return Nothing
        End Function

        Friend Shared Function GetNaviImages() As Image
            Return Nothing
        End Function

        Friend Shared Function GetPanelImages() As Image
            Return Nothing
        End Function

        Friend Shared Function GetRuImages() As Image
            Return Nothing
        End Function

        Friend Shared Function GetRuSourceImages() As Image
            Return Nothing
        End Function

        Friend Shared Function GetFormImages() As Image
            Return Nothing
        End Function
#End Region

#Region "图片按钮"
        Friend Shared Sub SetRuEnabled(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, ImageHoverControls.ImageButton).IsHovered = value
        End Sub

        Friend Shared Sub SetRuIcon(ByVal target As Object, ByVal value As Image)
            DirectCast(target, ImageHoverControls.ImageButton).IdleImage = value
        End Sub

        Friend Shared Sub SetRuLargeImage(ByVal target As Object, ByVal value As Image)
            DirectCast(target, ImageHoverControls.ImageButton).ActiveImage = value
        End Sub

        Friend Shared Sub SetRuText(ByVal target As Object, ByVal value As String)
            DirectCast(target, ImageHoverControls.ImageButton).Caption = value
        End Sub

        Friend Shared Sub SetRuHoverImage(ByVal target As Object, ByVal value As Image)
            DirectCast(target, ImageHoverControls.ImageButton).HoverImage = value
        End Sub

        Friend Shared Sub SetRuIndex(ByVal target As Object, ByVal value As Integer)
            DirectCast(target, ImageHoverControls.ImageButton).Alpha = value
        End Sub

        Friend Shared Sub SetRuForeColor(ByVal target As Object, ByVal value As Color)
            DirectCast(target, ImageHoverControls.ImageButton).TextColor = value
        End Sub

        Friend Shared Sub SetRuDisabledImage(ByVal target As Object, ByVal value As Image)
            DirectCast(target, ImageHoverControls.ImageButton).DefaultImage = value
        End Sub

        Friend Shared Sub SetRuPressedImage(ByVal target As Object, ByVal value As Image)
            DirectCast(target, ImageHoverControls.ImageButton).PanelImage = value
        End Sub
#End Region

#Region "内容标签控件"
        Friend Shared Sub SetPrimaryColor(ByVal target As Object, ByVal value As Color)
            DirectCast(target, i.ContentTabControl).HeaderBackColor = value
        End Sub

        Friend Shared Sub SetSecondaryColor(ByVal target As Object, ByVal value As Color)
            DirectCast(target, i.ContentTabControl).TabColor = value
        End Sub

        Friend Shared Sub SetTertiaryColor(ByVal target As Object, ByVal value As Color)
            DirectCast(target, i.ContentTabControl).TabBorderColor = value
        End Sub

        Friend Shared Sub SetAccentColor(ByVal target As Object, ByVal value As Color)
            DirectCast(target, i.ContentTabControl).ArrowColor = value
        End Sub

        Friend Shared Sub SetOutlineColor(ByVal target As Object, ByVal value As Color)
            DirectCast(target, i.ContentTabControl).ContentBackColor = value
        End Sub

        Friend Shared Sub SetShadowColor(ByVal target As Object, ByVal value As Color)
            DirectCast(target, i.ContentTabControl).HoverTabColor = value
        End Sub

        Friend Shared Sub SetHighlightColor(ByVal target As Object, ByVal value As Color)
            DirectCast(target, i.ContentTabControl).SelectedTabColor = value
        End Sub

        Friend Shared Sub SetBorderColor(ByVal target As Object, ByVal value As Color)
            DirectCast(target, i.ContentTabControl).ContentBorderColor = value
        End Sub

        Friend Shared Sub SetVisibleFlag(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, i.ContentTabControl).ShowArrow = value
        End Sub

        Friend Shared Sub SetHoverFlag(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, i.ContentTabControl).HotTrack = value
        End Sub

        Friend Shared Sub SetFocusFlag(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, i.ContentTabControl).ShowFocusRectangle = value
        End Sub

        Friend Shared Sub SetCheckedFlag(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, i.ContentTabControl).CloseOnDoubleClick = value
        End Sub

        Friend Shared Sub SetAutoSizeFlag(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, i.ContentTabControl).AutoSizeTabs = value
        End Sub

        Friend Shared Sub SetEnabledFlag(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, i.ContentTabControl).Enabled = value
        End Sub

        Friend Shared Sub SetWrapFlag(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, i.ContentTabControl).Multiline = value
        End Sub

        Friend Shared Sub SetToolStripRenderer(ByVal target As Object, ByVal value As ToolStripRenderer)
            DirectCast(target, i.ContentTabControl).MenuRenderer = value
        End Sub

        Friend Shared Sub SetSmoothingMode(ByVal target As Object, ByVal value As SmoothingMode)
            DirectCast(target, i.ContentTabControl).SmoothingMode = value
        End Sub

        Friend Shared Sub SetNormalImage(ByVal target As Object, ByVal value As Image)
            DirectCast(target, i.ContentTabControl).HeaderImage = value
        End Sub

        Friend Shared Sub SetHoverImage(ByVal target As Object, ByVal value As Image)
            DirectCast(target, i.ContentTabControl).HoverImage = value
        End Sub

        Friend Shared Sub SetPressedImage(ByVal target As Object, ByVal value As Image)
            DirectCast(target, i.ContentTabControl).SelectedImage = value
        End Sub

        Friend Shared Sub SetImageSize(ByVal target As Object, ByVal value As Size)
            DirectCast(target, i.ContentTabControl).HeaderImageSize = value
        End Sub

        Friend Shared Sub SetMinSize(ByVal target As Object, ByVal value As Size)
            DirectCast(target, i.ContentTabControl).MinimumSize = value
        End Sub

        Friend Shared Sub SetGapWidth(ByVal target As Object, ByVal value As Integer)
            DirectCast(target, i.ContentTabControl).TabHeight = value
        End Sub

        Friend Shared Sub SetOffsetX(ByVal target As Object, ByVal value As Integer)
            DirectCast(target, i.ContentTabControl).BorderWidth = value
        End Sub

        Friend Shared Sub SetOffsetY(ByVal target As Object, ByVal value As Integer)
            DirectCast(target, i.ContentTabControl).TabWidth = value
        End Sub

        Friend Shared Sub SetLeftMargin(ByVal target As Object, ByVal value As Integer)
            DirectCast(target, i.ContentTabControl).ArrowOffset = value
        End Sub

        Friend Shared Sub SetTopMargin(ByVal target As Object, ByVal value As Integer)
            DirectCast(target, i.ContentTabControl).TextPadding = value
        End Sub

        Friend Shared Sub SetRightMargin(ByVal target As Object, ByVal value As Integer)
            DirectCast(target, i.ContentTabControl).TabSpacing = value
        End Sub
#End Region

#Region "分隔条"
        Friend Shared Sub SetPanelBorderColor(ByVal target As Object, ByVal value As Color)
            DirectCast(target, Splitters.ThreeDSplitter).OutlineColor = value
        End Sub

        Friend Shared Sub SetPanelShadowColor(ByVal target As Object, ByVal value As Color)
            DirectCast(target, Splitters.ThreeDSplitter).DarkColor = value
        End Sub

        Friend Shared Sub SetPanelHighlightColor(ByVal target As Object, ByVal value As Color)
            DirectCast(target, Splitters.ThreeDSplitter).LightColor = value
        End Sub

        Friend Shared Sub SetPanelWidth(ByVal target As Object, ByVal value As Single)
            DirectCast(target, Splitters.ThreeDSplitter).GradientAngle = value
        End Sub
#End Region
    End Class
End Namespace
