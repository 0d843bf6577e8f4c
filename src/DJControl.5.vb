' Maintains one dispenser's dispensing point table: it rebuilds the table from a list of command
' objects, loads and saves it as XML under the dispenser's mutex, and copies each save to the
' dispensers listed in FollowDis. Undo and redo keep two snapshot arrays indexed by EditIndex:
' EditClass holds the grid before an edit and VisionEditClass the grid after it. Undo writes the
' before snapshot back and steps EditIndex down. Redo steps it up and writes the after snapshot.
' 加入When shows the shared edit dialog and, on OK, places the row add between the two snapshot
' calls.
Namespace PLCAP
Partial Public Class DJControl
    Inherits UserControl

    ''' <summary>
    ''' Slot of the latest recorded edit in both history arrays; -1 means there is nothing left to
    ''' undo, and undo is disabled there.
    ''' </summary>
    Private EditIndex As Integer '撤销重做
    ''' <summary>
    ''' Set True while a snapshot, undo or redo is changing the history or the table, and set back
    ''' to False when it finishes.
    ''' </summary>
    Private Editibower_Add As Boolean
    ''' <summary>
    ''' Grid contents taken just before each edit; 错题本还原 writes them back.
    ''' </summary>
    Private EditClass() As EditRecord
    ''' <summary>
    ''' Grid contents taken just after each edit, in the same slot as the matching EditClass entry;
    ''' 错题本重做 writes them back.
    ''' </summary>
    Private VisionEditClass() As EditRecord
    ''' <summary>
    ''' Does nothing for an empty list. Otherwise it clears the grid, then writes an init row, the
    ''' optional vision rows, and one row per recognised command object.
    ''' </summary>
    Private Sub 添加行To(ByRef e As DataTable, g As List(Of Object))
        If g.Count > 0 Then
            ' The upper bound is read once, and row 0 is removed that many times, so every bound
            ' row goes even as the later rows shift up.
            For i = 0 To GetDJBindingSource().Count - 1
                DotTableDataGridView.Rows.RemoveAt(0)
            Next
            更新行号()
            Dim F0 As New Dispensing.DJ_Init With {
                .Vel = DefaultValue.DispensingVel,
                .Altimetry_limit = 1.0,
                .CornerRadial = 0.0,
                .DataInti = DefaultValue.DataInti
            }
            ' Each row is (number, text), and the number is the row count before the add, so rows
            ' are numbered 0, 1, 2 and so on.
            e.Rows.Add(e.Rows.Count, F0.ToStr(Dis))
            If Vision_EN = True Then '加入视觉
                Dim F11 As New Dispensing.DJ_Vision With {
                .T_Num = 0,
                .X = Panle.Mark_X1,
                .Y = Panle.Mark_Y1,
                .Z = Dis.WaitPos_Z,
                .Speed = MaxSpeed,
                .Delay = 100,
                .NG_Goto = 0,
                .SavePos = 0
            }
                e.Rows.Add(e.Rows.Count, F11.ToStr(Dis))
                ' The same object is reused for the second mark point, which stores its position
                ' in slot 1; the first mark point uses slot 0.
                F11.T_Num = 1
                F11.X = Panle.Mark_X2
                F11.Y = Panle.Mark_Y2
                F11.Z = Dis.WaitPos_Z
                F11.Speed = MaxSpeed
                F11.Delay = 100
                F11.NG_Goto = 0
                F11.SavePos = 1
                e.Rows.Add(e.Rows.Count, F11.ToStr(Dis))
                ' SavePos0 = 0 and SavePos1 = 1 point at the two positions saved by the mark rows
                ' above, for two-point locating.
                Dim F22 As New Dispensing.DJ_VisionCalculate With {
                .SavePos0 = 0,
                .SavePos1 = 1,
                .Mode = Dispensing.VisionCalculateMode.双点定位,
                .NG_Goto = 0
            }
                e.Rows.Add(e.Rows.Count, F22.ToStr(Dis))
            End If


            For i = 0 To g.Count - 1
                ' Select Case True takes the first type that matches; an object of any other type
                ' adds no row.
                Select Case True
                    Case TypeOf g(i) Is Dispensing.DJ_Start
                        Dim A0 As Dispensing.DJ_Start = CType(g(i), Dispensing.DJ_Start)
                        e.Rows.Add(e.Rows.Count, A0.ToStr(Dis))
                    Case TypeOf g(i) Is Dispensing.DJ_End
                        Dim B0 As Dispensing.DJ_End = CType(g(i), Dispensing.DJ_End)
                        e.Rows.Add(e.Rows.Count, B0.ToStr(Dis))
                    Case TypeOf g(i) Is Dispensing.DJ_Actuate
                        Dim C0 As Dispensing.DJ_Actuate = CType(g(i), Dispensing.DJ_Actuate)
                        e.Rows.Add(e.Rows.Count, C0.ToStr(Dis))
                    Case TypeOf g(i) Is Dispensing.DJ_Curve
                        Dim D0 As Dispensing.DJ_Curve = CType(g(i), Dispensing.DJ_Curve)
                        e.Rows.Add(e.Rows.Count, D0.ToStr(Dis))
                    Case TypeOf g(i) Is Dispensing.DJ_Curve_End
                        Dim E0 As Dispensing.DJ_Curve_End = CType(g(i), Dispensing.DJ_Curve_End)
                        e.Rows.Add(e.Rows.Count, E0.ToStr(Dis))
                End Select
            Next


        End If
    End Sub
    Public Sub ReadXml()
        Try
            Dis.XmlMutex.WaitOne()


            ' The file path joins the start-data folder, the project string from the PLC register,
            ' the table name, this dispenser's iDMC, a separator, EditNum and the extension.
            If System.IO.File.Exists(CSDefault.开机数据位置 & PLC.DT(PLC.PLCReg.工程).S & CSDefault.点胶表xml & Dis.iDMC & CSDefault.点胶表xml分割符 & Dis.EditNum & CSDefault.点胶表xml后缀名) = True Then
                DJ_dbDataSet.DJ.ReadXml(CSDefault.开机数据位置 & PLC.DT(PLC.PLCReg.工程).S & CSDefault.点胶表xml & Dis.iDMC & CSDefault.点胶表xml分割符 & Dis.EditNum & CSDefault.点胶表xml后缀名)
            Else
                ' With no file present, the table is emptied and written out, so the file exists
                ' for the next read.
                DJ_dbDataSet.DJ.Clear()
                DJ_dbDataSet.DJ.WriteXml(CSDefault.开机数据位置 & PLC.DT(PLC.PLCReg.工程).S & CSDefault.点胶表xml & Dis.iDMC & CSDefault.点胶表xml分割符 & Dis.EditNum & CSDefault.点胶表xml后缀名)
            End If
        Catch ex As Exception
            ' Errors are only shown to the user; the Finally block still releases the mutex.
            MsgBox(ex.ToString)
        Finally
            Dis.XmlMutex.ReleaseMutex()
        End Try
    End Sub
    Public Sub WriteXml()
        Try
            Dis.XmlMutex.WaitOne()
            ' Saves this dispenser's file, then raises its UpDate flag.
            DJ_dbDataSet.DJ.WriteXml(CSDefault.开机数据位置 & PLC.DT(PLC.PLCReg.工程).S & CSDefault.点胶表xml & Dis.iDMC & CSDefault.点胶表xml分割符 & Dis.EditNum & CSDefault.点胶表xml后缀名)
            Dis.UpDate = True
            If Dis.FollowDis.Count > 0 Then
                For i = 0 To Dis.FollowDis.Count - 1
                    Try
                        ' Each follower's mutex is taken while this dispenser's own mutex is still
                        ' held.
                        PLC.Dis(Dis.FollowDis.Item(i)).XmlMutex.WaitOne()
                        ' Written to the follower's path, which uses the follower's iDMC but this
                        ' editor's EditNum.
                        DJ_dbDataSet.DJ.WriteXml(CSDefault.开机数据位置 & PLC.DT(PLC.PLCReg.工程).S & CSDefault.点胶表xml & PLC.Dis(Dis.FollowDis.Item(i)).iDMC & CSDefault.点胶表xml分割符 & Dis.EditNum & CSDefault.点胶表xml后缀名)
                    Catch ex As Exception
                        MsgBox(ex.ToString)
                    Finally
                        ' In Finally, so the follower is flagged and unlocked even when its write
                        ' failed.
                        PLC.Dis(Dis.FollowDis.Item(i)).UpDate = True
                        PLC.Dis(Dis.FollowDis.Item(i)).XmlMutex.ReleaseMutex()
                    End Try
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Dis.XmlMutex.ReleaseMutex()
        End Try
    End Sub
    ''' <summary>
    ''' Takes the before snapshot. When there is room, it advances EditIndex and drops any redo
    ''' entries past it. When the history is full, the oldest entry is discarded instead.
    ''' </summary>
    Private Sub 编辑点胶表更改加入错题本(ByVal e As DataGridView)
        Editibower_Add = True
        If EditIndex < EditClass.Count - 1 Then

            ' From -1 the first edit lands in slot 0.
            EditIndex += 1
            For i = EditIndex To EditClass.Count - 1
                EditClass(i).Lines = Nothing
            Next

            If e.Rows.Count > 0 Then
                ' An empty grid leaves Lines as Nothing, and undo treats that as "remove every
                ' row".
                ReDim EditClass(EditIndex).Lines(0 To e.Rows.Count - 1)
                For i = 0 To e.Rows.Count - 1
                    EditClass(EditIndex).Lines(i).Num = e.Rows.Item(i).Cells(0).Value
                    EditClass(EditIndex).Lines(i).Str = e.Rows.Item(i).Cells(1).Value
                Next
            End If

        Else
            ' Full case, for example with 10 slots and EditIndex 9: entries 1..9 move to 0..8, and
            ' the new snapshot goes to slot 9.
            EditIndex = EditClass.Count - 1

            For i = 1 To EditClass.Count - 1
                ' Both arrays are shifted together, so each before/after pair stays at the same
                ' index.
                EditClass(i - 1) = EditClass(i)
                VisionEditClass(i - 1) = VisionEditClass(i)
            Next
            EditClass(EditClass.Count - 1).Lines = Nothing

            If e.Rows.Count > 0 Then
                ReDim EditClass(EditIndex).Lines(0 To e.Rows.Count - 1)

                For i = 0 To e.Rows.Count - 1
                    EditClass(EditIndex).Lines(i).Num = e.Rows.Item(i).Cells(0).Value
                    EditClass(EditIndex).Lines(i).Str = e.Rows.Item(i).Cells(1).Value
                Next
            End If
        End If
        Editibower_Add = False
    End Sub
    ''' <summary>
    ''' Takes the after snapshot at the current EditIndex, so it must run after the edit and after
    ''' 编辑点胶表更改加入错题本 has set the slot. Entries from that slot on are cleared first.
    ''' </summary>
    Private Sub 错题本_编辑点胶表更改加入错题本(ByVal e As DataGridView)
        Editibower_Add = True
        If EditIndex <= VisionEditClass.Count - 1 Then
            For i = EditIndex To VisionEditClass.Count - 1
                VisionEditClass(i) = Nothing
            Next

            If e.Rows.Count > 0 Then
                ReDim VisionEditClass(EditIndex).Lines(0 To e.Rows.Count - 1)
                For i = 0 To e.Rows.Count - 1
                    VisionEditClass(EditIndex).Lines(i).Num = e.Rows.Item(i).Cells(0).Value
                    VisionEditClass(EditIndex).Lines(i).Str = e.Rows.Item(i).Cells(1).Value
                Next
            End If
        End If
        恢复ToolStripMenuItem1.Enabled = True
        重做ToolStripMenuItem1.Enabled = False
        Editibower_Add = False
    End Sub
    ''' <summary>
    ''' Undo: writes the before snapshot at EditIndex into the table, then moves EditIndex one slot
    ''' back.
    ''' </summary>
    Private Sub 错题本还原(ByRef e As DataTable)
        If EditIndex >= 0 Then
            Editibower_Add = True
            If EditClass(EditIndex).Lines IsNot Nothing Then
                Select Case True
                    ' Table longer than the snapshot, for example 7 rows against 5: rows 0..4 are
                    ' overwritten, then row 5 is removed twice as the later rows slide down into
                    ' it.
                    Case e.Rows.Count > EditClass(EditIndex).Lines.Count
                        For i = 0 To EditClass(EditIndex).Lines.Count - 1
                            e.Rows.Item(i).Item(CCN表格列) = EditClass(EditIndex).Lines(i).Num
                            e.Rows.Item(i).Item(CC表格列) = EditClass(EditIndex).Lines(i).Str
                        Next
                        For i = EditClass(EditIndex).Lines.Count To e.Rows.Count - 1
                            DotTableDataGridView.Rows.RemoveAt(EditClass(EditIndex).Lines.Count)
                        Next
                    Case e.Rows.Count = EditClass(EditIndex).Lines.Count
                        For i = 0 To EditClass(EditIndex).Lines.Count - 1
                            e.Rows.Item(i).Item(CCN表格列) = EditClass(EditIndex).Lines(i).Num
                            e.Rows.Item(i).Item(CC表格列) = EditClass(EditIndex).Lines(i).Str
                        Next
                    Case e.Rows.Count < EditClass(EditIndex).Lines.Count
                        Dim HL As Integer = e.Rows.Count
                        For j = HL To EditClass(EditIndex).Lines.Count - 1
                            ' Blank rows are added first, so that every snapshot index has a row
                            ' to overwrite.
                            e.Rows.Add(j, String.Empty)
                        Next
                        For i = 0 To EditClass(EditIndex).Lines.Count - 1
                            e.Rows.Item(i).Item(CCN表格列) = EditClass(EditIndex).Lines(i).Num
                            e.Rows.Item(i).Item(CC表格列) = EditClass(EditIndex).Lines(i).Str
                        Next
                End Select
            Else
                ' A snapshot with no lines stands for an empty table.
                If e.Rows.Count > 0 Then
                    For i = 0 To e.Rows.Count - 1
                        DotTableDataGridView.Rows.RemoveAt(0)
                    Next
                End If
            End If
            更新行号()
            EditIndex -= 1

            重做ToolStripMenuItem1.Enabled = True
            ' At -1 the oldest recorded state has been restored, so undo is turned off.
            If EditIndex = -1 Then 恢复ToolStripMenuItem1.Enabled = False
            Editibower_Add = False
        End If
    End Sub
    ''' <summary>
    ''' Redo: moves to the next slot and writes that slot's after snapshot back, using the same
    ''' three size cases as undo.
    ''' </summary>
    Private Sub 错题本重做(ByRef e As DataTable)
        If EditIndex < VisionEditClass.Count - 1 Then
            Editibower_Add = True
            EditIndex += 1
            If VisionEditClass(EditIndex).Lines IsNot Nothing Then
                Select Case True
                    Case e.Rows.Count > VisionEditClass(EditIndex).Lines.Count
                        For i = 0 To VisionEditClass(EditIndex).Lines.Count - 1
                            e.Rows.Item(i).Item(CCN表格列) = VisionEditClass(EditIndex).Lines(i).Num
                            e.Rows.Item(i).Item(CC表格列) = VisionEditClass(EditIndex).Lines(i).Str
                        Next
                        Dim HL As Integer = VisionEditClass(EditIndex).Lines.Count
                        For i = HL To e.Rows.Count - 1
                            DotTableDataGridView.Rows.RemoveAt(VisionEditClass(EditIndex).Lines.Count)
                        Next
                    Case e.Rows.Count = VisionEditClass(EditIndex).Lines.Count
                        For i = 0 To VisionEditClass(EditIndex).Lines.Count - 1
                            e.Rows.Item(i).Item(CCN表格列) = VisionEditClass(EditIndex).Lines(i).Num
                            e.Rows.Item(i).Item(CC表格列) = VisionEditClass(EditIndex).Lines(i).Str
                        Next
                    Case e.Rows.Count < VisionEditClass(EditIndex).Lines.Count
                        Dim HL As Integer = e.Rows.Count
                        For j = HL To VisionEditClass(EditIndex).Lines.Count - 1
                            e.Rows.Add(j, String.Empty)
                        Next
                        For i = 0 To VisionEditClass(EditIndex).Lines.Count - 1
                            e.Rows.Item(i).Item(CCN表格列) = VisionEditClass(EditIndex).Lines(i).Num
                            e.Rows.Item(i).Item(CC表格列) = VisionEditClass(EditIndex).Lines(i).Str
                        Next
                End Select
            Else
                If e.Rows.Count > 0 Then
                    For i = 0 To e.Rows.Count - 1
                        DotTableDataGridView.Rows.RemoveAt(0)
                    Next
                End If
            End If
            更新行号()
            恢复ToolStripMenuItem1.Enabled = True
            ' OrElse stops the slot EditIndex + 1 being read when EditIndex is already the last
            ' slot. Redo also ends at a slot left empty by a newer edit.
            If EditIndex = VisionEditClass.Count - 1 OrElse VisionEditClass(EditIndex + 1).Lines Is Nothing Then
                重做ToolStripMenuItem1.Enabled = False
            End If
            Editibower_Add = False
        End If
    End Sub

    ''' <summary>
    ''' Sets up the shared edit dialog for adding a When entry. On OK it records before and after
    ''' snapshots around the row add.
    ''' </summary>
    Private Sub 加入When()
        PLC.DJEdit.SetUser(UserDJ)
        PLC.DJEdit.EditDis = Dis
        PLC.DJEdit.EditObject = Nothing
        PLC.DJEdit.EditMode = DJ_Edit_Form.EditModeEnum.加入When
        PLC.DJEdit.EditMaxSpeed = MaxSpeed
        ' The list holds the ten standard command names, English or not depending on the system
        ' language, followed by every EditStr entry.
        PLC.DJEdit.ComboBox1.Items.Clear()
        Select Case PLC.SysLanguage
            Case Module1.LanguageEnum.英文
                For i = 0 To 9
                    PLC.DJEdit.ComboBox1.Items.Add(Dispensing.CmdStrE(i))
                Next
            Case Else
                For i = 0 To 9
                    PLC.DJEdit.ComboBox1.Items.Add(Dispensing.CmdStr(i))
                Next
        End Select
        If EditStr.Count > 0 Then
            For i = 0 To EditStr.Count - 1
                PLC.DJEdit.ComboBox1.Items.Add(EditStr(i))
            Next
        End If
        If PLC.DJEdit.ShowDialog = DialogResult.OK Then
            Dim O0 As String = Dispensing.DJ_GetStr(PLC.DJEdit.EditObject, Dis)
            ' An empty string from DJ_GetStr means no valid command was built, so nothing is added
            ' or recorded.
            If O0 <> String.Empty Then
                编辑点胶表更改加入错题本(DotTableDataGridView)
                ' The new row's number is the current row count, which places it last.
                DJ_dbDataSet.DJ.Rows.Add(GetDJBindingSource().Count, O0)
                更新行号()

                错题本_编辑点胶表更改加入错题本(DotTableDataGridView)
                ' Moves the binding position to the new last row.
                GetDJBindingSource().Position = GetDJBindingSource().Count - 1

            End If
        End If
    End Sub

End Class
End Namespace
