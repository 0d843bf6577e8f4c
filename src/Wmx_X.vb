Namespace PLCAP
''' <summary>Byte (CH) and bit (No) address of an I/O point in the WMX3 I/O image.</summary>
Public Class Wmx_IoAddr
    Public CH As Integer
    Public No As Integer
End Class

''' <summary>One digital input of the WMX3 I/O image.</summary>
Public Class Wmx_X

    Public Actual_Addr As New Wmx_IoAddr

    Sub New(CH As Integer, No As Integer)
        Actual_Addr.CH = CH
        Actual_Addr.No = No
    End Sub

    Public ReadOnly Property Input As Boolean
        Get
            Dim Value As Byte
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.Io, "输入读取", Wmx_ControlerBase.IoLib.GetInBit(Actual_Addr.CH, Actual_Addr.No, Value))
            Return Value <> 0
        End Get
    End Property

End Class
End Namespace
