Imports WMX3ApiCLR
Imports WMX3ApiCLR.EcApiCLR

Namespace PLCAP
''' <summary>
''' The WMX3 motion controller card: the device, its axes, encoders and I/O points, the error log
''' of its calls, and the scan that lets the PLC jog bits move the axes they name.
''' </summary>
Public Class Wmx_ControlerBase

    Public Shared Wmx3Lib As WMX3Api
    Public Shared CoreMotionLib As CoreMotion
    Public Shared IoLib As Io
    Public Shared Card As New CardInfo
    ''' <summary>Caption of the calibration points' root node.</summary>
    Public Const OutSide As String = "OutSide"

    Public Enum ErrModule
        WMX3Api
        CoreMotion
        AdvancedMotion
        [Event]
        Io
        Ecat
    End Enum

    Public Enum Node_Type
        Encode
    End Enum

    ''' <summary>What the card holds: Axis(i) by WMX axis number, the encoders and the I/O points.</summary>
    Public Class CardInfo
        Public Axis As New List(Of Wmx_Axis)
        Public Encoder As New List(Of Wmx_Encoder)
        Public X As New List(Of Wmx_X)
        Public Y As New List(Of Wmx_Y)
    End Class

    Private Shared JogTimer As Threading.Timer

    ''' <summary>
    ''' Opens the device, builds the card from the EtherCAT slaves (servo axes, I/O bytes, encoder
    ''' nodes), switches the servos on, homes the axes and starts the jog scan. True once it runs.
    ''' </summary>
    Public Shared Function Start() As Boolean
        If Wmx3Lib IsNot Nothing Then Return PLCRun
        Wmx3Lib = New WMX3Api
        If Not ErrProcess(ErrModule.WMX3Api, "设备创建", Wmx3Lib.CreateDevice("", DeviceType.DeviceTypeNormal)) Then Return False
        If Not ErrProcess(ErrModule.WMX3Api, "通讯开始", Wmx3Lib.StartCommunication()) Then Return False
        CoreMotionLib = New CoreMotion(Wmx3Lib)
        IoLib = New Io(Wmx3Lib)
        Card = New CardInfo
        Dim Master As New EcMasterInfo
        Using Ec As New Ecat(Wmx3Lib)
            If Not ErrProcess(ErrModule.Ecat, "从站读取", Ec.GetMasterInfo(Master)) Then Return False
        End Using
        For i As Integer = 0 To Master.NumOfSlaves - 1
            Dim Slave As EcSlaveInfo = Master.Slaves(i)
            For k As Integer = 0 To Slave.NumOfAxes - 1
                Card.Axis.Add(New Wmx_Axis(Slave.Axis(k)))
            Next
            If Slave.NumOfEncoders > 0 Then
                Dim Node As New Wmx_Encoder_Node(Slave, Slave.InputSize * 8, Slave.OutputSize * 8, Slave.NumOfEncoders, Slave.InputAddr, Slave.OutputAddr)
            ElseIf Slave.NumOfAxes = 0 Then
                For b As Integer = 0 To Slave.InputSize * 8 - 1
                    Card.X.Add(New Wmx_X(Slave.InputAddr + b \ 8, b Mod 8))
                Next
                For b As Integer = 0 To Slave.OutputSize * 8 - 1
                    Card.Y.Add(New Wmx_Y(Slave.OutputAddr + b \ 8, b Mod 8))
                Next
            End If
        Next
        Card.Axis.Sort(Function(a, b) a.Num.CompareTo(b.Num))
        For Each Axis As Wmx_Axis In Card.Axis
            Axis.ServoOn(True)
            Axis.Home()
        Next
        JogTimer = New Threading.Timer(AddressOf JogScan, Nothing, 0, 20)
        PLCRun = True
        Return True
    End Function

    ''' <summary>
    ''' Logs a failed WMX3 call (code other than ErrorCode.None) with its module and text; True when
    ''' the call succeeded. Show also puts the error in a message box.
    ''' </summary>
    Public Shared Function ErrProcess(Model As ErrModule, Text As String, Code As Integer, Optional Show As Boolean = False, Optional Title As String = "", Optional Remark As String = "") As Boolean
        If Code = ErrorCode.None Then Return True
        Dim Msg As String = $"WMX3 {Model} {Text} {Title} {Remark}: {CType(Code, ErrorCode)} ({Code})"
        AddLog(Msg)
        If Show Then MsgBox(Msg)
        Return False
    End Function

    ''' <summary>Each PLC jog bit pair runs its axis while one of them is on (JogFast picks the fast speed).</summary>
    Private Shared Sub JogScan(State As Object)
        For Each Axis As Wmx_Axis In Card.Axis.ToArray
            Dim n As Integer = Axis.Num
            If n < 0 OrElse n > JogP.Length - 1 Then Continue For
            Dim Dir As Integer = If(JogP(n) And Not JogN(n), 1, If(JogN(n) And Not JogP(n), -1, 0))
            Axis.JogScan(Dir, JogFast(n))
        Next
    End Sub

End Class
End Namespace
