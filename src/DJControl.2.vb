' Handles the DJControl toolbar and context-menu events: image viewer zoom and tool switching,
' edits to the DJ table of DJ_dbDataSet, row navigation, clipboard actions, a hold-to-drive PLC
' output and CAD import. Most handlers are thin and forward to methods elsewhere in the partial
' class, such as Undo, Redo, Insert, Delete, Copy and Import. Undo and redo run only while
' PLC.Manual reports manual mode for Dis.ProgramNum. A drag flagged in mbDragging is closed
' through EndDrag on mouse release or lost focus.
Imports System.Runtime.CompilerServices
Imports Garretor.App
Imports Vision
Imports Command = Garretor.App.Command
Imports Module1 = Garretor.App.Module1
Imports Vision.ImageViewer

Namespace PLCAP
Partial Public Class DJControl
    Inherits System.Windows.Forms.UserControl

    Public EditStr As New List(Of String)
    Public OperationAddr As UShort = 2990
    Public MaxSpeed As Double = 500
    Public L As Double = Panle.Length
    ''' <summary>
    ''' Index of the PLC X point held on while a 移动到 item is pressed; it is stored as a Double but
    ''' used as that index.
    ''' </summary>
    Public Go_Addr As Double = 199
    Public CopyStr As New List(Of UInteger)
    Public Auto_Type As Type = Type.Null
    Public UserDJ As _User = _User.工程师
    ''' <summary>
    ''' A value of -1 marks that no operation row is being edited.
    ''' </summary>
    Private editingOperationRowIndex As Integer = -1
    ''' <summary>
    ''' Fixed arrays with upper bound 19, so each holds at most 20 OperationRecord entries.
    ''' </summary>
    Private ReadOnly OperationUndoStack As OperationRecord() = New OperationRecord(19) {}
    Private ReadOnly OperationRedoStack As OperationRecord() = New OperationRecord(19) {}
    Private mbDragging As Boolean
    Private Dia As New List(Of Dispensing.DJ_Array)
    Private PM As New List(Of Dispensing.DJ_ArrayEnd)

    Public Sub New()
        InitializeComponent()
        BaseInitialize()
        ' Set after BaseInitialize, so this is the value DefaultValue.DataInti holds when
        ' construction ends.
        DefaultValue.DataInti = Dispensing.DataInit_Type.不初始化
    End Sub

    Private Sub ImageViewer1_ImageMouseDown(sender As Object, e As MouseEventArgs) Handles ImageViewer1.ImageMouseDown
        ' A right press switches to panning and moves the check mark to 移动, mirroring 移动_Click.
        If e.Button = MouseButtons.Right Then
            ImageViewer1.ActiveTool = ViewerTools.Pan
            移动.Checked = True
            选择.Checked = False
        End If
    End Sub

    Private Sub ImageViewer1_ImageMouseUp(sender As Object, e As MouseEventArgs) Handles ImageViewer1.ImageMouseUp
        ' A middle release returns to the ROI rectangle tool, mirroring 选择_Click.
        If e.Button = MouseButtons.Middle Then
            ImageViewer1.ActiveTool = ViewerTools.NewRoIrectangle
            选择.Checked = True
            移动.Checked = False
        End If

        ' The flag is cleared after EndDrag, so a later LostFocus does not call EndDrag a second
        ' time for the same drag.
        If mbDragging Then
            EndDrag()
            mbDragging = False
        End If
    End Sub

    Private Sub ImageViewer1_LostFocus(sender As Object, e As EventArgs) Handles ImageViewer1.LostFocus
        If mbDragging Then
            EndDrag()
            mbDragging = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps the check marks in step with the zoom: 原画 only at exactly 1, 自适应 only when the zoom
    ''' equals ZoomToFitZoom.
    ''' </summary>
    Private Sub ImageViewer1_ZoomChanged(sender As ImageViewer, e As Double)

        原画.Checked = (ImageViewer1.Zoom = 1)
        自适应.Checked = ImageViewer1.Zoom = ImageViewer1.ZoomToFitZoom

    End Sub

    Private Sub 放大_Click(sender As Object, e As EventArgs) Handles 放大.Click

        ' Steps by 0.1 per click, for example 1.0 becomes 1.1.
        ImageViewer1.Zoom += 0.1

    End Sub

    Private Sub 缩小_Click(sender As Object, e As EventArgs) Handles 缩小.Click

        ImageViewer1.Zoom -= 0.1

    End Sub
    Private Sub 移动_Click(sender As Object, e As EventArgs) Handles 移动.Click

        ImageViewer1.ActiveTool = ViewerTools.Pan
        移动.Checked = True
        选择.Checked = False

    End Sub

    Private Sub 选择_Click(sender As Object, e As EventArgs) Handles 选择.Click

        ImageViewer1.ActiveTool = ViewerTools.NewRoIrectangle
        选择.Checked = True
        移动.Checked = False
    End Sub

    Private Sub 自适应_Click(sender As Object, e As EventArgs) Handles 自适应.Click

        ' Fitting is handed to the viewer rather than computing a zoom value here.
        ImageViewer1.ZoomToFit = True

    End Sub

    Private Sub 原画_Click(sender As Object, e As EventArgs) Handles 原画.Click

        ImageViewer1.Zoom = 1

    End Sub
    Private Sub 重做_Click(sender As Object, e As EventArgs) Handles 重做ToolStripMenuItem1.Click, 重做.Click
        ' Undo and redo are skipped unless the current program is in manual mode.
        If PLC.Manual(Dis.ProgramNum) Then
            Undo(DJ_dbDataSet.DJ)
        End If
    End Sub

    Private Sub 恢复_Click(sender As Object, e As EventArgs) Handles 恢复ToolStripMenuItem1.Click, 恢复.Click
        If PLC.Manual(Dis.ProgramNum) Then
            Redo(DJ_dbDataSet.DJ)
        End If
    End Sub

    Private Sub 新建_Click(sender As Object, e As EventArgs) Handles 新建ToolStripMenuItem1.Click, 新建.Click
        New_ClickEv()
    End Sub


    Private Sub 插入新指令_Click(sender As Object, e As EventArgs) Handles 插入ToolStripMenuItem1.Click, 插入新指令.Click
        Insert_ClickEv()
    End Sub

    Private Sub 插入剪贴板_Click(sender As Object, e As EventArgs) Handles 插入剪贴板ToolStripMenuItem1.Click, 插入剪贴板.Click
        Insert()
    End Sub

    Private Sub 修改_Click(sender As Object, e As EventArgs) Handles 修改ToolStripMenuItem1.Click, 修改.Click
        Modify_ClickEv()
    End Sub


    Private Sub 删除_Click(sender As Object, e As EventArgs) Handles 删除ToolStripMenuItem1.Click, 删除.Click
        Delete()
    End Sub

    Private Sub 全部删除_Click(sender As Object, e As EventArgs) Handles 全部删除.Click
        All_Delete()
    End Sub


    Private Sub 上移_Click(sender As Object, e As EventArgs) Handles 上移ToolStripMenuItem1.Click, 上移.Click

        ' undoEx runs first; the position then drops by one unless it is already 0, so at the
        ' first row only undoEx takes effect.
        undoEx()
        If GetSelfBindingSource().Position > 0 Then
            GetSelfBindingSource().Position -= 1
        End If

    End Sub

    Private Sub 下移_Click(sender As Object, e As EventArgs) Handles 下移ToolStripMenuItem1.Click, 下移.Click

        redoEx()

        ' With 5 rows the last index is 4, so from position 4 only redoEx takes effect.
        If GetSelfBindingSource().Position < GetSelfBindingSource().Count - 1 Then
            GetSelfBindingSource().Position += 1
        End If

    End Sub

    Private Sub 复制_Click(sender As Object, e As EventArgs) Handles 复制ToolStripMenuItem1.Click, 复制.Click
        Copy()
    End Sub

    Private Sub 剪切_Click(sender As Object, e As EventArgs) Handles 剪切ToolStripMenuItem1.Click, 剪切.Click
        Cut()
    End Sub

    Private Sub 粘贴_Click(sender As Object, e As EventArgs) Handles 粘贴ToolStripMenuItem1.Click, 粘贴.Click
        Paste()
    End Sub

    Private Sub 移动到_MouseDown(sender As Object, e As EventArgs) Handles 移动到ToolStripMenuItem1.MouseDown, 移动到.MouseDown
        ' The output stays on only while the button is held.
        PLC.X(Go_Addr) = True
    End Sub

    ''' <summary>
    ''' Leave as well as release clears the output, so sliding the pointer off while held still
    ''' drops the signal.
    ''' </summary>
    Private Sub 移动到_MouseLeave(sender As Object, e As EventArgs) Handles 移动到ToolStripMenuItem1.MouseLeave, 移动到ToolStripMenuItem1.MouseUp, 移动到.MouseLeave, 移动到.MouseUp
        PLC.X(Go_Addr) = False
    End Sub

    Private Sub 导入ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导入ToolStripMenuItem.Click, 导入.Click
        Using FRM = New CADForm

            Try
                ' The dialog is seeded with the current Dis device number and Z wait position
                ' before it opens.
                FRM.Num = Dis.iDMC
                FRM.WaitPos = Dis.WaitPos_Z
                If FRM.ShowDialog() = DialogResult.OK Then

                    ' EndUpdate sits in Finally so the grid is restored even when Import throws;
                    ' the exception then reaches the outer Catch.
                    BeginUpdate(DotTableDataGridView)
                    Try
                        Import(DJ_dbDataSet.DJ, FRM.Result)

                    Finally
                        EndUpdate(DotTableDataGridView)
                    End Try

                    ' The success message follows PLC.SysLanguage, with English only for 英文 and
                    ' Chinese for every other value.
                    Select Case PLC.SysLanguage
                        Case LanguageEnum.英文
                            MsgBox("Import Successed", MsgBoxStyle.ApplicationModal, "Import")
                        Case Else
                            MsgBox("导入成功", MsgBoxStyle.ApplicationModal, "导入")
                    End Select
                End If
            Catch ex As Exception

                ' Any exception from seeding, showing the dialog or importing lands here, and the
                ' full exception text is shown in the system language.
                Select Case PLC.SysLanguage
                    Case LanguageEnum.英文
                        MsgBox(ex.ToString, MsgBoxStyle.ApplicationModal, "Import Failed")
                    Case Else
                        MsgBox(ex.ToString, MsgBoxStyle.ApplicationModal, "导入失败")
                End Select

            End Try
        End Using
    End Sub

End Class
End Namespace
