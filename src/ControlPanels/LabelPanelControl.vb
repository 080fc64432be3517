Namespace ControlPanels
    ''' <summary>
    ''' A small framed panel that shows one line of caption text, sized to fit it.
    ''' </summary>
    Friend Class LabelPanelControl
        Inherits Label

        Public Sub New()
            AutoSize = True
            Padding = New Padding(6)
            BorderStyle = BorderStyle.FixedSingle
            BackColor = SystemColors.Info
            ForeColor = SystemColors.InfoText
        End Sub

        Public Sub SetCaption(ByVal caption As String)
            Text = caption
            Size = PreferredSize
        End Sub
    End Class
End Namespace
