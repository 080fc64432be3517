Namespace App.Forms3
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents 更新升级ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BsImgButton3 As ImageHoverControls.ImageButton
    Friend WithEvents 基础设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 价格表设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 运费管理GToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 运费查询ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 添加询价ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 添加发件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 询价记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 发件记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 数据统计TToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 发件统计ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 询价统计ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
