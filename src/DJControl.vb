' Declares the designer-side half of a Windows Forms user control: its toolbar buttons, combo box,
' data grid, status strip, timer and split container, plus fields that hold dispensing settings
' and move state for the rest of the partial class. Controls are declared WithEvents so handler
' methods can attach to them through Handles clauses. A user32 mouse_event declaration and its
' flag constants let the control synthesize mouse input. Dispose releases the designer's component
' container before the base control.
Imports PLCAP.Module1

Namespace PLCAP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DJControl
    Inherits System.Windows.Forms.UserControl

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 自适应 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 放大 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 缩小 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 全部删除 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 批量修改Z轴位置 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 批量修改点胶速度 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 自动生成路径 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 原画 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 复制到 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 复制选项 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导入 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 参数DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status1 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly without Invoke.
    ''' </summary>
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents 移动 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 选择 As System.Windows.Forms.ToolStripButton
    Friend WithEvents DotTableDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CommandDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainere1 As SplitContainerEx.SplitContainerE

    ''' <summary>
    ''' Each value is a single bit, so flags combine with Or in one mouse_event call; for example 2
    ''' Or 4 gives 6, a left press followed by a release.
    ''' </summary>
    Public Const MOUSEEVENTF_LEFTDOWN As Integer = 2
    Public Const MOUSEEVENTF_LEFTUP As Integer = 4
    Public Const MOUSEEVENTF_MIDDLEDOWN As Integer = 32
    Public Const MOUSEEVENTF_MIDDLEUP As Integer = 64
    Public Const MOUSEEVENTF_RIGHTDOWN As Integer = 8
    Public Const MOUSEEVENTF_RIGHTUP As Integer = 16
    Public Const MOUSEEVENTF_MOVE As Integer = 1

    ''' <summary>
    ''' No absolute-position flag is defined among these constants, so dx and dy act as relative
    ''' motion when MOUSEEVENTF_MOVE is set.
    ''' </summary>
    Public Declare Sub mouse_event Lib "user32" (ByVal dwFlags As Integer, ByVal dx As Integer, _
            ByVal dy As Integer, ByVal cButtons As Integer, ByVal dwExtraInfo As Integer)

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base control is disposed even if disposing the container
        ' throws. The container is only touched when disposing is True, because on the finalizer
        ' path managed objects may already be gone.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Dim at class level makes these fields Private, and stepValue starts at 0 until it is
    ''' assigned.
    ''' </summary>
    Dim stepValue As Double
    Dim moveDirection As DirType

    Public Dis As Dispensing

    Public CCM As Boolean
    Public Position As Integer

    Public jz As XYPosition
    Public IC_EN As Boolean
    Public FPC_EN As Boolean
    Public Vision_EN As Boolean
    Public AOI_EN As Boolean
    Public DefaultValue As My_Default
    Public UDNegative_EN As Boolean
    Public AutoWork As Work

#Region "Fast Move"
#Region "SUB Move"
    ''' <summary>
    ''' Unassigned fields start as 0, False or Nothing, so the arrays and lists stay Nothing until
    ''' they are created and must be checked before indexing.
    ''' </summary>
    Private moveIndex As Integer
    Private isMoving As Boolean
    Private movePoints() As FastMovePoint
    Private lastMovePoints() As FastMovePoint
    Private moveCommand As String
    Private moveFlag As Boolean
    Private moveSpeed As Double
    Private isMouseDown As Boolean
    Private isDragging As Boolean
    Private selectedRow As Integer
    Private arrayList As List(Of Dispensing.DJ_Array)
    Private arrayEndList As List(Of Dispensing.DJ_ArrayEnd)
#End Region
#End Region
End Class
End Namespace
