Namespace GroupedLabels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupedLabelPanel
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
        Me.flpTable = New System.Windows.Forms.FlowLayoutPanel
        Me.SuspendLayout()
        '
        'flpTable
        '
        Me.flpTable.AutoScroll = True
        Me.flpTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpTable.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpTable.Location = New System.Drawing.Point(0, 0)
        Me.flpTable.Name = "flpTable"
        Me.flpTable.Size = New System.Drawing.Size(130, 139)
        Me.flpTable.TabIndex = 0
        '
        'GroupedLabelPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.flpTable)
        Me.Name = "GroupedLabelPanel"
        Me.Size = New System.Drawing.Size(130, 139)
        Me.ResumeLayout(False)

    End Sub
    Private flpTable As System.Windows.Forms.FlowLayoutPanel
End Class
End Namespace
