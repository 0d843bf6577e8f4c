Namespace PLCAP
Partial Public Class Dispensing

    ''' <summary>The dispenser's number (its program and file number).</summary>
    Public iDMC As Integer
    ''' <summary>The manual-mode number the screens of this dispenser check (PlcController.Manual).</summary>
    Public ProgramNum As Integer
    ''' <summary>The sub-program being edited, and how many sub-programs there are.</summary>
    Public EditNum As Integer
    Public SubNo As Integer = 1
    ''' <summary>The rows in the program table being edited.</summary>
    Public TableRowsCount As Integer
    ''' <summary>Set when the program file changed on disk and must be read again.</summary>
    Public UpData As Boolean

    ''' <summary>The head's axes (of Wmx_ControlerBase.Card), its extra axes and its table kind.</summary>
    Public AxisX As Wmx_Axis
    Public AxisY As Wmx_Axis
    Public AxisZ As Wmx_Axis
    Public AxisExt As New List(Of Wmx_Axis)
    Public Mode As TableMode = TableMode.XYZ
    ''' <summary>The work origin in axis coordinates; step positions are relative to it.</summary>
    Public OriginPos As XYZPosition
    ''' <summary>Soft limits of a position relative to the origin.</summary>
    Public X_Min As Double = -1000
    Public X_Max As Double = 1000
    Public Y_Min As Double = -1000
    Public Y_Max As Double = 1000
    Public Z_Min As Double = -1000
    Public Z_Max As Double = 1000
    ''' <summary>The Z height to wait at between paths.</summary>
    Public WaitPos_Z As Double
    ''' <summary>The tools' offsets from the needle (needle, camera, height sensor...).</summary>
    Public MoveOffset As New MoveOffsetTable

    ''' <summary>The camera that looks at this head, by number (Camera.OrgX etc.), and its image.</summary>
    Public CameraNum As Integer
    Public Camera As Object

    ''' <summary>
    ''' A move request: Go_X/Go_Y/Go_Z in µm relative to the origin, Go_Type the kind of target
    ''' and Go_MoveOffsetSelect the tool whose offset applies. Go is raised last and cleared when
    ''' the move is done.
    ''' </summary>
    Public Go_X As Integer
    Public Go_Y As Integer
    Public Go_Z As Integer
    Public Go_Type As Integer
    Public Go_MoveOffsetSelect As Integer

    ''' <summary>True while the program runs; CurMark is the row (and fraction) it is at.</summary>
    Public Busy As Boolean
    Public CurMark As Double

    ''' <summary>
    ''' The tools' offsets by index: MoveOffset(i) is the X offset, MoveOffset.Y(i) and
    ''' MoveOffset.Z(i) the Y and Z offsets. Index 0 is the needle itself.
    ''' </summary>
    Public Class MoveOffsetTable
        Public Name As New List(Of String) From {"针头"}
        Public XList As New List(Of Double) From {0}
        Public YList As New List(Of Double) From {0}
        Public ZList As New List(Of Double) From {0}

        Default Public Property X(Index As Integer) As Double
            Get
                Return XList(Index)
            End Get
            Set(value As Double)
                XList(Index) = value
            End Set
        End Property

        Public Property Y(Index As Integer) As Double
            Get
                Return YList(Index)
            End Get
            Set(value As Double)
                YList(Index) = value
            End Set
        End Property

        Public Property Z(Index As Integer) As Double
            Get
                Return ZList(Index)
            End Get
            Set(value As Double)
                ZList(Index) = value
            End Set
        End Property
    End Class

End Class
End Namespace
