Namespace PLCAP
''' <summary>One digital output of the WMX3 I/O image.</summary>
Public Class Wmx_Y

    Public Actual_Addr As New Wmx_IoAddr

    Sub New(CH As Integer, No As Integer)
        Actual_Addr.CH = CH
        Actual_Addr.No = No
    End Sub

    Public Property Output As Boolean
        Get
            Dim Value As Byte
            ' A failed read is only logged by ErrProcess, and the getter still returns Value,
            ' which starts at 0.
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.Io, "输出读取", Wmx_ControlerBase.IoLib.GetOutBit(Actual_Addr.CH, Actual_Addr.No, Value))
            Return Value <> 0
        End Get
        Set(Value As Boolean)
            ' Writes 1 or 0 to the bit. A failed write is logged by ErrProcess and not raised, so
            ' the caller gets no sign that it failed.
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.Io, "输出写入", Wmx_ControlerBase.IoLib.SetOutBit(Actual_Addr.CH, Actual_Addr.No, If(Value, CByte(1), CByte(0))))
        End Set
    End Property

End Class
End Namespace
