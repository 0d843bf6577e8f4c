Namespace PLCAP
''' <summary>
''' Batch change of the program editor: the user picks a range of rows (SartDot..EndDot, 0..Max)
''' and the new Z height or speed (Value) that the editor writes into those steps.
''' </summary>
Public Class BatchChangeForm
    Inherits Form

    Friend Enum _Option As Short
        Z轴位置 = 0
        速度 = 1
    End Enum

    ''' <summary>
    ''' Set by the caller before the dialog is shown, since Load reads it to choose between the
    ''' Z-position and speed captions; left unset it is Z轴位置 (0).
    ''' </summary>
    Friend MeOption As _Option
    Public Dis As Dispensing
    ''' <summary>
    ''' The highest point number the range boxes accept; Load clamps it to at least 0, so a Max of
    ''' -1 leaves both boxes fixed at 0.
    ''' </summary>
    Public Max As Integer
    ''' <summary>
    ''' SartDot, EndDot and Value are only filled by the OK click; the caller reads them after the
    ''' dialog returns OK.
    ''' </summary>
    Public SartDot As Integer
    Public EndDot As Integer
    Public Value As Double

    Friend WithEvents StartBox As New NumericUpDown With {.Width = 120}
    Friend WithEvents EndBox As New NumericUpDown With {.Width = 120}
    ''' <summary>
    ''' The range -1000..10000 serves the Z position; for speed, Load raises the minimum to 0.
    ''' </summary>
    Friend WithEvents ValueBox As New NumericUpDown With {.Width = 120, .DecimalPlaces = 3, .Minimum = -1000, .Maximum = 10000}
    ''' <summary>
    ''' Because of its DialogResult, a click closes the dialog with OK right after OKButton_Click
    ''' has stored the results.
    ''' </summary>
    Friend WithEvents OKButton As New Button With {.DialogResult = DialogResult.OK, .AutoSize = True}
    Friend WithEvents CancelButton1 As New Button With {.DialogResult = DialogResult.Cancel, .AutoSize = True}
    Private ReadOnly ValueLabel As New Label With {.AutoSize = True}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        AutoSize = True : AutoSizeMode = AutoSizeMode.GrowAndShrink
        Dim English As Boolean = Language.SysLanguage = Language.LanguageEnum.英文
        Dim grid As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Padding = New Padding(10), .Dock = DockStyle.Fill}
        grid.Controls.Add(New Label With {.AutoSize = True, .Text = If(English, "From point", "起始点")}, 0, 0)
        grid.Controls.Add(StartBox, 1, 0)
        grid.Controls.Add(New Label With {.AutoSize = True, .Text = If(English, "To point", "结束点")}, 0, 1)
        grid.Controls.Add(EndBox, 1, 1)
        grid.Controls.Add(ValueLabel, 0, 2)
        grid.Controls.Add(ValueBox, 1, 2)
        OKButton.Text = If(English, "OK", "确定")
        CancelButton1.Text = If(English, "Cancel", "取消")
        grid.Controls.Add(OKButton, 0, 3)
        grid.Controls.Add(CancelButton1, 1, 3)
        Controls.Add(grid)
        AcceptButton = OKButton
        CancelButton = CancelButton1
    End Sub

    Private Sub BatchChangeForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim English As Boolean = Language.SysLanguage = Language.LanguageEnum.英文
        ' The limits are set here rather than in the constructor because Max is assigned after the
        ' form is created.
        StartBox.Maximum = Math.Max(0, Max)
        EndBox.Maximum = Math.Max(0, Max)
        ' The end box starts at the last point and the start box at 0, so by default the range
        ' covers every point.
        EndBox.Value = Math.Max(0, Max)
        If MeOption = _Option.Z轴位置 Then
            Text = If(English, "Batch change Z position", "批量修改Z轴位置")
            ValueLabel.Text = If(English, "Z position", "Z轴位置")
        Else
            Text = If(English, "Batch change dispensing speed", "批量修改点胶速度")
            ValueLabel.Text = If(English, "Speed", "速度")
            ValueBox.Minimum = 0
        End If
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' The range is taken in either order.
        SartDot = CInt(Math.Min(StartBox.Value, EndBox.Value))
        EndDot = CInt(Math.Max(StartBox.Value, EndBox.Value))
        Value = ValueBox.Value
    End Sub

End Class
End Namespace
