Imports WMX3ApiCLR.EcApiCLR

Namespace PLCAP
''' <summary>A part of an EtherCAT slave (an encoder channel): its slave, its number on the card and its index on the slave.</summary>
Public Class Wmx_Module
    Public NodeInfo As EcSlaveInfo
    Public MyNum As Integer
    Public Index As Integer
End Class
End Namespace
