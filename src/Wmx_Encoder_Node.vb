' Builds an encoder-type node whose single encoder, on channel 0, is also added to the card's
' shared encoder list so it can be reached there.
Imports WMX3ApiCLR
Namespace PLCAP
Public Class Wmx_Encoder_Node

    Inherits Wmx_Node

    Sub New(ByVal NodeInfo As EcApiCLR.EcSlaveInfo, ByVal InCount As Integer, ByVal OutCount As Integer, ByVal EncoderCount As Integer, ByVal InputAddr As Integer, ByVal OutputAddr As Integer)
        MyBase.New()
        Me.NodeInfo = NodeInfo
        Me.MyNode_Mode = Wmx_ControlerBase.Node_Type.Encode
        Encoder = New Wmx_Encoder(NodeInfo, 0)
        Wmx_ControlerBase.Card.Encoder.Add(Encoder)
    End Sub

    Public Encoder As Wmx_Encoder
End Class
End Namespace
