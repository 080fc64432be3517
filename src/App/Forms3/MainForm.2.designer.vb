Namespace App.Forms3
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MtSplitter1 As Splitters.ThreeDSplitter
    Friend WithEvents TabControl1 As i.ContentTabControl
    Friend RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents 系统设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 帮助ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents BsImgButton1 As ImageHoverControls.ImageButton
    Friend WithEvents BsImgButton2 As ImageHoverControls.ImageButton
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Worker As System.ComponentModel.BackgroundWorker
    Friend WithEvents PollTimer As System.Windows.Forms.Timer
    Friend WithEvents SyncWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents 关于ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 购买续费ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 修改密码ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend ToolTip As System.Windows.Forms.ToolTip
End Class
End Namespace
