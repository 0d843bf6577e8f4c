' Declares, within the PlcController partial class, small holder classes, three event delegate
' signatures and a byte-backed run-state enumeration.
Imports System.Management
Imports Garretor.Repository
Imports Garretor.Logging
Imports Garretor.VisionCore
Namespace PLCAP
Partial Public Class PlcController

    Friend NotInheritable Class InitHelper
    End Class

    ''' <summary>
    ''' Text is a public mutable field and is Nothing until a caller assigns it.
    ''' </summary>
    Friend NotInheritable Class MessageHolder
        Public Text As String
    End Class

    ''' <summary>
    ''' Value is a public mutable field and is Nothing until a caller assigns it.
    ''' </summary>
    Friend NotInheritable Class DataHolder
        Public Value As String
    End Class

    Public Delegate Sub UserChageOutEventHandler(ByVal User As Module1._User, ByVal Mode As Module1.UserChageMode)
    Public Delegate Sub UserChageInEventHandler(ByVal User As Module1._User, ByVal Mode As Module1.UserChageMode)
    Public Delegate Sub MsconfigUpdataEventHandler(ByVal Msg As String)
    ''' <summary>
    ''' Members are numbered from zero in declaration order, so Run_Up_Wait is 0 and Run is 6;
    ''' reordering them changes every stored or compared numeric value.
    ''' </summary>
    Enum RunStateType As Byte
        Run_Up_Wait
        Run_Down_Wait
        Run_Wait
        Not_Home
        Manual
        Homeing
        Run
    End Enum

End Class
End Namespace
