Namespace App.Controls2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GradientPanel
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.OnTimer = New System.Windows.Forms.Timer(Me.components)
        Me.OutTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'OnTimer
        '
        Me.OnTimer.Interval = 1
        '
        'OutTimer
        '
        Me.OutTimer.Interval = 1
        '
        'GradientPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 22.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font(Localization.StringTable.acbo(5008), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.Name = Localization.StringTable.acbo(31962)
        Me.Size = New System.Drawing.Size(100, 30)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents OnTimer As System.Windows.Forms.Timer
    Friend WithEvents OutTimer As System.Windows.Forms.Timer
End Class
End Namespace
