' Turns a signed 32-bit counter in a slave's input bytes into a scaled position; writing a
' position stores an offset so later reads are relative to it.
Namespace PLCAP
Public Class Wmx_Encoder

    Inherits Wmx_Module

    Public CodeType As EnCode

    Public Enum EnCode As Short
        AB1 = 0

        AB2 = 1

        AB4 = 2
    End Enum

    Public Orientation As Module1.Orientation

    Sub New(ByVal NodeInfo As WMX3ApiCLR.EcApiCLR.EcSlaveInfo, ByVal Index As Integer)
        MyBase.New()
        Me.CodeType = EnCode.AB4
        Orientation = Orientation.正向
        Me.NodeInfo = NodeInfo
        ' MyNum takes the encoder count before this one is registered, giving a zero-based number.
        Me.MyNum = Wmx_ControlerBase.Card.Encoder.Count
        Me.Index = Index
    End Sub

    '//采样编码器状的脉冲数
    Default Public Property EncoderPos(PPR As Integer, Optional TurnDistance As Double = 1) As Double
        Get
            ' With count 1500, Offset 500, PPR 1000 and TurnDistance 5: 1000 / 1000 * 5 = 5.0.
            Return (Count() - Offset) / PPR * TurnDistance
        End Get
        Set(ByVal Value As Double)
            ' Value 2 at count 1500 (PPR 1000, TurnDistance 5) gives Offset 1500 - 400 = 1100.
            Offset = Count() - CInt(Math.Round(Value / TurnDistance * PPR))
        End Set
    End Property
    Private Offset As Integer

    ''' <summary>The 32-bit counter of this channel in the slave's input bytes, signed by Orientation.</summary>
    Private Function Count() As Integer
        Dim Data(3) As Byte
        ' Each channel uses 4 bytes after the slave's input address.
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.Io, "编码器读取", Wmx_ControlerBase.IoLib.GetInBytes(NodeInfo.InputAddr + Index * 4, 4, Data))
        Return If(Orientation = Orientation.反向, -1, 1) * BitConverter.ToInt32(Data, 0)
    End Function
End Class
End Namespace
