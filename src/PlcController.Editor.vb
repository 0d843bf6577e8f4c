Namespace PLCAP
Partial Public Class PlcController

    ''' <summary>Name of the product whose programs are edited; empty while none is loaded.</summary>
    Public Shared CurrentProductName As String = String.Empty

    ''' <summary>The camera settings window, opened from the program editor.</summary>
    Public Shared CameraForm As CameraForm

    Private Shared _Dis As Dispensing()

    ''' <summary>
    ''' The dispensers by head number (iDMC). Head 0 drives the card's axes 0, 1 and 2 as X, Y and Z;
    ''' made when first asked for, after the start has run the controller.
    ''' </summary>
    Public Shared ReadOnly Property Dis As Dispensing()
        Get
            If _Dis Is Nothing Then
                Dim Head As New Dispensing With {.iDMC = 0}
                Dim Axes = Wmx_ControlerBase.Card.Axis
                If Axes.Count > 2 Then
                    Head.AxisX = Axes(0) : Head.AxisY = Axes(1) : Head.AxisZ = Axes(2)
                End If
                _Dis = {Head}
            End If
            Return _Dis
        End Get
    End Property

End Class
End Namespace
