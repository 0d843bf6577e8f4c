Namespace PLCAP
Partial Class DJControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ImageViewer1 As Vision.ImageViewer
    Friend WithEvents Timer1 As Timer
    Friend WithEvents Timer2 As Timer
    Friend WithEvents DJ_dbDataSet As DJDataSet
    Friend WithEvents DotTableBindingSource As BindingSource
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents 新建ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 插入ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 删除ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents 移动到ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 修改ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 上移ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 下移ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 复制ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 剪切ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 粘贴ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator
    Friend WithEvents 恢复ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 插入剪贴板ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 重做ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents 新建 As ToolStripButton
    Friend WithEvents 插入新指令 As ToolStripButton
    Friend WithEvents 修改 As ToolStripButton
    Friend WithEvents 上移 As ToolStripButton
    Friend WithEvents 下移 As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents 恢复 As ToolStripButton
    Friend WithEvents 重做 As ToolStripButton
    Friend WithEvents 删除 As ToolStripButton
    Friend WithEvents 复制 As ToolStripButton
    Friend WithEvents 剪切 As ToolStripButton
    Friend WithEvents 粘贴 As ToolStripButton
    Friend WithEvents 插入剪贴板 As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents 移动到 As ToolStripButton
End Class
End Namespace
