Namespace PLCAP
Partial Public Class IOForm
    ''' <summary>Set after a remark is edited elsewhere; Timer1_Tick then reads the remarks again.</summary>
    Public Shared DataUpdate As Boolean
End Class
End Namespace
