Namespace PLCAP
Partial Public Class IoRemarkLookup
    Inherits Base_db(Of Io_row)

    Public Sub New(Name As String, ID As Integer)
        MyBase.New(Name, ID)
    End Sub

    ''' <summary>
    ''' 新增行
    ''' </summary>
    Public Overloads Sub Add(Addr As Double, Type As String, Optional R_CN As String = "", Optional R_EN As String = "",
                             Optional E_CN As String = "", Optional E_EN As String = "")
        ' Omitted remarks are stored as empty strings.
        Dim row As New Io_row With {
            .Addr = Addr,
            .Type = Type,
            .R_CN = R_CN,
            .R_EN = R_EN,
            .E_CN = E_CN,
            .E_EN = E_EN
        }
        ' Base_db.Add waits for the insert, so the row is stored (or the error is raised) before
        ' Add returns.
        MyBase.Add(row)
    End Sub
End Class
End Namespace
