Imports WMX3ApiCLR

Namespace PLCAP
''' <summary>One servo axis of the WMX3 card, by its WMX axis number.</summary>
Public Class Wmx_Axis

    Public Num As Integer
    ''' <summary>Acceleration (units/s²) of the moves this class starts.</summary>
    Public Acc As Double = 1000
    Public ProfileType As ProfileType = ProfileType.Trapezoidal
    ''' <summary>Top speed in rpm; with TurnDistance (units per turn) it gives MaxVel / 60 * TurnDistance units/s.</summary>
    Public MaxVel As Double = 3000
    Public TurnDistance As Double = 10
    ''' <summary>Jog speeds (units/s), slow and with JogFast.</summary>
    Public JogVel As Double = 10
    Public JogFastVel As Double = 100
    ''' <summary>Set when the drive reports an alarm or a hard limit; cleared by the program.</summary>
    Public Err或硬限位触发 As Boolean
    Private JogDir As Integer
    Private JogIsFast As Boolean

    Sub New(Num As Integer)
        Me.Num = Num
    End Sub

    ''' <summary>The controller's status of all axes, read when asked.</summary>
    Public Shared ReadOnly Property AxisStatus As CoreMotionStatus
        Get
            Dim Status As New CoreMotionStatus
            Wmx_ControlerBase.CoreMotionLib.GetStatus(Status)
            Return Status
        End Get
    End Property

    Private ReadOnly Property Status As CoreMotionAxisStatus
        Get
            Dim S As CoreMotionAxisStatus = AxisStatus.AxesStatus(Num)
            If S.AmpAlarm Or S.PositiveLS Or S.NegativeLS Then Err或硬限位触发 = True
            Return S
        End Get
    End Property

    Public ReadOnly Property Position As Double
        Get
            Return Status.ActualPos
        End Get
    End Property

    Public ReadOnly Property EncoderPos As Double
        Get
            Return Status.EncoderFeedback
        End Get
    End Property

    Public ReadOnly Property Current_Speed As Double
        Get
            Return Status.ActualVelocity
        End Get
    End Property

    Public ReadOnly Property Servo_On As Boolean
        Get
            Return Status.ServoOn
        End Get
    End Property

    Public ReadOnly Property Home_OK As Boolean
        Get
            Return Status.HomeDone
        End Get
    End Property

    Public ReadOnly Property INP As Boolean
        Get
            Return Status.InPos
        End Get
    End Property

    ''' <summary>True while the axis runs a command (move, jog, interpolation, homing).</summary>
    Public ReadOnly Property CmdRun As Boolean
        Get
            Return Status.OpState <> OperationState.Idle
        End Get
    End Property

    Public Function ServoOn(Value As Boolean) As Boolean
        Return Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.CoreMotion, "伺服励磁", Wmx_ControlerBase.CoreMotionLib.AxisControl.SetServoOn(Num, If(Value, 1, 0)))
    End Function

    Public Function Home() As Boolean
        Return Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.CoreMotion, "回零", Wmx_ControlerBase.CoreMotionLib.Home.StartHome(Num))
    End Function

    ''' <summary>Moves to Target (absolute) or by Target (相对) at Vel with this axis's Acc and ProfileType.</summary>
    Public Function Move(Target As Double, Vel As Double, Optional Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean
        Dim Cmd As New Motion.PosCommand
        Cmd.Axis = Num
        Cmd.Target = Target
        Cmd.Profile.Type = ProfileType
        Cmd.Profile.Velocity = Vel
        Cmd.Profile.Acc = Acc
        Cmd.Profile.Dec = Acc
        If Mode = Module1.Posi_Mode.相对 Then
            Return Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.CoreMotion, "相对定位", Wmx_ControlerBase.CoreMotionLib.Motion.StartMov(Cmd))
        End If
        Return Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.CoreMotion, "绝对定位", Wmx_ControlerBase.CoreMotionLib.Motion.StartPos(Cmd))
    End Function

    Public Function [Stop]() As Boolean
        JogDir = 0
        Return Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.CoreMotion, "停止", Wmx_ControlerBase.CoreMotionLib.Motion.Stop(Num))
    End Function

    ''' <summary>Starts, changes or stops the jog that the PLC jog bits ask for (Dir 1, -1 or 0).</summary>
    Friend Sub JogScan(Dir As Integer, Fast As Boolean)
        If Dir = JogDir AndAlso (Dir = 0 OrElse Fast = JogIsFast) Then Return
        If Dir = 0 Then
            [Stop]()
            Return
        End If
        Dim Cmd As New Motion.JogCommand
        Cmd.Axis = Num
        Cmd.Profile.Type = ProfileType
        Cmd.Profile.Velocity = Dir * If(Fast, JogFastVel, JogVel)
        Cmd.Profile.Acc = Acc
        Cmd.Profile.Dec = Acc
        JogDir = Dir
        JogIsFast = Fast
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.CoreMotion, "点动", Wmx_ControlerBase.CoreMotionLib.Motion.StartJog(Cmd))
    End Sub

End Class
End Namespace
