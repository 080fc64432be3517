Namespace Progress
Partial Class StepProgressPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal e As Boolean)
        If e AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(e)
    End Sub


	'组件设计器所必需的
	Private components As System.ComponentModel.IContainer = Nothing

	'注意: 以下过程是组件设计器所必需的
	'可以使用组件设计器修改它。
	'不要使用代码编辑器修改它。
	Private Sub InitializeComponent()
        Me.flpSteps = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'flpSteps
        '
        Me.flpSteps.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.flpSteps.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpSteps.Location = New System.Drawing.Point(0, 70)
        Me.flpSteps.Margin = New System.Windows.Forms.Padding(0)
        Me.flpSteps.Name = "flpSteps"
        Me.flpSteps.Size = New System.Drawing.Size(298, 235)
        Me.flpSteps.TabIndex = 1
        Me.flpSteps.WrapContents = False
        '
        'StepProgressPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.flpSteps)
        Me.Name = "StepProgressPanel"
        Me.Size = New System.Drawing.Size(298, 305)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flpSteps As System.Windows.Forms.FlowLayoutPanel

End Class
End Namespace
