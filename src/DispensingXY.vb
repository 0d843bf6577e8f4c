' Builds XY path-interpolation moves on the motion library's lookahead buffer for one DMC ID, with
' optional output-bit triggers along the path. Line segments, sleeps and output triggers are
' collected in a local list until Execute sends them as one command and starts the controller. The
' normal order is Curve_Param, then Conti_Lines, BufDelay or Output_Out calls, then Execute, then
' polling CheckBufferOK until done. All instances share one AdvancedMotion object that the
' constructor and Close count in and out.
Imports PLCAP.PlcController
Imports PLCAP.Wmx_ControlerBase
Imports WMX3ApiCLR
Imports WMX3ApiCLR.CoreMotion
Imports WMX3ApiCLR.CoreMotion.MotionControl

Namespace PLCAP
Public Class DispensingXY
    Public AxisX As Wmx_Axis
    Public AxisY As Wmx_Axis
    Public ReadOnly DmcId As Integer
    ''' <summary>
    ''' Holds the points queued since the last Execute or ClearPath. They are sent in insertion
    ''' order, so an output trigger takes effect next to the segment it was queued beside.
    ''' </summary>
    Private ReadOnly PathCommandPoint As List(Of AdvMotion.PathIntplLookaheadCommandPoint)
    ''' <summary>
    ''' This is Shared, so all instances use one object, and it is disposed when the last open
    ''' instance closes.
    ''' </summary>
    Public Shared Property AdvancedMotion As AdvancedMotion
    ''' <summary>
    ''' Counts the instances that have not been closed yet. Close disposes the shared AdvancedMotion
    ''' when this count reaches zero.
    ''' </summary>
    Private Shared InstanceCount As Integer

    Sub New(AxisX As Wmx_Axis, AxisY As Wmx_Axis, iDMC As Integer)
        ' Only the first instance creates the shared object. Later instances reuse it, even if
        ' they have a different DMC ID.
        If AdvancedMotion Is Nothing Then AdvancedMotion = New AdvancedMotion(Wmx3Lib)
        InstanceCount += 1
        Me.AxisX = AxisX
        Me.AxisY = AxisY
        Me.DmcId = iDMC
        Me.PathCommandPoint = New List(Of AdvMotion.PathIntplLookaheadCommandPoint)
        Dim iTemp As Integer
        ' A MaxBuffer of zero is taken to mean no buffer exists yet for this DMC ID. Otherwise,
        ' the old buffer is cleared, freed and recreated, so queued commands from an earlier owner
        ' are dropped.
        If GetMaxBuffer = 0 Then
            iTemp = AdvancedMotion.AdvMotion.CreatePathIntplLookaheadBuffer(Me.DmcId, 100000)
            ErrProcess(ErrModule.AdvancedMotion, "直线插补环形缓冲区创建", iTemp)
        Else
            iTemp = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(Me.DmcId)
            ErrProcess(ErrModule.AdvancedMotion, "直线插补环形缓冲区清除", iTemp)
            iTemp = AdvancedMotion.AdvMotion.FreePathIntplLookaheadBuffer(Me.DmcId)
            ErrProcess(ErrModule.AdvancedMotion, "直线插补环形缓冲区释放", iTemp)
            iTemp = AdvancedMotion.AdvMotion.CreatePathIntplLookaheadBuffer(Me.DmcId, 100000)
            ErrProcess(ErrModule.AdvancedMotion, "直线插补环形缓冲区创建", iTemp)
        End If
        ClearPath()
    End Sub

    Public Sub Close()
        ClearPath()
        InstanceCount -= 1
        ' The count is clamped at zero, so extra Close calls do not drive it negative. However, a
        ' Close after disposal still reaches AdvancedMotion through ClearPath.
        If InstanceCount <= 0 Then
            InstanceCount = 0
            AdvancedMotion.Dispose()
            AdvancedMotion = Nothing
        End If
    End Sub

    Public Function Curve_Param(Optional MaxVel As Double = 0) As Boolean
        Dim config As New AdvMotion.PathIntplLookaheadConfiguration()
        Dim iTemp As Integer
        ' Busy-waits in 1 ms steps until neither axis reports CmdRun. It has no timeout, so an
        ' axis that never stops blocks the caller here.
        Do Until AxisFree()
            Threading.Thread.Sleep(1)
        Loop
        ' Any running path is stopped and both the controller buffer and the local queue are
        ' emptied before the new configuration is applied.
        ClearPath()
        config.AxisCount = 2
        config.Axis(0) = AxisX.Num
        config.Axis(1) = AxisY.Num
        config.AccLimit(0) = AxisX.Acc
        config.AccLimit(1) = AxisY.Acc
        ' Each axis limit is MaxVel divided by 60, times TurnDistance. For example, MaxVel 3000
        ' and TurnDistance 10 give a limit of 500.
        config.VelocityLimit(0) = AxisX.MaxVel / 60 * AxisX.TurnDistance
        config.VelocityLimit(1) = AxisY.MaxVel / 60 * AxisY.TurnDistance
        ' The composite acceleration and the default composite velocity both come from the X axis,
        ' even when Y has different settings.
        config.CompositeAcc = AxisX.Acc
        If MaxVel = 0 Then
            config.CompositeVel = AxisX.MaxVel / 60 * AxisX.TurnDistance
        Else
            config.CompositeVel = MaxVel
        End If
        config.StopOnEmptyBuffer = True
        config.SampleDistance = 1
        iTemp = AdvancedMotion.AdvMotion.SetPathIntplLookaheadConfiguration(DmcId, config)
        ' Returns whatever ErrProcess reports for the configuration call.
        Curve_Param = ErrProcess(ErrModule.AdvancedMotion, "直线插补配置设置", iTemp)
    End Function

    ''' <summary>
    ''' 直线插补输出设置
    ''' </summary>
    Public Sub Output_Out(Out As Wmx_Y, bOffsetToEnd As Integer, Offset As Double, State As Integer, Optional PosEn As Boolean = True)
        ' PosEn selects a distance-based trigger (TriggerValue is Offset as a position).
        ' Otherwise, Offset is used as a time. For either path, bOffsetToEnd 0 measures from the
        ' motion start, 1 from the end, and any other value fires immediately.
        If PosEn Then
            Curve_Set_Cur_Trig_Output(bOffsetToEnd, Offset, Out, State)
        Else
            Curve_Set_Cur_Trig_Output_Time(bOffsetToEnd, Offset, Out, State)
        End If
    End Sub

    ''' <summary>
    ''' XY直线插补
    ''' </summary>
    Public Sub Conti_Lines(Position As XYPosition, Vel As Double, EndVel As Double)
        ' The checks run when the segment is queued, not when Execute runs, so the axis state can
        ' change in between.
        If PLCRun = False Or AxisX.Servo_On = False Or AxisY.Servo_On = False Then
            Throw New System.ArgumentException("XY轴未伺服励磁")
        End If
        If AxisX.Home_OK = False Or AxisY.Home_OK = False Then
            Throw New System.ArgumentException("XY轴未回零")
        End If
        ' A Vel of zero is rejected as well, not only negative values.
        If Vel <= 0 Then
            Throw New System.ArgumentException("速度值不能小于0")
        End If
        Dim LineCommandPoint As New AdvMotion.PathIntplLookaheadCommandPoint()
        LineCommandPoint.Type = AdvMotion.PathIntplLookaheadSegmentType.Linear
        LineCommandPoint.Data_Linear.AxisCount = 2
        LineCommandPoint.Data_Linear.Axis(0) = AxisX.Num
        LineCommandPoint.Data_Linear.Axis(1) = AxisY.Num
        LineCommandPoint.Data_Linear.Target(0) = Position.X
        LineCommandPoint.Data_Linear.Target(1) = Position.Y
        LineCommandPoint.SetSegmentCompositeVel = True
        ' Each segment carries its own composite speed, overriding CompositeVel from Curve_Param.
        LineCommandPoint.SegmentCompositeVel = Vel
        PathCommandPoint.Add(LineCommandPoint)
        ' EndVel is only compared with zero; its value is never sent. A zero adds a 0 ms Sleep
        ' point after the line.
        If EndVel = 0 Then
            Dim DamCommandPoint As New AdvMotion.PathIntplLookaheadCommandPoint()
            DamCommandPoint.Type = AdvMotion.PathIntplLookaheadSegmentType.Sleep
            DamCommandPoint.Data_Sleep.Milliseconds = 0
            PathCommandPoint.Add(DamCommandPoint)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' 直线轨迹缓冲延时设置
    ''' </summary>
    Public Sub BufDelay(delayTime As UInteger)
        ' A delayTime of zero queues nothing at all.
        If delayTime <> 0 Then
            Dim SleepCommandPoint As New AdvMotion.PathIntplLookaheadCommandPoint()
            SleepCommandPoint.Type = AdvMotion.PathIntplLookaheadSegmentType.Sleep
            SleepCommandPoint.Data_Sleep.Milliseconds = delayTime
            PathCommandPoint.Add(SleepCommandPoint)
        End If
    End Sub

    Public Sub Execute()
        Dim iTemp As Integer
        Dim PIPCommand As New AdvMotion.PathIntplLookaheadCommand()
        ' The local list is cleared before the add call, so the points are gone even if
        ' AddPathIntplLookaheadCommand fails.
        If PathCommandPoint.Count > 0 Then
            PIPCommand.NumPoints = PathCommandPoint.Count
            For i As Long = 0 To PIPCommand.NumPoints - 1
                PIPCommand.Point(i) = PathCommandPoint(i)
            Next
            PathCommandPoint.Clear()
            iTemp = AdvancedMotion.AdvMotion.AddPathIntplLookaheadCommand(DmcId, PIPCommand)
            ErrProcess(ErrModule.AdvancedMotion, "添加直线插补操作", iTemp)
        End If
        ' Start is called even with nothing queued locally and regardless of the add result. This
        ' lets it start commands already waiting in the controller buffer.
        iTemp = AdvancedMotion.AdvMotion.StartPathIntplLookahead(DmcId)
        ErrProcess(ErrModule.AdvancedMotion, "直线插补执行", iTemp)

    End Sub

    Private Function ClearPath() As Boolean
        Dim iTemp As Integer
        ' Stop is only issued while the state is Executing. The controller buffer is then cleared
        ' in every case, and the function always returns True.
        If GetState() = AdvMotion.PathIntplLookaheadState.Executing Then
            iTemp = AdvancedMotion.AdvMotion.StopPathIntplLookahead(DmcId)
            ErrProcess(ErrModule.AdvancedMotion, "直线插补停止，用于清除缓冲区", iTemp)
        End If
        iTemp = AdvancedMotion.AdvMotion.ClearPathIntplLookahead(DmcId)
        ErrProcess(ErrModule.AdvancedMotion, "直线插补环形缓冲区清除", iTemp)
        PathCommandPoint.Clear()
        Return True
    End Function

    Public Function CheckBufferOK() As Boolean
        Dim iTemp As Integer
        Dim Status As New AdvMotion.PathIntplLookaheadStatus()
        iTemp = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(DmcId, Status)
        If ErrProcess(ErrModule.AdvancedMotion, "直线插补状态更新", iTemp) Then
            ' Done means no remaining commands, both axes idle and the state not Executing.
            ' GetState makes a second status query, so the three tests come from two separate
            ' reads. If the first status call fails, True is returned.
            Return ((Status.RemainCommandCount = 0) AndAlso AxisFree() AndAlso (GetState() <> AdvMotion.PathIntplLookaheadState.Executing))
        Else
            Return True
        End If
    End Function

    Private Function AxisFree() As Boolean
        ' Uses the non-short-circuit And, so both CmdRun properties are always read.
        Return (AxisX.CmdRun = False And AxisY.CmdRun = False)
    End Function

    ''' <summary>
    ''' Each of these getters queries the controller afresh. The error is reported through
    ''' ErrProcess, but the field is still returned from the Status structure.
    ''' </summary>
    Public Function GetState() As AdvMotion.PathIntplLookaheadState
        Dim iTemp As Integer
        Dim Status As New AdvMotion.PathIntplLookaheadStatus()
        iTemp = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(DmcId, Status)
        ErrProcess(ErrModule.AdvancedMotion, "直线插补状态更新", iTemp)
        Return Status.State
    End Function

    Public Function GetFreeBuffer() As UInteger
        Dim iTemp As Integer
        Dim Status As New AdvMotion.PathIntplLookaheadStatus()
        iTemp = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(DmcId, Status)
        ErrProcess(ErrModule.AdvancedMotion, "直线插补状态更新", iTemp)
        Return Status.FreeBuffer
    End Function

    Public Function GetRemainCommandCount() As UInteger
        Dim iTemp As Integer
        Dim Status As New AdvMotion.PathIntplLookaheadStatus()
        iTemp = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(DmcId, Status)
        ErrProcess(ErrModule.AdvancedMotion, "直线插补状态更新", iTemp)
        Return Status.RemainCommandCount
    End Function

    Public Function GetMaxBuffer() As UInteger
        Dim iTemp As Integer
        Dim Status As New AdvMotion.PathIntplLookaheadStatus()
        iTemp = AdvancedMotion.AdvMotion.GetPathIntplLookaheadStatus(DmcId, Status)
        ErrProcess(ErrModule.AdvancedMotion, "直线插补状态更新", iTemp)
        Return Status.MaxBuffer
    End Function

    Private Sub Curve_Set_Cur_Trig_Output(bOffsetToEnd As Integer, fPos_Offset As Double, iIo_Out As Wmx_Y, bVal As Integer)
        Dim cmdPoint As New AdvMotion.PathIntplLookaheadCommandPoint()
        cmdPoint.Type = AdvMotion.PathIntplLookaheadSegmentType.SetOutputBit
        cmdPoint.Data_SetOutputBit.ByteAddress = iIo_Out.Actual_Addr.CH
        cmdPoint.Data_SetOutputBit.BitAddress = iIo_Out.Actual_Addr.No
        cmdPoint.Data_SetOutputBit.Value = bVal

        cmdPoint.Data_SetOutputBit.Source = AdvMotion.PathIntplOutputSource.ProgrammableOutput
        ' TriggerValue is the distance offset used by the start- or end-position modes. It is also
        ' set for the immediate mode.
        cmdPoint.Data_SetOutputBit.TriggerValue = fPos_Offset

        Select Case bOffsetToEnd
            Case 0
                cmdPoint.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.FromMotionStartPosition
            Case 1
                cmdPoint.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.FromMotionEndPosition
            Case Else
                cmdPoint.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.Immediately
        End Select
        PathCommandPoint.Add(cmdPoint)
    End Sub

    Private Sub Curve_Set_Cur_Trig_Output_Time(bOffsetToEnd As Integer, fTime_Offset As Double, iIo_Out As Wmx_Y, bVal As Integer)
        Dim cmdPoint As New AdvMotion.PathIntplLookaheadCommandPoint()

        cmdPoint.Type = AdvMotion.PathIntplLookaheadSegmentType.SetOutputBit
        cmdPoint.Data_SetOutputBit.ByteAddress = iIo_Out.Actual_Addr.CH
        cmdPoint.Data_SetOutputBit.BitAddress = iIo_Out.Actual_Addr.No
        cmdPoint.Data_SetOutputBit.Value = bVal

        cmdPoint.Data_SetOutputBit.Source = AdvMotion.PathIntplOutputSource.ProgrammableOutput
        cmdPoint.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.Immediately
        cmdPoint.Data_SetOutputBit.TriggerValue = fTime_Offset

        ' Same mapping as the position variant, with time-based modes. The Immediately assignment
        ' above is replaced here for 0 and 1.
        Select Case bOffsetToEnd
            Case 0
                cmdPoint.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.AFromMotionStartTime
            Case 1
                cmdPoint.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.AFromMotionEndTime
            Case Else
                cmdPoint.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.Immediately
        End Select
        PathCommandPoint.Add(cmdPoint)
    End Sub

End Class

End Namespace
