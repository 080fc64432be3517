Namespace StepProgress
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StepsPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.flpSteps = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'flpSteps
        '
        Me.flpSteps.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.flpSteps.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpSteps.Location = New System.Drawing.Point(0, 67)
        Me.flpSteps.Margin = New System.Windows.Forms.Padding(0)
        Me.flpSteps.Name = "flpSteps"
        Me.flpSteps.Size = New System.Drawing.Size(310, 303)
        Me.flpSteps.TabIndex = 1
        Me.flpSteps.WrapContents = False
        '
        'ToolTip1
        '
        '
        '计费步骤
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.flpSteps)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "计费步骤"
        Me.Size = New System.Drawing.Size(310, 373)
        Me.ToolTip1.SetToolTip(Me, "#点击展开/收起#")
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flpSteps As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
End Namespace
