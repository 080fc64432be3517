Namespace App.Forms3
    Partial Friend Class MainForm
        Inherits Form

        ''' <summary>
        ''' Runs when the background work ends. A normal end restarts the worker; a cancelled end
        ''' runs the machine-code and expiry checks instead.
        ''' </summary>
        Private Sub HandleWorkCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
            If Not _isCancelled Then
                SetItemText(GetStatusLabel2(Me), Localization.StringTable.GetString(6282))
                SetWorkerReportsProgress(ReadCacheValue(Me), True)
                SetWorkerSupportsCancellation(ReadCacheValue(Me), True)
                ' The busy check keeps a new start from overlapping a run still in progress.
                If Not IsWorkerBusy(ReadCacheValue(Me)) Then
                    StartBackgroundWork(ReadCacheValue(Me))
                End If
            Else
                ' The comparison is case-sensitive (ignoreCase is False), so codes differing only
                ' in letter case also count as a mismatch.
                If CompareStrings(GetMachineCode(_dataSet), aj.AppContext.MachineId, False) <> 0 Then
                    ' The timer is stopped before the modal dialog so it cannot fire again while
                    ' the message is open and the program is closing.
                    SetTimerEnabled(ReadStartupValue(Me), False)
                    Dim mismatchForm As New App.TitleBar.BorderlessForm(Localization.StringTable.GetString(6316), Localization.StringTable.GetString(6344))
                    ShowModalDialog(mismatchForm)
                    ExitApplication()
                End If
                ' _isBusy blocks re-entry. A second completion arriving while the expiry dialog is
                ' open skips the check instead of stacking another dialog.
                If Not _isBusy Then
                    Dim expiryDate As Date = Nothing
                    ' The parsed expiry is formatted with a string-table pattern and converted
                    ' back. Anything the pattern leaves out is dropped, so the comparison works at
                    ' that precision.
                    expiryDate = ToDateValue(FormatValue(ParseDateTime(GetExpiryDate(_connectionInfo)), Localization.StringTable.GetString(6240)))
                    ' Only a current date strictly later than the expiry counts as expired. An
                    ' equal value still passes.
                    If CompareDates(aj.AppContext.CurrentTime, expiryDate) > 0 Then
                        _isBusy = True
                        ' With _isRunning set, expiry ends the program. Otherwise the detail
                        ' dialog is shown and the program carries on.
                        If _isRunning Then
                            Dim expiredForm As New App.TitleBar.BorderlessForm(Localization.StringTable.GetString(6352), Localization.StringTable.GetString(6344))
                            ShowModalDialog(expiredForm)
                            ExitApplication()
                        End If
                        Dim detailForm As New dw.DetailDialog()
                        ShowModalDialog(detailForm)
                        ' Cleared only after the dialog closes, so the next cancelled completion
                        ' checks again.
                        _isBusy = False
                    End If
                End If
            End If
        End Sub

        Private Sub OpenFilterDialog(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim frm As New BillingDialogs.AboutForm()
            ShowModalDialog(frm)
        End Sub

        Private Sub OpenDetailDialog(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim frm As New dw.DetailDialog()
            ShowModalDialog(frm)
        End Sub

        Private Sub OpenExportDialog(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim frm As New Validation.RegistrationForm()
            ShowModalDialog(frm)
        End Sub

        Private Sub OpenPrintDialog(ByVal sender As Object, ByVal e As System.EventArgs)
            LogEntry(Localization.StringTable.GetString(6380))
            Dim frm As New App.Login.LoginForm()
            ShowModalDialog(frm)
        End Sub

        Private Sub OpenSettingsDialog(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim frm As New ec.SettingsDialog()
            ShowModalDialog(frm)
        End Sub

        Private Sub OnPlaceholderClick(ByVal sender As Object, ByVal e As System.EventArgs)
        End Sub

        Private Sub OpenHelpDialog(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim frm As New Wizard.WizardForm(1)
            ShowModalDialog(frm)
        End Sub

        ''' <summary>
        ''' On the first call the screen is created and loaded into a tab. Later calls reuse the
        ''' stored view instead of creating another. The same pattern is repeated for every screen
        ''' below.
        ''' </summary>
        Private Sub RefreshHeaderView(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not HeaderViewReady Then
                HeaderModel = New App.Forms2.MainForm()
                HeaderView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), HeaderModel)
                HeaderViewReady = True
            Else
                ' The stored view must be a k.DataTableView or this CType throws
                ' InvalidCastException.
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(HeaderView, k.DataTableView))
            End If
        End Sub

        ''' <summary>
        ''' UpdateBody, RefreshBodyView and RebuildBody share the Body fields, so whichever runs
        ''' first creates the screen and the others reuse it.
        ''' </summary>
        Public Sub UpdateBody(ByVal record As hr.BoardRecord)
            If Not BodyViewReady Then
                BodyModel = New Hardware.MainForm()
                BodyView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), BodyModel)
                BodyViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(BodyView, k.DataTableView))
            End If
            ' Runs in both branches, after the view is sure to exist, so the record always reaches
            ' the single BodyModel instance.
            EditInquiry(BodyModel, record)
        End Sub

        Private Sub RefreshFooterView(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not FooterViewReady Then
                FooterModel = New App.Directions.MainForm()
                FooterView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), FooterModel)
                FooterViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(FooterView, k.DataTableView))
            End If
        End Sub

        Private Sub RefreshBodyView(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not BodyViewReady Then
                BodyModel = New Hardware.MainForm()
                BodyView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), BodyModel)
                BodyViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(BodyView, k.DataTableView))
            End If
        End Sub

        Private Sub RefreshSidebarView(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not SidebarViewReady Then
                SidebarModel = New App.Search.MainForm()
                SidebarView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), SidebarModel)
                SidebarViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(SidebarView, k.DataTableView))
            End If
        End Sub

        Private Sub RefreshToolbarView(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not ToolbarViewReady Then
                ToolbarModel = New hx.ToolbarData()
                ToolbarView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), ToolbarModel)
                ToolbarViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(ToolbarView, k.DataTableView))
            End If
        End Sub

        Private Sub RefreshMenuView(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not MenuViewReady Then
                MenuModel = New ht.ReportForm()
                MenuView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), MenuModel)
                MenuViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(MenuView, k.DataTableView))
            End If
        End Sub

        ''' <summary>
        ''' ReloadGrid and RebuildGrid share the same fields and do the same work. Changing one
        ''' without the other makes the two menu paths behave differently.
        ''' </summary>
        Private Sub ReloadGrid(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not GridViewReady Then
                GridModel = New GridReports.ReportGridForm()
                GridView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), GridModel)
                GridViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(GridView, k.DataTableView))
            End If
        End Sub

        ''' <summary>
        ''' RefreshChartView and RebuildChart share the Chart fields, so the chart screen is created
        ''' once whichever handler fires first.
        ''' </summary>
        Private Sub RefreshChartView(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not ChartViewReady Then
                ChartModel = New DataReports.DataReportForm()
                ChartView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), ChartModel)
                ChartViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(ChartView, k.DataTableView))
            End If
        End Sub

        Private Sub RebuildGrid(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not GridViewReady Then
                GridModel = New GridReports.ReportGridForm()
                GridView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), GridModel)
                GridViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(GridView, k.DataTableView))
            End If
        End Sub

        Private Sub RebuildChart(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not ChartViewReady Then
                ChartModel = New DataReports.DataReportForm()
                ChartView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), ChartModel)
                ChartViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(ChartView, k.DataTableView))
            End If
        End Sub

        Private Sub RebuildFooter(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not FooterViewReady Then
                FooterModel = New App.Directions.MainForm()
                FooterView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), FooterModel)
                FooterViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(FooterView, k.DataTableView))
            End If
        End Sub

        Private Sub RebuildBody(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not BodyViewReady Then
                BodyModel = New Hardware.MainForm()
                BodyView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), BodyModel)
                BodyViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(BodyView, k.DataTableView))
            End If
        End Sub

        Private Sub RebuildSidebar(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not SidebarViewReady Then
                SidebarModel = New App.Search.MainForm()
                SidebarView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), SidebarModel)
                SidebarViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(SidebarView, k.DataTableView))
            End If
        End Sub

        Private Sub RebuildToolbar(ByVal sender As Object, ByVal e As System.EventArgs)
            If Not ToolbarViewReady Then
                ToolbarModel = New hx.ToolbarData()
                ToolbarView = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), ToolbarModel)
                ToolbarViewReady = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(ToolbarView, k.DataTableView))
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                ' _cachedState is released only on explicit disposal, not when called with
                ' disposing False.
                If disposing AndAlso _cachedState IsNot Nothing Then
                    DisposeObject(_cachedState)
                End If
            Finally
                ' In Finally so the form's own disposal still runs if releasing _cachedState
                ' throws.
                DisposeForm(Me, disposing)
            End Try
        End Sub
    End Class
End Namespace
