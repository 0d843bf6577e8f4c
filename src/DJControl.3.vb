' Menu and keyboard handlers for the grid of dispensing instructions in DotTableDataGridView,
' where column 1 of each row holds one instruction as a string. The two batch editors parse that
' string with the matching Dispensing structure's ToObj, change a height or speed field, and write
' it back with ToStr, passing Dis to both calls. Each grid rewrite is wrapped between DJCellSelect
' and DJFinishCellSelect. The path generator rebuilds the grid from DJ_dbDataSet.DJ and then calls
' WriteXml. Dialogs and messages are shown in English or Chinese according to PLC.SysLanguage.
Imports Kintai
Imports ICSharpCode.SharpZipLib.GZip
Imports System.IO
Imports Kintai.Repository
Namespace PLCAP
Partial Public Class DJControl
    Inherits UserControl
#Region "自动"

#End Region


    ''' <summary>
    ''' Sets one Z value on a range of rows and runs only when GetDot() returns at least one entry.
    ''' f.Max is Count - 1, so the dialog works in zero-based indexes, and SartDot and EndDot are
    ''' used directly as grid row indexes. The For loop includes both ends: a range of 2 to 4
    ''' touches rows 2, 3 and 4. If SartDot is greater than EndDot, the loop body never runs.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(e As Object, g As EventArgs) Handles 批量修改Z轴位置.Click
        If GetDot().Count > 0 Then
            Dim f As New BatchChangeForm

            f.MeOption = BatchChangeForm._Option.Z轴位置
            f.Dis = Dis
            f.Max = GetDot().Count - 1
            If f.ShowDialog() = DialogResult.OK Then
                DJCellSelect(DotTableDataGridView)
                For i As Integer = f.SartDot To f.EndDot
                    ' The instruction type is read from the row's string. Types without a Case
                    ' here are skipped and keep their text.
                    Select Case Dispensing.DJ_GetType(DotTableDataGridView.Rows(i).Cells(1).Value)
                        Case Dispensing.DJ_Type.起始点
                            Dim Temp As Dispensing.DJ_Start
                            ' ToObj returns a Boolean. The row is rewritten only when it returns
                            ' True, so a string that does not parse stays as it was.
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then
                                Temp.Z = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If
                        Case Dispensing.DJ_Type.直线
                            Dim Temp As Dispensing.DJ_Line
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then
                                Temp.Z = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If
                        ' A group line has separate start and end heights, and both are set so the
                        ' whole segment ends up at the new Z.
                        Case Dispensing.DJ_Type.组合直线
                            Dim Temp As Dispensing.DJ_GroupLine
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then
                                Temp.START_Z = f.Value
                                Temp.END_Z = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If
                        ' For a three-point arc, both the pass point and the end point are set to
                        ' the new Z.
                        Case Dispensing.DJ_Type.圆弧_三点
                            Dim Temp As Dispensing.DJ_Arc_Pass
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then
                                Temp.Pass_Z = f.Value
                                Temp.End_Z = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If
                        ' A center arc has only its End_Z changed here.
                        Case Dispensing.DJ_Type.圆弧_圆心
                            Dim Temp As Dispensing.DJ_Arc_Cen
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then

                                Temp.End_Z = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If
                        Case Dispensing.DJ_Type.点涂
                            Dim Temp As Dispensing.DJ_Dot
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then
                                Temp.Z = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If
                        Case Dispensing.DJ_Type.曲线点
                            Dim Temp As Dispensing.DJ_Curve
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then
                                Temp.Z = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If

                        Case Dispensing.DJ_Type.曲线结束点
                            Dim Temp As Dispensing.DJ_Curve_End
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then
                                Temp.Z = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If

                    End Select


                Next
                ' Called once after the whole range is rewritten, not once per row.
                DJFinishCellSelect(DotTableDataGridView)
                ' Only the English setting gets the English message; every other language value
                ' gets the Chinese text.
                Select Case PLC.SysLanguage
                    Case LanguageEnum.英文
                        MsgBox(" Modify complete! ", MsgBoxStyle.ApplicationModal, "INFORMATION")
                    Case Else
                        MsgBox("    修改完成！   ", MsgBoxStyle.ApplicationModal, "信息")
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same range dialog and row loop as the Z editor, but the new value goes to Speed. Only the
    ''' line, group line, both arc kinds and curve end point are changed. Start points, dot points
    ''' and any unlisted type keep their speed.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(e As Object, g As EventArgs) Handles 批量修改点胶速度.Click
        If GetDot().Count > 0 Then
            Dim f As New BatchChangeForm

            f.MeOption = BatchChangeForm._Option.速度
            f.Dis = Dis
            f.Max = GetDot().Count - 1
            If f.ShowDialog() = DialogResult.OK Then
                DJCellSelect(DotTableDataGridView)
                For i As Integer = f.SartDot To f.EndDot
                    Select Case Dispensing.DJ_GetType(DotTableDataGridView.Rows(i).Cells(1).Value)
                        Case Dispensing.DJ_Type.曲线点
                            ' Curve points are skipped on purpose; leaving out this Case would
                            ' have the same effect.
                            Continue For
                        Case Dispensing.DJ_Type.直线

                            Dim Temp As Dispensing.DJ_Line
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then
                                Temp.Speed = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If
                        Case Dispensing.DJ_Type.组合直线

                            Dim Temp As Dispensing.DJ_GroupLine
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then
                                Temp.Speed = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If
                        Case Dispensing.DJ_Type.圆弧_三点

                            Dim Temp As Dispensing.DJ_Arc_Pass
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then
                                Temp.Speed = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If
                        Case Dispensing.DJ_Type.圆弧_圆心

                            Dim Temp As Dispensing.DJ_Arc_Cen
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then
                                Temp.Speed = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If
                        Case Dispensing.DJ_Type.曲线结束点
                            Dim Temp As Dispensing.DJ_Curve_End
                            If Temp.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dis) Then
                                Temp.Speed = f.Value
                                DotTableDataGridView.Rows(i).Cells(1).Value = Temp.ToStr(Dis)
                            End If

                    End Select


                Next
                DJFinishCellSelect(DotTableDataGridView)
                Select Case PLC.SysLanguage
                    Case LanguageEnum.英文
                        MsgBox("Modify complete! ", MsgBoxStyle.ApplicationModal, "INFORMATION")
                    Case Else
                        MsgBox("    修改完成！    ", MsgBoxStyle.ApplicationModal, "信息")
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then rebuilds the grid from the DJ table using Auto_Type and saves it
    ''' with WriteXml. The two language branches run the same steps and differ only in their text.
    ''' Choosing Cancel leaves the grid and the file unchanged.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(e As Object, g As EventArgs) Handles 自动生成路径.Click
        Select Case PLC.SysLanguage
            Case LanguageEnum.英文
                If MsgBox("Are you change reconstructed path？ ", MsgBoxStyle.OkCancel, "Warning") = MsgBoxResult.Ok Then
                    DJCellSelect(DotTableDataGridView)
                    XML2DotTable(DJ_dbDataSet.DJ, Auto_Type)
                    WriteXml()
                    DJFinishCellSelect(DotTableDataGridView)
                    MsgBox("Executed successfully! ", MsgBoxStyle.ApplicationModal, "INFORMATION")
                End If
            Case Else
                If MsgBox("你确定要进行自动生成路径吗？ ", MsgBoxStyle.OkCancel, "警告") = MsgBoxResult.Ok Then
                    DJCellSelect(DotTableDataGridView)
                    XML2DotTable(DJ_dbDataSet.DJ, Auto_Type)
                    WriteXml()
                    DJFinishCellSelect(DotTableDataGridView)
                    MsgBox("执行成功！ ", MsgBoxStyle.ApplicationModal, "信息")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Maps keys to the context-menu commands. Each shortcut first checks that its menu item is
    ''' Enabled, so a key can only do what the menu allows at that moment.
    ''' </summary>
    Private Sub DotTableDataGridView_KeyDown(e As Object, g As KeyEventArgs) Handles DotTableDataGridView.KeyDown

        ' Every editing shortcut needs manual mode for the current program number and a user level
        ' of at least UserDJ. With And, both conditions are always evaluated.
        If PLC.Manual(Dis.ProgramNum) = True And PLC.User >= UserDJ Then
            ' The test looks only at the Control bit, so extra modifiers do not block it:
            ' Ctrl+Shift+N still triggers the new-program command.
            If (g.KeyData And Keys.Control) = Keys.Control Then
                Select Case g.KeyCode

                    Case Keys.N
                        If Me.新建.Enabled Then
                            新建ToolStripMenuItem_Click()
                        End If
                    Case Keys.I
                        If Me.插入新指令.Enabled Then
                            插入新指令ToolStripMenuItem_Click()
                        End If
                    Case Keys.X
                        If Me.剪切.Enabled Then
                            BtnCut_Click()
                        End If
                    Case Keys.C
                        If Me.复制.Enabled Then
                            复制ToolStripMenuItem_Click()
                        End If
                    Case Keys.V
                        If Me.粘贴.Enabled Then
                            BtnPast_Click()
                        End If
                    Case Keys.Z
                        ' Ctrl+Z calls Insert when 插入剪贴板 is enabled. Ctrl+U and Ctrl+R pass the DJ
                        ' table to the 恢复 and 重做 handlers.
                        If Me.插入剪贴板.Enabled Then
                            Insert()
                        End If
                    Case Keys.U
                        If Me.恢复.Enabled Then
                            恢复ToolStripMenuItem_Click(DJ_dbDataSet.DJ)
                        End If
                    Case Keys.R
                        If Me.重做.Enabled Then
                            重做ToolStripMenuItem_Click(DJ_dbDataSet.DJ)
                        End If
                End Select
            End If



            ' This is a separate check from the Control block, so Ctrl+Shift+Up moves the row up
            ' too, because Up has no Control case.
            If (g.KeyData And Keys.Shift) = Keys.Shift Then
                Select Case g.KeyCode
                    Case Keys.Up
                        If Me.上移.Enabled Then
                            上移ToolStripMenuItem_Click()
                        End If
                    Case Keys.Down
                        If Me.下移.Enabled Then
                            下移ToolStripMenuItem_Click()
                        End If
                End Select
            End If

            ' Delete needs no modifier and also fires while Ctrl or Shift is held.
            If g.KeyCode = Keys.Delete Then
                If Me.删除.Enabled Then
                    删除ToolStripMenuItem_Click()
                End If
            End If
        End If
        ' Enter is outside the manual-mode check, so editing an instruction only needs the user
        ' level.
        If PLC.User >= UserDJ Then
            If g.KeyCode = Keys.Enter Then
                If Me.修改.Enabled Then
                    修改ToolStripMenuItem_Click()
                End If
            End If
        End If
    End Sub

End Class
End Namespace
