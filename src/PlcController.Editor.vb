Namespace PLCAP
Partial Public Class PlcController

    ''' <summary>Name of the product whose programs are edited; empty while none is loaded.</summary>
    Public Shared CurrentProductName As String = String.Empty

    ''' <summary>The camera settings window, opened from the program editor.</summary>
    Public Shared CameraForm As CameraForm

End Class
End Namespace
