Namespace PLCAP
Partial Class DisControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ImageViewer1 As Vision.ImageViewer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 新建ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 插入ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 移动到ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 修改ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 上移ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下移ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 剪切ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 粘贴ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 恢复ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 插入剪贴板ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 重做ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents 移动到 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 自适应 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 放大 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 缩小 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 原画 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导入 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 参数DataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents Status1 As ToolStripStatusLabel
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents 移动 As ToolStripButton
    Friend WithEvents 选择 As ToolStripButton
    Friend WithEvents DotTableDataGridView As DataGridView
    Friend WithEvents IDDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents CommandDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents C_NdividualImage1 As QuintinAvision.C_NdividualImage

    Friend WithEvents Num As DataGridViewTextBoxColumn
    Friend WithEvents Command As DataGridViewTextBoxColumn
End Class
End Namespace
