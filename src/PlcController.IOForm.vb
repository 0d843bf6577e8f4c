Namespace PLCAP
''' <summary>
''' The parts of PlcController that the I/O monitor (IOForm) calls: the memory test (MyButton1)
''' and the axis status page (IOFormCheck0/1/3).
''' </summary>
Partial Public Class PlcController

    ''' <summary>
    ''' Memory test of the data registers: writes the patterns &amp;H5555 and &amp;HAAAA into each
    ''' DT word, reads them back and puts the word's value back, then reports the words that did
    ''' not hold a pattern.
    ''' </summary>
    Public Shared Sub MemTest()
        Dim Bad As New List(Of Integer)
        For i As Integer = 0 To DT.Length - 1
            Dim Old As UShort = DT(i).U
            For Each Pattern As UShort In {&H5555US, &HAAAAUS}
                DT(i).U = Pattern
                If DT(i).U <> Pattern Then
                    Bad.Add(i)
                    Exit For
                End If
            Next
            DT(i).U = Old
        Next
        AddLog(LoginName & " MemTest DT0-DT" & (DT.Length - 1) & ": " & Bad.Count & " NG")
        If Bad.Count = 0 Then
            MsgBox("DT0-DT" & (DT.Length - 1) & " OK", MsgBoxStyle.Information, "MemTest")
        Else
            MsgBox("NG: DT" & String.Join(", DT", Bad.Take(20)), MsgBoxStyle.Exclamation, "MemTest")
        End If
    End Sub

    ''' <summary>The axis the I/O monitor's axis page shows (MyComboBox2); Nothing when the card has no such axis.</summary>
    Private Shared Function IOFormAxis(F As IOForm) As Wmx_Axis
        Dim i As Integer = F.MyComboBox2.SelectedIndex
        If i < 0 OrElse i > Wmx_ControlerBase.Card.Axis.Count - 1 Then Return Nothing
        Return Wmx_ControlerBase.Card.Axis(i)
    End Function

    ''' <summary>Start check of the I/O monitor (Load): the axis page starts on the first axis.</summary>
    Public Shared Sub IOFormCheck3(F As IOForm)
        If F.MyComboBox2.Items.Count > 0 AndAlso F.MyComboBox2.SelectedIndex < 0 Then F.MyComboBox2.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The axis page's status (every tick of Timer1 and on a new axis): the axis's lamps (servo, in
    ''' position, alarm, hard limits, homed, busy, homing, the jog bits) and its state, speed,
    ''' target, position and encoder count.
    ''' </summary>
    Public Shared Sub IOFormCheck0(F As IOForm)
        Dim Axis As Wmx_Axis = IOFormAxis(F)
        If Axis Is Nothing OrElse Not PLCRun Then Return
        Dim S As WMX3ApiCLR.CoreMotionAxisStatus = Wmx_Axis.AxisStatus.AxesStatus(Axis.Num)
        F.Servo_On.Checked = S.ServoOn
        F.INP.Checked = S.InPos
        F.ALM.Checked = S.AmpAlarm
        F.EL_P.Checked = S.PositiveLS
        F.EL_N.Checked = S.NegativeLS
        F.Home_OK.Checked = S.HomeDone
        F.Busy.Checked = S.OpState <> WMX3ApiCLR.OperationState.Idle
        F.Homeing.Checked = S.OpState = WMX3ApiCLR.OperationState.Home
        F.JOG_P.Checked = JogP(Axis.Num)
        F.JOG_N.Checked = JogN(Axis.Num)
        F.JOG_Fast_0.Checked = JogFast(Axis.Num)
        F.RunState.Text = "状态：" & S.OpState.ToString
        F.Speed.Text = "速度：" & Format(S.ActualVelocity, 3)
        F.TargetEndPos.Text = "目标位置：" & Format(S.PosCmd, 3)
        F.Position.Text = "位置：" & Format(Axis.Position, 3)
        F.ActualPos.Text = "实际位置：" & Format(S.ActualPos, 3)
        F.EncoderPos.Text = "编码器：" & S.EncoderFeedback
    End Sub

    ''' <summary>The axis page's settings of a newly picked axis: profile type, remark, distance per turn and acceleration.</summary>
    Public Shared Sub IOFormCheck1(F As IOForm)
        Dim Axis As Wmx_Axis = IOFormAxis(F)
        If Axis Is Nothing Then Return
        F.TypeLabel.Text = Axis.ProfileType.ToString
        Dim Db As New IoRemarkLookup("ＩＯ备注", 1)
        F.Remarks.Text = Db.Remarks(Data_Type.Axis_Position, Axis.Num)
        Db._repository.Dispose()
        F.TurnDistance.Text = Format(Axis.TurnDistance, 3)
        F.Acc.Text = Format(Axis.Acc, 3)
    End Sub

End Class
End Namespace
