Imports Localization

Namespace StepWizard
Partial Class StepInfoPanel
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal e As Boolean)
        If e AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(e)
    End Sub

    Private components As System.ComponentModel.IContainer = Nothing

    Private Sub InitializeComponent()
        Me.lblStepInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        ' lblStepInfo
        '
        Me.lblStepInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStepInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblStepInfo.Font = New System.Drawing.Font(StringTable.GetString(22852), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblStepInfo.ForeColor = System.Drawing.Color.DimGray
        Me.lblStepInfo.Location = New System.Drawing.Point(37, 7)
        Me.lblStepInfo.Name = StringTable.GetString(22868)
        Me.lblStepInfo.Size = New System.Drawing.Size(262, 43)
        Me.lblStepInfo.TabIndex = 0
        Me.lblStepInfo.Text = StringTable.GetString(22894)
        '
        ' StepInfoPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblStepInfo)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = StringTable.GetString(23000)
        Me.Size = New System.Drawing.Size(306, 56)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblStepInfo As System.Windows.Forms.Label

End Class
End Namespace
