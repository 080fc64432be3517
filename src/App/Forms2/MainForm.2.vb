Imports App.State2

Namespace App.Forms2
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' MyTextBox1 to MyTextBox6 pair with Title, Owner, Rating, Weight, Width and Height in
        ''' that order in CaptureState and RestoreState, so renumbering a box moves its value to
        ''' another FormState field.
        ''' </summary>
        Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
        Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
        ''' <summary>
        ''' Its Click is wired to OnFormLoad as well as Me.Load, so each press reruns the busy check
        ''' and locks the fields again.
        ''' </summary>
        Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
        ''' <summary>
        ''' Typed as ToolStripButton rather than ToolStripLabel, so these two carry button members
        ''' such as Click.
        ''' </summary>
        Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents Panel3 As System.Windows.Forms.Panel
        ''' <summary>
        ''' The four SearchComboBox fields pair with FormState by number: MyComboBox1 with Note, 2
        ''' with Label, 3 with Source and 4 with Description.
        ''' </summary>
        Friend WithEvents MyComboBox4 As Selectors.SearchComboBox
        Friend WithEvents MyComboBox3 As Selectors.SearchComboBox
        Friend WithEvents MyTextBox6 As Inputs.MenuTextBox
        Friend WithEvents MyTextBox5 As Inputs.MenuTextBox
        Friend WithEvents MyTextBox4 As Inputs.MenuTextBox
        Friend WithEvents MyTextBox3 As Inputs.MenuTextBox
        Friend WithEvents MyTextBox2 As Inputs.MenuTextBox
        Friend WithEvents MyTextBox1 As Inputs.MenuTextBox
        Friend WithEvents Label10 As System.Windows.Forms.Label
        Friend WithEvents Label9 As System.Windows.Forms.Label
        Friend WithEvents Label8 As System.Windows.Forms.Label
        Friend WithEvents Label7 As System.Windows.Forms.Label
        Friend WithEvents Label6 As System.Windows.Forms.Label
        Friend WithEvents Label5 As System.Windows.Forms.Label
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents MyComboBox2 As Selectors.SearchComboBox
        Friend WithEvents MyComboBox1 As Selectors.SearchComboBox
        Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
        Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
        Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
        Friend WithEvents Panel5 As System.Windows.Forms.Panel
        Friend WithEvents Label12 As System.Windows.Forms.Label
        Friend WithEvents Label14 As System.Windows.Forms.Label
        Friend WithEvents Button3 As System.Windows.Forms.Button
        Friend WithEvents Button1 As System.Windows.Forms.Button
        Friend WithEvents Button2 As System.Windows.Forms.Button
        Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
        Friend WithEvents Panel2 As System.Windows.Forms.Panel
        Friend WithEvents MyProgress1 As ProgressDemo.ProgressView
        Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

        ''' <summary>
        ''' No check of e.Cancel is made, so the flag below is cleared even when another FormClosing
        ''' handler keeps the form open.
        ''' </summary>
        Private Sub OnFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
            ' Global qualifies from the root namespace, so this names the MainForm in App.Forms3
            ' and not this class of the same name in App.Forms2; that flag stays False until other
            ' code sets it again.
            Global.App.Forms3.MainForm.HeaderViewReady = False
        End Sub

        ''' <summary>
        ''' Handling both events here means a toolbar click acts as a start request whenever no run
        ''' is in progress, and otherwise it only relocks the fields.
        ''' </summary>
        Private Sub OnFormLoad(sender As Object, e As System.EventArgs) Handles Me.Load, ToolStripButton5.Click
            ' Both worker flags are set before the start check, so a new run begins with them
            ' already in place.
            SetWorkerReportsProgress(GetFormState(Me), True)
            SetWorkerSupportsCancellation(GetFormState(Me), True)
            ' The worker is started only when it is not busy, so loading the form again does not
            ' begin a second run.
            If Not IsWorkerBusy(GetFormState(Me)) Then
                ' When the busy check is true this call is skipped entirely, so a press of
                ' ToolStripButton5 during a run does not queue a second one.
                StartWorkerAsync(GetFormState(Me))
            End If
            ' The fields are locked whether or not a run was started here.
            ApplyDefaults()
        End Sub

        ''' <summary>
        ''' This must cover the same six text boxes and four combo boxes as ReverseDefaults,
        ''' CaptureState and RestoreState. A new field needs adding to all four.
        ''' </summary>
        Private Sub ApplyDefaults()
            ' Text boxes are locked through ReadOnly, which keeps their text visible, while the
            ' combo boxes further down are locked through Enabled.
            SetTextBoxBaseReadOnly(ReadMyTextBox1(Me), True)
            SetTextBoxBaseReadOnly(ReadMyTextBox2(Me), True)
            SetTextBoxBaseReadOnly(ReadMyTextBox3(Me), True)
            SetTextBoxBaseReadOnly(ReadMyTextBox4(Me), True)
            SetTextBoxBaseReadOnly(ReadMyTextBox5(Me), True)
            SetTextBoxBaseReadOnly(ReadMyTextBox6(Me), True)
            ' The combo boxes are turned off as controls, so they stop taking input of any kind
            ' until ReverseDefaults enables them again.
            SetControlEnabled(ReadMyComboBox1(Me), False)
            SetControlEnabled(ReadMyComboBox2(Me), False)
            SetControlEnabled(ReadMyComboBox3(Me), False)
            SetControlEnabled(ReadMyComboBox4(Me), False)
        End Sub

        ''' <summary>
        ''' Each line sets the opposite value on the same control that ApplyDefaults sets, so
        ''' calling this after ApplyDefaults makes all ten fields editable again.
        ''' </summary>
        Private Sub ReverseDefaults()
            SetTextBoxBaseReadOnly(ReadMyTextBox1(Me), False)
            SetTextBoxBaseReadOnly(ReadMyTextBox2(Me), False)
            SetTextBoxBaseReadOnly(ReadMyTextBox3(Me), False)
            SetTextBoxBaseReadOnly(ReadMyTextBox4(Me), False)
            SetTextBoxBaseReadOnly(ReadMyTextBox5(Me), False)
            SetTextBoxBaseReadOnly(ReadMyTextBox6(Me), False)
            SetControlEnabled(ReadMyComboBox1(Me), True)
            SetControlEnabled(ReadMyComboBox2(Me), True)
            SetControlEnabled(ReadMyComboBox3(Me), True)
            SetControlEnabled(ReadMyComboBox4(Me), True)
        End Sub

        ''' <summary>
        ''' Text boxes 3 to 6 are stored as Double and the rest as text. RestoreState depends on
        ''' this same field-to-control mapping.
        ''' </summary>
        Private Function CaptureState() As FormState
            ' A fresh FormState is built on every call, so a snapshot taken earlier is not changed
            ' by later edits on the form.
            Dim state As FormState = New FormState()
            state.Title = GetTextBoxText(ReadMyTextBox1(Me))
            state.Owner = GetTextBoxText(ReadMyTextBox2(Me))
            ' The Rating, Weight, Width and Height values go through ParseStringAsDouble here and
            ' come back through FormatDoubleAsString in RestoreState, so what reappears is the
            ' formatted number rather than the typed text.
            state.Rating = ParseStringAsDouble(GetTextBoxText(ReadMyTextBox3(Me)))
            state.Weight = ParseStringAsDouble(GetTextBoxText(ReadMyTextBox4(Me)))
            state.Width = ParseStringAsDouble(GetTextBoxText(ReadMyTextBox5(Me)))
            state.Height = ParseStringAsDouble(GetTextBoxText(ReadMyTextBox6(Me)))
            ' The combo boxes are read through GetComboBoxText, and RestoreState writes them back
            ' through SetComboBoxText, so the two calls must stay paired for a value to return to
            ' the same box.
            state.Note = GetComboBoxText(ReadMyComboBox1(Me))
            state.Label = GetComboBoxText(ReadMyComboBox2(Me))
            state.Source = GetComboBoxText(ReadMyComboBox3(Me))
            state.Description = GetComboBoxText(ReadMyComboBox4(Me))
            Return state
        End Function

        ''' <summary>
        ''' Only values are written here. Read-only and enabled settings stay as they are, so
        ''' restored fields remain locked after ApplyDefaults.
        ''' </summary>
        Private Sub RestoreState(state As FormState)
            ' Fields are written in the same order that CaptureState reads them, so a snapshot
            ' from CaptureState puts each value back into the control it was read from.
            SetTextBoxText(ReadMyTextBox1(Me), state.Title)
            SetTextBoxText(ReadMyTextBox2(Me), state.Owner)
            ' The four Double fields are turned back into text before being set, which is the
            ' reverse of the parse in CaptureState.
            SetTextBoxText(ReadMyTextBox3(Me), FormatDoubleAsString(state.Rating))
            SetTextBoxText(ReadMyTextBox4(Me), FormatDoubleAsString(state.Weight))
            SetTextBoxText(ReadMyTextBox5(Me), FormatDoubleAsString(state.Width))
            SetTextBoxText(ReadMyTextBox6(Me), FormatDoubleAsString(state.Height))
            ' Each combo box gets its value through SetComboBoxText, the counterpart of the
            ' GetComboBoxText read in CaptureState.
            SetComboBoxText(ReadMyComboBox1(Me), state.Note)
            SetComboBoxText(ReadMyComboBox2(Me), state.Label)
            SetComboBoxText(ReadMyComboBox3(Me), state.Source)
            SetComboBoxText(ReadMyComboBox4(Me), state.Description)
        End Sub
    End Class
End Namespace
