' Copies the dispenser's current axis positions into the form's coordinate boxes when 导入位置1 is
' clicked. Each position is taken relative to the origin and reduced by the offset picked in
' MyComboBox1. The handler branches first on Dispenser.Mode, then on the command text shown in
' ComboBox1, and only the commands listed for that mode are imported; any other text leaves the
' boxes untouched. Each import is gated by a check that the relative position lies inside the
' dispenser's X/Y limits, plus Z in most three-axis cases, and that every checked axis reports
' Home_OK. When the gate fails, a warning box is shown in the language chosen by
' Language.SysLanguage and nothing is written.
Imports Kintai
Namespace PLCAP
Partial Class DJ_Edit_Form
    Inherits PLCForm

    ''' <summary>
    ''' Click handler for 导入位置1; in the shown code it only reads Dispenser state and the two combo
    ''' boxes, and writes nothing but MyNumericUpDown1, MyNumericUpDown2 and MyNumericUpDown3.
    ''' </summary>
    Private Sub 导入位置1_Click(sender As Object, e As EventArgs) Handles 导入位置1.Click
        ' Without a Dispenser there is no position, origin or limit to read, so the click is
        ' ignored without any message.
        If IsNothing(Dispenser) Then Exit Sub
        ' Mode decides how many axes are checked and copied: XY handles X and Y, while XYZ and
        ' XYZCA also handle Z for most commands. Any Mode value other than these three matches no
        ' Case, so the click does nothing.
        Select Case Dispenser.Mode
            Case Dispensing.TableMode.XY
                ' Matching is on the displayed text, so an entry is accepted whether it equals the
                ' CmdStr or the CmdStrE string at the same index. Text that matches neither array
                ' falls to Case Else.
                Select Case ComboBox1.Text
                    ' In XY mode this group and the three that follow run identical bodies, kept
                    ' as separate Case arms. A change to one arm has to be repeated in the others
                    ' for the commands to keep behaving alike.
                    Case Dispensing.CmdStr(3), Dispensing.CmdStr(5), Dispensing.CmdStr(6), Dispensing.CmdStr(13), Dispensing.CmdStr(15), Dispensing.CmdStr(16), Dispensing.CmdStr(7), Dispensing.CmdStr(23),
                         Dispensing.CmdStrE(3), Dispensing.CmdStrE(5), Dispensing.CmdStrE(6), Dispensing.CmdStrE(13), Dispensing.CmdStrE(15), Dispensing.CmdStrE(16), Dispensing.CmdStrE(7), Dispensing.CmdStrE(23)
                        ' Position minus OriginPos gives the coordinate relative to the origin,
                        ' and X and Y must each fall inside their inclusive Min..Max range with
                        ' both axes homed. Example: AxisX.Position 120.5 and OriginPos.X 20.5 give
                        ' 100, accepted when X_Min is 0 and X_Max is 150. A position of 170.5
                        ' gives exactly 150 and is still accepted, because the bound is inclusive.
                        If Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK Then
                            ' The stored value also subtracts the offset for the entry chosen in
                            ' MyComboBox1, so a relative X of 100 with an offset of 5 puts 95 in
                            ' the box. The range test above uses the relative position before this
                            ' subtraction, so the stored number itself is not compared with X_Min
                            ' or X_Max.
                            MyNumericUpDown1.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(MyComboBox1.SelectedIndex)
                            ' Y uses the same MyComboBox1 index as X, read through MoveOffset.Y.
                            ' SelectedIndex is used directly as the index, and this method does
                            ' not check that an entry is selected.
                            MyNumericUpDown2.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(MyComboBox1.SelectedIndex)
                        Else
                            ' The warning is picked by SysLanguage: 英文 gets the English text and
                            ' every other value gets the Chinese one. The boxes keep whatever
                            ' values they held before the click.
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("Coordinates beyond camera field of view limit", MsgBoxStyle.OkOnly, "Warning")
                                Case Else
                                    MsgBox("坐标超出相机视野Limit", MsgBoxStyle.OkOnly, "警告")
                            End Select
                        End If
                    ' Command index 14 in XY mode goes through the same two-axis gate and copy as
                    ' the group above.
                    Case Dispensing.CmdStr(14), Dispensing.CmdStrE(14)
                        If Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK Then
                            MyNumericUpDown1.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(MyComboBox1.SelectedIndex)
                            MyNumericUpDown2.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(MyComboBox1.SelectedIndex)
                        Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("Coordinates beyond camera field of view limit", MsgBoxStyle.OkOnly, "Warning")
                                Case Else
                                    MsgBox("坐标超出相机视野Limit", MsgBoxStyle.OkOnly, "警告")
                            End Select
                        End If
                    ' Indices 20 and 22 in XY mode are imported exactly like the first group.
                    Case Dispensing.CmdStr(20), Dispensing.CmdStr(22), Dispensing.CmdStrE(20), Dispensing.CmdStrE(22)
                        If Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK Then
                            MyNumericUpDown1.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(MyComboBox1.SelectedIndex)
                            MyNumericUpDown2.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(MyComboBox1.SelectedIndex)
                        Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("Coordinates beyond camera field of view limit", MsgBoxStyle.OkOnly, "Warning")
                                Case Else
                                    MsgBox("坐标超出相机视野Limit", MsgBoxStyle.OkOnly, "警告")
                            End Select
                        End If
                    ' Index 2 in XY mode follows the same two-axis gate and copy.
                    Case Dispensing.CmdStr(2), Dispensing.CmdStrE(2)
                        If Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK Then
                            MyNumericUpDown1.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(MyComboBox1.SelectedIndex)
                            MyNumericUpDown2.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(MyComboBox1.SelectedIndex)
                        Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("Coordinates beyond camera field of view limit", MsgBoxStyle.OkOnly, "Warning")
                                Case Else
                                    MsgBox("坐标超出相机视野Limit", MsgBoxStyle.OkOnly, "警告")
                            End Select
                        End If
                    ' Any other command text in XY mode is ignored, and no warning is shown.
                    Case Else
                End Select
            ' In XYZ mode the Z axis joins both the gate and the copy for every group except the
            ' index 14 one.
            Case Dispensing.TableMode.XYZ
                ' The command sets here are the same as in XY mode, again matched on the displayed
                ' text from either array.
                Select Case ComboBox1.Text
                    Case Dispensing.CmdStr(3), Dispensing.CmdStr(5), Dispensing.CmdStr(6), Dispensing.CmdStr(13), Dispensing.CmdStr(15), Dispensing.CmdStr(16), Dispensing.CmdStr(7), Dispensing.CmdStr(23),
                         Dispensing.CmdStrE(3), Dispensing.CmdStrE(5), Dispensing.CmdStrE(6), Dispensing.CmdStrE(13), Dispensing.CmdStrE(15), Dispensing.CmdStrE(16), Dispensing.CmdStrE(7), Dispensing.CmdStrE(23)
                        ' Z is added to the gate: Z relative to OriginPos.Z must lie within
                        ' Z_Min..Z_Max and AxisZ must be homed. If Z fails, nothing is written,
                        ' even when X and Y are inside their limits.
                        If Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z <= Dispenser.Z_Max And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z >= Dispenser.Z_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK And Dispenser.AxisZ.Home_OK Then
                            MyNumericUpDown1.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(MyComboBox1.SelectedIndex)
                            MyNumericUpDown2.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(MyComboBox1.SelectedIndex)
                            ' Z uses MoveOffset.Z with the same MyComboBox1 index, so X, Y and Z
                            ' all take their offsets from one selected entry.
                            MyNumericUpDown3.Value = Dispenser.AxisZ.Position - Dispenser.OriginPos.Z - Dispenser.MoveOffset.Z(MyComboBox1.SelectedIndex)
                        Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("Coordinates beyond camera field of view limit", MsgBoxStyle.OkOnly, "Warning")
                                Case Else
                                    MsgBox("坐标超出相机视野Limit", MsgBoxStyle.OkOnly, "警告")
                            End Select
                        End If
                    ' For index 14 in XYZ mode only X and Y are checked and copied.
                    ' MyNumericUpDown3 keeps its previous value, and neither the Z position nor Z
                    ' homing can block this import.
                    Case Dispensing.CmdStr(14), Dispensing.CmdStrE(14)
                        If Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK Then
                            MyNumericUpDown1.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(MyComboBox1.SelectedIndex)
                            MyNumericUpDown2.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(MyComboBox1.SelectedIndex)

                        Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("Coordinates beyond camera field of view limit", MsgBoxStyle.OkOnly, "Warning")
                                Case Else
                                    MsgBox("坐标超出相机视野Limit", MsgBoxStyle.OkOnly, "警告")
                            End Select
                        End If
                    ' Indices 20 and 22 in XYZ mode use the full three-axis gate and write all
                    ' three boxes.
                    Case Dispensing.CmdStr(20), Dispensing.CmdStr(22), Dispensing.CmdStrE(20), Dispensing.CmdStrE(22)
                        If Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z <= Dispenser.Z_Max And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z >= Dispenser.Z_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK And Dispenser.AxisZ.Home_OK Then
                            MyNumericUpDown1.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(MyComboBox1.SelectedIndex)
                            MyNumericUpDown2.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(MyComboBox1.SelectedIndex)
                            MyNumericUpDown3.Value = Dispenser.AxisZ.Position - Dispenser.OriginPos.Z - Dispenser.MoveOffset.Z(MyComboBox1.SelectedIndex)
                        Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("Coordinates beyond camera field of view limit", MsgBoxStyle.OkOnly, "Warning")
                                Case Else
                                    MsgBox("坐标超出相机视野Limit", MsgBoxStyle.OkOnly, "警告")
                            End Select
                        End If
                    ' Index 2 in XYZ mode likewise checks X, Y and Z range and homing before
                    ' writing all three boxes.
                    Case Dispensing.CmdStr(2), Dispensing.CmdStrE(2)
                        If Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z <= Dispenser.Z_Max And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z >= Dispenser.Z_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK And Dispenser.AxisZ.Home_OK Then
                            MyNumericUpDown1.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(MyComboBox1.SelectedIndex)
                            MyNumericUpDown2.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(MyComboBox1.SelectedIndex)
                            MyNumericUpDown3.Value = Dispenser.AxisZ.Position - Dispenser.OriginPos.Z - Dispenser.MoveOffset.Z(MyComboBox1.SelectedIndex)
                        Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("Coordinates beyond camera field of view limit", MsgBoxStyle.OkOnly, "Warning")
                                Case Else
                                    MsgBox("坐标超出相机视野Limit", MsgBoxStyle.OkOnly, "警告")
                            End Select
                        End If
                    ' Unlisted command text in XYZ mode is ignored without a message.
                    Case Else
                End Select
            ' XYZCA accepts fewer commands than the other modes. Indices 5, 6, 7, 13 and 14 match
            ' nothing here and fall through to Case Else, so they import nothing.
            Case Dispensing.TableMode.XYZCA
                Select Case ComboBox1.Text
                    ' From the first group of the XY and XYZ modes, only indices 3, 15, 16 and 23
                    ' remain in this mode.
                    Case Dispensing.CmdStr(3), Dispensing.CmdStr(15), Dispensing.CmdStr(16), Dispensing.CmdStr(23), Dispensing.CmdStrE(3), Dispensing.CmdStrE(15), Dispensing.CmdStrE(16), Dispensing.CmdStrE(23)
                        ' The gate is the same three-axis test as in XYZ mode. Only X, Y and Z are
                        ' read, checked and copied here; no other axis of the dispenser is
                        ' consulted.
                        If Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z <= Dispenser.Z_Max And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z >= Dispenser.Z_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK And Dispenser.AxisZ.Home_OK Then
                            MyNumericUpDown1.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(MyComboBox1.SelectedIndex)
                            MyNumericUpDown2.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(MyComboBox1.SelectedIndex)
                            MyNumericUpDown3.Value = Dispenser.AxisZ.Position - Dispenser.OriginPos.Z - Dispenser.MoveOffset.Z(MyComboBox1.SelectedIndex)
                        Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("Coordinates beyond camera field of view limit", MsgBoxStyle.OkOnly, "Warning")
                                Case Else
                                    MsgBox("坐标超出相机视野Limit", MsgBoxStyle.OkOnly, "警告")
                            End Select
                        End If
                    ' Indices 20 and 22 in XYZCA mode behave as in XYZ mode, with a three-axis
                    ' gate and a three-box copy.
                    Case Dispensing.CmdStr(20), Dispensing.CmdStr(22), Dispensing.CmdStrE(20), Dispensing.CmdStrE(22)
                        If Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z <= Dispenser.Z_Max And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z >= Dispenser.Z_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK And Dispenser.AxisZ.Home_OK Then
                            MyNumericUpDown1.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(MyComboBox1.SelectedIndex)
                            MyNumericUpDown2.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(MyComboBox1.SelectedIndex)
                            MyNumericUpDown3.Value = Dispenser.AxisZ.Position - Dispenser.OriginPos.Z - Dispenser.MoveOffset.Z(MyComboBox1.SelectedIndex)
                        Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("Coordinates beyond camera field of view limit", MsgBoxStyle.OkOnly, "Warning")
                                Case Else
                                    MsgBox("坐标超出相机视野Limit", MsgBoxStyle.OkOnly, "警告")
                            End Select
                        End If
                    ' Index 2 in XYZCA mode also checks and copies X, Y and Z.
                    Case Dispensing.CmdStr(2), Dispensing.CmdStrE(2)
                        If Dispenser.AxisX.Position - Dispenser.OriginPos.X <= Dispenser.X_Max And Dispenser.AxisX.Position - Dispenser.OriginPos.X >= Dispenser.X_Min And Dispenser.AxisY.Position - Dispenser.OriginPos.Y <= Dispenser.Y_Max And Dispenser.AxisY.Position - Dispenser.OriginPos.Y >= Dispenser.Y_Min And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z <= Dispenser.Z_Max And Dispenser.AxisZ.Position - Dispenser.OriginPos.Z >= Dispenser.Z_Min And Dispenser.AxisX.Home_OK And Dispenser.AxisY.Home_OK And Dispenser.AxisZ.Home_OK Then
                            MyNumericUpDown1.Value = Dispenser.AxisX.Position - Dispenser.OriginPos.X - Dispenser.MoveOffset(MyComboBox1.SelectedIndex)
                            MyNumericUpDown2.Value = Dispenser.AxisY.Position - Dispenser.OriginPos.Y - Dispenser.MoveOffset.Y(MyComboBox1.SelectedIndex)
                            MyNumericUpDown3.Value = Dispenser.AxisZ.Position - Dispenser.OriginPos.Z - Dispenser.MoveOffset.Z(MyComboBox1.SelectedIndex)
                        Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox("Coordinates beyond camera field of view limit", MsgBoxStyle.OkOnly, "Warning")
                                Case Else
                                    MsgBox("坐标超出相机视野Limit", MsgBoxStyle.OkOnly, "警告")
                            End Select
                        End If
                    ' Any other text, including the commands still accepted in XY and XYZ modes,
                    ' is ignored here without a warning.
                    Case Else
                End Select
        End Select
    End Sub


End Class
End Namespace
