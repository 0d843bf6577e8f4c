' Stand-in for the WMX3 motion controller's .NET API (WMX3ApiCLR: WMX3Api, CoreMotion, Io, EcApiCLR),
' a device that can't be had here. It is a plain simulated controller: one engine per process that
' moves its axes toward the positions they are sent to at the commanded speed, jogs them while a jog
' runs, reports servo, home and in-position, keeps the input and output bytes of its I/O image, and
' runs the event engine (EventControl.vb) and path interpolation (AdvancedMotion.vb) in its cycle.
' Simulated machine: five servo drives (axes 0..4), one digital I/O slave (8 input and 8 output bytes
' from address 0) and one encoder slave (a 32-bit counter at input byte 8, a scale on axis 0 with
' PulsesPerUnit counts per unit). Only the members the program calls are here.
Imports System.Threading

Namespace WMX3ApiCLR

    Public Enum ErrorCode
        None = 0
        DeviceNotCreated = 1
        NotCommunicating = 2
        ArgumentOutOfRange = 3
        ServoOff = 4
        AxisNotReady = 5
        BufferNotCreated = 6
        BufferFull = 7
    End Enum

    Public Enum DeviceType
        DeviceTypeNormal = 0
    End Enum

    Public Enum ProfileType
        Trapezoidal = 0
        SCurve = 1
        JerkRatio = 2
    End Enum

    Public Enum IOSourceType
        Input = 0
        Output = 1
    End Enum

    Public Enum OperationState
        Idle = 0
        Pos = 1
        Jog = 2
        Home = 3
        Intpl = 4
        PathIntpl = 5
    End Enum

    ''' <summary>The device object: creating it and starting communication starts the simulated engine.</summary>
    Public Class WMX3Api
        Implements IDisposable

        Friend Engine As SimEngine

        Public Function CreateDevice(Path As String, Type As DeviceType, Optional WaitTime As UInteger = 0) As Integer
            Engine = SimEngine.Instance
            Return ErrorCode.None
        End Function

        Public Function StartCommunication(Optional WaitTime As UInteger = 0) As Integer
            If Engine Is Nothing Then Return ErrorCode.DeviceNotCreated
            Engine.Communicating = True
            Return ErrorCode.None
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Engine = Nothing
        End Sub

        ''' <summary>Engine of a device, or Nothing when it is not communicating.</summary>
        Friend Shared Function Running(Wmx As WMX3Api) As SimEngine
            If Wmx Is Nothing OrElse Wmx.Engine Is Nothing OrElse Not Wmx.Engine.Communicating Then Return Nothing
            Return Wmx.Engine
        End Function
    End Class

    Public Class Profile
        Public Type As ProfileType
        Public Velocity As Double
        Public Acc As Double
        Public Dec As Double
        Public JerkAcc As Double
        Public JerkDec As Double
    End Class

    ''' <summary>Motion commands of CoreMotion. Velocities are user units per second.</summary>
    Public Class Motion
        Private ReadOnly Wmx As WMX3Api

        Public Class PosCommand
            Public Axis As Integer
            Public Target As Double
            Public Profile As New Profile
        End Class

        Public Class LinearIntplCommand
            Public AxisCount As Integer
            Public Axis(SimEngine.MaxAxes - 1) As Integer
            Public Target(SimEngine.MaxAxes - 1) As Double
            Public Profile As New Profile
        End Class

        Public Class JogCommand
            Public Axis As Integer
            Public Profile As New Profile
        End Class

        Friend Sub New(Wmx As WMX3Api)
            Me.Wmx = Wmx
        End Sub

        Public Function StartPos(Cmd As PosCommand) As Integer
            ' Only Profile.Velocity is used: the simulated axes run at that constant speed from
            ' the first cycle and stop dead at the target, whereas the real controller shapes the
            ' move by the profile's type, acceleration, deceleration and jerk.
            Return Start({Cmd.Axis}, {Cmd.Target}, Cmd.Profile.Velocity, False, OperationState.Pos)
        End Function

        Public Function StartMov(Cmd As PosCommand) As Integer
            Return Start({Cmd.Axis}, {Cmd.Target}, Cmd.Profile.Velocity, True, OperationState.Pos)
        End Function

        Public Function StartLinearIntplPos(Cmd As LinearIntplCommand) As Integer
            Dim Axes = Cmd.Axis.Take(Cmd.AxisCount).ToArray
            Return Start(Axes, Cmd.Target.Take(Cmd.AxisCount).ToArray, Cmd.Profile.Velocity, False, OperationState.Intpl)
        End Function

        Private Function Start(Axes As Integer(), Targets As Double(), Velocity As Double, Relative As Boolean, State As OperationState) As Integer
            Dim E = WMX3Api.Running(Wmx)
            If E Is Nothing Then Return ErrorCode.NotCommunicating
            SyncLock E.Lock
                Dim Err = E.CheckAxes(Axes)
                If Err <> ErrorCode.None Then Return Err
                If Velocity <= 0 Then Return ErrorCode.ArgumentOutOfRange
                If Relative Then
                    Targets = Targets.Select(Function(T, i) E.Axes(Axes(i)).Target + T).ToArray
                End If
                E.StartMove(Axes, Targets, Velocity, State)
            End SyncLock
            Return ErrorCode.None
        End Function

        ''' <summary>Runs the axis at Profile.Velocity (its sign gives the direction) until Stop.</summary>
        Public Function StartJog(Cmd As JogCommand) As Integer
            Dim E = WMX3Api.Running(Wmx)
            If E Is Nothing Then Return ErrorCode.NotCommunicating
            SyncLock E.Lock
                Dim Err = E.CheckAxes({Cmd.Axis})
                If Err <> ErrorCode.None Then Return Err
                Dim A = E.Axes(Cmd.Axis)
                E.Detach(Cmd.Axis)
                A.JogVelocity = Cmd.Profile.Velocity
                A.State = OperationState.Jog
            End SyncLock
            Return ErrorCode.None
        End Function

        Public Function [Stop](Axis As Integer) As Integer
            Dim E = WMX3Api.Running(Wmx)
            If E Is Nothing Then Return ErrorCode.NotCommunicating
            If Axis < 0 OrElse Axis >= E.Axes.Length Then Return ErrorCode.ArgumentOutOfRange
            SyncLock E.Lock
                ' The axis halts on the spot in this stub, with its target set to where it stands,
                ' whereas the real controller brings it to rest with a deceleration.
                E.StopAxis(Axis)
            End SyncLock
            Return ErrorCode.None
        End Function
    End Class

    Public Class AxisControl
        Private ReadOnly Wmx As WMX3Api
        Friend Sub New(Wmx As WMX3Api)
            Me.Wmx = Wmx
        End Sub

        Public Function SetServoOn(Axis As Integer, NewStatus As Integer) As Integer
            Dim E = WMX3Api.Running(Wmx)
            If E Is Nothing Then Return ErrorCode.NotCommunicating
            If Axis < 0 OrElse Axis >= E.Axes.Length Then Return ErrorCode.ArgumentOutOfRange
            SyncLock E.Lock
                If NewStatus = 0 Then E.StopAxis(Axis)
                E.Axes(Axis).ServoOn = NewStatus <> 0
            End SyncLock
            Return ErrorCode.None
        End Function
    End Class

    Public Class Home
        Private ReadOnly Wmx As WMX3Api
        Friend Sub New(Wmx As WMX3Api)
            Me.Wmx = Wmx
        End Sub

        ''' <summary>The simulated axis has its home where it stands: it becomes position 0, homed.</summary>
        Public Function StartHome(Axis As Integer) As Integer
            Dim E = WMX3Api.Running(Wmx)
            If E Is Nothing Then Return ErrorCode.NotCommunicating
            SyncLock E.Lock
                Dim Err = E.CheckAxes({Axis})
                If Err <> ErrorCode.None Then Return Err
                Dim A = E.Axes(Axis)
                ' The position is set at once and the axis never passes through
                ' OperationState.Home, so the AxisNotReady return in CheckAxes and a False
                ' CommandReady never come from homing here. The real controller instead runs a
                ' homing procedure set by its home parameters.
                A.Position = 0
                A.Target = 0
                A.HomeDone = True
            End SyncLock
            Return ErrorCode.None
        End Function
    End Class

    Public Class CoreMotionAxisStatus
        Public ServoOn As Boolean
        Public HomeDone As Boolean
        Public InPos As Boolean
        Public CommandReady As Boolean
        Public AmpAlarm As Boolean
        Public PositiveLS As Boolean
        Public NegativeLS As Boolean
        Public PosCmd As Double
        Public ActualPos As Double
        Public ActualVelocity As Double
        Public EncoderFeedback As Integer
        Public OpState As OperationState
    End Class

    Public Class CoreMotionStatus
        Public AxesStatus(SimEngine.MaxAxes - 1) As CoreMotionAxisStatus
        Public Sub New()
            For i As Integer = 0 To AxesStatus.Length - 1
                AxesStatus(i) = New CoreMotionAxisStatus
            Next
        End Sub
    End Class

    Public Class CoreMotion
        Implements IDisposable

        Private ReadOnly Wmx As WMX3Api
        Public ReadOnly Motion As Motion
        Public ReadOnly AxisControl As AxisControl
        Public ReadOnly Home As Home

        Public Sub New(Wmx As WMX3Api)
            Me.Wmx = Wmx
            Motion = New Motion(Wmx)
            AxisControl = New AxisControl(Wmx)
            Home = New Home(Wmx)
        End Sub

        Public Function GetStatus(ByRef Status As CoreMotionStatus) As Integer
            Dim E = WMX3Api.Running(Wmx)
            If E Is Nothing Then Return ErrorCode.NotCommunicating
            If Status Is Nothing Then Status = New CoreMotionStatus
            SyncLock E.Lock
                For i As Integer = 0 To E.Axes.Length - 1
                    ' AmpAlarm, PositiveLS and NegativeLS are never written here, so they stay
                    ' False, unlike real drives that report their alarm and limit-switch inputs.
                    Dim A = E.Axes(i), S = Status.AxesStatus(i)
                    S.ServoOn = A.ServoOn
                    S.HomeDone = A.HomeDone
                    S.OpState = A.State
                    S.InPos = A.State = OperationState.Idle AndAlso A.Position = A.Target
                    S.CommandReady = A.ServoOn AndAlso A.State <> OperationState.Home
                    S.PosCmd = A.Target
                    S.ActualPos = A.Position
                    S.ActualVelocity = A.Velocity
                    S.EncoderFeedback = CInt(Math.Round(A.Position * SimEngine.PulsesPerUnit))
                Next
            End SyncLock
            Return ErrorCode.None
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>The I/O byte image: inputs (written by the slaves) and outputs (written by the program).</summary>
    Public Class Io
        Private ReadOnly Wmx As WMX3Api
        Public Sub New(Wmx As WMX3Api)
            Me.Wmx = Wmx
        End Sub

        Public Function GetInBytes(Addr As Integer, Size As Integer, ByRef Data As Byte()) As Integer
            Return Copy(False, Addr, Size, Data)
        End Function

        Public Function GetOutBytes(Addr As Integer, Size As Integer, ByRef Data As Byte()) As Integer
            Return Copy(True, Addr, Size, Data)
        End Function

        Public Function GetInBit(ByteAddr As Integer, BitAddr As Integer, ByRef Data As Byte) As Integer
            Return GetBit(False, ByteAddr, BitAddr, Data)
        End Function

        Public Function GetOutBit(ByteAddr As Integer, BitAddr As Integer, ByRef Data As Byte) As Integer
            Return GetBit(True, ByteAddr, BitAddr, Data)
        End Function

        Public Function SetOutBit(ByteAddr As Integer, BitAddr As Integer, Data As Byte) As Integer
            Return SetBit(True, ByteAddr, BitAddr, Data)
        End Function

        ''' <summary>Drives an input of the simulated machine (what its wiring would do).</summary>
        Public Function SetInBit(ByteAddr As Integer, BitAddr As Integer, Data As Byte) As Integer
            Return SetBit(False, ByteAddr, BitAddr, Data)
        End Function

        Private Function Copy(Output As Boolean, Addr As Integer, Size As Integer, ByRef Data As Byte()) As Integer
            Dim E = WMX3Api.Running(Wmx)
            If E Is Nothing Then Return ErrorCode.NotCommunicating
            If Addr < 0 OrElse Size < 0 OrElse Addr + Size > SimEngine.IoSize Then Return ErrorCode.ArgumentOutOfRange
            If Data Is Nothing OrElse Data.Length < Size Then ReDim Data(Size - 1)
            SyncLock E.Lock
                Array.Copy(If(Output, E.OutImage, E.InImage), Addr, Data, 0, Size)
            End SyncLock
            Return ErrorCode.None
        End Function

        Private Function GetBit(Output As Boolean, ByteAddr As Integer, BitAddr As Integer, ByRef Data As Byte) As Integer
            Dim E = WMX3Api.Running(Wmx)
            If E Is Nothing Then Return ErrorCode.NotCommunicating
            If ByteAddr < 0 OrElse ByteAddr >= SimEngine.IoSize OrElse BitAddr < 0 OrElse BitAddr > 7 Then Return ErrorCode.ArgumentOutOfRange
            SyncLock E.Lock
                Data = CByte((If(Output, E.OutImage, E.InImage)(ByteAddr) >> BitAddr) And 1)
            End SyncLock
            Return ErrorCode.None
        End Function

        Private Function SetBit(Output As Boolean, ByteAddr As Integer, BitAddr As Integer, Data As Byte) As Integer
            Dim E = WMX3Api.Running(Wmx)
            If E Is Nothing Then Return ErrorCode.NotCommunicating
            If ByteAddr < 0 OrElse ByteAddr >= SimEngine.IoSize OrElse BitAddr < 0 OrElse BitAddr > 7 Then Return ErrorCode.ArgumentOutOfRange
            SyncLock E.Lock
                E.WriteBit(Output, ByteAddr, BitAddr, Data <> 0)
            End SyncLock
            Return ErrorCode.None
        End Function
    End Class

    ''' <summary>One simulated axis.</summary>
    Friend Class SimAxis
        Public ServoOn As Boolean
        Public HomeDone As Boolean
        Public Position As Double
        Public Target As Double
        Public Velocity As Double
        Public JogVelocity As Double
        Public State As OperationState
        Public Move As SimMove
    End Class

    ''' <summary>A straight move of one or more axes that start and arrive together.</summary>
    Friend Class SimMove
        Public Axes As Integer()
        Public Start As Double()
        Public Target As Double()
        Public Length As Double
        Public Speed As Double
        Public Travelled As Double
        Public Done As Boolean
    End Class

    ''' <summary>The simulated controller: its axes, I/O image, events and path channels, run in a 1 ms cycle.</summary>
    Friend Class SimEngine
        Public Const MaxAxes As Integer = 64
        Public Const AxisCount As Integer = 5
        Public Const IoSize As Integer = 1024
        Public Const PulsesPerUnit As Integer = 1000
        Public Const EncoderInputAddr As Integer = 8

        Public Shared ReadOnly Instance As New SimEngine
        Public ReadOnly Lock As New Object
        Public Communicating As Boolean
        Public ReadOnly Axes(AxisCount - 1) As SimAxis
        Public ReadOnly InImage(IoSize - 1) As Byte
        Public ReadOnly OutImage(IoSize - 1) As Byte
        Public ReadOnly Events As New Dictionary(Of Integer, EventControl.Event)
        Public ReadOnly Paths As New Dictionary(Of Integer, SimPath)
        Private ReadOnly Clock As Stopwatch = Stopwatch.StartNew

        Private Sub New()
            For i As Integer = 0 To AxisCount - 1
                Axes(i) = New SimAxis
            Next
            Dim Cycle As New Thread(AddressOf Run) With {.IsBackground = True, .Name = "WMX3 simulation"}
            Cycle.Start()
        End Sub

        Public Function CheckAxes(List As IEnumerable(Of Integer)) As ErrorCode
            For Each i In List
                If i < 0 OrElse i >= Axes.Length Then Return ErrorCode.ArgumentOutOfRange
                If Not Axes(i).ServoOn Then Return ErrorCode.ServoOff
                If Axes(i).State = OperationState.Home Then Return ErrorCode.AxisNotReady
            Next
            Return ErrorCode.None
        End Function

        ''' <summary>Takes the axis out of the move or jog it is in; the others of that move go on.</summary>
        Public Sub Detach(Axis As Integer)
            Dim A = Axes(Axis)
            A.Move = Nothing
            A.Velocity = 0
            A.JogVelocity = 0
            A.State = OperationState.Idle
        End Sub

        Public Sub StopAxis(Axis As Integer)
            Detach(Axis)
            Axes(Axis).Target = Axes(Axis).Position
        End Sub

        Public Function StartMove(AxisList As Integer(), Targets As Double(), Speed As Double, State As OperationState) As SimMove
            Dim M As New SimMove With {.Axes = AxisList, .Target = Targets, .Speed = Speed,
                .Start = AxisList.Select(Function(i) Axes(i).Position).ToArray}
            M.Length = Math.Sqrt(M.Start.Select(Function(S, k) (Targets(k) - S) ^ 2).Sum)
            For k As Integer = 0 To AxisList.Length - 1
                Detach(AxisList(k))
                Dim A = Axes(AxisList(k))
                A.Move = M
                A.Target = Targets(k)
                A.State = State
            Next
            Return M
        End Function

        Public Sub WriteBit(Output As Boolean, ByteAddr As Integer, BitAddr As Integer, Value As Boolean)
            Dim Image = If(Output, OutImage, InImage)
            If Value Then
                Image(ByteAddr) = CByte(Image(ByteAddr) Or (1 << BitAddr))
            Else
                Image(ByteAddr) = CByte(Image(ByteAddr) And Not (1 << BitAddr))
            End If
        End Sub

        Private Sub Run()
            Dim Last As Double = Clock.Elapsed.TotalSeconds
            Do
                Thread.Sleep(1)
                Dim T As Double = Clock.Elapsed.TotalSeconds
                Dim Dt As Double = Math.Min(T - Last, 0.05)
                Last = T
                SyncLock Lock
                    Cycle(Dt)
                End SyncLock
            Loop
        End Sub

        Private Sub Cycle(Dt As Double)
            For Each P In Paths.Values
                P.Cycle(Me, Dt)
            Next
            Dim Moves As New HashSet(Of SimMove)
            For Each A In Axes
                If A.Move IsNot Nothing Then Moves.Add(A.Move)
                If A.State = OperationState.Jog Then
                    A.Position += A.JogVelocity * Dt
                    A.Target = A.Position
                    A.Velocity = A.JogVelocity
                End If
            Next
            For Each M In Moves
                M.Travelled = Math.Min(M.Travelled + M.Speed * Dt, M.Length)
                Dim F As Double = If(M.Length = 0, 1, M.Travelled / M.Length)
                For k As Integer = 0 To M.Axes.Length - 1
                    Dim A = Axes(M.Axes(k))
                    If A.Move IsNot M Then Continue For
                    A.Position = If(F >= 1, M.Target(k), M.Start(k) + (M.Target(k) - M.Start(k)) * F)
                    A.Velocity = If(M.Length = 0, 0, M.Speed * (M.Target(k) - M.Start(k)) / M.Length)
                    If F >= 1 Then Detach(M.Axes(k))
                Next
                If F >= 1 Then M.Done = True
            Next
            ' The encoder slave's counter: a scale on axis 0.
            Dim Count As Integer = CInt(Math.Round(Axes(0).Position * PulsesPerUnit))
            Array.Copy(BitConverter.GetBytes(Count), 0, InImage, EncoderInputAddr, 4)
            EventControl.Cycle(Me)
        End Sub
    End Class

End Namespace

Namespace WMX3ApiCLR.EcApiCLR

    Public Class EcSlaveInfo
        Public Id As Integer
        Public NumOfAxes As Integer
        Public Axis(7) As Integer
        Public InputAddr As Integer
        Public InputSize As Integer
        Public OutputAddr As Integer
        Public OutputSize As Integer
        Public NumOfEncoders As Integer
    End Class

    Public Class EcMasterInfo
        Public NumOfSlaves As Integer
        Public Slaves(255) As EcSlaveInfo
    End Class

    ''' <summary>The EtherCAT master: reports the simulated machine's slaves.</summary>
    Public Class Ecat
        Implements IDisposable

        Private ReadOnly Wmx As WMX3Api
        Public Sub New(Wmx As WMX3Api)
            Me.Wmx = Wmx
        End Sub

        Public Function GetMasterInfo(ByRef Info As EcMasterInfo) As Integer
            If WMX3Api.Running(Wmx) Is Nothing Then Return ErrorCode.NotCommunicating
            If Info Is Nothing Then Info = New EcMasterInfo
            Dim n As Integer = 0
            ' The slave list is fixed by the simulated machine, not read from the network as the
            ' real master does. It has five single-axis drives, then the I/O slave, then the
            ' encoder slave.
            For i As Integer = 0 To SimEngine.AxisCount - 1
                Dim Drive As New EcSlaveInfo With {.Id = n, .NumOfAxes = 1}
                Drive.Axis(0) = i
                Info.Slaves(n) = Drive : n += 1
            Next
            Info.Slaves(n) = New EcSlaveInfo With {.Id = n, .InputAddr = 0, .InputSize = 8, .OutputAddr = 0, .OutputSize = 8} : n += 1
            Info.Slaves(n) = New EcSlaveInfo With {.Id = n, .InputAddr = SimEngine.EncoderInputAddr, .InputSize = 4, .NumOfEncoders = 1} : n += 1
            Info.NumOfSlaves = n
            Return ErrorCode.None
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
