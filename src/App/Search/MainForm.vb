Namespace App.Search
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each close of this form resets the shared SidebarViewReady flag on App.Forms3.MainForm.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Global.App.Forms3.MainForm.SidebarViewReady = False
    End Sub

    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles Me.Load
        ' Reads a property named by a string-table entry from _lateBoundTarget, formats it with
        ' another table entry and converts the result with CDate; text that CDate cannot parse
        ' throws here, so the rest of load does not run.
        Dim startDate As DateTime = CDate(Format(CallByName(_lateBoundTarget, Localization.StringTable.GetString(42496), CallType.Get), Localization.StringTable.GetString(5832)))
        ' The same parsed date goes back into both controls, each with its own string-table
        ' suffix.
        CallByName(_lateBoundTarget, Localization.StringTable.GetString(42496), CallType.Set, CStr(startDate) & Localization.StringTable.GetString(5856))
        CallByName(_fromPicker, Localization.StringTable.GetString(42496), CallType.Set, CStr(startDate) & Localization.StringTable.GetString(5878))
        SetSensorPayload(MyProgress1, Panel2)
        WriteColumnHeaders()
        ApplyControlStates()
    End Sub

    Private Sub HandleRefreshClick(sender As Object, e As EventArgs) Handles Label16.Click
        RecalculateTotals()
    End Sub

    ''' <summary>
    ''' The result box MyTextBox8 is MyTextBox5 times MyTextBox7 times the rate picked by the radio
    ''' buttons. With 5, 2 and a rate of 0.5, it gets 5, then MyTextBox9 gets 5/2 = 2.5 and
    ''' MyTextBox10 gets 5/5 = 1.
    ''' </summary>
    Private Sub RecalculateTotals()
        Dim rate As Double = 0
        If RadioButton1.Checked Then
            rate = Val(MyTextBox3.Text)
        ElseIf RadioButton2.Checked Then
            rate = Val(MyTextBox1.Text)
        Else
            rate = Val(MyTextBox6.Text)
        End If
        MyTextBox8.Text = CStr(Math.Round(Val(MyTextBox5.Text) * Val(MyTextBox7.Text) * rate, 4))
        ' A zero divisor shows a string-table message instead of a number.
        If Val(MyTextBox7.Text) = 0 Then
            MyTextBox9.Text = Localization.StringTable.GetString(8756)
        Else
            MyTextBox9.Text = CStr(Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox7.Text), 4))
        End If
        If Val(MyTextBox5.Text) = 0 Then
            MyTextBox10.Text = Localization.StringTable.GetString(8756)
        Else
            MyTextBox10.Text = CStr(Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox5.Text), 4))
        End If
    End Sub

    ''' <summary>
    ''' This runs on KeyUp in MyTextBox8 and works the other way round from RecalculateTotals. It
    ''' takes the typed result and writes back the selected rate.
    ''' </summary>
    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs) Handles MyTextBox8.KeyUp
        If Val(MyTextBox7.Text) = 0 Then
            MyTextBox9.Text = Localization.StringTable.GetString(8756)
        Else
            MyTextBox9.Text = CStr(Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox7.Text), 4))
        End If
        If Val(MyTextBox5.Text) = 0 Then
            MyTextBox10.Text = Localization.StringTable.GetString(8756)
        Else
            MyTextBox10.Text = CStr(Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox5.Text), 4))
        End If
        ' Both factors must be nonzero because both are divisors. With 10, 2 and 5, the rate is
        ' 10/2/5 = 1.
        If Not (Val(MyTextBox7.Text) = 0) And Not (Val(MyTextBox5.Text) = 0) Then
            If RadioButton1.Checked Then
                MyTextBox3.Text = CStr(Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox7.Text) / Val(MyTextBox5.Text), 4))
            ElseIf RadioButton2.Checked Then
                MyTextBox1.Text = CStr(Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox7.Text) / Val(MyTextBox5.Text), 4))
            Else
                MyTextBox6.Text = CStr(Math.Round(Val(MyTextBox8.Text) / Val(MyTextBox7.Text) / Val(MyTextBox5.Text), 4))
            End If
        End If
    End Sub
End Class
End Namespace
