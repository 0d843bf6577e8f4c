' Turns one comma-separated program line into a command object by reading its first field as a
' keyword and choosing the matching command class. Each branch creates a fresh instance and passes
' it the whole line plus the Dispensing instance through ToObj, which does the real field parsing.
' The object comes back only when ToObj reports True. A failed parse and an unknown keyword both
' give Nothing, so callers get one null result for every rejected line.
Imports Garretor
Imports Garretor.Repository
Imports Garretor.VisionCore
Namespace PLCAP
Partial Public Class Dispensing
    ''' <summary>
    ''' The return type is Object because the branches produce unrelated command classes, so callers
    ''' must test or cast the result to use it. Dis comes in ByRef and is handed on unchanged to
    ''' whichever ToObj runs.
    ''' </summary>
    Public Shared Function DJ_SetStr(Str As String, ByRef Dis As Dispensing) As Object
        ' Only the first field picks the command. For example, Split("顶针移动,a,b", ",") gives three
        ' fields, Name(0) is "顶针移动", and that selects DJ_Move. The remaining fields are left for
        ' the chosen class to read from Str.
        Dim Name As String() = Split(Str, ",")
        ' This guard ends the call before Name(0) is indexed when the split yields no fields.
        If Name.Length = 0 Then Return Nothing
        ' The keyword is compared as a whole string, so any spaces or changed characters around it
        ' send the line to Case Else. If two cases could match, the first one listed wins.
        Select Case Name(0)
            Case "顶针"
                ' Each branch builds a new instance, so no command object is shared between parsed
                ' lines.
                Dim CM As New DJ_Init
                ' ToObj gets the full original line, keyword included, rather than only the fields
                ' after it. Its Boolean result is the only thing that decides between returning
                ' the object and returning Nothing.
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    ' A partly filled object from a failed ToObj is discarded here and never
                    ' reaches the caller.
                    Return Nothing
                End If
            Case "顶针速度设置"
                Dim CM As New DJ_SetMoveSelect
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针移动"
                Dim CM As New DJ_Move
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针开始"
                Dim CM As New DJ_Start
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            ' This keyword is matched exactly as written to create DJ_End. Saved programs must use
            ' the same text for this command.
            Case "定位结束"
                Dim CM As New DJ_End
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针直线"
                Dim CM As New DJ_Line
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针成组直线"
                Dim CM As New DJ_GroupLine
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针点胶"
                Dim CM As New DJ_Dot
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针延时"
                Dim CM As New DJ_Delay
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针激光_切除"
                Dim CM As New DJ_Actuate
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            ' This case takes two keywords: an entry from the resource string table at index 20126
            ' and the literal shown. Either one creates DJ_Out.
            Case Resources2.ResourceStrings.L3hoFlcqP6(20126), "顶针信号打开"
                Dim CM As New DJ_Out
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            ' This case also takes two keywords, the resource string at index 20136 and the
            ' literal, and either one creates DJ_In.
            Case Resources2.ResourceStrings.L3hoFlcqP6(20136), "顶针信号等待"
                Dim CM As New DJ_In
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针轴信号等待"
                Dim CM As New DJ_AxisWait
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针圆弧1"
                Dim CM As New DJ_Arc_Pass
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针圆弧2"
                Dim CM As New DJ_Arc_Cen
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针曲线"
                Dim CM As New DJ_Curve
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            ' This keyword has its own case and class, DJ_Curve_End, separate from the plain curve
            ' keyword above. The two strings must stay distinct for both commands to parse.
            Case "顶针曲线_成组"
                Dim CM As New DJ_Curve_End
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针圆环"
                Dim CM As New DJ_Annular
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针轴运行"
                Dim CM As New DJ_AxisRun
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针轴停止"
                Dim CM As New DJ_AxisStop
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针拍照"
                Dim CM As New DJ_Vision
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针视觉计算"
                Dim CM As New DJ_VisionCalculate
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针AOI"
                Dim CM As New DJ_AOI
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针测高"
                Dim CM As New DJ_Altimetry
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针动作"
                Dim CM As New DJ_Action
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针点数组"
                Dim CM As New DJ_Array
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针数组循环结束"
                Dim CM As New DJ_ArrayEnd
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            ' The GOTO keyword contains Latin letters, so with binary comparison its letter case
            ' must match exactly.
            Case "顶针GOTO"
                Dim CM As New DJ_Goto
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针延时等待"
                Dim CM As New DJ_Pause
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针计数器"
                Dim CM As New DJ_Counter
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针判断"
                Dim CM As New DJ_Judge
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            Case "顶针程序结束"
                Dim CM As New DJ_ProEnd
                If CM.ToObj(Str, Dis) = True Then
                    Return CM
                Else
                    Return Nothing
                End If
            ' An unrecognised keyword does nothing here and falls through to the shared Return
            ' Nothing below.
            Case Else

        End Select
        ' Only Case Else reaches this line, because every named case returns from inside its own
        ' branch.
        Return Nothing
    End Function

End Class
End Namespace
