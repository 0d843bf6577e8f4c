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
        ' New encoders default to AB4 counting and the 正向 orientation.
        Me.CodeType = EnCode.AB4
        Orientation = Orientation.正向
        Me.NodeInfo = NodeInfo
        ' Count is read before the node adds this encoder, so MyNum matches its position in
        ' Card.Encoder.
        Me.MyNum = Wmx_ControlerBase.Card.Encoder.Count
        Me.Index = Index
    End Sub

    '//采样编码器状的脉冲数
    Public Property EncoderPos(Optional PPR As Integer = 1, Optional TurnDistance As Double = 1) As Double
        Get
            Return 0
        End Get
        Set(ByVal Value As Double)

        End Set
    End Property
End Class
End Namespace
