' Stand-in for WMX3ApiCLR.EventControl, the WMX3 event engine (a device that can't be had here).
' The simulated controller checks every enabled event in its cycle: an I/O-bit input is true while
' the bit (input or output image) differs from Invert; when it is true the output runs (here: stop
' one axis), and a SingleShot / DisableAfterActivate event is then disabled.
Namespace WMX3ApiCLR

    Public Class EventControl
        Implements IDisposable

        Public Enum EventInputFunction
            None = 0
            IOBit = 1
        End Enum

        Public Enum EventOutputFunction
            None = 0
            StopSingleAxis = 4
        End Enum

        Public Class IOBitInput
            Public IOSourceType As IOSourceType
            Public Invert As Integer
            Public ByteAddress As Integer
            Public BitAddress As Integer
        End Class

        Public Class StopSingleAxisOutput
            Public Axis As Integer
            Public SingleShot As Integer
            Public DisableAfterActivate As Integer
        End Class

        Public Class [Event]
            Public InputFunction As EventInputFunction
            Public Input_IOBit As New IOBitInput
            Public OutputFunction As EventOutputFunction
            Public Output_StopSingleAxis As New StopSingleAxisOutput
            Public Enabled As Integer
        End Class

        Private ReadOnly Wmx As WMX3Api

        Public Sub New(Wmx As WMX3Api)
            Me.Wmx = Wmx
        End Sub

        Public Function ClearAllEvent() As Integer
            Dim E = WMX3Api.Running(Wmx)
            If E Is Nothing Then Return ErrorCode.NotCommunicating
            SyncLock E.Lock
                E.Events.Clear()
            End SyncLock
            Return ErrorCode.None
        End Function

        ''' <summary>Registers the event; Id returns its number.</summary>
        Public Function SetEvent(ByRef Id As Integer, Ev As [Event]) As Integer
            Dim E = WMX3Api.Running(Wmx)
            If E Is Nothing Then Return ErrorCode.NotCommunicating
            If Ev.Input_IOBit.ByteAddress < 0 OrElse Ev.Input_IOBit.ByteAddress >= SimEngine.IoSize OrElse
               Ev.Input_IOBit.BitAddress < 0 OrElse Ev.Input_IOBit.BitAddress > 7 Then Return ErrorCode.ArgumentOutOfRange
            SyncLock E.Lock
                Id = 0
                While E.Events.ContainsKey(Id)
                    Id += 1
                End While
                E.Events(Id) = Ev
            End SyncLock
            Return ErrorCode.None
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Friend Shared Sub Cycle(E As SimEngine)
            For Each Ev In E.Events.Values
                If Ev.Enabled = 0 OrElse Ev.InputFunction <> EventInputFunction.IOBit Then Continue For
                Dim Bit = Ev.Input_IOBit
                Dim Image = If(Bit.IOSourceType = IOSourceType.Output, E.OutImage, E.InImage)
                Dim Value As Boolean = ((Image(Bit.ByteAddress) >> Bit.BitAddress) And 1) = 1
                If Value = (Bit.Invert <> 0) Then Continue For
                If Ev.OutputFunction = EventOutputFunction.StopSingleAxis Then
                    Dim Axis = Ev.Output_StopSingleAxis
                    If Axis.Axis >= 0 AndAlso Axis.Axis < E.Axes.Length Then E.StopAxis(Axis.Axis)
                    If Axis.SingleShot <> 0 OrElse Axis.DisableAfterActivate <> 0 Then Ev.Enabled = 0
                End If
            Next
        End Sub
    End Class

End Namespace
