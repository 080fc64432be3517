' A calculation form that multiplies two quantities by a rate and shows the total plus the total
' per unit of each quantity. The rate comes from one of three text boxes, chosen by which radio
' button is checked. Calculate works forward from the inputs to the total. Editing the total in
' MyTextBox8 works backward: it recomputes both per-unit figures and solves for the rate in the
' selected box. On load, both date pickers are set from the start picker's date. On closing, the
' form clears a flag on another form.
Namespace Hardware
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the BodyViewReady flag on the other MainForm type, so code that checks it treats
        ' that view as not ready once this window starts to close.
        Global.App.Forms3.MainForm.BodyViewReady = False
    End Sub

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim firstDay As Date
        ' Both filter bounds come from this one date, so it must be read from _startPicker before
        ' the next line overwrites that same property.
        firstDay = ToDateValue(FormatText(GetObjectValueCopy(LateGetValue(_startPicker, Nothing, Localization.StringTable.GetText(42496), New Object() {}, Nothing, Nothing, Nothing)), Localization.StringTable.GetText(5832)))
        SetLateProperty(_startPicker, Nothing, Localization.StringTable.GetText(42496), New Object() {ConcatStrings(DateToText(firstDay), Localization.StringTable.GetText(5856))}, Nothing, Nothing)
        SetLateProperty(_endPicker, Nothing, Localization.StringTable.GetText(42496), New Object() {ConcatStrings(DateToText(firstDay), Localization.StringTable.GetText(5878))}, Nothing, Nothing)
        SetWorkerValue(ReadProgress1(Me), GetPanel2(Me))
        ApplyColumnCaptions()
        EnableControlsForMode()
    End Sub

    Private Sub HandleCalculateClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label16.Click
        Calculate()
    End Sub

    ''' <summary>
    ''' Total = quantity in ReadTextBox5 × quantity in MyTextBox7 × rate, rounded to 4 places. For
    ''' example, 2 × 3 × 1.5 gives 9, the per-unit fields then show 9 / 3 = 3 and 9 / 2 = 4.5.
    ''' </summary>
    Private Sub Calculate()
        Dim rate As Double
        rate = 0
        ' If neither of the first two radio buttons is checked, the rate falls through to
        ' MyTextBox6.
        If GetRadioChecked(GetRadioButton1(Me)) Then
            rate = ParseNumber(GetTextBoxText(GetMyTextBox3(Me)))
        ElseIf GetRadioChecked(GetRadioButton2(Me)) Then
            rate = ParseNumber(GetTextBoxText(GetMyTextBox1(Me)))
        Else
            rate = ParseNumber(GetTextBoxText(GetMyTextBox6(Me)))
        End If
        SetTextBoxText(GetMyTextBox8(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(ReadTextBox5(Me))) * ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) * rate, 4)))
        ' A zero divisor shows a fixed localized text instead of dividing.
        If ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) = 0 Then
            SetTextBoxText(GetMyTextBox9(Me), Localization.StringTable.GetText(8756))
        Else
            ' The total is parsed back from MyTextBox8 after being written, so the ratios use the
            ' rounded value on screen.
            SetTextBoxText(GetMyTextBox9(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(GetMyTextBox7(Me))), 4)))
        End If
        If ParseNumber(GetTextBoxText(ReadTextBox5(Me))) = 0 Then
            SetTextBoxText(GetMyTextBox10(Me), Localization.StringTable.GetText(8756))
        Else
            SetTextBoxText(GetMyTextBox10(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(ReadTextBox5(Me))), 4)))
        End If
    End Sub

    ''' <summary>
    ''' Runs on key release in the total box, so each typed change reverses the calculation from the
    ''' user's total.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyTextBox8.KeyUp
        If ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) = 0 Then
            SetTextBoxText(GetMyTextBox9(Me), Localization.StringTable.GetText(8756))
        Else
            SetTextBoxText(GetMyTextBox9(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(GetMyTextBox7(Me))), 4)))
        End If
        If ParseNumber(GetTextBoxText(ReadTextBox5(Me))) = 0 Then
            SetTextBoxText(GetMyTextBox10(Me), Localization.StringTable.GetText(8756))
        Else
            SetTextBoxText(GetMyTextBox10(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(ReadTextBox5(Me))), 4)))
        End If
        ' Both quantities must be nonzero to solve for the rate. With the example above, 9 / 3 / 2
        ' recovers 1.5, which is written to the same box the radio buttons selected in Calculate.
        If Not (ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) = 0) And Not (ParseNumber(GetTextBoxText(ReadTextBox5(Me))) = 0) Then
            If GetRadioChecked(GetRadioButton1(Me)) Then
                SetTextBoxText(GetMyTextBox3(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) / ParseNumber(GetTextBoxText(ReadTextBox5(Me))), 4)))
            ElseIf GetRadioChecked(GetRadioButton2(Me)) Then
                SetTextBoxText(GetMyTextBox1(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) / ParseNumber(GetTextBoxText(ReadTextBox5(Me))), 4)))
            Else
                SetTextBoxText(GetMyTextBox6(Me), FormatNumber(RoundTo(ParseNumber(GetTextBoxText(GetMyTextBox8(Me))) / ParseNumber(GetTextBoxText(GetMyTextBox7(Me))) / ParseNumber(GetTextBoxText(ReadTextBox5(Me))), 4)))
            End If
        End If
    End Sub
End Class
End Namespace
