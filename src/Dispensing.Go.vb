Namespace PLCAP
Partial Public Class Dispensing

    ''' <summary>Speed of a Go move (units per second).</summary>
    Public GoVel As Double = 50

    Private _Go As Boolean
    Private GoWatch As Threading.Timer

    ''' <summary>
    ''' Raising Go moves the head to the requested point: X/Y (and Z, except for a camera target,
    ''' Go_Type -2) go to OriginPos + Go_X/Go_Y/Go_Z µm + the offset of tool Go_MoveOffsetSelect.
    ''' Go clears itself when the axes are there; clearing it earlier stops them.
    ''' </summary>
    Public Property Go As Boolean
        Get
            Return _Go
        End Get
        Set(value As Boolean)
            If value = _Go Then Return
            _Go = value
            Dim Axes As Wmx_Axis() = GoAxes()
            If Not value Then
                For Each Axis As Wmx_Axis In Axes
                    If Axis.CmdRun Then Axis.Stop()
                Next
                Return
            End If
            Dim Targets As Double() = {OriginPos.X + Go_X / 1000 + MoveOffset(Go_MoveOffsetSelect),
                                       OriginPos.Y + Go_Y / 1000 + MoveOffset.Y(Go_MoveOffsetSelect),
                                       OriginPos.Z + Go_Z / 1000 + MoveOffset.Z(Go_MoveOffsetSelect)}
            For i As Integer = 0 To Axes.Length - 1
                If Not Axes(i).Move(Targets(i), GoVel) Then
                    Go = False
                    Return
                End If
            Next
            GoWatch = New Threading.Timer(Sub(State)
                                               If Not _Go OrElse GoAxes().All(Function(a) Not a.CmdRun AndAlso a.INP) Then
                                                   _Go = False
                                                   GoWatch.Dispose()
                                               End If
                                           End Sub, Nothing, 20, 20)
        End Set
    End Property

    ''' <summary>The axes a Go move drives: X and Y, and Z unless the target is a camera point.</summary>
    Private Function GoAxes() As Wmx_Axis()
        Return If(Go_Type = -2, {AxisX, AxisY}, {AxisX, AxisY, AxisZ})
    End Function

End Class
End Namespace
