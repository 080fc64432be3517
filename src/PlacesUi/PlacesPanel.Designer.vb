Namespace PlacesUi
Partial Class PlacesPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer = Nothing

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.flpPlaces = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'flpPlaces
        '
        Me.flpPlaces.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.flpPlaces.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpPlaces.Location = New System.Drawing.Point(0, 50)
        Me.flpPlaces.Margin = New System.Windows.Forms.Padding(0)
        Me.flpPlaces.Name = Localization.StringTable.acbo(24648)
        Me.flpPlaces.Size = New System.Drawing.Size(298, 253)
        Me.flpPlaces.TabIndex = 1
        Me.flpPlaces.WrapContents = False
        '
        'PlacesPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.flpPlaces)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = Localization.StringTable.acbo(24726)
        Me.Size = New System.Drawing.Size(298, 303)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents flpPlaces As System.Windows.Forms.FlowLayoutPanel

End Class
End Namespace
