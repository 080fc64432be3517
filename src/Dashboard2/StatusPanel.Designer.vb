Namespace Dashboard2
Partial Class StatusPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer = Nothing

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'StatusPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = Localization.StringTable.acbo(27040)
        Me.Size = New System.Drawing.Size(298, 70)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
