Namespace PLCAP
Partial Public Class IoBase_db
    Inherits Base_db(Of Io_row)
    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        MyBase.New(Name, ID)
    End Sub
    ''' <summary>
    ''' Omitted texts are saved as empty strings.
    ''' </summary>
    Public Sub Add(ByVal Addr As Double, ByVal Type As String, Optional ByVal R_CN As String = "", Optional ByVal R_EN As String = "", Optional ByVal E_CN As String = "", Optional ByVal E_EN As String = "")
        Dim x As New Io_row With {.Addr = Addr, .Type = Type, .R_CN = R_CN, .R_EN = R_EN, .E_CN = E_CN, .E_EN = E_EN}
        ' The insert is waited on, so Add returns only after the row is saved and reports any failure.
        Me._repository.InsertAsync(x).GetAwaiter().GetResult()
    End Sub
End Class
End Namespace
