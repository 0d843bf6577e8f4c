' A user control for editing a dispensing program. It pairs a point table, DotTableDataGridView,
' with an image viewer and the camera window. Toolbar and context-menu clicks share handlers that
' return at once when no product is loaded and otherwise hand off to editing routines that act on
' the table. Undo and redo also require PlcController.Manual for the current program number. On
' the image side, the pan and ROI-create tools are swapped by mouse buttons and toolbar toggles,
' and a pending ROI edit is committed through RoiChanged when the mouse is released or the viewer
' loses focus.
Imports PLCAP.Module1
Imports Garretor.ZalbetoVision.WinformHelper
Namespace PLCAP
Partial Public Class DisControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents OpenCamSet As System.Windows.Forms.ToolStripButton
    Friend WithEvents 新建 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 插入新指令 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 修改 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 上移 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 下移 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 恢复 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 重做 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 删除 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 复制 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 剪切 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 粘贴 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 插入剪贴板 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 全部删除 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 批量修改Z轴位置 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 批量修改点胶速度 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 自动生成路径 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 显示切换 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents 复制到 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 复制选项 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SubNoComboBox As System.Windows.Forms.ToolStripComboBox

    ''' <summary>
    ''' Supplies ProgramNum for the manual-mode check, iDMC and WaitPos_Z for CAD import, and the Go
    ''' flag driven by the 移动到 button.
    ''' </summary>
    Public Dispenser As Dispensing
    Public EditStr As New List(Of Dispensing.DJ_Type)
    ''' <summary>
    ''' Default maximum speed of 500.
    ''' </summary>
    Public MaxSpeed As Double = 500
    ''' <summary>
    ''' Copied once when the control is constructed, so later changes to Panle.Length do not reach
    ''' this field.
    ''' </summary>
    Public PanelLength As Double = Panle.Length
    Public CopyStr As New List(Of UInt32)
    Public Auto_Type As Type = Type.Null
    Public DefaultValue As My_Default
    ''' <summary>
    ''' Defaults to 工程师 until another user level is assigned.
    ''' </summary>
    Public UserDJ As _User = _User.工程师

    ''' <summary>Index of the selected row of the table, -1 when none is selected.</summary>
    Private Property SelectionPosition As Integer
        Get
            ' Reads the first entry of the SelectedRows collection. When several rows are
            ' selected, that entry need not be the row with the lowest index.
            If DotTableDataGridView.SelectedRows.Count = 0 Then Return -1
            Return DotTableDataGridView.SelectedRows(0).Index
        End Get
        Set(value As Integer)
            ' Any value outside the row range, including -1, is ignored. A valid index moves the
            ' current cell to column 1 of that row, so the grid needs at least two columns.
            If value >= 0 AndAlso value < DotTableDataGridView.Rows.Count Then
                DotTableDataGridView.CurrentCell = DotTableDataGridView.Rows(value).Cells(1)
                DotTableDataGridView.Rows(value).Selected = True
            End If
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent and sets the data-init mode of the defaults to 不初始化.
        DefaultValue.DataInti = Dispensing.DataInit_Type.不初始化
    End Sub

#Region "编辑表格"
    ''' <summary>
    ''' Marks an ROI edit that has not been committed yet. Both handlers below call RoiChanged and
    ''' clear the flag, so one edit is committed only once, whichever of mouse-up or lost focus
    ''' comes first.
    ''' </summary>
    Private RoiMove As Boolean
    Private Sub 显示切换_Click(sender As Object, e As EventArgs) Handles 显示切换.Click
        ' b is always True, so the test just checks whether C_NdividualImage1 is showing. Each
        ' click leaves exactly one of the two viewers visible.
        Dim b As Boolean = True

        If b = C_NdividualImage1.Visible Then
            ImageViewer1.Visible = True
            C_NdividualImage1.Visible = False
        Else
            ImageViewer1.Visible = False
            C_NdividualImage1.Visible = True
        End If
    End Sub
    Private Sub OpenCamSet_Click(sender As Object, e As EventArgs) Handles OpenCamSet.Click
        ' Looks for an open form by its Name. Whenever none carries that name, a new CameraForm is
        ' created and stored in PlcController.CameraForm; otherwise the stored instance is
        ' focused.
        If System.Windows.Forms.Application.OpenForms("我们到此一游") Is Nothing Then
            PlcController.CameraForm = New CameraForm
            PlcController.CameraForm.Show()

        Else
            PlcController.CameraForm.Focus()
        End If
    End Sub
    Private Sub ImageViewer1_ImageMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImageViewer1.ImageMouseDown
        ' Pressing the right button switches to panning; releasing the middle button, below,
        ' switches back to ROI creation. Together they let the user pan without the toolbar.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ImageViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.Pan
            移动.Checked = True
            选择.Checked = False
        End If
    End Sub
    Private Sub ImageViewer1_ImageMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImageViewer1.ImageMouseUp
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            ImageViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.ROICreate
            选择.Checked = True
            移动.Checked = False
        End If
        ' Runs after every mouse-up, whatever the button, so a finished ROI drag is committed as
        ' soon as the mouse is released.
        If RoiMove = True Then
            Call RoiChanged()
            RoiMove = False
        End If
    End Sub

    '当控件失去焦点时，编辑表格，进行保存
    Private Sub ImageViewer1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageViewer1.LostFocus
        If RoiMove = True Then
            Call RoiChanged()
            RoiMove = False
        End If
    End Sub


    '放大缩小控件的缩放比例
    Private Sub ImageViewer1_ZoomChange(ByVal sender As Vision.ImageViewer, ByVal zoom As Double) Handles ImageViewer1.ImageZoomed
        原画.Checked = ImageViewer1.Zoom = 1.0
        自适应.Checked = ImageViewer1.Zoom = ImageViewer1.ZoomToFitZoom
    End Sub
    Private Sub 放大_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 放大.Click
        ' Zoom changes by a fixed 0.1 step, so 1.0 becomes 1.1. The zoom handler then unchecks 原画,
        ' because the zoom is no longer exactly 1.0.
        ImageViewer1.Zoom += 0.1

    End Sub

    Private Sub 缩小_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 缩小.Click
        ImageViewer1.Zoom -= 0.1
    End Sub

    Private Sub 移动_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 移动.Click
        ImageViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.Pan
        移动.Checked = True
        选择.Checked = False
    End Sub

    Private Sub 选择_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 选择.Click
        ImageViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.ROICreate
        选择.Checked = True
        移动.Checked = False
    End Sub


    Private Sub 自适应_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 自适应.Click
        ' Hands the zoom to the viewer's fit mode rather than setting a number. The zoom handler
        ' compares Zoom with ZoomToFitZoom to keep 自适应 checked.
        ImageViewer1.ZoomToFit = True
    End Sub

    Private Sub 原画_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 原画.Click
        ImageViewer1.Zoom = 1
    End Sub

    Private Sub 重做ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 重做ToolStripMenuItem1.Click, 重做.Click
        ' When the program is not in manual mode, the click is ignored and nothing tells the user.
        If PlcController.Manual(Dispenser.ProgramNum) Then Redo(DotTableDataGridView)


    End Sub

    Private Sub 恢复ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 恢复ToolStripMenuItem1.Click, 恢复.Click
        If PlcController.Manual(Dispenser.ProgramNum) Then Restore(DotTableDataGridView)

    End Sub

    Private Sub 新建ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新建ToolStripMenuItem1.Click, 新建.Click
        ' Every editing handler below starts with this guard. With an empty product name the click
        ' does nothing.
        If PlcController.CurrentProductName.Length = 0 Then Return
        NewRow()
    End Sub

    Private Sub 插入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入ToolStripMenuItem1.Click, 插入新指令.Click
        If PlcController.CurrentProductName.Length = 0 Then Return
        InsertNewRow()

    End Sub
    Private Sub 插入剪贴板行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入剪贴板ToolStripMenuItem1.Click, 插入剪贴板.Click
        If PlcController.CurrentProductName.Length = 0 Then Return
        Insert()
    End Sub
    Private Sub 修改ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 修改ToolStripMenuItem1.Click, 修改.Click
        If PlcController.CurrentProductName.Length = 0 Then Return
        Edit()
    End Sub

    Private Sub 删除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除ToolStripMenuItem1.Click, 删除.Click
        If PlcController.CurrentProductName.Length = 0 Then Return
        Del()

    End Sub

    Private Sub 全部删除_Click(sender As Object, e As EventArgs) Handles 全部删除.Click
        If PlcController.CurrentProductName.Length = 0 Then Return
        AllDel()

    End Sub
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem1.Click, 上移.Click
        If PlcController.CurrentProductName.Length = 0 Then Return

        ' SelectionPosition is read again after MoveUp. The row marked is therefore one above
        ' whatever is selected once MoveUp returns. At row 0, or with no selection (-1), nothing
        ' more is marked.
        Call MoveUp()
        If SelectionPosition > 0 Then
            DotTableDataGridView.Rows(SelectionPosition - 1).Selected = True

        End If
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem1.Click, 下移.Click
        If PlcController.CurrentProductName.Length = 0 Then Return

        MoveDown()
        ' The guard keeps the target index in range. With 5 rows and row 4 selected, nothing
        ' happens. With no selection, SelectionPosition is -1, which is below 4, so row 0 becomes
        ' selected.
        If SelectionPosition < DotTableDataGridView.Rows.Count - 1 Then
            DotTableDataGridView.Rows(SelectionPosition + 1).Selected = True

        End If
    End Sub
    Private Sub 复制ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 复制ToolStripMenuItem1.Click, 复制.Click
        If PlcController.CurrentProductName.Length = 0 Then Return

        Copy()
    End Sub

    Private Sub 剪切ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 剪切ToolStripMenuItem1.Click, 剪切.Click
        If PlcController.CurrentProductName.Length = 0 Then Return
        Cut()
    End Sub
    Private Sub 粘贴ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 粘贴ToolStripMenuItem1.Click, 粘贴.Click
        If PlcController.CurrentProductName.Length = 0 Then Return
        Paste()
    End Sub
    Private Sub 移动到_MouseDown(sender As Object, e As EventArgs) Handles 移动到ToolStripMenuItem1.MouseDown, 移动到.MouseDown
        If PlcController.CurrentProductName.Length = 0 Then Return
        ' Go stays true only while the button is held down.
        Dispenser.Go = True
    End Sub

    ''' <summary>
    ''' Clearing Go on MouseLeave as well as MouseUp means the flag is dropped even when the button
    ''' is released outside the control.
    ''' </summary>
    Private Sub 移动到_MouseLeave1(sender As Object, e As EventArgs) Handles 移动到ToolStripMenuItem1.MouseUp, 移动到ToolStripMenuItem1.MouseLeave, 移动到.MouseUp, 移动到.MouseLeave
        If PlcController.CurrentProductName.Length = 0 Then Return
        Dispenser.Go = False
    End Sub
    Private Sub 导入ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导入ToolStripMenuItem.Click, 导入.Click
        If PlcController.CurrentProductName.Length = 0 Then Return
        ' The dialog is given the controller index and the Z wait position before it opens. Its
        ' Result is used only when the dialog closes with OK.
        Dim CadForm As New CADForm
        Try
            CadForm.Num = Dispenser.iDMC
            CadForm.WaitPos = Dispenser.WaitPos_Z
            If CadForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Notes runs on the table before CAD_Auto fills it from the dialog result. The
                ' order is kept as written.
                Notes(DotTableDataGridView)
                CAD_Auto(DotTableDataGridView, CadForm.Result)
                ' Both language branches show the same text, so the message does not depend on
                ' SysLanguage.
                Select Case Language.SysLanguage
                    Case Language.LanguageEnum.英文
                        MsgBox("导入成功", , "提示")
                    Case Else
                        MsgBox("导入成功", , "提示")
                End Select

            End If
        Catch ex As Exception
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    ' The full exception text, including the stack trace, is shown for any failure
                    ' in the dialog or during the import.
                    MsgBox(ex.ToString, , "提示")
                Case Else
                    MsgBox(ex.ToString, , "提示")
            End Select

        Finally
            ' Runs on OK, on cancel and on exceptions alike, so the dialog is always disposed.
            CadForm.Dispose()
        End Try
    End Sub
#End Region



#Region "指令模式编程"
    ''' <summary>
    ''' ReadOnly fixes which list instance these fields hold. Items can still be added to or removed
    ''' from the lists.
    ''' </summary>
    Private ReadOnly DJ_Array As New List(Of Dispensing.DJ_Array)
    Private ReadOnly DJ_ArrayEnd As New List(Of Dispensing.DJ_ArrayEnd)
#End Region

End Class
End Namespace
