Namespace App.Widgets
Partial Class ImageLinkPanel
    Inherits System.Windows.Forms.UserControl

    Private components As Object = Nothing

    Friend WithEvents label1 As System.Windows.Forms.Label

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                CType(components, IDisposable).Dispose()
            End If

        End If
        MyBase.Dispose(disposing)
    End Sub


    Private Sub InitializeComponent()
        Me.label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '初始化
        Me.label1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.label1.Cursor = System.Windows.Forms.Cursors.Hand

        Me.label1.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.label1.Location = New System.Drawing.Point(30, 7)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(264, 23)
        Me.label1.TabIndex = 0
        Me.label1.Text = "label1"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.label1)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "dach_info_title"
        Me.Size = New System.Drawing.Size(298, 36)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
