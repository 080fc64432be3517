Namespace TaxiTips
Partial Friend Class TaxiTipPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            CType(components, IDisposable).Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lnkTaxiTip As System.Windows.Forms.LinkLabel

    Private components As System.ComponentModel.IContainer = Nothing

    Private Sub InitializeComponent()
        Me.lnkTaxiTip = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'lnkTaxiTip
        '
        Me.lnkTaxiTip.AutoSize = True
        Me.lnkTaxiTip.BackColor = System.Drawing.Color.Linen
        Me.lnkTaxiTip.Font = New System.Drawing.Font(Localization.StringTable.acbo(22122), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lnkTaxiTip.LinkColor = System.Drawing.Color.Gray
        Me.lnkTaxiTip.Location = New System.Drawing.Point(85, 7)
        Me.lnkTaxiTip.Name = Localization.StringTable.acbo(26648)
        Me.lnkTaxiTip.Size = New System.Drawing.Size(132, 17)
        Me.lnkTaxiTip.TabIndex = 0
        Me.lnkTaxiTip.TabStop = True
        Me.lnkTaxiTip.Text = Localization.StringTable.acbo(26672)
        Me.lnkTaxiTip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lnkTaxiTip.VisitedLinkColor = System.Drawing.Color.Gray
        '
        'TaxiTipPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Linen
        Me.Controls.Add(Me.lnkTaxiTip)
        Me.Name = Localization.StringTable.acbo(26700)
        Me.Size = New System.Drawing.Size(303, 50)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
