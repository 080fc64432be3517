Namespace App.DataBrowser
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class DataBrowserControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _resourceHandle IsNot Nothing Then
                DirectCast(_resourceHandle, IDisposable).Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private _resourceHandle As Object

    Friend WithEvents _headerPanel As System.Windows.Forms.Panel
    Friend WithEvents _contentPanel As System.Windows.Forms.Panel
    Friend WithEvents _footerPanel As System.Windows.Forms.Panel
    Friend WithEvents _pageGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    Friend WithEvents _refreshButton As System.Windows.Forms.Button
    Friend WithEvents _iconList As System.Windows.Forms.ImageList
    Friend WithEvents _statusPanel As System.Windows.Forms.Panel
    Friend WithEvents _statusLabel As System.Windows.Forms.Label
    Friend WithEvents _cancelButton As System.Windows.Forms.Button
    Friend WithEvents _sizeLabel As System.Windows.Forms.Label
    Friend WithEvents _saveButton As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents _countLabel As System.Windows.Forms.Label
    Friend WithEvents _editButton As System.Windows.Forms.Button
    Friend WithEvents _pathLabel As System.Windows.Forms.Label
    Friend WithEvents _openButton As System.Windows.Forms.Button
    Friend WithEvents _hintLabel As System.Windows.Forms.Label
    Friend WithEvents _loadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _hintToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _refreshTimer As System.Windows.Forms.Timer
    Friend WithEvents _busyIndicator As ProgressControls.ProgressIndicator
    Friend WithEvents _overlayPanel As System.Windows.Forms.Panel
    Friend WithEvents _saveWorker As System.ComponentModel.BackgroundWorker

    Friend WithEvents NavTop As System.Windows.Forms.Panel
    Friend WithEvents NavTitle As System.Windows.Forms.Label
    Friend WithEvents NavButtom As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ProgressIndicator1 As ProgressControls.ProgressIndicator
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim components As New System.ComponentModel.Container()
        Me._resourceHandle = components
        Me.NavTop = New System.Windows.Forms.Panel()
        Me.NavTitle = New System.Windows.Forms.Label()
        Me.NavButtom = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.ProgressIndicator1 = New ProgressControls.ProgressIndicator()
        Me.Timer1 = New System.Windows.Forms.Timer(components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.NavTop.SuspendLayout()
        Me.NavButtom.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'NavTop
        '
        Me.NavTop.Controls.Add(Me.NavTitle)
        Me.NavTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.NavTop.Height = 30
        Me.NavTop.Name = "NavTop"
        Me.NavTitle.AutoSize = True
        Me.NavTitle.BackColor = System.Drawing.Color.Transparent
        Me.NavTitle.Font = DirectCast(Me._filterValue, System.Drawing.Font)
        Me.NavTitle.Location = New System.Drawing.Point(8, 8)
        Me.NavTitle.Name = "NavTitle"
        '
        'NavButtom: Panel2 holds the page labels and the navigation buttons.
        '
        Me.NavButtom.Controls.Add(Me.Panel2)
        Me.NavButtom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.NavButtom.Height = 40
        Me.NavButtom.Name = "NavButtom"
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label7, Me.Button6, Me.Button5, Me.Button4, Me.Label4, Me.Button1, Me.Button2, Me.Button3})
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Name = "Panel2"
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(8, 13)
        Me.Label7.Name = "Label7"
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(262, 13)
        Me.Label4.Name = "Label4"
        Dim buttons() As System.Windows.Forms.Button = {Me.Button6, Me.Button5, Me.Button4, Me.Button1, Me.Button2, Me.Button3}
        Dim captions() As String = {"|<", "<<", "<", ">", ">>", ">|"}
        For i As Integer = 0 To 5
            buttons(i).Enabled = False
            buttons(i).Location = New System.Drawing.Point(If(i < 3, 110 + 48 * i, 210 + 48 * i), 8)
            buttons(i).Size = New System.Drawing.Size(42, 24)
            buttons(i).Text = captions(i)
            buttons(i).UseVisualStyleBackColor = True
        Next
        Me.Button1.Name = "Button1"
        Me.Button2.Name = "Button2"
        Me.Button3.Name = "Button3"
        Me.Button4.Name = "Button4"
        Me.Button5.Name = "Button5"
        Me.Button6.Name = "Button6"
        '
        'Panel1: the grid, with the busy overlay Panel5 centred over it.
        '
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Name = "Panel1"
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersWidth = 60
        Me.Panel5.Controls.Add(Me.ProgressIndicator1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(100, 80)
        Me.Panel5.Visible = False
        Me.ProgressIndicator1.BackColor = System.Drawing.Color.Transparent
        Me.ProgressIndicator1.Location = New System.Drawing.Point(25, 15)
        Me.ProgressIndicator1.Name = "ProgressIndicator1"
        Me.ProgressIndicator1.Size = New System.Drawing.Size(50, 50)
        '
        'Timer1: ends the busy overlay shortly after a load.
        '
        Me.Timer1.Interval = 300
        '
        'DataBrowserControl
        '
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.NavButtom)
        Me.Controls.Add(Me.NavTop)
        Me.Name = "DataBrowserControl"
        Me.Size = New System.Drawing.Size(600, 400)
        Me.NavTop.ResumeLayout(False)
        Me.NavTop.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.NavButtom.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Public Event _loadState As Callback
    Public Event _clickHandler As System.EventHandler
    Public Event _changedHandler As System.EventHandler
    Public Event _completedHandler As System.EventHandler
    Public Event _columnChanged As System.EventHandler
End Class
End Namespace
