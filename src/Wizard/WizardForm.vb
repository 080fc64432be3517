' Shows one editor page for each button state (normal, hover, pressed, disabled, checked and
' focus) inside a tab control, and builds each page only when it is first requested. Each state
' has three fields: its style object, the value `TabBinder.AddPage` returned for it, and a flag
' saying whether that pair exists yet. The first request for a state creates the style, adds it
' and sets the flag. Later requests pass the stored value to `ShowPage`, so a state never gets a
' second page. The load handler opens the page chosen by the constructor's argument, and six
' command links open the rest.
Namespace Wizard
Class WizardForm
    ''' <summary>
    ''' Selects the page opened on load. Both 0 and 1 choose the normal state, and 2 to 6 choose
    ''' hover, pressed, disabled, checked and focus in that order. Any other value opens no page. It
    ''' stays 0 when the parameterless constructor is used.
    ''' </summary>
    Private StartPage As Integer = 0
    Public NormalState As Object
    Public NormalStateBound As Object
    ''' <summary>
    ''' Every Set flag starts False, so the first request for a state takes the `AddPage` branch.
    ''' Its Bound value is passed to `ShowPage` only after the flag is True.
    ''' </summary>
    Public NormalStateSet As Boolean
    Public HoverState As Object
    Public HoverStateBound As Object
    Public HoverStateSet As Boolean
    Public PressedState As Object
    Public PressedStateBound As Object
    Public PressedStateSet As Boolean
    Public DisabledState As Object
    Public DisabledStateBound As Object
    Public DisabledStateSet As Boolean
    Public CheckedState As Object
    Public CheckedStateBound As Object
    Public CheckedStateSet As Boolean
    Public FocusState As Object
    Public FocusStateBound As Object
    Public FocusStateSet As Boolean

    ''' <summary>
    ''' Runs when the form first loads, after the constructor has stored `StartPage`. For example,
    ''' `New WizardForm(3)` makes this add a `PressedStateStyle` page.
    ''' </summary>
    Private Sub WizardForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        ' 0 is handled outside the `Select` but does exactly what `Case 1` does, so a form built
        ' with `New()` starts on the normal page.
        If StartPage = 0 Then
            If Not NormalStateSet Then
                NormalState = New hj.NormalStateStyle()
                ' The returned value is kept so later requests can reopen this page through
                ' `ShowPage` instead of adding another.
                NormalStateBound = TabControl1.TabBinder.AddPage(NormalState)
                ' The flag is set only after `AddPage` returns. If `AddPage` throws, the flag
                ' stays False and the next request tries again.
                NormalStateSet = True
            Else
                ' This runs on load only if the flag was already True, which a caller can arrange
                ' because the fields are Public.
                TabControl1.TabBinder.ShowPage(NormalStateBound)
            End If
        Else
            Select Case StartPage
                Case 1
                    If Not NormalStateSet Then
                        NormalState = New hj.NormalStateStyle()
                        NormalStateBound = TabControl1.TabBinder.AddPage(NormalState)
                        NormalStateSet = True
                    Else
                        TabControl1.TabBinder.ShowPage(NormalStateBound)
                    End If
                Case 2
                    If Not HoverStateSet Then
                        HoverState = New hd.HoverStateStyle()
                        HoverStateBound = TabControl1.TabBinder.AddPage(HoverState)
                        HoverStateSet = True
                    Else
                        TabControl1.TabBinder.ShowPage(HoverStateBound)
                    End If
                Case 3
                    If Not PressedStateSet Then
                        PressedState = New hg.PressedStateStyle()
                        PressedStateBound = TabControl1.TabBinder.AddPage(PressedState)
                        PressedStateSet = True
                    Else
                        TabControl1.TabBinder.ShowPage(PressedStateBound)
                    End If
                Case 4
                    If Not DisabledStateSet Then
                        DisabledState = New hh.DisabledStateStyle()
                        DisabledStateBound = TabControl1.TabBinder.AddPage(DisabledState)
                        DisabledStateSet = True
                    Else
                        TabControl1.TabBinder.ShowPage(DisabledStateBound)
                    End If
                Case 5
                    If Not CheckedStateSet Then
                        CheckedState = New hf.CheckedStateStyle()
                        CheckedStateBound = TabControl1.TabBinder.AddPage(CheckedState)
                        CheckedStateSet = True
                    Else
                        TabControl1.TabBinder.ShowPage(CheckedStateBound)
                    End If
                Case 6
                    If Not FocusStateSet Then
                        FocusState = New hi.FocusStateStyle()
                        FocusStateBound = TabControl1.TabBinder.AddPage(FocusState)
                        FocusStateSet = True
                    Else
                        TabControl1.TabBinder.ShowPage(FocusStateBound)
                    End If
            End Select
        End If
        Me.Refresh()
        ' The form is made fully opaque only after the start page has been chosen and the form
        ' refreshed.
        Me.Opacity = 1
    End Sub

    ''' <summary>
    ''' Only stores the page number. `Load` acts on it later, when the form is first shown.
    ''' </summary>
    Public Sub New(page As Integer)
        ' This call is required by the designer.
        InitializeComponent()
        StartPage = page
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each link handler repeats the load handler's pattern for one state. Clicking the same link
    ''' twice adds the page once, then just shows it.
    ''' </summary>
    Private Sub CommandLink1_Click(sender As Object, e As EventArgs) Handles CommandLink1.Click
        If Not NormalStateSet Then
            NormalState = New hj.NormalStateStyle()
            NormalStateBound = TabControl1.TabBinder.AddPage(NormalState)
            NormalStateSet = True
        Else
            TabControl1.TabBinder.ShowPage(NormalStateBound)
        End If
    End Sub

    Private Sub CommandLink2_Click(sender As Object, e As EventArgs) Handles CommandLink2.Click
        If Not HoverStateSet Then
            HoverState = New hd.HoverStateStyle()
            HoverStateBound = TabControl1.TabBinder.AddPage(HoverState)
            HoverStateSet = True
        Else
            TabControl1.TabBinder.ShowPage(HoverStateBound)
        End If
    End Sub

    Private Sub CommandLink3_Click(sender As Object, e As EventArgs) Handles CommandLink3.Click
        If Not PressedStateSet Then
            PressedState = New hg.PressedStateStyle()
            PressedStateBound = TabControl1.TabBinder.AddPage(PressedState)
            PressedStateSet = True
        Else
            TabControl1.TabBinder.ShowPage(PressedStateBound)
        End If
    End Sub

    Private Sub CommandLink4_Click(sender As Object, e As EventArgs) Handles CommandLink4.Click
        If Not DisabledStateSet Then
            DisabledState = New hh.DisabledStateStyle()
            DisabledStateBound = TabControl1.TabBinder.AddPage(DisabledState)
            DisabledStateSet = True
        Else
            TabControl1.TabBinder.ShowPage(DisabledStateBound)
        End If
    End Sub

    Private Sub CommandLink5_Click(sender As Object, e As EventArgs) Handles CommandLink5.Click
        If Not CheckedStateSet Then
            CheckedState = New hf.CheckedStateStyle()
            CheckedStateBound = TabControl1.TabBinder.AddPage(CheckedState)
            CheckedStateSet = True
        Else
            TabControl1.TabBinder.ShowPage(CheckedStateBound)
        End If
    End Sub

    ''' <summary>
    ''' The last of the six handlers. Like the others, it works whether or not `Load` already
    ''' created this page.
    ''' </summary>
    Private Sub CommandLink6_Click(sender As Object, e As EventArgs) Handles CommandLink6.Click
        If Not FocusStateSet Then
            FocusState = New hi.FocusStateStyle()
            FocusStateBound = TabControl1.TabBinder.AddPage(FocusState)
            FocusStateSet = True
        Else
            TabControl1.TabBinder.ShowPage(FocusStateBound)
        End If
    End Sub

End Class
End Namespace
