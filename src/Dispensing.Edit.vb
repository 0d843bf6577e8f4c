Namespace PLCAP
Partial Public Class Dispensing

    ''' <summary>
    ''' The step dialog's value slots: slot n is Label n (the name), box n (MyNumericUpDown n,
    ''' ZValueBox for 10) and Label 100+n (the unit). Slots 1-3 take a step's first point,
    ''' 8-10 its second point, which is where the teach buttons write.
    ''' </summary>
    Private Enum SlotKind
        ''' <summary>A coordinate or length in mm.</summary>
        Pos
        Len
        ''' <summary>A speed in mm/s, up to the dialog's MaxSpeed.</summary>
        Speed
        ''' <summary>A time in ms.</summary>
        Ms
        ''' <summary>An angle in degrees.</summary>
        Angle
        ''' <summary>A number (output, axis, row...).</summary>
        Num
        ''' <summary>A number where -1 means none.</summary>
        [Goto]
    End Enum

    Private Shared Sub ShowSlot(f As DJ_Edit_Form, n As Integer, Zh As String, En As String, Value As Double, Kind As SlotKind)
        Select Case Kind
            Case SlotKind.Pos, SlotKind.Len
                ShowSlot(f, n, Zh, En, Value, -99999, 99999, 3, "mm")
            Case SlotKind.Speed
                ShowSlot(f, n, Zh, En, Value, 0, If(f.MaxSpeed > 0, f.MaxSpeed, 99999), 2, "mm/s")
            Case SlotKind.Ms
                ShowSlot(f, n, Zh, En, Value, 0, 999999, 0, "ms")
            Case SlotKind.Angle
                ShowSlot(f, n, Zh, En, Value, -360, 360, 2, "°")
            Case SlotKind.Num
                ShowSlot(f, n, Zh, En, Value, 0, 99999, 0)
            Case SlotKind.Goto
                ShowSlot(f, n, Zh, En, Value, -1, 99999, 0)
        End Select
    End Sub

    Private Shared Sub ShowSlot(f As DJ_Edit_Form, n As Integer, Zh As String, En As String, Value As Double, Min As Double, Max As Double, Decimals As Integer, Optional Unit As String = "")
        Dim Name As Label = f.Controls.Find("Label" & n, True)(0)
        Dim UnitLabel As Label = f.Controls.Find("Label" & (100 + n), True)(0)
        Dim Box As MyNumericUpDown = SlotBox(f, n)
        Name.Text = If(SysLanguage = LanguageEnum.英文, En, Zh)
        UnitLabel.Text = Unit
        Box.Minimum = Min
        Box.Maximum = Max
        Box.DecimalPlaces = Decimals
        Box.Value = f.Checked(Box, Value)
        Name.Visible = True
        UnitLabel.Visible = True
        Box.Visible = True
    End Sub

    Private Shared Function SlotBox(f As DJ_Edit_Form, n As Integer) As MyNumericUpDown
        If n = 10 Then Return f.ZValueBox
        Return f.Controls.Find("MyNumericUpDown" & n, True)(0)
    End Function

    Private Shared Function SlotValue(f As DJ_Edit_Form, n As Integer) As Double
        Return SlotBox(f, n).Value
    End Function

    Partial Public Structure DJ_Init
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Init = Nothing
            If TypeOf f.Obj Is DJ_Init Then S = f.Obj
            ShowSlot(f, 1, "点胶速度", "Dispensing speed", S.Vel, SlotKind.Speed)
            ShowSlot(f, 2, "测高限值", "Height limit", S.Altimetry_limit, SlotKind.Len)
            ShowSlot(f, 3, "转角半径", "Corner radius", S.CornerRadial, SlotKind.Len)
            ShowSlot(f, 4, "增量初始化", "Data init", CInt(S.DataInti), 0, 1, 0)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Init = Nothing
            If TypeOf f.Obj Is DJ_Init Then S = f.Obj
            S.Vel = SlotValue(f, 1)
            S.Altimetry_limit = SlotValue(f, 2)
            S.CornerRadial = SlotValue(f, 3)
            S.DataInti = CType(CInt(SlotValue(f, 4)), DataInit_Type)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_SetMoveSelect
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_SetMoveSelect = Nothing
            If TypeOf f.Obj Is DJ_SetMoveSelect Then S = f.Obj
            ShowSlot(f, 1, "移动偏移选择", "Move offset", S.Value, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_SetMoveSelect = Nothing
            If TypeOf f.Obj Is DJ_SetMoveSelect Then S = f.Obj
            S.Value = CInt(SlotValue(f, 1))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Move
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Move = Nothing
            If TypeOf f.Obj Is DJ_Move Then S = f.Obj
            ShowSlot(f, 1, "X", "X", S.X, SlotKind.Pos)
            ShowSlot(f, 2, "Y", "Y", S.Y, SlotKind.Pos)
            ShowSlot(f, 3, "Z", "Z", S.Z, SlotKind.Pos)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Move = Nothing
            If TypeOf f.Obj Is DJ_Move Then S = f.Obj
            S.X = SlotValue(f, 1)
            S.Y = SlotValue(f, 2)
            S.Z = SlotValue(f, 3)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Start
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Start = Nothing
            If TypeOf f.Obj Is DJ_Start Then S = f.Obj
            ShowSlot(f, 1, "X", "X", S.X, SlotKind.Pos)
            ShowSlot(f, 2, "Y", "Y", S.Y, SlotKind.Pos)
            ShowSlot(f, 3, "Z", "Z", S.Z, SlotKind.Pos)
            ShowSlot(f, 4, "速度", "Speed", S.Speed, SlotKind.Speed)
            ShowSlot(f, 5, "开始延时", "Start delay", S.Start_Delay, SlotKind.Ms)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Start = Nothing
            If TypeOf f.Obj Is DJ_Start Then S = f.Obj
            S.X = SlotValue(f, 1)
            S.Y = SlotValue(f, 2)
            S.Z = SlotValue(f, 3)
            S.Speed = SlotValue(f, 4)
            S.Start_Delay = SlotValue(f, 5)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_End
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_End = Nothing
            If TypeOf f.Obj Is DJ_End Then S = f.Obj
            ShowSlot(f, 1, "等待高度", "Wait height", S.WaitPos, SlotKind.Len)
            ShowSlot(f, 2, "慢速", "Slow speed", S.Slow, SlotKind.Speed)
            ShowSlot(f, 3, "慢速距离", "Slow distance", S.Slow_L, SlotKind.Len)
            ShowSlot(f, 4, "抬起延时", "Lift delay", S.Up_Delay, SlotKind.Ms)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_End = Nothing
            If TypeOf f.Obj Is DJ_End Then S = f.Obj
            S.WaitPos = SlotValue(f, 1)
            S.Slow = SlotValue(f, 2)
            S.Slow_L = SlotValue(f, 3)
            S.Up_Delay = SlotValue(f, 4)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Line
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Line = Nothing
            If TypeOf f.Obj Is DJ_Line Then S = f.Obj
            ShowSlot(f, 1, "X", "X", S.X, SlotKind.Pos)
            ShowSlot(f, 2, "Y", "Y", S.Y, SlotKind.Pos)
            ShowSlot(f, 3, "Z", "Z", S.Z, SlotKind.Pos)
            ShowSlot(f, 4, "速度", "Speed", S.Speed, SlotKind.Speed)
            ShowSlot(f, 5, "结束速度", "End speed", S.EndVel, SlotKind.Speed)
            ShowSlot(f, 6, "结束延时", "End delay", S.EndDelay, SlotKind.Ms)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Line = Nothing
            If TypeOf f.Obj Is DJ_Line Then S = f.Obj
            S.X = SlotValue(f, 1)
            S.Y = SlotValue(f, 2)
            S.Z = SlotValue(f, 3)
            S.Speed = SlotValue(f, 4)
            S.EndVel = SlotValue(f, 5)
            S.EndDelay = SlotValue(f, 6)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_GroupLine
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_GroupLine = Nothing
            If TypeOf f.Obj Is DJ_GroupLine Then S = f.Obj
            ShowSlot(f, 1, "起点X", "Start X", S.START_X, SlotKind.Pos)
            ShowSlot(f, 2, "起点Y", "Start Y", S.START_Y, SlotKind.Pos)
            ShowSlot(f, 3, "起点Z", "Start Z", S.START_Z, SlotKind.Pos)
            ShowSlot(f, 8, "终点X", "End X", S.END_X, SlotKind.Pos)
            ShowSlot(f, 9, "终点Y", "End Y", S.END_Y, SlotKind.Pos)
            ShowSlot(f, 10, "终点Z", "End Z", S.END_Z, SlotKind.Pos)
            ShowSlot(f, 4, "速度", "Speed", S.Speed, SlotKind.Speed)
            ShowSlot(f, 5, "出胶", "Glue", S.Value, SlotKind.Num)
            ShowSlot(f, 6, "出胶阀", "Valve", S.ActuateNum, SlotKind.Num)
            ShowSlot(f, 7, "前延长", "Extend front", S.Extend_F, SlotKind.Len)
            ShowSlot(f, 11, "后延长", "Extend rear", S.Extend_R, SlotKind.Len)
            ShowSlot(f, 12, "偏移", "Shift", S.Shift, SlotKind.Len)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_GroupLine = Nothing
            If TypeOf f.Obj Is DJ_GroupLine Then S = f.Obj
            S.START_X = SlotValue(f, 1)
            S.START_Y = SlotValue(f, 2)
            S.START_Z = SlotValue(f, 3)
            S.END_X = SlotValue(f, 8)
            S.END_Y = SlotValue(f, 9)
            S.END_Z = SlotValue(f, 10)
            S.Speed = SlotValue(f, 4)
            S.Value = SlotValue(f, 5)
            S.ActuateNum = CInt(SlotValue(f, 6))
            S.Extend_F = SlotValue(f, 7)
            S.Extend_R = SlotValue(f, 11)
            S.Shift = SlotValue(f, 12)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Dot
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Dot = Nothing
            If TypeOf f.Obj Is DJ_Dot Then S = f.Obj
            ShowSlot(f, 1, "X", "X", S.X, SlotKind.Pos)
            ShowSlot(f, 2, "Y", "Y", S.Y, SlotKind.Pos)
            ShowSlot(f, 3, "Z", "Z", S.Z, SlotKind.Pos)
            ShowSlot(f, 4, "速度", "Speed", S.Speed, SlotKind.Speed)
            ShowSlot(f, 5, "出胶", "Glue", S.Value, SlotKind.Num)
            ShowSlot(f, 6, "开胶延时", "Glue-on delay", S.ON_Delay, SlotKind.Ms)
            ShowSlot(f, 7, "出胶时间", "Glue time", S.Time, SlotKind.Ms)
            ShowSlot(f, 11, "等待高度", "Wait height", S.WaitPos, SlotKind.Len)
            ShowSlot(f, 12, "慢速", "Slow speed", S.Slow, SlotKind.Speed)
            ShowSlot(f, 13, "慢速距离", "Slow distance", S.Slow_L, SlotKind.Len)
            ShowSlot(f, 14, "抬起延时", "Lift delay", S.Up_Delay, SlotKind.Ms)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Dot = Nothing
            If TypeOf f.Obj Is DJ_Dot Then S = f.Obj
            S.X = SlotValue(f, 1)
            S.Y = SlotValue(f, 2)
            S.Z = SlotValue(f, 3)
            S.Speed = SlotValue(f, 4)
            S.Value = SlotValue(f, 5)
            S.ON_Delay = SlotValue(f, 6)
            S.Time = SlotValue(f, 7)
            S.WaitPos = SlotValue(f, 11)
            S.Slow = SlotValue(f, 12)
            S.Slow_L = SlotValue(f, 13)
            S.Up_Delay = SlotValue(f, 14)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Delay
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Delay = Nothing
            If TypeOf f.Obj Is DJ_Delay Then S = f.Obj
            ShowSlot(f, 1, "延时", "Delay", S.Delay, SlotKind.Ms)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Delay = Nothing
            If TypeOf f.Obj Is DJ_Delay Then S = f.Obj
            S.Delay = SlotValue(f, 1)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Actuate
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Actuate = Nothing
            If TypeOf f.Obj Is DJ_Actuate Then S = f.Obj
            ShowSlot(f, 1, "出胶", "Glue", S.Value, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Actuate = Nothing
            If TypeOf f.Obj Is DJ_Actuate Then S = f.Obj
            S.Value = SlotValue(f, 1)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Out
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Out = Nothing
            If TypeOf f.Obj Is DJ_Out Then S = f.Obj
            ShowSlot(f, 1, "输出点", "Output", S.Num, SlotKind.Num)
            ShowSlot(f, 2, "状态", "State", S.Value, 0, 1, 0)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Out = Nothing
            If TypeOf f.Obj Is DJ_Out Then S = f.Obj
            S.Num = CInt(SlotValue(f, 1))
            S.Value = CInt(SlotValue(f, 2))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_In
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_In = Nothing
            If TypeOf f.Obj Is DJ_In Then S = f.Obj
            ShowSlot(f, 1, "输入点", "Input", S.Num, SlotKind.Num)
            ShowSlot(f, 2, "状态", "State", S.Value, 0, 1, 0)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_In = Nothing
            If TypeOf f.Obj Is DJ_In Then S = f.Obj
            S.Num = CInt(SlotValue(f, 1))
            S.Value = CInt(SlotValue(f, 2))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_AxisWait
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_AxisWait = Nothing
            If TypeOf f.Obj Is DJ_AxisWait Then S = f.Obj
            ShowSlot(f, 1, "轴号", "Axis", S.Num, SlotKind.Num)
            ShowSlot(f, 2, "状态", "State", S.Value, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_AxisWait = Nothing
            If TypeOf f.Obj Is DJ_AxisWait Then S = f.Obj
            S.Num = CInt(SlotValue(f, 1))
            S.Value = CInt(SlotValue(f, 2))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Arc_Pass
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Arc_Pass = Nothing
            If TypeOf f.Obj Is DJ_Arc_Pass Then S = f.Obj
            ShowSlot(f, 1, "经过点X", "Pass X", S.Pass_X, SlotKind.Pos)
            ShowSlot(f, 2, "经过点Y", "Pass Y", S.Pass_Y, SlotKind.Pos)
            ShowSlot(f, 3, "经过点Z", "Pass Z", S.Pass_Z, SlotKind.Pos)
            ShowSlot(f, 8, "终点X", "End X", S.End_X, SlotKind.Pos)
            ShowSlot(f, 9, "终点Y", "End Y", S.End_Y, SlotKind.Pos)
            ShowSlot(f, 10, "终点Z", "End Z", S.End_Z, SlotKind.Pos)
            ShowSlot(f, 4, "速度", "Speed", S.Speed, SlotKind.Speed)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Arc_Pass = Nothing
            If TypeOf f.Obj Is DJ_Arc_Pass Then S = f.Obj
            S.Pass_X = SlotValue(f, 1)
            S.Pass_Y = SlotValue(f, 2)
            S.Pass_Z = SlotValue(f, 3)
            S.End_X = SlotValue(f, 8)
            S.End_Y = SlotValue(f, 9)
            S.End_Z = SlotValue(f, 10)
            S.Speed = SlotValue(f, 4)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Arc_Cen
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Arc_Cen = Nothing
            If TypeOf f.Obj Is DJ_Arc_Cen Then S = f.Obj
            ShowSlot(f, 1, "圆心X", "Center X", S.Cen_X, SlotKind.Pos)
            ShowSlot(f, 2, "圆心Y", "Center Y", S.Cen_Y, SlotKind.Pos)
            ShowSlot(f, 8, "终点X", "End X", S.End_X, SlotKind.Pos)
            ShowSlot(f, 9, "终点Y", "End Y", S.End_Y, SlotKind.Pos)
            ShowSlot(f, 10, "终点Z", "End Z", S.End_Z, SlotKind.Pos)
            ShowSlot(f, 4, "速度", "Speed", S.Speed, SlotKind.Speed)
            ShowSlot(f, 5, "方向", "Direction", S.Dir, 0, 1, 0)
            ShowSlot(f, 6, "圈数", "Turns", S.Circle, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Arc_Cen = Nothing
            If TypeOf f.Obj Is DJ_Arc_Cen Then S = f.Obj
            S.Cen_X = SlotValue(f, 1)
            S.Cen_Y = SlotValue(f, 2)
            S.End_X = SlotValue(f, 8)
            S.End_Y = SlotValue(f, 9)
            S.End_Z = SlotValue(f, 10)
            S.Speed = SlotValue(f, 4)
            S.Dir = CInt(SlotValue(f, 5))
            S.Circle = CInt(SlotValue(f, 6))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Curve
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Curve = Nothing
            If TypeOf f.Obj Is DJ_Curve Then S = f.Obj
            ShowSlot(f, 1, "X", "X", S.X, SlotKind.Pos)
            ShowSlot(f, 2, "Y", "Y", S.Y, SlotKind.Pos)
            ShowSlot(f, 3, "Z", "Z", S.Z, SlotKind.Pos)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Curve = Nothing
            If TypeOf f.Obj Is DJ_Curve Then S = f.Obj
            S.X = SlotValue(f, 1)
            S.Y = SlotValue(f, 2)
            S.Z = SlotValue(f, 3)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Curve_End
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Curve_End = Nothing
            If TypeOf f.Obj Is DJ_Curve_End Then S = f.Obj
            ShowSlot(f, 1, "X", "X", S.X, SlotKind.Pos)
            ShowSlot(f, 2, "Y", "Y", S.Y, SlotKind.Pos)
            ShowSlot(f, 3, "Z", "Z", S.Z, SlotKind.Pos)
            ShowSlot(f, 4, "速度", "Speed", S.Speed, SlotKind.Speed)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Curve_End = Nothing
            If TypeOf f.Obj Is DJ_Curve_End Then S = f.Obj
            S.X = SlotValue(f, 1)
            S.Y = SlotValue(f, 2)
            S.Z = SlotValue(f, 3)
            S.Speed = SlotValue(f, 4)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Annular
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Annular = Nothing
            If TypeOf f.Obj Is DJ_Annular Then S = f.Obj
            ShowSlot(f, 1, "半径", "Radius", S.Radius, SlotKind.Len)
            ShowSlot(f, 2, "内半径", "Inner radius", S.InnerRadius, SlotKind.Len)
            ShowSlot(f, 3, "外半径", "Outer radius", S.OuterRadius, SlotKind.Len)
            ShowSlot(f, 4, "偏移角度", "Offset angle", S.OffsetAngle, SlotKind.Angle)
            ShowSlot(f, 5, "图像角度", "Image angle", S.ImageAngle, SlotKind.Angle)
            ShowSlot(f, 6, "角度", "Angle", S.Angle, SlotKind.Angle)
            ShowSlot(f, 7, "数量", "Count", S.Count, SlotKind.Num)
            ShowSlot(f, 8, "出胶", "Glue", S.Value, SlotKind.Num)
            ShowSlot(f, 9, "类型", "Type", CInt(S.Type), 0, 2, 0)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Annular = Nothing
            If TypeOf f.Obj Is DJ_Annular Then S = f.Obj
            S.Radius = SlotValue(f, 1)
            S.InnerRadius = SlotValue(f, 2)
            S.OuterRadius = SlotValue(f, 3)
            S.OffsetAngle = SlotValue(f, 4)
            S.ImageAngle = SlotValue(f, 5)
            S.Angle = SlotValue(f, 6)
            S.Count = CInt(SlotValue(f, 7))
            S.Value = SlotValue(f, 8)
            S.Type = CType(CInt(SlotValue(f, 9)), Annular_Type)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_AxisRun
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_AxisRun = Nothing
            If TypeOf f.Obj Is DJ_AxisRun Then S = f.Obj
            ShowSlot(f, 1, "轴号", "Axis", S.Num, SlotKind.Num)
            ShowSlot(f, 2, "模式", "Mode", CInt(S.Mode), 0, 1, 0)
            ShowSlot(f, 3, "距离", "Distance", S.Distance, SlotKind.Len)
            ShowSlot(f, 4, "速度", "Speed", S.Speed, SlotKind.Speed)
            ShowSlot(f, 5, "加速度", "Acceleration", S.Acc, SlotKind.Len)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_AxisRun = Nothing
            If TypeOf f.Obj Is DJ_AxisRun Then S = f.Obj
            S.Num = CInt(SlotValue(f, 1))
            S.Mode = CType(CInt(SlotValue(f, 2)), ExtAxisMode)
            S.Distance = SlotValue(f, 3)
            S.Speed = SlotValue(f, 4)
            S.Acc = SlotValue(f, 5)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_AxisStop
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_AxisStop = Nothing
            If TypeOf f.Obj Is DJ_AxisStop Then S = f.Obj
            ShowSlot(f, 1, "轴号", "Axis", S.Num, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_AxisStop = Nothing
            If TypeOf f.Obj Is DJ_AxisStop Then S = f.Obj
            S.Num = CInt(SlotValue(f, 1))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Vision
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Vision = Nothing
            If TypeOf f.Obj Is DJ_Vision Then S = f.Obj
            ShowSlot(f, 1, "X", "X", S.X, SlotKind.Pos)
            ShowSlot(f, 2, "Y", "Y", S.Y, SlotKind.Pos)
            ShowSlot(f, 3, "Z", "Z", S.Z, SlotKind.Pos)
            ShowSlot(f, 4, "模板号", "Template", S.T_Num, SlotKind.Goto)
            ShowSlot(f, 5, "速度", "Speed", S.Speed, SlotKind.Speed)
            ShowSlot(f, 6, "延时", "Delay", S.Delay, SlotKind.Ms)
            ShowSlot(f, 7, "NG跳转", "NG goto", S.NG_Goto, SlotKind.Goto)
            ShowSlot(f, 11, "保存位置", "Save slot", S.SavePos, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Vision = Nothing
            If TypeOf f.Obj Is DJ_Vision Then S = f.Obj
            S.X = SlotValue(f, 1)
            S.Y = SlotValue(f, 2)
            S.Z = SlotValue(f, 3)
            S.T_Num = CInt(SlotValue(f, 4))
            S.Speed = SlotValue(f, 5)
            S.Delay = SlotValue(f, 6)
            S.NG_Goto = CInt(SlotValue(f, 7))
            S.SavePos = CInt(SlotValue(f, 11))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_VisionCalculate
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_VisionCalculate = Nothing
            If TypeOf f.Obj Is DJ_VisionCalculate Then S = f.Obj
            ShowSlot(f, 1, "定位方式", "Mode", CInt(S.Mode), 0, 6, 0)
            ShowSlot(f, 2, "NG跳转", "NG goto", S.NG_Goto, SlotKind.Goto)
            ShowSlot(f, 3, "位置1", "Slot 1", S.SavePos0, SlotKind.Num)
            ShowSlot(f, 4, "位置2", "Slot 2", S.SavePos1, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_VisionCalculate = Nothing
            If TypeOf f.Obj Is DJ_VisionCalculate Then S = f.Obj
            S.Mode = CType(CInt(SlotValue(f, 1)), VisionCalculateMode)
            S.NG_Goto = CInt(SlotValue(f, 2))
            S.SavePos0 = CInt(SlotValue(f, 3))
            S.SavePos1 = CInt(SlotValue(f, 4))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_AOI
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_AOI = Nothing
            If TypeOf f.Obj Is DJ_AOI Then S = f.Obj
            ShowSlot(f, 1, "X", "X", S.X, SlotKind.Pos)
            ShowSlot(f, 2, "Y", "Y", S.Y, SlotKind.Pos)
            ShowSlot(f, 3, "Z", "Z", S.Z, SlotKind.Pos)
            ShowSlot(f, 4, "启用", "Enable", S.EN, 0, 1, 0)
            ShowSlot(f, 5, "速度", "Speed", S.Speed, SlotKind.Speed)
            ShowSlot(f, 6, "延时", "Delay", S.Delay, SlotKind.Ms)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_AOI = Nothing
            If TypeOf f.Obj Is DJ_AOI Then S = f.Obj
            S.X = SlotValue(f, 1)
            S.Y = SlotValue(f, 2)
            S.Z = SlotValue(f, 3)
            S.EN = CInt(SlotValue(f, 4))
            S.Speed = SlotValue(f, 5)
            S.Delay = SlotValue(f, 6)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Altimetry
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Altimetry = Nothing
            If TypeOf f.Obj Is DJ_Altimetry Then S = f.Obj
            ShowSlot(f, 1, "X", "X", S.X, SlotKind.Pos)
            ShowSlot(f, 2, "Y", "Y", S.Y, SlotKind.Pos)
            ShowSlot(f, 3, "Z", "Z", S.Z, SlotKind.Pos)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Altimetry = Nothing
            If TypeOf f.Obj Is DJ_Altimetry Then S = f.Obj
            S.X = SlotValue(f, 1)
            S.Y = SlotValue(f, 2)
            S.Z = SlotValue(f, 3)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Action
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Action = Nothing
            If TypeOf f.Obj Is DJ_Action Then S = f.Obj
            ShowSlot(f, 1, "动作号", "Action", S.Num, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Action = Nothing
            If TypeOf f.Obj Is DJ_Action Then S = f.Obj
            S.Num = CInt(SlotValue(f, 1))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Array
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Array = Nothing
            If TypeOf f.Obj Is DJ_Array Then S = f.Obj
            ShowSlot(f, 1, "阵列号", "Array", S.Num, SlotKind.Num)
            ShowSlot(f, 2, "模式", "Mode", S.Mode, 0, 1, 0)
            ShowSlot(f, 3, "X数量", "X count", S.X_Count, SlotKind.Num)
            ShowSlot(f, 4, "Y数量", "Y count", S.Y_Count, SlotKind.Num)
            ShowSlot(f, 5, "Z数量", "Z count", S.Z_Count, SlotKind.Num)
            ShowSlot(f, 6, "X间距", "X pitch", S.X_Offset, SlotKind.Len)
            ShowSlot(f, 7, "Y间距", "Y pitch", S.Y_Offset, SlotKind.Len)
            ShowSlot(f, 8, "Z间距", "Z pitch", S.Z_Offset, SlotKind.Len)
            ShowSlot(f, 9, "X起始", "X preset", S.X_Preset, SlotKind.Num)
            ShowSlot(f, 10, "Y起始", "Y preset", S.Y_Preset, SlotKind.Num)
            ShowSlot(f, 11, "Z起始", "Z preset", S.Z_Preset, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Array = Nothing
            If TypeOf f.Obj Is DJ_Array Then S = f.Obj
            S.Num = CInt(SlotValue(f, 1))
            S.Mode = CInt(SlotValue(f, 2))
            S.X_Count = CInt(SlotValue(f, 3))
            S.Y_Count = CInt(SlotValue(f, 4))
            S.Z_Count = CInt(SlotValue(f, 5))
            S.X_Offset = SlotValue(f, 6)
            S.Y_Offset = SlotValue(f, 7)
            S.Z_Offset = SlotValue(f, 8)
            S.X_Preset = CInt(SlotValue(f, 9))
            S.Y_Preset = CInt(SlotValue(f, 10))
            S.Z_Preset = CInt(SlotValue(f, 11))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_ArrayEnd
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_ArrayEnd = Nothing
            If TypeOf f.Obj Is DJ_ArrayEnd Then S = f.Obj
            ShowSlot(f, 1, "阵列号", "Array", S.Num, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_ArrayEnd = Nothing
            If TypeOf f.Obj Is DJ_ArrayEnd Then S = f.Obj
            S.Num = CInt(SlotValue(f, 1))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Goto
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Goto = Nothing
            If TypeOf f.Obj Is DJ_Goto Then S = f.Obj
            ShowSlot(f, 1, "跳转行", "Go to row", S.Line, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Goto = Nothing
            If TypeOf f.Obj Is DJ_Goto Then S = f.Obj
            S.Line = CInt(SlotValue(f, 1))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Pause
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Pause = Nothing
            If TypeOf f.Obj Is DJ_Pause Then S = f.Obj
            ShowSlot(f, 1, "时间", "Time", S.Time, SlotKind.Ms)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Pause = Nothing
            If TypeOf f.Obj Is DJ_Pause Then S = f.Obj
            S.Time = SlotValue(f, 1)
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Counter
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Counter = Nothing
            If TypeOf f.Obj Is DJ_Counter Then S = f.Obj
            ShowSlot(f, 1, "计数器", "Counter", S.Num, SlotKind.Num)
            ShowSlot(f, 2, "增量", "Add", S.Value, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Counter = Nothing
            If TypeOf f.Obj Is DJ_Counter Then S = f.Obj
            S.Num = CInt(SlotValue(f, 1))
            S.Value = CInt(SlotValue(f, 2))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_Judge
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
            Dim S As DJ_Judge = Nothing
            If TypeOf f.Obj Is DJ_Judge Then S = f.Obj
            ShowSlot(f, 1, "计数器", "Counter", S.Num, SlotKind.Num)
            ShowSlot(f, 2, "目标值", "Target", S.Value, SlotKind.Num)
            ShowSlot(f, 3, "跳转行", "Go to row", S.Line, SlotKind.Num)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_Judge = Nothing
            If TypeOf f.Obj Is DJ_Judge Then S = f.Obj
            S.Num = CInt(SlotValue(f, 1))
            S.Value = CInt(SlotValue(f, 2))
            S.Line = CInt(SlotValue(f, 3))
            f.Obj = S
        End Sub
    End Structure

    Partial Public Structure DJ_ProEnd
        ''' <summary>Shows this step's boxes in the dialog, filled from f.Obj (zeros for a new step).</summary>
        Public Shared Sub Data_Update(f As DJ_Edit_Form)
        End Sub

        ''' <summary>Writes the boxes into f.Obj as this step.</summary>
        Public Shared Sub EX(f As DJ_Edit_Form)
            Dim S As DJ_ProEnd = Nothing
            If TypeOf f.Obj Is DJ_ProEnd Then S = f.Obj
            f.Obj = S
        End Sub
    End Structure
End Class
End Namespace
