Namespace StepWizard2
Partial Friend Class StepInfoPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


    Friend WithEvents lblStepInfo As System.Windows.Forms.Label

    Private components As System.ComponentModel.IContainer = Nothing

    Private Sub InitializeComponent()
        Me.lblStepInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LabelA
        '
        Me.lblStepInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStepInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblStepInfo.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblStepInfo.ForeColor = System.Drawing.Color.DimGray
        Me.lblStepInfo.Location = New System.Drawing.Point(37, 7)
        Me.lblStepInfo.Name = "LabelA"
        Me.lblStepInfo.Size = New System.Drawing.Size(294, 39)
        Me.lblStepInfo.TabIndex = 2
        Me.lblStepInfo.Text = "Label"
        '
        'SetupNextStep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblStepInfo)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "SetupNextStep"
        Me.Size = New System.Drawing.Size(338, 52)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
