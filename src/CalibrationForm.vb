' Designer half of a calibration window built on PLCForm. It declares the tabs, tree views,
' buttons, numeric inputs and image control, plus private fields for motion control, five axes, an
' XY mover, a scan count and two Boolean-returning tasks. The constructor builds the controls
' first and only then sets its starting values, so those values replace the designer's. Dispose
' releases the component container before the base form.
Imports KT_Viewer
Imports WMX3ApiCLR
Imports WMX3ApiCLR.Motion
Imports QuintinAvision
Imports Garretor.App.WMX3

Namespace PLCAP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CalibrationForm
    Inherits PLCForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label40 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents Label4 As Label
    Friend WithEvents DotCount As MyNumericUpDown
    Friend WithEvents Photo_Process As ToolStripStatusLabel
    Friend WithEvents 移动到ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents TreeView3 As TreeView
    Friend WithEvents New_Altimeter As MyButton
    Friend WithEvents Cler_Altimeter As MyButton
    Friend WithEvents TabPage7 As TabPage
    Friend WithEvents TreeView2 As TreeView
    Friend WithEvents Label3 As Label
    Friend WithEvents AltimeterDown As MyNumericUpDown
    Friend WithEvents C_NdividualImage1 As QuintinAvision.C_NdividualImage
    Friend WithEvents Label7 As Label

    Private Detail_Num As Integer
    Private _coreMotion As CoreMotion

#Region "WMX"
    Private _eventControl As EventControl
    Private frontRear As Wmx_Axis
    Private leftRight As Wmx_Axis
    Private upDown As Wmx_Axis
    Private gimbal As Wmx_Axis
    Private focus As Wmx_Axis

    Private XYMov As Wmx_X
    Private ScanCount As Integer

    Private listent As System.Threading.Tasks.Task(Of Boolean)
    Private altimeterTask As System.Threading.Tasks.Task(Of Boolean)
#End Region

    Private isRunning As Boolean
    Private isSubForm As Boolean = False

    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.KeyPreview = True
        ' Set after InitializeComponent so it replaces any designer text. KeyPreview, set just
        ' above, lets the form receive key presses before the focused control does.
        Me.Photo_Process.Text = "相机只存一张图"
        ' This starting value is set every time the form is built, so it overrides whatever
        ' the designer stored for this control.
        Me.AltimeterDown.Value = "1"
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components may be Nothing, so it is checked first, and it is released only when
            ' disposing is True, not from a finalizer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still disposed if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
