' Declares the editor's shared types: a four-way direction enum, a structure of default spacing,
' timing and speed settings, an enum of point categories, and the Work delegate behind the host's
' AutoWork path generator.
Namespace PLCAP
Partial Public Class DisControl
    Inherits System.Windows.Forms.UserControl

    ' The editor's types, moved here from DJControl.12.vb (DJControl, the same editor under an
    ' older name, stays out of the build).

    Public Enum DirType As UShort
        上 = 0
        下 = 1
        左 = 2
        右 = 3
    End Enum

    Public Structure My_Default
        Public DotMaxWidth As Double
        Public DotMaxWidthFailover As Double
        Public LeftRight_Spare As Double
        Public TV_Spare As Double
        Public TV_Space As Double
        Public UV_Extend As Double
        Public Up_Spare As Double
        Public Down_Spare As Double
        Public IC_LeftRight_Spare As Double
        Public IC_UpDown_Spare As Double
        Public Extend As Double
        Public Shift As Double
        Public Ag_Time As Integer
        ''' <summary>
        ''' CAD_Auto gives its init step the Vel and DataInti held in DefaultValue's fields of these
        ''' names.
        ''' </summary>
        Public DispensingVel As Double
        Public PulseWidth As Double
        Public R_X_Offset As Double
        Public R_Y_Offset As Double
        Public R_R_Offset As Double
        Public DataInti As Dispensing.DataInit_Type
    End Structure

    ''' <summary>
    ''' 各个点位的类别
    ''' </summary>
    Public Enum Type As Integer
        Null = 0
        Vision = 1
        IC_PicoDot = 2
        IC_Pin = 3
        FPC_PicoDot = 4
        FPC_Pin = 5
        Ag_Dot = 6
        Ag_LineUP = 7
        Ag_LineDown = 8
        Ag_Line = 9
        TV = 10
        Eexternal = 11
    End Enum

    ''' <summary>
    ''' Takes no arguments and returns a Boolean; a host assigns one to AutoWork so that it writes
    ''' the program itself when the path type is Eexternal.
    ''' </summary>
    Public Delegate Function Work() As Boolean

End Class
End Namespace
