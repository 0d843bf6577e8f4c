' Stand-in for WMX3ApiCLR.AdvancedMotion / AdvMotion, the WMX3 path interpolation with look-ahead
' (a device that can't be had here). Each channel keeps a buffer of points; once started, the
' simulated controller runs them in its cycle: a Linear point moves its axes together at the
' segment's (or the configured composite) velocity, a Sleep point waits, a SetOutputBit point sets
' an output bit at once or at its offset (distance or milliseconds) from the start or the end of
' the next linear segment. With StopOnEmptyBuffer the run ends when the buffer is empty.
Namespace WMX3ApiCLR

    Public Class AdvancedMotion
        Implements IDisposable

        Public ReadOnly AdvMotion As AdvMotion

        Public Sub New(Wmx As WMX3Api)
            AdvMotion = New AdvMotion(Wmx)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class AdvMotion
        Private ReadOnly Wmx As WMX3Api

        Public Enum PathIntplLookaheadSegmentType
            Linear = 0
            Sleep = 1
            SetOutputBit = 2
        End Enum

        Public Enum PathIntplLookaheadState
            Idle = 0
            Executing = 1
            Stopped = 2
        End Enum

        Public Enum PathIntplOutputSource
            ProgrammableOutput = 0
        End Enum

        Public Enum PathIntplOutputType
            Immediately = 0
            FromMotionStartPosition = 1
            FromMotionEndPosition = 2
            AFromMotionStartTime = 3
            AFromMotionEndTime = 4
        End Enum

        Public Class LinearData
            Public AxisCount As Integer
            Public Axis(SimEngine.MaxAxes - 1) As Integer
            Public Target(SimEngine.MaxAxes - 1) As Double
        End Class

        Public Class SleepData
            Public Milliseconds As UInteger
        End Class

        Public Class SetOutputBitData
            Public ByteAddress As Integer
            Public BitAddress As Integer
            Public Value As Integer
            Public Source As PathIntplOutputSource
            Public Type As PathIntplOutputType
            Public TriggerValue As Double
        End Class

        Public Class PathIntplLookaheadCommandPoint
            Public Type As PathIntplLookaheadSegmentType
            Public Data_Linear As New LinearData
            Public Data_Sleep As New SleepData
            Public Data_SetOutputBit As New SetOutputBitData
            Public SetSegmentCompositeVel As Boolean
            Public SegmentCompositeVel As Double
        End Class

        Public Class PathIntplLookaheadCommand
            Public Point As PathIntplLookaheadCommandPoint() = {}
            Public Property NumPoints As Integer
                Get
                    Return Point.Length
                End Get
                Set(value As Integer)
                    ReDim Preserve Point(value - 1)
                End Set
            End Property
        End Class

        Public Class PathIntplLookaheadConfiguration
            Public AxisCount As Integer
            Public Axis(SimEngine.MaxAxes - 1) As Integer
            Public AccLimit(SimEngine.MaxAxes - 1) As Double
            Public VelocityLimit(SimEngine.MaxAxes - 1) As Double
            Public CompositeAcc As Double
            Public CompositeVel As Double
            Public StopOnEmptyBuffer As Boolean
            Public SampleDistance As Double
        End Class

        Public Class PathIntplLookaheadStatus
            Public State As PathIntplLookaheadState
            Public RemainCommandCount As UInteger
            Public FreeBuffer As UInteger
            Public MaxBuffer As UInteger
        End Class

        Friend Sub New(Wmx As WMX3Api)
            Me.Wmx = Wmx
        End Sub

        Public Function CreatePathIntplLookaheadBuffer(Channel As Integer, Points As UInteger) As Integer
            Return WithEngine(Sub(E) E.Paths(Channel) = New SimPath With {.Capacity = Points}, False, Channel)
        End Function

        Public Function FreePathIntplLookaheadBuffer(Channel As Integer) As Integer
            Return WithEngine(Sub(E) E.Paths.Remove(Channel), True, Channel)
        End Function

        Public Function ClearPathIntplLookahead(Channel As Integer) As Integer
            Return WithEngine(Sub(E) E.Paths(Channel).Queue.Clear(), True, Channel)
        End Function

        Public Function SetPathIntplLookaheadConfiguration(Channel As Integer, Config As PathIntplLookaheadConfiguration) As Integer
            Return WithEngine(Sub(E) E.Paths(Channel).Config = Config, True, Channel)
        End Function

        Public Function AddPathIntplLookaheadCommand(Channel As Integer, Cmd As PathIntplLookaheadCommand) As Integer
            Dim Result As Integer = ErrorCode.None
            Dim Err = WithEngine(Sub(E)
                                     Dim P = E.Paths(Channel)
                                     If P.Queue.Count + Cmd.NumPoints > P.Capacity Then Result = ErrorCode.BufferFull : Return
                                     For Each Point In Cmd.Point
                                         P.Queue.Enqueue(Point)
                                     Next
                                 End Sub, True, Channel)
            Return If(Err <> ErrorCode.None, Err, Result)
        End Function

        Public Function StartPathIntplLookahead(Channel As Integer) As Integer
            Return WithEngine(Sub(E) E.Paths(Channel).State = PathIntplLookaheadState.Executing, True, Channel)
        End Function

        Public Function StopPathIntplLookahead(Channel As Integer) As Integer
            Return WithEngine(Sub(E) E.Paths(Channel).Halt(E), True, Channel)
        End Function

        ''' <summary>A channel without a buffer reports MaxBuffer 0.</summary>
        Public Function GetPathIntplLookaheadStatus(Channel As Integer, ByRef Status As PathIntplLookaheadStatus) As Integer
            If Status Is Nothing Then Status = New PathIntplLookaheadStatus
            Dim S = Status
            Return WithEngine(Sub(E)
                                  Dim P As SimPath = Nothing
                                  If Not E.Paths.TryGetValue(Channel, P) Then
                                      S.State = PathIntplLookaheadState.Idle : S.MaxBuffer = 0 : S.FreeBuffer = 0 : S.RemainCommandCount = 0
                                      Return
                                  End If
                                  S.State = P.State
                                  S.MaxBuffer = P.Capacity
                                  S.RemainCommandCount = CUInt(P.Queue.Count)
                                  S.FreeBuffer = P.Capacity - CUInt(P.Queue.Count)
                              End Sub, False, Channel)
        End Function

        Private Function WithEngine(Action As Action(Of SimEngine), NeedsBuffer As Boolean, Channel As Integer) As Integer
            Dim E = WMX3Api.Running(Wmx)
            If E Is Nothing Then Return ErrorCode.NotCommunicating
            SyncLock E.Lock
                If NeedsBuffer AndAlso Not E.Paths.ContainsKey(Channel) Then Return ErrorCode.BufferNotCreated
                Action(E)
            End SyncLock
            Return ErrorCode.None
        End Function
    End Class

    ''' <summary>One path channel of the simulated controller.</summary>
    Friend Class SimPath
        Public Capacity As UInteger
        Public Config As New AdvMotion.PathIntplLookaheadConfiguration
        Public ReadOnly Queue As New Queue(Of AdvMotion.PathIntplLookaheadCommandPoint)
        Public State As AdvMotion.PathIntplLookaheadState
        Private Current As SimMove
        Private SleepLeft As Double
        Private Elapsed As Double
        Private ReadOnly Outputs As New List(Of AdvMotion.SetOutputBitData)

        Public Sub Halt(E As SimEngine)
            If Current IsNot Nothing Then
                For Each i In Current.Axes
                    If E.Axes(i).Move Is Current Then E.StopAxis(i)
                Next
            End If
            Current = Nothing
            SleepLeft = 0
            Outputs.Clear()
            State = AdvMotion.PathIntplLookaheadState.Stopped
        End Sub

        Public Sub Cycle(E As SimEngine, Dt As Double)
            If State <> AdvMotion.PathIntplLookaheadState.Executing Then Return
            If Current IsNot Nothing Then
                Elapsed += Dt
                FireOutputs(E, Current.Travelled + Current.Speed * Dt)
                If Not Current.Done AndAlso Current.Axes.Any(Function(i) E.Axes(i).Move Is Current) Then Return
                FireOutputs(E, Double.MaxValue)
                Current = Nothing
            End If
            If SleepLeft > 0 Then SleepLeft -= Dt * 1000 : Return
            While Queue.Count > 0
                Dim P = Queue.Dequeue()
                Select Case P.Type
                    Case AdvMotion.PathIntplLookaheadSegmentType.Sleep
                        SleepLeft = P.Data_Sleep.Milliseconds
                        If SleepLeft > 0 Then Return
                    Case AdvMotion.PathIntplLookaheadSegmentType.SetOutputBit
                        If P.Data_SetOutputBit.Type = AdvMotion.PathIntplOutputType.Immediately Then
                            Fire(E, P.Data_SetOutputBit)
                        Else
                            Outputs.Add(P.Data_SetOutputBit)
                        End If
                    Case AdvMotion.PathIntplLookaheadSegmentType.Linear
                        Dim L = P.Data_Linear
                        Dim Speed As Double = If(P.SetSegmentCompositeVel, P.SegmentCompositeVel, Config.CompositeVel)
                        If E.CheckAxes(L.Axis.Take(L.AxisCount)) <> ErrorCode.None OrElse Speed <= 0 Then
                            Halt(E) : Return
                        End If
                        Current = E.StartMove(L.Axis.Take(L.AxisCount).ToArray, L.Target.Take(L.AxisCount).ToArray, Speed, OperationState.PathIntpl)
                        Elapsed = 0
                        FireOutputs(E, 0)
                        Return
                End Select
            End While
            If Config.StopOnEmptyBuffer Then State = AdvMotion.PathIntplLookaheadState.Idle
        End Sub

        ''' <summary>Sets the pending outputs whose offset the current segment has reached.</summary>
        Private Sub FireOutputs(E As SimEngine, Travelled As Double)
            If Current Is Nothing Then Return
            Dim Total As Double = If(Current.Speed > 0, Current.Length / Current.Speed * 1000, 0)
            For Each O In Outputs.ToArray
                Dim Reached As Boolean
                Select Case O.Type
                    Case AdvMotion.PathIntplOutputType.FromMotionStartPosition : Reached = Travelled >= O.TriggerValue
                    Case AdvMotion.PathIntplOutputType.FromMotionEndPosition : Reached = Current.Length - Travelled <= O.TriggerValue
                    Case AdvMotion.PathIntplOutputType.AFromMotionStartTime : Reached = Elapsed * 1000 >= O.TriggerValue
                    Case Else : Reached = Total - Elapsed * 1000 <= O.TriggerValue
                End Select
                If Reached OrElse Travelled = Double.MaxValue Then Fire(E, O) : Outputs.Remove(O)
            Next
        End Sub

        Private Sub Fire(E As SimEngine, O As AdvMotion.SetOutputBitData)
            If O.ByteAddress >= 0 AndAlso O.ByteAddress < SimEngine.IoSize AndAlso O.BitAddress >= 0 AndAlso O.BitAddress <= 7 Then
                E.WriteBit(True, O.ByteAddress, O.BitAddress, O.Value <> 0)
            End If
        End Sub
    End Class

End Namespace
