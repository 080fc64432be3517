' The forms under test share the program's Shared state and one display: run the tests one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Closes each message box that MessageBox.Show opens as soon as it is on screen, and notes it.
Friend Module MessageBoxes
    Function Closer(ByVal seen As List(Of Form)) As Windows.Forms.Timer
        Dim timer As New Windows.Forms.Timer() With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                       seen.Add(box)
                                       box.Close()
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function
End Module
