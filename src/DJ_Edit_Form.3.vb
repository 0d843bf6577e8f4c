' Captures the live machine position as point 2 of a circle or arc dispensing command, and clamps
' numbers to a numeric box's range. The click handler branches on the dispenser's table mode and
' matches the command text in ComboBox1. It requires every used axis to be homed and inside its
' soft limits relative to the origin. It then writes origin- and offset-relative coordinates into
' the point-2 boxes. The offset is picked by MyComboBox1's selected index, so that combo needs a
' valid selection before the button is clicked.
Imports Garretor.App.CSSLN
Imports QT.HalconWindow
Imports HalconDotNet
Imports Garretor.ZalbetoVision.Controls
Imports WMX3Api
Imports Garretor.VisionCore
Imports PLCAP.ApTime
Imports Garretor.App

Namespace PLCAP
Partial Public Class DJ_Edit_Form
    Inherits PLCForm

    ''' <summary>
    ''' Supplies the axes, origin, soft limits and move offsets read by the click handler; while it
    ''' is Nothing the handler returns at once.
    ''' </summary>
    Friend Dispenser As Dispensing

    ''' <summary>
    ''' Filled only in XYZ mode; in XY mode it keeps its previous value.
    ''' </summary>
    Friend WithEvents ZValueBox As MyNumericUpDown
    Friend WithEvents MyNumericUpDown9 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown8 As MyNumericUpDown
    Friend WithEvents MyComboBox1 As MyComboBox

    Private Sub 导入位置2_Click(sender As Object, e As EventArgs) Handles 导入位置2.Click

        If IsNothing(Dispenser) Then Exit Sub

        Select Case Dispenser.Mode
            Case Dispensing.TableMode.XY

                ' Only the six point-2 command strings, in both CmdStr and CmdStrE form, trigger a
                ' capture; any other command text falls through silently.
                Select Case ComboBox1.Text

                    Case Dispensing.CmdStr(Dispensing.EDispensingCommand.圆弧中心三点_点2),
                        Dispensing.CmdStr(Dispensing.EDispensingCommand.圆形中心三点_点2),
                        Dispensing.CmdStr(Dispensing.EDispensingCommand.画圆_点2),
                        Dispensing.CmdStrE(Dispensing.EDispensingCommand.圆弧中心三点_点2),
                        Dispensing.CmdStrE(Dispensing.EDispensingCommand.圆形中心三点_点2),
                        Dispensing.CmdStrE(Dispensing.EDispensingCommand.画圆_点2)

                        ' Limits are inclusive and checked on positions relative to OriginPos, not
                        ' raw axis positions; And does not short-circuit, so every operand is
                        ' evaluated even after one fails.
                        If (Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK) Then
                            ' Example: X at 120 with origin X 20 and a selected offset of 5 stores
                            ' 95, so the box holds the point relative to both origin and offset.
                            Me.MyNumericUpDown8.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(Me.MyComboBox1.SelectedIndex)
                            Me.MyNumericUpDown9.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(Me.MyComboBox1.SelectedIndex)
                        Else
                            ' When any axis is unhomed or out of range, no box is changed and only
                            ' an information message is shown, chosen by system language.
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("轴没有归零或不在软件限位内", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "提示")
                                Case Else
                                    MsgBox("轴沒有归零或不在软件限位内", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "提示")
                            End Select
                        End If
                End Select

            Case Dispensing.TableMode.XYZ

                Select Case ComboBox1.Text
                    Case Dispensing.CmdStr(Dispensing.EDispensingCommand.圆弧中心三点_点2),
                    Dispensing.CmdStr(Dispensing.EDispensingCommand.圆形中心三点_点2),
                    Dispensing.CmdStr(Dispensing.EDispensingCommand.画圆_点2),
                    Dispensing.CmdStrE(Dispensing.EDispensingCommand.圆弧中心三点_点2),
                    Dispensing.CmdStrE(Dispensing.EDispensingCommand.圆形中心三点_点2),
                    Dispensing.CmdStrE(Dispensing.EDispensingCommand.画圆_点2)

                        ' Same test as the XY branch, extended with Z's limits and Z's home flag.
                        If (Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z <= Dispenser.Z_Max And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z >= Dispenser.Z_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK And Dispenser.AxisZ.Home_OK) Then
                            Me.MyNumericUpDown8.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(Me.MyComboBox1.SelectedIndex)
                            Me.MyNumericUpDown9.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(Me.MyComboBox1.SelectedIndex)
                            Me.ZValueBox.Value = Dispenser.AxisZ.Position - Dispenser.OriginPos.Z - Dispenser.MoveOffset.Z(Me.MyComboBox1.SelectedIndex)
                        Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("轴没有归零或不在软件限位内", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "提示")
                                Case Else
                                    MsgBox("轴沒有归零或不在软件限位内", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "提示")
                            End Select
                        End If

                End Select

            Case Dispensing.TableMode.XYZCA

        End Select
    End Sub
    ''' <summary>
    ''' Clamps Num into the control's Minimum..Maximum range and returns it. Example: Maximum 100
    ''' and Num 150 give 100. Num itself is left unchanged despite being ByRef.
    ''' </summary>
    Friend Function Checked(NumericUpDown As MyNumericUpDown, ByRef Num As Double) As Double
        Select Case Num
            Case Is > NumericUpDown.Maximum
                Checked = NumericUpDown.Maximum
            Case Is < NumericUpDown.Minimum
                Checked = NumericUpDown.Minimum
            Case Else
                Checked = Num
        End Select
    End Function

    ''' <summary>
    ''' Three Short-backed values, 0 to 2.
    ''' </summary>
    Friend Enum _Option As Short
        新增 = 0
        插入 = 1
        修改 = 2
    End Enum
End Class

End Namespace
