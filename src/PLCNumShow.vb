Namespace PLCAP
''' <summary>
''' Shows one value of the soft-PLC memory or of an axis as PlcController.DataShowText renders
''' it: Type (area), Addr, DTType (view of the word), ShowMode (base) and DecimalPlaces.
''' </summary>
Public Class PLCNumShow
    Inherits Label

    Public Property Type As Data_Type
    Public Property Addr As Integer
    Public Property DTType As DT_Type
    Public Property ShowMode As ShowModeEnum = ShowModeEnum.十进制
    Public Property DecimalPlaces As Integer
    Public Property UserNum As _User

    Private WithEvents RefreshTimer As New System.Windows.Forms.Timer With {.Interval = 100}

    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        RefreshTimer.Start()
        UpdateText()
    End Sub

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        RefreshTimer.Stop()
        MyBase.OnHandleDestroyed(e)
    End Sub

    Private Sub RefreshTimer_Tick(sender As Object, e As EventArgs) Handles RefreshTimer.Tick
        UpdateText()
    End Sub

    ''' <summary>Shows the value; a source that cannot be read (no axis yet) keeps the last text.</summary>
    Private Sub UpdateText()
        Try
            Dim Shown As String = PlcController.DataShowText(Type, ShowMode, DTType, DecimalPlaces, Addr)
            If Text <> Shown Then Text = Shown
        Catch ex As Exception
        End Try
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then RefreshTimer.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
