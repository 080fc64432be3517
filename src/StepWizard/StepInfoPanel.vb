' A panel that reads a step response from a JObject and keeps its index, info text, detail and a
' title built from its item list, then shows the cleaned info text in its label. Hosts subscribe
' with AttachHost and DetachHost. Hovering the panel or label highlights it and calls every
' attached handler with the detail and False. A click calls them with True. Until ParseResponse
' runs, handlers receive an unset detail.
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq
Imports Localization

Namespace StepWizard
Partial Friend Class StepInfoPanel

    Private hostHandler As dn.StepChangedHandler
    Private payload As JObject
    Private stepIndex As Integer
    Private infoText As String
    Private stepTitle As String = ""
    Private stepDetail As String

    Public Sub New()
        InitializeControl(Me)
        InitializeComponent()
    End Sub

    Public Sub AttachHost(ByVal handler As dn.StepChangedHandler)
        ' Combine with a Nothing field returns the handler alone. Attaching the same handler twice
        ' makes it run twice per event.
        hostHandler = CType([Delegate].Combine(hostHandler, handler), dn.StepChangedHandler)
    End Sub

    Public Sub DetachHost(ByVal handler As dn.StepChangedHandler)
        hostHandler = CType([Delegate].Remove(hostHandler, handler), dn.StepChangedHandler)
    End Sub

    Public Function GetPayload() As JObject
        Return payload
    End Function

    Public Sub ParseResponse(ByVal e As JObject)
        payload = e
        If payload IsNot Nothing Then
            ' A missing key or a non-numeric value throws here, so the label is not updated.
            stepIndex = Integer.Parse(payload(StringTable.GetString(23036)).ToString())
            infoText = payload(StringTable.GetString(23048)).ToString()
            SetStepDetail(payload(StringTable.GetString(21770)).ToString())
            ' Each item adds its field plus a separator string to the title. An item that fails is
            ' skipped by the empty Catch.
            For Each item As JObject In payload(StringTable.GetString(23076))
                Try
                    SetStepTitle(GetStepTitle() & item(StringTable.GetString(21824)).ToString() & StringTable.GetString(9188))
                Catch ex As Exception
                End Try
            Next
            If GetStepTitle() IsNot Nothing Then
                ' Only trailing commas are trimmed, so the separator must end with a comma for the
                ' last one to be removed.
                SetStepTitle(GetStepTitle().TrimEnd(New Char() {","c}))
            End If
            Dim pattern As New Regex(StringTable.GetString(23088))
            infoText = pattern.Replace(infoText, "").Replace(StringTable.GetString(23150), "")
            Me.lblStepInfo.Text = infoText
        End If
    End Sub

    Public Function GetStepTitle() As String
        Return stepTitle
    End Function

    Public Sub SetStepTitle(ByVal e As String)
        stepTitle = e
    End Sub

    Public Function GetStepDetail() As String
        Return stepDetail
    End Function

    Public Sub SetStepDetail(ByVal e As String)
        stepDetail = e
    End Sub

    Private Sub StepInfoPanel_Paint(sender As [Object], e As PaintEventArgs) Handles MyBase.Paint

    End Sub

    Private Sub Button1_MouseEnter(sender As [Object], e As EventArgs) Handles MyBase.MouseEnter, lblStepInfo.MouseEnter
        Me.BackColor = Color.FromArgb(235, 241, 251)
        ' The handler is copied to a local first, so a DetachHost call between the check and the
        ' invoke cannot leave it Nothing.
        Dim handler As dn.StepChangedHandler = hostHandler
        If handler IsNot Nothing Then
            handler.Invoke(GetStepDetail(), False)
        End If
    End Sub

    Private Sub Button1_MouseLeave(sender As [Object], e As EventArgs) Handles MyBase.MouseLeave, lblStepInfo.MouseLeave
        Me.BackColor = Color.White
    End Sub

    Private Sub Button1_Click(sender As [Object], e As EventArgs) Handles MyBase.Click, lblStepInfo.Click
        Dim handler As dn.StepChangedHandler = hostHandler
        If handler IsNot Nothing Then
            handler.Invoke(GetStepDetail(), True)
        End If
    End Sub

End Class
End Namespace
