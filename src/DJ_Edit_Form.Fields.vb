Namespace PLCAP
Partial Public Class DJ_Edit_Form
    Inherits PLCForm

    ''' <summary>What the dialog is opened for: a new step, an inserted step or a change of Obj.</summary>
    Friend MyOption As _Option
    ''' <summary>The highest speed a step may be given (the speed boxes' maximum).</summary>
    Friend MaxSpeed As Double

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' The teach buttons subtract the offset of the tool chosen in MyComboBox1, so it lists the
    ''' dispenser's tools, the needle first.
    ''' </summary>
    Private Sub MoveOffset_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Dispenser Is Nothing Then Exit Sub
        MyComboBox1.Items.Clear()
        MyComboBox1.Items.AddRange(Dispenser.MoveOffset.Name.ToArray)
        MyComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The jog pad drives the dispenser's axes: X (and the fast switch), Y and Z, and C and A on its
    ''' first two extra axes; the buttons of an axis that the dispenser lacks are hidden.
    ''' </summary>
    Private Sub JogPad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Dispenser Is Nothing Then Exit Sub
        Dim Pad = {({PlcButton1, PlcButton2, PlcButton7}, Dispenser.AxisX), ({PlcButton3, PlcButton4}, Dispenser.AxisY),
                   ({PlcButton5, PlcButton6}, Dispenser.AxisZ), ({PlcButton8, PlcButton9}, Dispenser.AxisExt.ElementAtOrDefault(0)),
                   ({PlcButton10, PlcButton11}, Dispenser.AxisExt.ElementAtOrDefault(1))}
        For Each Group In Pad
            For Each Button As PLCButton In Group.Item1
                Button.Visible = Group.Item2 IsNot Nothing
                If Group.Item2 IsNot Nothing Then Button.RAddr = Group.Item2.Num : Button.WAddr = Group.Item2.Num
            Next
        Next
    End Sub

    ''' <summary>
    ''' Button1's caption is the dialog's state (ApplyCommand): the shared dialog starts each
    ''' opening at its first state again.
    ''' </summary>
    Private Sub DJ_Edit_Form_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Button1.Text = If(SysLanguage = LanguageEnum.英文, "Modify point", "修改點位")
    End Sub

    ' The controls InitializeComponent creates (the others are declared in DJ_Edit_Form.2.vb and .3.vb).
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TableLayoutPanel10 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label100 As Label
    Friend WithEvents Label101 As Label
    Friend WithEvents Label102 As Label
    Friend WithEvents Label103 As Label
    Friend WithEvents Label104 As Label
    Friend WithEvents Label105 As Label
    Friend WithEvents Label106 As Label
    Friend WithEvents Label107 As Label
    Friend WithEvents Label108 As Label
    Friend WithEvents Label109 As Label
    Friend WithEvents Label110 As Label
    Friend WithEvents Label111 As Label
    Friend WithEvents Label112 As Label
    Friend WithEvents Label113 As Label
    Friend WithEvents Label114 As Label
    Friend WithEvents MyNumericUpDown1 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown2 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown3 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown4 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown5 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown6 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown7 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown11 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown12 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown13 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown14 As MyNumericUpDown
    Friend WithEvents PlcButton1 As PLCButton
    Friend WithEvents PlcButton2 As PLCButton
    Friend WithEvents PlcButton3 As PLCButton
    Friend WithEvents PlcButton4 As PLCButton
    Friend WithEvents PlcButton5 As PLCButton
    Friend WithEvents PlcButton6 As PLCButton
    Friend WithEvents PlcButton7 As PLCButton
    Friend WithEvents PlcButton8 As PLCButton
    Friend WithEvents PlcButton9 As PLCButton
    Friend WithEvents PlcButton10 As PLCButton
    Friend WithEvents PlcButton11 As PLCButton
    Friend WithEvents MyButton1 As MyButton
    Friend WithEvents 导入位置1 As MyButton
    Friend WithEvents 导入位置2 As MyButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents ToolTip1 As ToolTip

End Class
End Namespace
