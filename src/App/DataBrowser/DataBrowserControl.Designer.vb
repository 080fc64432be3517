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

    Public Event _loadState As Callback
    Public Event _clickHandler As System.EventHandler
    Public Event _changedHandler As System.EventHandler
    Public Event _completedHandler As System.EventHandler
    Public Event _columnChanged As System.EventHandler
End Class
End Namespace
