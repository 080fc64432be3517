' Sets up the directions form: on load it installs a new FormState as the current state, then
' configures and starts a worker taken from GetDesignerInstance. RefreshViews copies three values
' from BsbDirectionBoard1 into text boxes. Paired mouse handlers switch four labels between a
' lighter and a darker blue, and closing clears a flag on another main form.
Namespace App.Directions
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 窗口关闭
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the main window's FooterViewReady so it knows this window's footer view is gone.
        Global.App.Forms3.MainForm.FooterViewReady = False
    End Sub

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' A new FormState is assigned on every load, before the worker is configured or started.
        aj.AppContext.CurrentState = New App.State2.FormState()
        ' Progress reporting and cancellation are both switched on before the run begins.
        SetWorkerReportsProgress(GetDesignerInstance(Me), True)
        SetWorkerSupportsCancellation(GetDesignerInstance(Me), True)
        ' The worker is started only when IsWorkerBusy reports it idle, so a run already in
        ' progress is not started a second time.
        If Not IsWorkerBusy(GetDesignerInstance(Me)) Then
            RunWorker(GetDesignerInstance(Me))
        End If
    End Sub

    ''' <summary>
    ''' Each of the three text boxes receives one value read from BsbDirectionBoard1.
    ''' </summary>
    Private Sub RefreshViews()
        MyTextBox2.Text = GetCachedRoute(BsbDirectionBoard1)
        MyTextBox4.Text = GetSelectedItem(BsbDirectionBoard1)
        MyTextBox5.Text = GetLastResult(BsbDirectionBoard1)
    End Sub

    ''' <summary>
    ''' On hover the red and green channels rise by 30 (51 to 81, 133 to 163) while blue stays 255,
    ''' giving a lighter blue that the leave handler reverses.
    ''' </summary>
    Private Sub HighlightLightBlue(ByVal sender As Object, ByVal e As EventArgs) Handles lblSearch.MouseEnter
        lblSearch.ForeColor = Color.White
        lblSearch.BackColor = Color.FromArgb(81, 163, 255)
    End Sub

    Private Sub HighlightDarkBlue(ByVal sender As Object, ByVal e As EventArgs) Handles lblSearch.MouseLeave
        lblSearch.ForeColor = Color.White
        lblSearch.BackColor = Color.FromArgb(51, 133, 255)
    End Sub

    ''' <summary>
    ''' Label16, Label17 and Label15 use the same two colours as lblSearch.
    ''' </summary>
    Private Sub HighlightLightFirstGroup(ByVal sender As Object, ByVal e As EventArgs) Handles Label16.MouseEnter
        Label16.ForeColor = Color.White
        Label16.BackColor = Color.FromArgb(81, 163, 255)
    End Sub

    Private Sub HighlightDarkFirstGroup(ByVal sender As Object, ByVal e As EventArgs) Handles Label16.MouseLeave
        Label16.ForeColor = Color.White
        Label16.BackColor = Color.FromArgb(51, 133, 255)
    End Sub

    Private Sub HighlightLightSecondGroup(ByVal sender As Object, ByVal e As EventArgs) Handles Label17.MouseEnter
        Label17.ForeColor = Color.White
        Label17.BackColor = Color.FromArgb(81, 163, 255)
    End Sub

    Private Sub HighlightDarkSecondGroup(ByVal sender As Object, ByVal e As EventArgs) Handles Label17.MouseLeave
        Label17.ForeColor = Color.White
        Label17.BackColor = Color.FromArgb(51, 133, 255)
    End Sub

    Private Sub HighlightLightThirdGroup(ByVal sender As Object, ByVal e As EventArgs) Handles Label15.MouseEnter
        Label15.ForeColor = Color.White
        Label15.BackColor = Color.FromArgb(81, 163, 255)
    End Sub

    Private Sub HighlightDarkThirdGroup(ByVal sender As Object, ByVal e As EventArgs) Handles Label15.MouseLeave
        Label15.ForeColor = Color.White
        Label15.BackColor = Color.FromArgb(51, 133, 255)
    End Sub
End Class
End Namespace
