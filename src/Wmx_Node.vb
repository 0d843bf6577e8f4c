Imports WMX3ApiCLR.EcApiCLR

Namespace PLCAP
''' <summary>An EtherCAT slave of the card and its kind.</summary>
Public Class Wmx_Node
    Public NodeInfo As EcSlaveInfo
    Public MyNode_Mode As Wmx_ControlerBase.Node_Type
End Class
End Namespace
