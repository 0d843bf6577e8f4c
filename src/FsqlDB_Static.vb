Namespace PLCAP
''' <summary>The I/O remark table's type codes (the Bit_Type names the rows are stored under).</summary>
Public Class FsqlDB_Static
    Public Class IO_Data
        Public Const WX As String = "X"
        Public Const WY As String = "Y"
        Public Const WR As String = "R"
        Public Const WHR As String = "HR"
        Public Const WS As String = "S"
        Public Const WL As String = "L"
        Public Const DT As String = "DT"
        Public Const LW As String = "LW"
        Public Const T_SV_EV As String = "T"
        Public Const C_SV_EV As String = "CT"
    End Class
End Class
End Namespace
