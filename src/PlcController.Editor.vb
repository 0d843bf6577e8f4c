Namespace PLCAP
Partial Public Class PlcController

    ''' <summary>Name of the product whose programs are edited; empty while none is loaded.</summary>
    Public Shared CurrentProductName As String = String.Empty

    ''' <summary>The camera settings window, opened from the program editor.</summary>
    Public Shared CameraForm As CameraForm

    Private Shared _Dis As Dispensing()

    ''' <summary>The dispensers by head number (iDMC); made by MakeHeads when first asked for.</summary>
    Public Shared ReadOnly Property Dis As Dispensing()
        Get
            If _Dis Is Nothing Then MakeHeads()
            Return _Dis
        End Get
    End Property

    ''' <summary>
    ''' Makes the dispensers from Sys.ini, section Dispensing: Heads heads (default 1), each with
    ''' Stations stations (default 1). Head i drives the card's axes 3i, 3i+1 and 3i+2 as X, Y and
    ''' Z where the card has them, and looks through camera i. The start calls it after it has run
    ''' the controller.
    ''' </summary>
    Public Shared Sub MakeHeads()
        Dim Heads(Math.Max(1, CInt(Val(GetINI("Dispensing", "Heads", "1", IniFilePath)))) - 1) As Dispensing
        Dim Stations As Integer = Math.Max(1, CInt(Val(GetINI("Dispensing", "Stations", "1", IniFilePath))))
        Dim Axes = Wmx_ControlerBase.Card.Axis
        For i As Integer = 0 To Heads.Length - 1
            Heads(i) = New Dispensing With {.iDMC = i, .SubNo = Stations}
            If Axes.Count > 3 * i + 2 Then
                Heads(i).AxisX = Axes(3 * i) : Heads(i).AxisY = Axes(3 * i + 1) : Heads(i).AxisZ = Axes(3 * i + 2)
            End If
            If i < Cam.cloneobject.visionOperates.Count Then
                Heads(i).CameraNum = i
                Heads(i).Camera = Cam.cloneobject.visionOperates(i)
            End If
        Next
        _Dis = Heads
    End Sub

End Class
End Namespace
