' Event handlers for the dispensing control that edit the instruction table in
' DotTableDataGridView, where column 1 of each row holds one instruction as text. The two batch
' handlers open BatchChangeForm to pick a row range and a value. They then parse each row's text
' by its type, overwrite the Z or speed fields, and write the text back. The auto-path handler
' rebuilds the table with Auto and saves it with Write_db. All four handlers return at once when
' no product name is set, and the three editing handlers call Notes on the grid before changing
' any row.
Namespace PLCAP
Partial Public Class DisControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Sets one Z value on every instruction in a chosen row range. It only changes grid text;
    ''' Write_db is not called here, so the stored data keeps the old values until the program is
    ''' updated, as the closing message says.
    ''' </summary>
    Private Sub 批量修改Z轴位置_Click(sender As System.Object, e As System.EventArgs) Handles 批量修改Z轴位置.Click
        ' A zero-length product name means no product is loaded, so there is nothing to edit.
        If PlcController.CurrentProductName.Length = 0 Then Exit Sub
        If Not (DotTableDataGridView.Rows.Count > 0) Then Exit Sub
        Dim _BatchChangeForm As New BatchChangeForm
        _BatchChangeForm.MeOption = BatchChangeForm._Option.Z轴位置
        _BatchChangeForm.Dis = Dispenser
        ' Max is the last valid row index, so with 5 rows the form gets 4, and the row range is
        ' meant to fall within 0..4.
        _BatchChangeForm.Max = DotTableDataGridView.Rows.Count - 1
        If _BatchChangeForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim i As Integer
            ' Notes is called once, before any row changes, so it sees the table as it was before
            ' the whole batch.
            Notes(DotTableDataGridView)
            ' The For bounds are inclusive, so a start of 2 and an end of 4 edits rows 2, 3 and 4.
            For i = _BatchChangeForm.SartDot To _BatchChangeForm.EndDot
                ' Each row's text is classed by DJ_GetType, parsed into the matching structure
                ' with ToObj, edited, and turned back into text with ToStr against the same
                ' Dispenser. Types without a Case here are left unchanged.
                Select Case Dispensing.DJ_GetType(DotTableDataGridView.Rows(i).Cells(1).Value)
                    Case Dispensing.DJ_Type.起始点
                        Dim _DJ_Start As Dispensing.DJ_Start
                        ' ToObj returns False when the text does not parse as this type, and that
                        ' row is skipped rather than overwritten.
                        If _DJ_Start.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        _DJ_Start.Z = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_Start.ToStr(Dispenser)
                    Case Dispensing.DJ_Type.直线
                        Dim _DJ_Line As Dispensing.DJ_Line
                        If _DJ_Line.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        _DJ_Line.Z = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_Line.ToStr(Dispenser)
                    Case Dispensing.DJ_Type.组合直线
                        Dim _DJ_GroupLine As Dispensing.DJ_GroupLine
                        If _DJ_GroupLine.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        ' A grouped line has its own start and end heights, so both are set to
                        ' keep the whole segment at the new Z.
                        _DJ_GroupLine.START_Z = _BatchChangeForm.Value
                        _DJ_GroupLine.END_Z = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_GroupLine.ToStr(Dispenser)
                    Case Dispensing.DJ_Type.圆弧_三点
                        Dim _DJ_Arc_Pass As Dispensing.DJ_Arc_Pass
                        If _DJ_Arc_Pass.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        ' For a three-point arc, only the pass point and end point heights are
                        ' set.
                        _DJ_Arc_Pass.Pass_Z = _BatchChangeForm.Value
                        _DJ_Arc_Pass.End_Z = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_Arc_Pass.ToStr(Dispenser)
                    Case Dispensing.DJ_Type.圆弧_圆心
                        Dim _DJ_Arc_Cen As Dispensing.DJ_Arc_Cen
                        If _DJ_Arc_Cen.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        ' A centre arc has only its end height set.
                        _DJ_Arc_Cen.End_Z = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_Arc_Cen.ToStr(Dispenser)
                    Case Dispensing.DJ_Type.点涂
                        Dim _DJ_Dot As Dispensing.DJ_Dot
                        If _DJ_Dot.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        _DJ_Dot.Z = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_Dot.ToStr(Dispenser)
                    Case Dispensing.DJ_Type.曲线点
                        Dim _DJ_Curve As Dispensing.DJ_Curve
                        If _DJ_Curve.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        _DJ_Curve.Z = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_Curve.ToStr(Dispenser)
                    Case Dispensing.DJ_Type.曲线结束点
                        Dim _DJ_Curve_End As Dispensing.DJ_Curve_End
                        If _DJ_Curve_End.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        _DJ_Curve_End.Z = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_Curve_End.ToStr(Dispenser)
                End Select
            Next
            ' The prompt is chosen by Language.SysLanguage: English for the English setting, and
            ' the Chinese text for any other value.
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    MsgBox("To modify the data, you need to update the program to make the modification take effect.", vbOKOnly, "Tip")
                Case Else
                    MsgBox("修改完数据需要更新程序才能使修改生效！", vbOKOnly, "温馨提示")
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Sets one speed on every instruction in a chosen row range, using the same form, parse and
    ''' write-back steps as the Z batch edit. Start points and dot instructions have no Case here,
    ''' so their text is left as it was.
    ''' </summary>
    Private Sub 批量修改点胶速度_Click(sender As System.Object, e As System.EventArgs) Handles 批量修改点胶速度.Click
        If PlcController.CurrentProductName.Length = 0 Then Exit Sub
        If Not (DotTableDataGridView.Rows.Count > 0) Then Exit Sub
        Dim _BatchChangeForm As New BatchChangeForm
        _BatchChangeForm.MeOption = BatchChangeForm._Option.速度
        _BatchChangeForm.Dis = Dispenser
        _BatchChangeForm.Max = DotTableDataGridView.Rows.Count - 1
        If _BatchChangeForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim i As Integer
            Notes(DotTableDataGridView)
            For i = _BatchChangeForm.SartDot To _BatchChangeForm.EndDot
                ' The Case list sets which instruction types get the new speed; any type not
                ' listed passes through with no change.
                Select Case Dispensing.DJ_GetType(DotTableDataGridView.Rows(i).Cells(1).Value)
                    Case Dispensing.DJ_Type.曲线点
                        ''曲线点不修改速度
                    Case Dispensing.DJ_Type.直线
                        Dim _DJ_Line As Dispensing.DJ_Line
                        If _DJ_Line.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        _DJ_Line.Speed = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_Line.ToStr(Dispenser)
                    Case Dispensing.DJ_Type.组合直线
                        Dim _DJ_GroupLine As Dispensing.DJ_GroupLine
                        If _DJ_GroupLine.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        _DJ_GroupLine.Speed = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_GroupLine.ToStr(Dispenser)
                    Case Dispensing.DJ_Type.圆弧_三点
                        Dim _DJ_Arc_Pass As Dispensing.DJ_Arc_Pass
                        If _DJ_Arc_Pass.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        _DJ_Arc_Pass.Speed = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_Arc_Pass.ToStr(Dispenser)
                    Case Dispensing.DJ_Type.圆弧_圆心
                        Dim _DJ_Arc_Cen As Dispensing.DJ_Arc_Cen
                        If _DJ_Arc_Cen.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        _DJ_Arc_Cen.Speed = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_Arc_Cen.ToStr(Dispenser)
                    Case Dispensing.DJ_Type.曲线结束点
                        Dim _DJ_Curve_End As Dispensing.DJ_Curve_End
                        If _DJ_Curve_End.ToObj(DotTableDataGridView.Rows(i).Cells(1).Value, Dispenser) = False Then Continue For
                        _DJ_Curve_End.Speed = _BatchChangeForm.Value
                        DotTableDataGridView.Rows(i).Cells(1).Value = _DJ_Curve_End.ToStr(Dispenser)
                End Select
            Next
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    MsgBox("To modify the data, you need to update the program to make the modification take effect.", vbOKOnly, "Tip")
                Case Else
                    MsgBox("修改完数据需要更新程序才能使修改生效！", vbOKOnly, "温馨提示")
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Regenerates the table only after the user confirms the prompt. Both language branches run
    ''' the same steps: Notes, Auto with the current Auto_Type, then Write_db. Cancel leaves the
    ''' grid and the stored data unchanged.
    ''' </summary>
    Private Sub 自动生成路径_Click(sender As System.Object, e As System.EventArgs) Handles 自动生成路径.Click
        If PlcController.CurrentProductName.Length = 0 Then Exit Sub
        Select Case Language.SysLanguage
            Case Language.LanguageEnum.英文
                If MsgBox("The system will automatically generate dispensing coordinate data according to the position settings and selection type. Is the position correct!", MsgBoxStyle.OkCancel, "tip") = MsgBoxResult.Ok Then
                    Notes(DotTableDataGridView)
                    Auto(DotTableDataGridView, Auto_Type)
                    ' Unlike the batch edits, the rebuilt table is saved at once, though the
                    ' message still asks for a program update before it takes effect.
                    Write_db()
                    MsgBox("The automatically generated data needs to be updated!", vbOKOnly, "Tip")
                End If
            Case Else
                If MsgBox("本系统会根据位置设置和选择的类型来自动生成点胶坐标数据，位置是否正确！", MsgBoxStyle.OkCancel, "温馨提示") = MsgBoxResult.Ok Then
                    Notes(DotTableDataGridView)
                    Auto(DotTableDataGridView, Auto_Type)
                    Write_db()
                    MsgBox("自动生成数据需要更新程序才能使修改生效！", vbOKOnly, "温馨提示")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts for the table. Each shortcut also checks the Enabled state of its
    ''' matching menu item, so keys can never do what the menu would refuse. e.Handled is not set,
    ''' so the grid still handles the key itself as well.
    ''' </summary>
    Private Sub DotTableDataGridView_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DotTableDataGridView.KeyDown
        If PlcController.CurrentProductName.Length = 0 Then Exit Sub
        ' Editing keys need both a user level of at least UserDJ and manual mode for this
        ' dispenser's program number.
        If (PlcController.User >= UserDJ) And PlcController.Manual(Dispenser.ProgramNum) Then
            ' Masking with Keys.Control tests only that flag, so Ctrl+Shift+X still counts as
            ' Ctrl+X.
            If (e.Modifiers And Keys.Control) = Keys.Control Then
                Select Case e.KeyCode
                    Case Keys.X
                        If 剪切.Enabled Then Cut()
                    Case Keys.C
                        If 复制.Enabled Then Copy()
                    Case Keys.V
                        If 粘贴.Enabled Then Paste()
                    Case Keys.Z
                        If 插入剪贴板.Enabled Then Insert()
                    Case Keys.I
                        If 插入新指令.Enabled Then InsertNewRow()
                    Case Keys.N
                        If 新建.Enabled Then NewRow()
                    Case Keys.U
                        If 恢复.Enabled Then Restore(DotTableDataGridView)
                    Case Keys.R
                        If 重做.Enabled Then Redo(DotTableDataGridView)
                End Select
            End If
            ' The Shift test is separate from the Ctrl test, so Shift+Up or Shift+Down moves rows
            ' whether or not Ctrl is also held.
            If (e.Modifiers And Keys.Shift) = Keys.Shift Then
                Select Case e.KeyCode
                    Case Keys.Up
                        If 上移.Enabled Then MoveUp()
                    Case Keys.Down
                        If 下移.Enabled Then MoveDown()
                End Select
            End If
            ' Delete runs with any modifiers held.
            If e.KeyCode = Keys.Delete Then
                If 删除.Enabled Then Del()
            End If
        End If
        ' Enter opens the editor on user level alone, so it works even when the manual-mode check
        ' above fails.
        If (PlcController.User >= UserDJ) Then
            If e.KeyCode = Keys.Enter Then
                If 修改.Enabled Then Edit()
            End If
        End If
    End Sub
End Class
End Namespace
