Imports MySql.Data.MySqlClient
Imports DataAccess2
Imports App.State2
Imports Localization

Namespace App.Directions
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles clicks on lblSearch. It opens a query-mode connection, turns the nonblank search
    ''' fields into one filter string, runs that string and copies the returned FormState values
    ''' back into the form's text boxes.
    ''' </summary>
    Private Sub ValidateInput(ByVal e As Object, ByVal o As System.EventArgs) Handles lblSearch.Click
        Dim client As ConnectionManager
        Dim query As String
        Dim state As FormState

        ' RunCommand receives this client's MySqlClient and the user connection arguments before
        ' anything is read from the form.
        client = New ConnectionManager(JobCatalog.JobMode.Query)
        RunCommand(client.MySqlClient, aj.AppContext.UserConnectionArgs)
        ' The form fields are read and the query is run only when HasPendingWork(client) returns
        ' true; otherwise control goes straight to HasValue below.
        If HasPendingWork(client) Then
            ' query starts empty, and each of the six fields below adds a clause only when its
            ' trimmed text is not blank, so query stays empty when all six are blank.
            query = ""
            ' The first nonblank field finds query still empty and takes the three-part Else
            ' branch with its opening string; every later field takes the four-part branch, which
            ' appends a joining string to the existing text. For example, with only box 4 and
            ' combo 2 filled, box 4 uses the 57362 form and combo 2 the 50696 form.
            If CompareStrings(TrimText(GetTextBoxText(ReadMyTextBox2(Me))), "", False) <> 0 Then
                If CompareStrings(query, "", False) <> 0 Then
                    ' The trimmed text goes through MySqlHelper.EscapeString before it is placed
                    ' between the two table strings; both text-box clauses close with string
                    ' 51694.
                    query = CStr(ConcatFour(query, StringTable.GetString(57252), MySqlHelper.EscapeString(TrimText(GetTextBoxText(ReadMyTextBox2(Me)))), StringTable.GetString(51694)))
                Else
                    query = CStr(ConcatThree(StringTable.GetString(57298), MySqlHelper.EscapeString(TrimText(GetTextBoxText(ReadMyTextBox2(Me)))), StringTable.GetString(51694)))
                End If
            End If
            If CompareStrings(TrimText(GetTextBoxText(ReadMyTextBox4(Me))), "", False) <> 0 Then
                If CompareStrings(query, "", False) <> 0 Then
                    query = CStr(ConcatFour(query, StringTable.GetString(57326), MySqlHelper.EscapeString(TrimText(GetTextBoxText(ReadMyTextBox4(Me)))), StringTable.GetString(51694)))
                Else
                    query = CStr(ConcatThree(StringTable.GetString(57362), MySqlHelper.EscapeString(TrimText(GetTextBoxText(ReadMyTextBox4(Me)))), StringTable.GetString(51694)))
                End If
            End If
            ' The four combo boxes follow the same pattern as the text boxes, each with its own
            ' pair of opening strings, but all of them close with string 11528 instead of 51694.
            If CompareStrings(TrimText(GetComboBoxText(ReadMyComboBox1(Me))), "", False) <> 0 Then
                If CompareStrings(query, "", False) <> 0 Then
                    query = CStr(ConcatFour(query, StringTable.GetString(50660), MySqlHelper.EscapeString(TrimText(GetComboBoxText(ReadMyComboBox1(Me)))), StringTable.GetString(11528)))
                Else
                    query = CStr(ConcatThree(StringTable.GetString(50682), MySqlHelper.EscapeString(TrimText(GetComboBoxText(ReadMyComboBox1(Me)))), StringTable.GetString(11528)))
                End If
            End If
            If CompareStrings(TrimText(GetComboBoxText(ReadMyComboBox2(Me))), "", False) <> 0 Then
                If CompareStrings(query, "", False) <> 0 Then
                    query = CStr(ConcatFour(query, StringTable.GetString(50696), MySqlHelper.EscapeString(TrimText(GetComboBoxText(ReadMyComboBox2(Me)))), StringTable.GetString(11528)))
                Else
                    query = CStr(ConcatThree(StringTable.GetString(50718), MySqlHelper.EscapeString(TrimText(GetComboBoxText(ReadMyComboBox2(Me)))), StringTable.GetString(11528)))
                End If
            End If
            If CompareStrings(TrimText(GetComboBoxText(ReadMyComboBox3(Me))), "", False) <> 0 Then
                If CompareStrings(query, "", False) <> 0 Then
                    query = CStr(ConcatFour(query, StringTable.GetString(50732), MySqlHelper.EscapeString(TrimText(GetComboBoxText(ReadMyComboBox3(Me)))), StringTable.GetString(11528)))
                Else
                    query = CStr(ConcatThree(StringTable.GetString(50758), MySqlHelper.EscapeString(TrimText(GetComboBoxText(ReadMyComboBox3(Me)))), StringTable.GetString(11528)))
                End If
            End If
            If CompareStrings(TrimText(GetComboBoxText(ReadMyComboBox4(Me))), "", False) <> 0 Then
                If CompareStrings(query, "", False) <> 0 Then
                    query = CStr(ConcatFour(query, StringTable.GetString(50776), MySqlHelper.EscapeString(TrimText(GetComboBoxText(ReadMyComboBox4(Me)))), StringTable.GetString(11528)))
                Else
                    query = CStr(ConcatThree(StringTable.GetString(50802), MySqlHelper.EscapeString(TrimText(GetComboBoxText(ReadMyComboBox4(Me)))), StringTable.GetString(11528)))
                End If
            End If
            ' String 58646 is put in front only when at least one field contributed; with every
            ' field blank, the empty string is passed to InvokeCustom unchanged.
            If Not CompareStrings(query, "", False) = 0 Then
                query = CStr(ConcatTwo(StringTable.GetString(58646), query))
            End If
            state = New FormState()
            ' InvokeCustom runs query against ReadNextValue(client), and its result is cast to
            ' FormState, replacing the instance created on the line above.
            state = CType(InvokeCustom(query, ReadNextValue(client)), FormState)
            ' Results are copied only when Title or Owner is nonblank; Or evaluates both
            ' comparisons.
            If CompareStrings(state.Title, "", False) <> 0 Or CompareStrings(state.Owner, "", False) <> 0 Then
                ' Weight, Width and Height land in boxes 3, 1 and 6, the same three boxes
                ' CalculateResult picks between with radio buttons 1, 2 and 3. Setting text in
                ' code raises no KeyUp, so boxes 8 to 10 are not recalculated here.
                SetTextBoxText(ReadMyTextBox3(Me), ToText(state.Weight))
                SetTextBoxText(ReadMyTextBox1(Me), ToText(state.Width))
                SetTextBoxText(ReadMyTextBox6(Me), ToText(state.Height))
                ' Rating overwrites box 5 only when box 5 currently parses to zero, so a nonzero
                ' value already there is kept.
                If ParseValue(GetTextBoxText(ReadMyTextBox5(Me))) = 0 Then
                    SetTextBoxText(ReadMyTextBox5(Me), ToText(state.Rating))
                End If
                ' Title and Owner go back into boxes 2 and 4, the same boxes the search text was
                ' read from.
                SetTextBoxText(ReadMyTextBox2(Me), state.Title)
                SetTextBoxText(ReadMyTextBox4(Me), state.Owner)
            End If
        End If
        ' HasValue(client) is reached on both paths, whether or not HasPendingWork returned true.
        HasValue(client)
    End Sub

    ''' <summary>
    ''' Empties the ten text boxes and four combo boxes. The radio buttons and Label18 keep their
    ''' state, and because no KeyUp is raised, no recalculation follows.
    ''' </summary>
    Private Sub ClearFields(ByVal e As Object, ByVal o As System.EventArgs) Handles Label17.Click
        SetTextBoxText(ReadMyTextBox1(Me), "")
        SetTextBoxText(ReadMyTextBox2(Me), "")
        SetTextBoxText(ReadMyTextBox3(Me), "")
        SetTextBoxText(ReadMyTextBox4(Me), "")
        SetTextBoxText(ReadMyTextBox5(Me), "")
        SetTextBoxText(ReadMyTextBox6(Me), "")
        SetTextBoxText(ReadMyTextBox7(Me), "")
        SetTextBoxText(ReadMyTextBox8(Me), "")
        SetTextBoxText(ReadMyTextBox9(Me), "")
        SetTextBoxText(ReadMyTextBox10(Me), "")
        SetComboBoxText(ReadMyComboBox1(Me), "")
        SetComboBoxText(ReadMyComboBox2(Me), "")
        SetComboBoxText(ReadMyComboBox3(Me), "")
        SetComboBoxText(ReadMyComboBox4(Me), "")
    End Sub

    Private Sub OnCalculateClick(ByVal e As Object, ByVal o As System.EventArgs) Handles Label16.Click
        CalculateResult()
    End Sub

    ''' <summary>
    ''' This is the core formula shared by the key and radio handlers: box 8 = box 5 × box 7 ×
    ''' factor, and boxes 9 and 10 are then derived from box 8. For example, box 5 = 2, box 7 = 3
    ''' and factor 1.5 give box 8 = 9, box 9 = 3 and box 10 = 4.5.
    ''' </summary>
    Private Sub CalculateResult()
        Dim factor As Double
        factor = 0
        ' factor comes from box 3 when radio 1 is checked, from box 1 when radio 2 is checked, and
        ' otherwise from box 6, so the Else covers radio 3 and also the case where no button is
        ' checked.
        If IsChecked(ReadRadioButton1(Me)) Then
            factor = ParseValue(GetTextBoxText(ReadMyTextBox3(Me)))
        ElseIf IsChecked(ReadRadioButton2(Me)) Then
            factor = ParseValue(GetTextBoxText(ReadMyTextBox1(Me)))
        Else
            factor = ParseValue(GetTextBoxText(ReadMyTextBox6(Me)))
        End If
        SetTextBoxText(ReadMyTextBox8(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox5(Me))) * ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) * factor, 4)))
        ' Boxes 9 and 10 divide the text just written to box 8, so they use its rounded value, and
        ' this step must follow that write. A zero divisor yields string 8756 instead of a
        ' division.
        If ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) = 0 Then
            SetTextBoxText(ReadMyTextBox9(Me), StringTable.GetString(8756))
        Else
            SetTextBoxText(ReadMyTextBox9(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox7(Me))), 4)))
        End If
        If ParseValue(GetTextBoxText(ReadMyTextBox5(Me))) = 0 Then
            SetTextBoxText(ReadMyTextBox10(Me), StringTable.GetString(8756))
        Else
            SetTextBoxText(ReadMyTextBox10(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox5(Me))), 4)))
        End If
    End Sub

    ''' <summary>
    ''' Handles typing in box 8. It recomputes boxes 9 and 10 from the new box 8 value, then works
    ''' the formula backwards to update whichever factor box CalculateResult would read.
    ''' </summary>
    Private Sub OnInputKeyDown(ByVal e As Object, ByVal o As System.Windows.Forms.KeyEventArgs) Handles MyTextBox8.KeyUp
        If ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) = 0 Then
            SetTextBoxText(ReadMyTextBox9(Me), StringTable.GetString(8756))
        Else
            SetTextBoxText(ReadMyTextBox9(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox7(Me))), 4)))
        End If
        If ParseValue(GetTextBoxText(ReadMyTextBox5(Me))) = 0 Then
            SetTextBoxText(ReadMyTextBox10(Me), StringTable.GetString(8756))
        Else
            SetTextBoxText(ReadMyTextBox10(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox5(Me))), 4)))
        End If
        ' Back-solving divides by both box 7 and box 5, so it runs only when both parse to
        ' nonzero, and And evaluates both sides. For example, box 8 = 9, box 7 = 3 and box 5 = 2
        ' write 1.5 into the selected factor box.
        If Not (ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) = 0) And Not (ParseValue(GetTextBoxText(ReadMyTextBox5(Me))) = 0) Then
            If IsChecked(ReadRadioButton1(Me)) Then
                SetTextBoxText(ReadMyTextBox3(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox5(Me))), 4)))
            ElseIf IsChecked(ReadRadioButton2(Me)) Then
                SetTextBoxText(ReadMyTextBox1(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox5(Me))), 4)))
            Else
                SetTextBoxText(ReadMyTextBox6(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox5(Me))), 4)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles typing in box 9, which holds box 8 divided by box 7. It rebuilds box 8 from box 9,
    ''' then refreshes box 10 and the selected factor box.
    ''' </summary>
    Private Sub OnOperandKeyDown(ByVal e As Object, ByVal o As System.Windows.Forms.KeyEventArgs) Handles MyTextBox9.KeyUp
        ' The double negation exits whenever box 7 parses to zero, because box 8 cannot be rebuilt
        ' from box 9 in that case.
        If Not (Not (ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) = 0)) Then Exit Sub
        ' box 8 = box 7 × box 9, passed through RoundValue rather than RoundToDigits with 4
        ' digits. For example, box 7 = 3 and box 9 = 4 give 12 before rounding; box 9 itself is
        ' not rewritten.
        SetTextBoxText(ReadMyTextBox8(Me), ToText(RoundValue(ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) * ParseValue(GetTextBoxText(ReadMyTextBox9(Me))))))
        If ParseValue(GetTextBoxText(ReadMyTextBox5(Me))) = 0 Then
            SetTextBoxText(ReadMyTextBox10(Me), StringTable.GetString(8756))
        Else
            SetTextBoxText(ReadMyTextBox10(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox5(Me))), 4)))
        End If
        If Not (ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) = 0) And Not (ParseValue(GetTextBoxText(ReadMyTextBox5(Me))) = 0) Then
            If IsChecked(ReadRadioButton1(Me)) Then
                SetTextBoxText(ReadMyTextBox3(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox5(Me))), 4)))
            ElseIf IsChecked(ReadRadioButton2(Me)) Then
                SetTextBoxText(ReadMyTextBox1(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox5(Me))), 4)))
            Else
                SetTextBoxText(ReadMyTextBox6(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox5(Me))), 4)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the box 9 handler for box 10, which holds box 8 divided by box 5. It exits when box
    ''' 5 parses to zero and otherwise sets box 8 = box 5 × box 10. For example, box 5 = 2 and box
    ''' 10 = 4.5 give 9 before RoundValue, and then box 9 = 3 when box 7 = 3.
    ''' </summary>
    Private Sub OnResultKeyDown(ByVal e As Object, ByVal o As System.Windows.Forms.KeyEventArgs) Handles MyTextBox10.KeyUp
        If Not (Not (ParseValue(GetTextBoxText(ReadMyTextBox5(Me))) = 0)) Then Exit Sub
        SetTextBoxText(ReadMyTextBox8(Me), ToText(RoundValue(ParseValue(GetTextBoxText(ReadMyTextBox5(Me))) * ParseValue(GetTextBoxText(ReadMyTextBox10(Me))))))
        If ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) = 0 Then
            SetTextBoxText(ReadMyTextBox9(Me), StringTable.GetString(8756))
        Else
            SetTextBoxText(ReadMyTextBox9(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox7(Me))), 4)))
        End If
        ' The factor box is back-solved with the same rule as the box 8 handler, and only when
        ' boxes 7 and 5 are both nonzero.
        If Not (ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) = 0) And Not (ParseValue(GetTextBoxText(ReadMyTextBox5(Me))) = 0) Then
            If IsChecked(ReadRadioButton1(Me)) Then
                SetTextBoxText(ReadMyTextBox3(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox5(Me))), 4)))
            ElseIf IsChecked(ReadRadioButton2(Me)) Then
                SetTextBoxText(ReadMyTextBox1(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox5(Me))), 4)))
            Else
                SetTextBoxText(ReadMyTextBox6(Me), ToText(RoundToDigits(ParseValue(GetTextBoxText(ReadMyTextBox8(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox7(Me))) / ParseValue(GetTextBoxText(ReadMyTextBox5(Me))), 4)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' A key in box 5, box 7 or any of the three factor boxes reruns the full calculation. Typing
    ''' in a factor box that the radio buttons did not select still triggers it, but leaves the
    ''' result unchanged.
    ''' </summary>
    Private Sub OnKeyUpRecalculate(ByVal e As Object, ByVal o As System.Windows.Forms.KeyEventArgs) Handles MyTextBox5.KeyUp, MyTextBox7.KeyUp, MyTextBox3.KeyUp, MyTextBox1.KeyUp, MyTextBox6.KeyUp
        CalculateResult()
    End Sub

    ''' <summary>
    ''' CheckedChanged is raised both when a button is checked and when it is cleared. Label18 is
    ''' set only on the checked side, while the recalculation runs in either case.
    ''' </summary>
    Private Sub OnTextChangedUpdate(ByVal e As Object, ByVal o As System.EventArgs) Handles RadioButton1.CheckedChanged
        If IsChecked(ReadRadioButton1(Me)) Then
            AssignLabelText(ReadLabel18(Me), StringTable.GetString(53444))
        End If
        CalculateResult()
    End Sub

    ''' <summary>
    ''' Same pattern as RadioButton1, with its own label string, for the button that makes
    ''' CalculateResult read box 1.
    ''' </summary>
    Private Sub OnValidatedCheck(ByVal e As Object, ByVal o As System.EventArgs) Handles RadioButton2.CheckedChanged
        If IsChecked(ReadRadioButton2(Me)) Then
            AssignLabelText(ReadLabel18(Me), StringTable.GetString(58640))
        End If
        CalculateResult()
    End Sub

    ''' <summary>
    ''' Same pattern for RadioButton3, which corresponds to the Else branch in CalculateResult that
    ''' reads box 6.
    ''' </summary>
    Private Sub OnEnterFocus(ByVal e As Object, ByVal o As System.EventArgs) Handles RadioButton3.CheckedChanged
        If IsChecked(ReadRadioButton3(Me)) Then
            AssignLabelText(ReadLabel18(Me), StringTable.GetString(27034))
        End If
        CalculateResult()
    End Sub

    ''' <summary>
    ''' Handles a click on Label15 rather than a form load. It passes Global.App.Forms3.MainForm and
    ''' the result of BuildReport() to ProcessResult.
    ''' </summary>
    Private Sub OnFormLoad(ByVal e As Object, ByVal o As System.EventArgs) Handles Label15.Click
        ProcessResult(Global.App.Forms3.MainForm, BuildReport())
    End Sub

End Class
End Namespace
