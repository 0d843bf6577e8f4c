Namespace PLCAP
Partial Class DisControl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DisControl))
        Dim VisionImage1 As Vision.VisionImage = New Vision.VisionImage()
        Dim PointContour1 As Vision.PointContour = New Vision.PointContour()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.C_NdividualImage1 = New QuintinAvision.C_NdividualImage()
        Me.ImageViewer1 = New Vision.ImageViewer()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.DotTableDataGridView = New System.Windows.Forms.DataGridView()
        Me.Num = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Command = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.新建ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.插入ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.修改ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.上移ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.下移ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.恢复ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.重做ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.复制ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.剪切ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.粘贴ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.插入剪贴板ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.移动到ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.新建 = New System.Windows.Forms.ToolStripButton()
        Me.插入新指令 = New System.Windows.Forms.ToolStripButton()
        Me.修改 = New System.Windows.Forms.ToolStripButton()
        Me.上移 = New System.Windows.Forms.ToolStripButton()
        Me.下移 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.恢复 = New System.Windows.Forms.ToolStripButton()
        Me.重做 = New System.Windows.Forms.ToolStripButton()
        Me.删除 = New System.Windows.Forms.ToolStripButton()
        Me.复制 = New System.Windows.Forms.ToolStripButton()
        Me.剪切 = New System.Windows.Forms.ToolStripButton()
        Me.粘贴 = New System.Windows.Forms.ToolStripButton()
        Me.插入剪贴板 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.全部删除 = New System.Windows.Forms.ToolStripButton()
        Me.批量修改Z轴位置 = New System.Windows.Forms.ToolStripButton()
        Me.批量修改点胶速度 = New System.Windows.Forms.ToolStripButton()
        Me.自动生成路径 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.SubNoComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Status1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.OpenCamSet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.导入 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.移动到 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.原画 = New System.Windows.Forms.ToolStripButton()
        Me.自适应 = New System.Windows.Forms.ToolStripButton()
        Me.放大 = New System.Windows.Forms.ToolStripButton()
        Me.缩小 = New System.Windows.Forms.ToolStripButton()
        Me.移动 = New System.Windows.Forms.ToolStripButton()
        Me.选择 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.显示切换 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.复制到 = New System.Windows.Forms.ToolStripButton()
        Me.复制选项 = New System.Windows.Forms.ToolStripComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.DotTableDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Cursor = System.Windows.Forms.Cursors.HSplit
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.C_NdividualImage1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ImageViewer1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel2)
        '
        'C_NdividualImage1
        '
        Me.C_NdividualImage1.ControlVision = QuintinAvision.IsVision._10_20
        Me.C_NdividualImage1.DefaultText = "未解锁，请先上位机解锁"
        resources.ApplyResources(Me.C_NdividualImage1, "C_NdividualImage1")
        Me.C_NdividualImage1.Name = "C_NdividualImage1"
        Me.C_NdividualImage1.TextStr = "未解锁，请先上位机解锁"
        '
        'ImageViewer1
        '
        Me.ImageViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.Pointer
        Me.ImageViewer1.BackColor = System.Drawing.SystemColors.WindowFrame
        Me.ImageViewer1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ImageViewer1, "ImageViewer1")
        Me.ImageViewer1.ForeColor = System.Drawing.Color.White
        VisionImage1.MaskOffset = PointContour1
        VisionImage1.Type = Vision.Module1.ImageType.Gray
        Me.ImageViewer1.Image = VisionImage1
        Me.ImageViewer1.LimitMinZoom = False
        Me.ImageViewer1.Name = "ImageViewer1"
        Me.ImageViewer1.OverlayAutoDel = True
        Me.ImageViewer1.ShowImageInfo = False
        Me.ImageViewer1.Zoom = 1R
        Me.ImageViewer1.ZoomToFit = True
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.DotTableDataGridView, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ToolStrip3, 0, 0)
        Me.TableLayoutPanel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'DotTableDataGridView
        '
        Me.DotTableDataGridView.AllowUserToAddRows = False
        Me.DotTableDataGridView.AllowUserToDeleteRows = False
        Me.DotTableDataGridView.AllowUserToResizeColumns = False
        Me.DotTableDataGridView.AllowUserToResizeRows = False
        Me.DotTableDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DotTableDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Num, Me.Command})
        Me.DotTableDataGridView.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DotTableDataGridView.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.DotTableDataGridView, "DotTableDataGridView")
        Me.DotTableDataGridView.MultiSelect = False
        Me.DotTableDataGridView.Name = "DotTableDataGridView"
        Me.DotTableDataGridView.ReadOnly = True
        Me.DotTableDataGridView.RowHeadersVisible = False
        Me.DotTableDataGridView.RowTemplate.Height = 23
        Me.DotTableDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'Num
        '
        Me.Num.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Format = "000"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.Num.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.Num, "Num")
        Me.Num.Name = "Num"
        Me.Num.ReadOnly = True
        Me.Num.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Command
        '
        Me.Command.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Command, "Command")
        Me.Command.Name = "Command"
        Me.Command.ReadOnly = True
        Me.Command.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新建ToolStripMenuItem1, Me.插入ToolStripMenuItem1, Me.修改ToolStripMenuItem1, Me.上移ToolStripMenuItem1, Me.下移ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.恢复ToolStripMenuItem1, Me.重做ToolStripMenuItem1, Me.删除ToolStripMenuItem1, Me.复制ToolStripMenuItem1, Me.剪切ToolStripMenuItem1, Me.粘贴ToolStripMenuItem1, Me.插入剪贴板ToolStripMenuItem1, Me.ToolStripSeparator7, Me.导入ToolStripMenuItem, Me.ToolStripMenuItem5, Me.移动到ToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        '新建ToolStripMenuItem1
        '
        Me.新建ToolStripMenuItem1.Image = My.Resources.Resources.AddTableHS
        Me.新建ToolStripMenuItem1.Name = "新建ToolStripMenuItem1"
        resources.ApplyResources(Me.新建ToolStripMenuItem1, "新建ToolStripMenuItem1")
        '
        '插入ToolStripMenuItem1
        '
        Me.插入ToolStripMenuItem1.Image = My.Resources.Resources.AddToFavoritesHS
        Me.插入ToolStripMenuItem1.Name = "插入ToolStripMenuItem1"
        resources.ApplyResources(Me.插入ToolStripMenuItem1, "插入ToolStripMenuItem1")
        '
        '修改ToolStripMenuItem1
        '
        Me.修改ToolStripMenuItem1.Image = My.Resources.Resources.EditTableHS
        Me.修改ToolStripMenuItem1.Name = "修改ToolStripMenuItem1"
        resources.ApplyResources(Me.修改ToolStripMenuItem1, "修改ToolStripMenuItem1")
        '
        '上移ToolStripMenuItem1
        '
        Me.上移ToolStripMenuItem1.Image = My.Resources.Resources.BuilderDialog_moveup
        resources.ApplyResources(Me.上移ToolStripMenuItem1, "上移ToolStripMenuItem1")
        Me.上移ToolStripMenuItem1.Name = "上移ToolStripMenuItem1"
        '
        '下移ToolStripMenuItem1
        '
        Me.下移ToolStripMenuItem1.Image = My.Resources.Resources.BuilderDialog_movedown
        resources.ApplyResources(Me.下移ToolStripMenuItem1, "下移ToolStripMenuItem1")
        Me.下移ToolStripMenuItem1.Name = "下移ToolStripMenuItem1"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        '恢复ToolStripMenuItem1
        '
        Me.恢复ToolStripMenuItem1.Image = My.Resources.Resources.Edit_UndoHS
        Me.恢复ToolStripMenuItem1.Name = "恢复ToolStripMenuItem1"
        resources.ApplyResources(Me.恢复ToolStripMenuItem1, "恢复ToolStripMenuItem1")
        '
        '重做ToolStripMenuItem1
        '
        Me.重做ToolStripMenuItem1.Image = My.Resources.Resources.Edit_RedoHS
        Me.重做ToolStripMenuItem1.Name = "重做ToolStripMenuItem1"
        resources.ApplyResources(Me.重做ToolStripMenuItem1, "重做ToolStripMenuItem1")
        '
        '删除ToolStripMenuItem1
        '
        Me.删除ToolStripMenuItem1.Image = My.Resources.Resources.DeleteHS
        Me.删除ToolStripMenuItem1.Name = "删除ToolStripMenuItem1"
        resources.ApplyResources(Me.删除ToolStripMenuItem1, "删除ToolStripMenuItem1")
        '
        '复制ToolStripMenuItem1
        '
        Me.复制ToolStripMenuItem1.Image = My.Resources.Resources.CopyHS
        Me.复制ToolStripMenuItem1.Name = "复制ToolStripMenuItem1"
        resources.ApplyResources(Me.复制ToolStripMenuItem1, "复制ToolStripMenuItem1")
        '
        '剪切ToolStripMenuItem1
        '
        Me.剪切ToolStripMenuItem1.Image = My.Resources.Resources.CutHS
        Me.剪切ToolStripMenuItem1.Name = "剪切ToolStripMenuItem1"
        resources.ApplyResources(Me.剪切ToolStripMenuItem1, "剪切ToolStripMenuItem1")
        '
        '粘贴ToolStripMenuItem1
        '
        Me.粘贴ToolStripMenuItem1.Image = My.Resources.Resources.PasteHS
        Me.粘贴ToolStripMenuItem1.Name = "粘贴ToolStripMenuItem1"
        resources.ApplyResources(Me.粘贴ToolStripMenuItem1, "粘贴ToolStripMenuItem1")
        '
        '插入剪贴板ToolStripMenuItem1
        '
        Me.插入剪贴板ToolStripMenuItem1.Image = My.Resources.Resources.AddToFavoritesHS
        Me.插入剪贴板ToolStripMenuItem1.Name = "插入剪贴板ToolStripMenuItem1"
        resources.ApplyResources(Me.插入剪贴板ToolStripMenuItem1, "插入剪贴板ToolStripMenuItem1")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        '导入ToolStripMenuItem
        '
        Me.导入ToolStripMenuItem.Image = My.Resources.Resources.cad
        Me.导入ToolStripMenuItem.Name = "导入ToolStripMenuItem"
        resources.ApplyResources(Me.导入ToolStripMenuItem, "导入ToolStripMenuItem")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        '移动到ToolStripMenuItem1
        '
        Me.移动到ToolStripMenuItem1.Image = My.Resources.Resources.DataContainer_MoveLastHS
        Me.移动到ToolStripMenuItem1.Name = "移动到ToolStripMenuItem1"
        resources.ApplyResources(Me.移动到ToolStripMenuItem1, "移动到ToolStripMenuItem1")
        '
        'ToolStrip3
        '
        resources.ApplyResources(Me.ToolStrip3, "ToolStrip3")
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新建, Me.插入新指令, Me.修改, Me.上移, Me.下移, Me.ToolStripSeparator1, Me.恢复, Me.重做, Me.删除, Me.复制, Me.剪切, Me.粘贴, Me.插入剪贴板, Me.ToolStripSeparator2, Me.全部删除, Me.批量修改Z轴位置, Me.批量修改点胶速度, Me.自动生成路径, Me.ToolStripSeparator9, Me.SubNoComboBox})
        Me.ToolStrip3.Name = "ToolStrip3"
        '
        '新建
        '
        Me.新建.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.新建.Image = My.Resources.Resources.AddTableHS
        resources.ApplyResources(Me.新建, "新建")
        Me.新建.Name = "新建"
        '
        '插入新指令
        '
        Me.插入新指令.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.插入新指令.Image = My.Resources.Resources.AddToFavoritesHS
        resources.ApplyResources(Me.插入新指令, "插入新指令")
        Me.插入新指令.Name = "插入新指令"
        '
        '修改
        '
        Me.修改.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.修改.Image = My.Resources.Resources.EditTableHS
        resources.ApplyResources(Me.修改, "修改")
        Me.修改.Name = "修改"
        '
        '上移
        '
        Me.上移.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.上移.Image = My.Resources.Resources.BuilderDialog_moveup
        resources.ApplyResources(Me.上移, "上移")
        Me.上移.Name = "上移"
        '
        '下移
        '
        Me.下移.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.下移.Image = My.Resources.Resources.BuilderDialog_movedown
        resources.ApplyResources(Me.下移, "下移")
        Me.下移.Name = "下移"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        '恢复
        '
        Me.恢复.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.恢复.Image = My.Resources.Resources.Edit_UndoHS
        resources.ApplyResources(Me.恢复, "恢复")
        Me.恢复.Name = "恢复"
        '
        '重做
        '
        Me.重做.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.重做.Image = My.Resources.Resources.Edit_RedoHS
        resources.ApplyResources(Me.重做, "重做")
        Me.重做.Name = "重做"
        '
        '删除
        '
        Me.删除.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.删除.Image = My.Resources.Resources.DeleteHS
        resources.ApplyResources(Me.删除, "删除")
        Me.删除.Name = "删除"
        '
        '复制
        '
        Me.复制.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.复制.Image = My.Resources.Resources.CopyHS
        resources.ApplyResources(Me.复制, "复制")
        Me.复制.Name = "复制"
        '
        '剪切
        '
        Me.剪切.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.剪切.Image = My.Resources.Resources.CutHS
        resources.ApplyResources(Me.剪切, "剪切")
        Me.剪切.Name = "剪切"
        '
        '粘贴
        '
        Me.粘贴.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.粘贴.Image = My.Resources.Resources.PasteHS
        resources.ApplyResources(Me.粘贴, "粘贴")
        Me.粘贴.Name = "粘贴"
        '
        '插入剪贴板
        '
        Me.插入剪贴板.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.插入剪贴板.Image = My.Resources.Resources.AddToFavoritesHS
        resources.ApplyResources(Me.插入剪贴板, "插入剪贴板")
        Me.插入剪贴板.Name = "插入剪贴板"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        '全部删除
        '
        Me.全部删除.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.全部删除.Image = My.Resources.Resources.DeleteHS
        resources.ApplyResources(Me.全部删除, "全部删除")
        Me.全部删除.Name = "全部删除"
        '
        '批量修改Z轴位置
        '
        Me.批量修改Z轴位置.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.批量修改Z轴位置.Image = My.Resources.Resources.CascadeWindows
        resources.ApplyResources(Me.批量修改Z轴位置, "批量修改Z轴位置")
        Me.批量修改Z轴位置.Name = "批量修改Z轴位置"
        '
        '批量修改点胶速度
        '
        Me.批量修改点胶速度.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.批量修改点胶速度.Image = My.Resources.Resources.CascadeWindows
        resources.ApplyResources(Me.批量修改点胶速度, "批量修改点胶速度")
        Me.批量修改点胶速度.Name = "批量修改点胶速度"
        '
        '自动生成路径
        '
        Me.自动生成路径.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.自动生成路径.Image = My.Resources.Resources.RadialChart
        resources.ApplyResources(Me.自动生成路径, "自动生成路径")
        Me.自动生成路径.Name = "自动生成路径"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'SubNoComboBox
        '
        Me.SubNoComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SubNoComboBox.Name = "SubNoComboBox"
        resources.ApplyResources(Me.SubNoComboBox, "SubNoComboBox")
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Status, Me.Status1})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        '
        'Status
        '
        Me.Status.Name = "Status"
        resources.ApplyResources(Me.Status, "Status")
        '
        'Status1
        '
        Me.Status1.Margin = New System.Windows.Forms.Padding(100, 3, 0, 2)
        Me.Status1.Name = "Status1"
        resources.ApplyResources(Me.Status1, "Status1")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenCamSet, Me.ToolStripSeparator6, Me.导入, Me.ToolStripSeparator4, Me.移动到, Me.ToolStripSeparator3, Me.原画, Me.自适应, Me.放大, Me.缩小, Me.移动, Me.选择, Me.ToolStripSeparator8, Me.显示切换, Me.ToolStripSeparator5, Me.复制到, Me.复制选项})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'OpenCamSet
        '
        Me.OpenCamSet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.OpenCamSet, "OpenCamSet")
        Me.OpenCamSet.Name = "OpenCamSet"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        '导入
        '
        Me.导入.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.导入.Image = My.Resources.Resources.cad
        resources.ApplyResources(Me.导入, "导入")
        Me.导入.Name = "导入"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        '移动到
        '
        Me.移动到.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.移动到.Image = My.Resources.Resources.DataContainer_MoveLastHS
        resources.ApplyResources(Me.移动到, "移动到")
        Me.移动到.Name = "移动到"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        '原画
        '
        Me.原画.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.原画.Image = My.Resources.Resources.原图
        resources.ApplyResources(Me.原画, "原画")
        Me.原画.Name = "原画"
        '
        '自适应
        '
        Me.自适应.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.自适应.Image = My.Resources.Resources.自适应
        resources.ApplyResources(Me.自适应, "自适应")
        Me.自适应.Name = "自适应"
        '
        '放大
        '
        Me.放大.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.放大.Image = My.Resources.Resources.ZoomInHS
        resources.ApplyResources(Me.放大, "放大")
        Me.放大.Name = "放大"
        '
        '缩小
        '
        Me.缩小.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.缩小.Image = My.Resources.Resources.ZoomOutHS
        resources.ApplyResources(Me.缩小, "缩小")
        Me.缩小.Name = "缩小"
        '
        '移动
        '
        Me.移动.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.移动.Image = My.Resources.Resources.BreakpointHS
        resources.ApplyResources(Me.移动, "移动")
        Me.移动.Name = "移动"
        '
        '选择
        '
        Me.选择.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.选择.Image = My.Resources.Resources.Pointer
        resources.ApplyResources(Me.选择, "选择")
        Me.选择.Name = "选择"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        '显示切换
        '
        Me.显示切换.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.显示切换, "显示切换")
        Me.显示切换.Name = "显示切换"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        '复制到
        '
        Me.复制到.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.复制到, "复制到")
        Me.复制到.Name = "复制到"
        '
        '复制选项
        '
        Me.复制选项.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.复制选项.Name = "复制选项"
        resources.ApplyResources(Me.复制选项, "复制选项")
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.StatusStrip1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainer1, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'DisControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "DisControl"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.DotTableDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
