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

    Private ReadOnly Ticker As New ControlTicker(Me, AddressOf UpdateText)

    ''' <summary>Shows the value; a source that cannot be read (no axis yet) keeps the last text.</summary>
    Private Sub UpdateText()
        Try
            Dim Shown As String = PlcController.DataShowText(Type, ShowMode, DTType, DecimalPlaces, Addr)
            If Text <> Shown Then Text = Shown
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
