' Validates the DJ program in DJ_dbDataSet.DJ before it is used. DJ_SetStr first turns each row's
' DJ_Type into a command object. Those objects are then walked in row order while a small state
' machine tracks three things: whether the start/end switch is open (IsStart), whether a curve is
' open (IsCurve), and the current XY point. Row 0 must be a DJ_Init, and checking it also pairs
' every DJ_Array with its DJ_ArrayEnd by Num and tests how their row ranges relate. Any broken
' rule throws an ArgumentException, which the single Catch turns into ErrMsg, an optional message
' box and a False result. The two SysLanguage branches repeat the same rules, so a rule changed in
' one must be changed in the other.
Imports System.IO.Ports
Imports System.Windows.Forms.DataVisualization.Charting
Imports Kintai.QuintinVision
Imports KTVisionCSharp.AmTecVision
Imports System.Runtime.CompilerServices
Namespace PLCAP
Partial Public Class DJControl
    Inherits UserControl

    ''' <summary>
    ''' Returns True only when every row passes. On the first failure it stops, copies the exception
    ''' message into ErrMsg, shows it in an error box when ShowMsg is True, and returns False.
    ''' ErrMsg is not written on success, so callers should read it only after a False result.
    ''' Exceptions raised inside DJ_SetStr or GetCenter take the same path, because the Catch
    ''' accepts any Exception.
    ''' </summary>
    Private Function CheckDJProgram(ByVal ShowMsg As Boolean, ByRef ErrMsg As String) As Boolean
        ' Typed views of the row being checked, filled by DirectCast only after the matching
        ' TypeOf case has been chosen, so the casts cannot fail.
        Dim qSt As DJ_Start
        Dim qLine As DJ_Line
        Dim qGroupLine As DJ_GroupLine
        Dim qArc_Pass As DJ_Arc_Pass
        Dim qArc_Cen As DJ_Arc_Cen

        ' CurrentP holds the XY point where the last Start, Line, GroupLine or arc row ended, and
        ' serves as the start point passed to GetCenter for the next DJ_Arc_Pass. PassP and StartP
        ' receive that arc's pass point and its End_X/End_Y.
        Dim CurrentP As XYPosition = New XYPosition(), StartP As XYPosition = New XYPosition(), PassP As XYPosition = New XYPosition()
        Dim ArcP As ArcPass
        ' True from a DJ_Start row until the next DJ_End row. Path rows (Line, GroupLine, both
        ' arcs, curves) require it True, while single-step rows such as Dot, Move, Array and the
        ' vision rows require it False.
        Dim IsStart As Boolean = False

        ' Holds one command object per table row at the same index. It is resized once the row
        ' count is known.
        Dim DJStr(0) As Object
        ' Both lists are filled while the DJ_Init row is checked, from every DJ_Array and
        ' DJ_ArrayEnd anywhere in the program, so pairing and range tests finish before the row
        ' walk reaches those rows.
        Dim ArrayList As New List(Of DJ_Array)
        Dim ArrayEndList As New List(Of DJ_ArrayEnd)
        ' Counts DJ_Curve rows since the last DJ_Curve_End or DJ_Init. Any value above zero means
        ' a curve is open, which blocks almost every other command.
        Dim IsCurve As Integer
        Try

            ' The empty-table test runs first so that row 0 exists when the walk tests it for
            ' DJ_Init; only its message depends on SysLanguage.
            Select Case SysLanguage
                Case LanguageEnum.英文
                    If DJ_dbDataSet.DJ.Rows.Count = 0 Then
                        Throw New ArgumentException("Can't find any content.")
                    End If
                Case Else
                    If DJ_dbDataSet.DJ.Rows.Count = 0 Then
                        Throw New ArgumentException("找不到任何内容.")
                    End If
            End Select

            ' Sized to exactly one slot per row: 12 rows give indexes 0 to 11, so every row number
            ' in an error message is the zero-based table row.
            ReDim DJStr(DJ_dbDataSet.DJ.Rows.Count - 1)
            For RowsIndex As Integer = 0 To DJ_dbDataSet.DJ.Rows.Count - 1
                DJStr(RowsIndex) = DJ_SetStr(DJ_dbDataSet.DJ.Rows(RowsIndex).Item("DJ_Type"), Dis) '将数据库中的运行数据传入DJ_Data
            Next
            ' Both branches apply the same rules and differ only in a few message texts; an edit
            ' to one must be mirrored in the other.
            Select Case SysLanguage
                Case LanguageEnum.英文
                    ' Rows are checked strictly in order, and the first failure ends the whole
                    ' check; rows after it are never examined.
                    For i As Integer = 0 To DJStr.Count - 1
                        ' Row 0 must be DJ_Init. Because of this, any later case may read DJStr(i
                        ' - 1) without going below index 0. And evaluates both operands here,
                        ' which does no harm.
                        If i = 0 And TypeOf DJStr(i) IsNot DJ_Init Then
                            Throw New ArgumentException("第" & i & "行非初始化")
                        End If
                        ' Select Case True runs the first Case whose TypeOf test holds, so each
                        ' row is handled by exactly one branch. Any type not listed reaches Case
                        ' Else and is rejected.
                        Select Case True
                            Case TypeOf DJStr(i) Is DJ_Init
                                ' DJ_Init is accepted only at row 0; a second one anywhere later
                                ' throws.
                                If i > 0 Then Throw New ArgumentException("第" & i & "行有多余激活初始化参数")
                                ' The lists are rebuilt from the whole program, rows 1 to the end,
                                ' rather than only the rows seen so far.
                                ArrayList.Clear()
                                ArrayEndList.Clear()
                                ' First pass collects every DJ_ArrayEnd before any DJ_Array is
                                ' handled, because each DJ_Array looks up its end row when it is
                                ' processed.
                                For j As Integer = 1 To DJStr.Count - 1
                                    If TypeOf DJStr(j) Is DJ_ArrayEnd Then
                                        Dim ArrayEnd As DJ_ArrayEnd
                                        ArrayEnd = CType(DJStr(j), DJ_ArrayEnd)
                                        ' Two end rows with the same Num throw, so a Num
                                        ' identifies at most one end row.
                                        For a As Integer = 0 To ArrayEndList.Count - 1
                                            If ArrayEndList(a).Num = ArrayEnd.Num Then
                                                Throw New ArgumentException("第" & j & "行阵列结束参数重复")
                                            Else
                                                Continue For
                                            End If
                                        Next
                                        ' Stores the end row's own index on it so a matching
                                        ' DJ_Array can copy it as End_Line.
                                        ArrayEnd.Start_line = j
                                        ArrayEndList.Add(ArrayEnd)
                                    End If
                                Next
                                ' Second pass over DJ_Array rows; j is a Long here and becomes
                                ' Start_line below.
                                For j As Long = 1 To DJStr.Count - 1
                                    If TypeOf DJStr(j) Is DJ_Array Then
                                        Dim Array As DJ_Array
                                        Array = CType(DJStr(j), DJ_Array)
                                        ' Two DJ_Array rows sharing a Num throw, so pairing by Num
                                        ' is unambiguous.
                                        For l As Integer = 0 To ArrayList.Count - 1
                                            If ArrayList(l).Num = Array.Num Then
                                                Throw New ArgumentException("第" & j & "行阵列参数重复")
                                            Else
                                                Continue For
                                            End If
                                        Next
                                        ' Guard before adding. With two end rows, a third DJ_Array
                                        ' finds ArrayList.Count = 2 >= 2 and throws, so the arrays
                                        ' can never outnumber the ends.
                                        If ArrayList.Count >= ArrayEndList.Count Then
                                            Throw New ArgumentException("第" & j & "行阵列数量错误")
                                        End If
                                        If ArrayEndList.Count > 0 Then
                                            ' Linear search for the end row with the same Num; the
                                            ' first match supplies End_Line. Reaching the last
                                            ' entry without a match throws, so every kept DJ_Array
                                            ' has an end row.
                                            For l As Integer = 0 To ArrayEndList.Count - 1
                                                If ArrayEndList(l).Num = Array.Num Then
                                                    Array.End_Line = ArrayEndList(l).Start_line
                                                    Exit For
                                                Else
                                                    If l = ArrayEndList.Count - 1 Then
                                                        Throw New ArgumentException("第" & j & "行找不到阵列结束参数")
                                                    Else
                                                        Continue For
                                                    End If
                                                End If
                                            Next
                                        Else
                                            Throw New ArgumentException("第" & j & "行找不到阵列结束参数")
                                        End If
                                        ' Start_line is the DJ_Array's own row. Each of X_Count,
                                        ' Y_Count and Z_Count is then lowered by one before the
                                        ' entry is kept, so a count of 3 becomes 2.
                                        Array.Start_line = j
                                        Array.X_Count -= 1
                                        Array.Y_Count -= 1
                                        Array.Z_Count -= 1
                                        ArrayList.Add(Array)
                                    End If
                                Next
                                ' Equal counts, unique Nums on both sides, and a match for every
                                ' DJ_Array together mean each DJ_ArrayEnd pairs with exactly one
                                ' DJ_Array. An end whose Num no array uses leaves the counts
                                ' unequal and throws here.
                                If ArrayList.Count <> ArrayEndList.Count Then
                                    Throw New ArgumentException("阵列数量错误")
                                End If
                                ' Each array covers rows Start_line to End_Line. Every pair is
                                ' tested, with ii compared against all earlier entries and then
                                ' all later ones.
                                If ArrayList.Count > 1 Then
                                    For ii As Integer = 0 To ArrayList.Count - 1
                                        If ii > 0 Then
                                            For ii2 As Integer = 0 To ii - 1
                                                Select Case True
                                                    ' Applies when ii starts first: the pair passes only
                                                    ' if ii's end lies before the other's start or after
                                                    ' the other's end. Ranges 1–5 and 3–8 cross: 5 is
                                                    ' past 3 but not past 8, so this throws. Ranges 1–10
                                                    ' with 3–5, and 1–2 with 3–5, both pass.
                                                    Case ArrayList(ii).Start_line < ArrayList(ii2).Start_line AndAlso Not ((ArrayList(ii).End_Line < ArrayList(ii2).Start_line AndAlso ArrayList(ii).End_Line < ArrayList(ii2).End_Line) Or (ArrayList(ii).End_Line > ArrayList(ii2).Start_line AndAlso ArrayList(ii).End_Line > ArrayList(ii2).End_Line))
                                                        Throw New ArgumentException("第" & ArrayList(ii).Start_line & ",结束于" & ArrayList(ii).End_Line & ",不允许阵列行数之间包含关系")
                                                    ' Applies when ii starts later: the pair passes if
                                                    ' ii's end lies after the other's start, whether
                                                    ' inside it or past its end. So 3–5 inside 1–10
                                                    ' passes, and a crossing such as 3–8 against 1–5
                                                    ' also passes here but throws when 1–5 is ii. For
                                                    ' ranges that end after they start, nested and
                                                    ' disjoint ranges are accepted and crossing ones
                                                    ' throw.
                                                    Case ArrayList(ii).Start_line > ArrayList(ii2).Start_line AndAlso Not ((ArrayList(ii).End_Line > ArrayList(ii2).Start_line AndAlso ArrayList(ii).End_Line > ArrayList(ii2).End_Line) Or (ArrayList(ii).End_Line > ArrayList(ii2).Start_line AndAlso ArrayList(ii).End_Line < ArrayList(ii2).End_Line))
                                                        Throw New ArgumentException("第" & ArrayList(ii).Start_line & ",结束于" & ArrayList(ii).End_Line & ",不允许阵列行数之间包含关系")
                                                End Select
                                            Next
                                        End If
                                        ' The same two tests run against later entries, so each
                                        ' pair is tested twice, once with each range as ii. That
                                        ' guarantees the first case sees every crossing whatever
                                        ' the list order.
                                        If ii < ArrayList.Count - 1 Then
                                            For ii3 As Integer = ii + 1 To ArrayList.Count - 1
                                                Select Case True
                                                    Case ArrayList(ii).Start_line < ArrayList(ii3).Start_line AndAlso Not ((ArrayList(ii).End_Line < ArrayList(ii3).Start_line AndAlso ArrayList(ii).End_Line < ArrayList(ii3).End_Line) Or (ArrayList(ii).End_Line > ArrayList(ii3).Start_line AndAlso ArrayList(ii).End_Line > ArrayList(ii3).End_Line))
                                                        Throw New ArgumentException("第" & ArrayList(ii).Start_line & ",结束于" & ArrayList(ii).End_Line & ",不允许阵列行数之间包含关系")
                                                    Case ArrayList(ii).Start_line > ArrayList(ii3).Start_line AndAlso Not ((ArrayList(ii).End_Line > ArrayList(ii3).Start_line AndAlso ArrayList(ii).End_Line > ArrayList(ii3).End_Line) Or (ArrayList(ii).End_Line > ArrayList(ii3).Start_line AndAlso ArrayList(ii).End_Line < ArrayList(ii3).End_Line))
                                                        Throw New ArgumentException("第" & ArrayList(ii).Start_line & ",结束于" & ArrayList(ii).End_Line & ",不允许阵列行数之间包含关系")
                                                End Select
                                            Next
                                        End If
                                    Next

                                End If

                                ' These clears run as soon as row 0 passes, so they happen even
                                ' when a later row then fails.
                                njControl.Clear()
                                BlueTootControl.Clear()
                                ' The open-curve count starts from zero at the head of the
                                ' program.
                                IsCurve = 0
                            ' Setting move speed and acceleration, and plain Move rows, are
                            ' refused while the switch is open.
                            Case TypeOf DJStr(i) Is DJ_SetMoveSelect
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射打开时不可运行设置移动速度和加速度")  '运行中不可 
                                End If
                            Case TypeOf DJStr(i) Is DJ_Move
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射打开时不可运行移动指令")  '运行中不可 
                                End If
                            ' Opening is refused when the switch is already open or a curve is
                            ' open. The start XY becomes CurrentP, the first start point a
                            ' following DJ_Arc_Pass will use.
                            Case TypeOf DJStr(i) Is DJ_Start
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行不可重复打开点射开关")  '已经打开则不继续打开
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                IsStart = True
                                qSt = DirectCast(DJStr(i), DJ_Start)
                                CurrentP.X = qSt.X
                                CurrentP.Y = qSt.Y
                            ' Closing requires no open curve. A DJ_End while already closed is
                            ' accepted and simply leaves IsStart False.
                            Case TypeOf DJStr(i) Is DJ_End
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                IsStart = False
                            ' Path rows need an open switch and cannot be the last row. i + 2 >
                            ' Count holds only for the last index; with 6 rows, i = 5 gives 7 > 6.
                            ' The line's target XY becomes CurrentP.
                            Case TypeOf DJStr(i) Is DJ_Line
                                If Not IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射已经关闭时不可运行直线插补")  '已经关闭则不可运行直线插补
                                End If
                                If i + 2 > DJStr.Count Then
                                    Throw New ArgumentException("第" & i & "行单点运行没有终点")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                qLine = DirectCast(DJStr(i), DJ_Line)
                                CurrentP.X = qLine.X
                                CurrentP.Y = qLine.Y
                            ' Same rules as DJ_Line. CurrentP becomes the group's end point
                            ' shifted by Extend_F on X and Extend_R on Y, so END_X 100 with
                            ' Extend_F 2 gives X = 102.
                            Case TypeOf DJStr(i) Is DJ_GroupLine
                                If Not IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射已经关闭时不可运行组直线插补")
                                End If
                                If i + 2 > DJStr.Count Then
                                    Throw New ArgumentException("第" & i & "行单点运行没有终点")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                qGroupLine = DirectCast(DJStr(i), DJ_GroupLine)
                                CurrentP.X = qGroupLine.END_X + qGroupLine.Extend_F
                                CurrentP.Y = qGroupLine.END_Y + qGroupLine.Extend_R
                            ' Single points are refused while the switch is open.
                            Case TypeOf DJStr(i) Is DJ_Dot
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射打开时不可运行单点")
                                End If
                            ' Delay, Actuate, Out, In and AxisWait are allowed in either switch
                            ' state; only an open curve blocks them.
                            Case TypeOf DJStr(i) Is DJ_Delay
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            Case TypeOf DJStr(i) Is DJ_Actuate
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            Case TypeOf DJStr(i) Is DJ_Out
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            Case TypeOf DJStr(i) Is DJ_In
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            Case TypeOf DJStr(i) Is DJ_AxisWait
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            ' The arc's start (CurrentP, where the previous path row ended), pass
                            ' point and end point go to GetCenter, which must return True. A False
                            ' result throws, and its text says the three points must not lie on
                            ' one line. The end point then becomes CurrentP for the next row.
                            Case TypeOf DJStr(i) Is DJ_Arc_Pass
                                If Not IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射已经关闭时不可运行经过弧插补")
                                End If
                                If i + 2 > DJStr.Count Then
                                    Throw New ArgumentException("第" & i & "行单点运行没有终点")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                qArc_Pass = DirectCast(DJStr(i), DJ_Arc_Pass)
                                PassP.X = qArc_Pass.Pass_X
                                PassP.Y = qArc_Pass.Pass_Y
                                StartP.X = qArc_Pass.End_X
                                StartP.Y = qArc_Pass.End_Y
                                If Not GetCenter(CurrentP, PassP, StartP, ArcP) Then
                                    Throw New ArgumentException("第" & i & "行经过弧起点,经过点,终点不得在同一线上")
                                End If
                                CurrentP.X = qArc_Pass.End_X
                                CurrentP.Y = qArc_Pass.End_Y
                            ' A centre-defined arc only moves CurrentP to End_X/End_Y; no geometry
                            ' is tested for it here.
                            Case TypeOf DJStr(i) Is DJ_Arc_Cen
                                If Not IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射已经关闭时不可运行圆心弧插补")
                                End If
                                If i + 2 > DJStr.Count Then
                                    Throw New ArgumentException("第" & i & "行单点运行没有终点")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                qArc_Cen = DirectCast(DJStr(i), DJ_Arc_Cen)
                                CurrentP.X = qArc_Cen.End_X
                                CurrentP.Y = qArc_Cen.End_Y
                            ' Needs an open switch and a following row. IsCurve rises by one
                            ' without being tested first, so two DJ_Curve rows in a row leave it
                            ' at 2.
                            Case TypeOf DJStr(i) Is DJ_Curve
                                If Not IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射已经关闭时不可运行曲线")
                                End If
                                If i + 2 > DJStr.Count Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                IsCurve += 1
                            ' Resets IsCurve to 0 whatever its value, closing every open DJ_Curve
                            ' at once. It also needs an open switch and cannot be the last row.
                            Case TypeOf DJStr(i) Is DJ_Curve_End
                                If Not IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射已经关闭时不可运行曲线")
                                End If
                                If i + 2 > DJStr.Count Then
                                    Throw New ArgumentException("第" & i & "行单点运行没有终点")
                                End If
                                Dim qCurve_End As DJ_Curve_End
                                qCurve_End = DirectCast(DJStr(i), DJ_Curve_End)
                                IsCurve = 0
                            ' Annular, Vision, VisionCalculate, AOI, Altimetry and Action rows run
                            ' only while the switch is closed and no curve is open.
                            Case TypeOf DJStr(i) Is DJ_Annular
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行画圈指令")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If

                            ' Axis rows work in either switch state but need at least one entry in
                            ' Dis.AxisExt; an empty collection throws.
                            Case TypeOf DJStr(i) Is DJ_AxisRun
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                If Dis.AxisExt.Count = 0 Then
                                    Throw New ArgumentException("第" & i & "行轴仪未连接")
                                End If

                            Case TypeOf DJStr(i) Is DJ_AxisStop
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                If Dis.AxisExt.Count = 0 Then
                                    Throw New ArgumentException("第" & i & "行轴仪未连接")
                                End If

                            Case TypeOf DJStr(i) Is DJ_Vision
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行视觉取点")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            Case TypeOf DJStr(i) Is DJ_VisionCalculate
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行视觉标定计算")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If

                            Case TypeOf DJStr(i) Is DJ_AOI
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行视觉放胶计算")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If

                            Case TypeOf DJStr(i) Is DJ_Altimetry
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数测高")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            Case TypeOf DJStr(i) Is DJ_Action
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行Action")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            ' A DJ_Array must sit outside any open switch or curve. DJStr(i - 1)
                            ' is safe because row 0 is always the DJ_Init.
                            Case TypeOf DJStr(i) Is DJ_Array

                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行阵列指令")
                                End If


                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If

                                ' The row before an array must not be an opening or a path row.
                                If TypeOf DJStr(i - 1) Is DJ_Start Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时上一行不可为打开指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_Line Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时上一行不可为直线插补指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_GroupLine Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时上一行不可为组直线指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_Arc_Cen Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时上一行不可为圆心弧指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_Arc_Pass Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时上一行不可为圆心弧指令")
                                End If
                                ' An array cannot be the last row; this also keeps DJStr(i + 1) in
                                ' range for the tests below.
                                If i = DJStr.Length - 1 Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时下一行不可为空")
                                End If
                                If TypeOf DJStr(i + 1) Is DJ_Line Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时下一行不可为直线插补指令")
                                End If
                                If TypeOf DJStr(i + 1) Is DJ_GroupLine Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时下一行不可为组直线指令")
                                End If
                                If TypeOf DJStr(i + 1) Is DJ_Arc_Cen Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时下一行不可为圆心弧指令")
                                End If
                                If TypeOf DJStr(i + 1) Is DJ_Arc_Pass Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时下一行不可为圆心弧指令")
                                End If
                                ' An array must have a body, so its next row cannot be an end row.
                                If TypeOf DJStr(i + 1) Is DJ_ArrayEnd Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时下一行不可为阵列结束指令")
                                End If
                            ' Same guards for the end row, looking back at the array body's last
                            ' row.
                            Case TypeOf DJStr(i) Is DJ_ArrayEnd

                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行阵列指令")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If

                                If TypeOf DJStr(i - 1) Is DJ_Start Then
                                    Throw New ArgumentException("第" & i & "行运行阵列结束指令时上一行不可为打开指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_Line Then
                                    Throw New ArgumentException("第" & i & "行运行阵列结束指令时上一行不可为直线插补指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_GroupLine Then
                                    Throw New ArgumentException("第" & i & "行运行阵列结束指令时上一行不可为组直线指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_Arc_Cen Then
                                    Throw New ArgumentException("第" & i & "行运行阵列结束指令时上一行不可为圆心弧指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_Arc_Pass Then
                                    Throw New ArgumentException("第" & i & "行运行阵列结束指令时上一行不可为圆心弧指令")
                                End If
                                ' A DJ_Array right before this end would mean an empty body, seen
                                ' from the end side.
                                If TypeOf DJStr(i - 1) Is DJ_Array Then
                                    Throw New ArgumentException("第" & i & "行运行阵列结束指令时上一行不可为阵列指令")
                                End If

                                ' The next-row tests run only when a row follows, because a
                                ' DJ_ArrayEnd may be the final row.
                                If i < DJStr.Length - 1 Then
                                    If TypeOf DJStr(i + 1) Is DJ_Line Then
                                        Throw New ArgumentException("第" & i & "行运行阵列结束指令时下一行不可为直线插补指令")
                                    End If
                                    If TypeOf DJStr(i + 1) Is DJ_GroupLine Then
                                        Throw New ArgumentException("第" & i & "行运行阵列结束指令时下一行不可为组直线指令")
                                    End If
                                    If TypeOf DJStr(i + 1) Is DJ_Arc_Cen Then
                                        Throw New ArgumentException("第" & i & "行运行阵列结束指令时下一行不可为圆心弧指令")
                                    End If
                                    If TypeOf DJStr(i + 1) Is DJ_Arc_Pass Then
                                        Throw New ArgumentException("第" & i & "行运行阵列结束指令时下一行不可为圆心弧指令")
                                    End If

                                End If
                            ' Any object DJ_SetStr returns that matches none of the cases above
                            ' makes the program invalid.
                            Case Else
                                Throw New ArgumentException("第" & i & "行无法识别的指令")
                        End Select
                    Next
                    ' After the walk, a switch or curve still open throws. The message cites
                    ' Rows.Count - 1, the last row, because no single row is at fault.
                    If IsStart Then Throw New ArgumentException("第" & DJ_dbDataSet.DJ.Rows.Count - 1 & "行点射未关闭")
                    If IsCurve > 0 Then Throw New ArgumentException("第" & DJ_dbDataSet.DJ.Rows.Count - 1 & "行点射未关闭")

                ' This branch applies the same rules. Its texts differ only for the DJ_Curve
                ' last-row test and the final open-curve test, and the traces below follow this
                ' branch.
                Case Else
                    For i As Integer = 0 To DJStr.Count - 1
                        ' A program whose first row is, for example, a DJ_Delay fails here at row
                        ' 0 before any case runs.
                        If i = 0 And TypeOf DJStr(i) IsNot DJ_Init Then
                            Throw New ArgumentException("第" & i & "行非初始化")
                        End If
                        Select Case True
                            Case TypeOf DJStr(i) Is DJ_Init
                                ' Any DJ_Init after row 0 lands here and throws, so the array
                                ' lists are built exactly once per check.
                                If i > 0 Then Throw New ArgumentException("第" & i & "行有多余激活初始化参数")
                                ArrayList.Clear()
                                ArrayEndList.Clear()
                                ' Example program: 0 Init, 1 Array Num 1, 2 Dot, 3 ArrayEnd Num 1.
                                ' This pass records the end with Start_line 3.
                                For j As Integer = 1 To DJStr.Count - 1
                                    If TypeOf DJStr(j) Is DJ_ArrayEnd Then
                                        Dim ArrayEnd As DJ_ArrayEnd
                                        ArrayEnd = CType(DJStr(j), DJ_ArrayEnd)
                                        For a As Integer = 0 To ArrayEndList.Count - 1
                                            If ArrayEndList(a).Num = ArrayEnd.Num Then
                                                Throw New ArgumentException("第" & j & "行阵列结束参数重复")
                                            Else
                                                Continue For
                                            End If
                                        Next
                                        ArrayEnd.Start_line = j
                                        ArrayEndList.Add(ArrayEnd)
                                    End If
                                Next
                                ' In the same example, row 1's array finds no earlier Num 1, and
                                ' ArrayList.Count 0 is below 1. It matches the end and is kept
                                ' with Start_line 1 and End_Line 3.
                                For j As Long = 1 To DJStr.Count - 1
                                    If TypeOf DJStr(j) Is DJ_Array Then
                                        Dim Array As DJ_Array
                                        Array = CType(DJStr(j), DJ_Array)
                                        For l As Integer = 0 To ArrayList.Count - 1
                                            If ArrayList(l).Num = Array.Num Then
                                                Throw New ArgumentException("第" & j & "行阵列参数重复")
                                            Else
                                                Continue For
                                            End If
                                        Next
                                        ' With no end rows at all, the first DJ_Array already
                                        ' fails here, since 0 >= 0.
                                        If ArrayList.Count >= ArrayEndList.Count Then
                                            Throw New ArgumentException("第" & j & "行阵列数量错误")
                                        End If
                                        If ArrayEndList.Count > 0 Then
                                            ' Searches the recorded ends for the same Num; a miss
                                            ' on the final entry throws.
                                            For l As Integer = 0 To ArrayEndList.Count - 1
                                                If ArrayEndList(l).Num = Array.Num Then
                                                    Array.End_Line = ArrayEndList(l).Start_line
                                                    Exit For
                                                Else
                                                    If l = ArrayEndList.Count - 1 Then
                                                        Throw New ArgumentException("第" & j & "行找不到阵列结束参数")
                                                    Else
                                                        Continue For
                                                    End If
                                                End If
                                            Next
                                        Else
                                            Throw New ArgumentException("第" & j & "行找不到阵列结束参数")
                                        End If
                                        ' The kept entry carries its own row plus counts one lower
                                        ' than the row held, as in the English branch.
                                        Array.Start_line = j
                                        Array.X_Count -= 1
                                        Array.Y_Count -= 1
                                        Array.Z_Count -= 1
                                        ArrayList.Add(Array)
                                    End If
                                Next
                                ' In the one-array example both lists hold one entry, so this
                                ' passes, and the range test is skipped because it needs at least
                                ' two arrays.
                                If ArrayList.Count <> ArrayEndList.Count Then
                                    Throw New ArgumentException("阵列数量错误")
                                End If
                                If ArrayList.Count > 1 Then
                                    ' Example with arrays on rows 1–4 and 2–6: for ii = 0 against
                                    ' ii3 = 1, start 1 < 2 and end 4 falls between 2 and 6, so the
                                    ' crossing throws.
                                    For ii As Integer = 0 To ArrayList.Count - 1
                                        If ii > 0 Then
                                            For ii2 As Integer = 0 To ii - 1
                                                Select Case True
                                                    Case ArrayList(ii).Start_line < ArrayList(ii2).Start_line AndAlso Not ((ArrayList(ii).End_Line < ArrayList(ii2).Start_line AndAlso ArrayList(ii).End_Line < ArrayList(ii2).End_Line) Or (ArrayList(ii).End_Line > ArrayList(ii2).Start_line AndAlso ArrayList(ii).End_Line > ArrayList(ii2).End_Line))
                                                        Throw New ArgumentException("第" & ArrayList(ii).Start_line & ",结束于" & ArrayList(ii).End_Line & ",不允许阵列行数之间包含关系")
                                                    Case ArrayList(ii).Start_line > ArrayList(ii2).Start_line AndAlso Not ((ArrayList(ii).End_Line > ArrayList(ii2).Start_line AndAlso ArrayList(ii).End_Line > ArrayList(ii2).End_Line) Or (ArrayList(ii).End_Line > ArrayList(ii2).Start_line AndAlso ArrayList(ii).End_Line < ArrayList(ii2).End_Line))
                                                        Throw New ArgumentException("第" & ArrayList(ii).Start_line & ",结束于" & ArrayList(ii).End_Line & ",不允许阵列行数之间包含关系")
                                                End Select
                                            Next
                                        End If
                                        If ii < ArrayList.Count - 1 Then
                                            For ii3 As Integer = ii + 1 To ArrayList.Count - 1
                                                Select Case True
                                                    ' Nested example: ranges 1–10 and 3–5 pass here
                                                    ' because end 10 lies beyond both 3 and 5.
                                                    Case ArrayList(ii).Start_line < ArrayList(ii3).Start_line AndAlso Not ((ArrayList(ii).End_Line < ArrayList(ii3).Start_line AndAlso ArrayList(ii).End_Line < ArrayList(ii3).End_Line) Or (ArrayList(ii).End_Line > ArrayList(ii3).Start_line AndAlso ArrayList(ii).End_Line > ArrayList(ii3).End_Line))
                                                        Throw New ArgumentException("第" & ArrayList(ii).Start_line & ",结束于" & ArrayList(ii).End_Line & ",不允许阵列行数之间包含关系")
                                                    Case ArrayList(ii).Start_line > ArrayList(ii3).Start_line AndAlso Not ((ArrayList(ii).End_Line > ArrayList(ii3).Start_line AndAlso ArrayList(ii).End_Line > ArrayList(ii3).End_Line) Or (ArrayList(ii).End_Line > ArrayList(ii3).Start_line AndAlso ArrayList(ii).End_Line < ArrayList(ii3).End_Line))
                                                        Throw New ArgumentException("第" & ArrayList(ii).Start_line & ",结束于" & ArrayList(ii).End_Line & ",不允许阵列行数之间包含关系")
                                                End Select
                                            Next
                                        End If
                                    Next

                                End If

                                ' The clears run once row 0 and the array pairing have passed.
                                njControl.Clear()
                                BlueTootControl.Clear()
                                IsCurve = 0
                            ' Move setup and Move rows are single-step commands, so an open switch
                            ' rejects them.
                            Case TypeOf DJStr(i) Is DJ_SetMoveSelect
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射打开时不可运行设置移动速度和加速度")  '运行中不可 
                                End If
                            Case TypeOf DJStr(i) Is DJ_Move
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射打开时不可运行移动指令")  '运行中不可 
                                End If
                            ' Example: a Start at (10, 20) opens the switch and sets CurrentP to
                            ' (10, 20).
                            Case TypeOf DJStr(i) Is DJ_Start
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行不可重复打开点射开关")  '已经打开则不继续打开
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                IsStart = True
                                qSt = DirectCast(DJStr(i), DJ_Start)
                                CurrentP.X = qSt.X
                                CurrentP.Y = qSt.Y
                            ' An End inside an open curve throws. Otherwise it always closes, even
                            ' if the switch was not open.
                            Case TypeOf DJStr(i) Is DJ_End
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                IsStart = False
                            ' Example with rows Init, Start, Line, End: the Line at i = 2 gives 2
                            ' + 2 = 4, not above 4, so it passes. The same Line at i = 3 would
                            ' throw.
                            Case TypeOf DJStr(i) Is DJ_Line
                                If Not IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射已经关闭时不可运行直线插补")  '已经关闭则不可运行直线插补
                                End If
                                If i + 2 > DJStr.Count Then
                                    Throw New ArgumentException("第" & i & "行单点运行没有终点")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                qLine = DirectCast(DJStr(i), DJ_Line)
                                CurrentP.X = qLine.X
                                CurrentP.Y = qLine.Y
                            ' The group's end point is shifted by the two extension fields before
                            ' becoming the start for any following arc.
                            Case TypeOf DJStr(i) Is DJ_GroupLine
                                If Not IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射已经关闭时不可运行组直线插补")
                                End If
                                If i + 2 > DJStr.Count Then
                                    Throw New ArgumentException("第" & i & "行单点运行没有终点")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                qGroupLine = DirectCast(DJStr(i), DJ_GroupLine)
                                CurrentP.X = qGroupLine.END_X + qGroupLine.Extend_F
                                CurrentP.Y = qGroupLine.END_Y + qGroupLine.Extend_R
                            ' Single points belong outside a Start/End section.
                            Case TypeOf DJStr(i) Is DJ_Dot
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射打开时不可运行单点")
                                End If
                            ' These five row kinds pass in either switch state as long as no curve
                            ' is open.
                            Case TypeOf DJStr(i) Is DJ_Delay
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            Case TypeOf DJStr(i) Is DJ_Actuate
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            Case TypeOf DJStr(i) Is DJ_Out
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            Case TypeOf DJStr(i) Is DJ_In
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            Case TypeOf DJStr(i) Is DJ_AxisWait
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            ' Example: after a Start at (0, 0), an arc with pass (5, 5) and end
                            ' (10, 0) sends those three points to GetCenter in that order.
                            ' CurrentP then becomes (10, 0).
                            Case TypeOf DJStr(i) Is DJ_Arc_Pass
                                If Not IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射已经关闭时不可运行经过弧插补")
                                End If
                                If i + 2 > DJStr.Count Then
                                    Throw New ArgumentException("第" & i & "行单点运行没有终点")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                qArc_Pass = DirectCast(DJStr(i), DJ_Arc_Pass)
                                PassP.X = qArc_Pass.Pass_X
                                PassP.Y = qArc_Pass.Pass_Y
                                StartP.X = qArc_Pass.End_X
                                StartP.Y = qArc_Pass.End_Y
                                If Not GetCenter(CurrentP, PassP, StartP, ArcP) Then
                                    Throw New ArgumentException("第" & i & "行经过弧起点,经过点,终点不得在同一线上")
                                End If
                                CurrentP.X = qArc_Pass.End_X
                                CurrentP.Y = qArc_Pass.End_Y
                            ' Only the arc's end point is carried forward; the centre is not
                            ' checked.
                            Case TypeOf DJStr(i) Is DJ_Arc_Cen
                                If Not IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射已经关闭时不可运行圆心弧插补")
                                End If
                                If i + 2 > DJStr.Count Then
                                    Throw New ArgumentException("第" & i & "行单点运行没有终点")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                qArc_Cen = DirectCast(DJStr(i), DJ_Arc_Cen)
                                CurrentP.X = qArc_Cen.End_X
                                CurrentP.Y = qArc_Cen.End_Y
                            ' Here the last-row test reports the no-end-point text. IsCurve is
                            ' incremented, so nested DJ_Curve rows stack up.
                            Case TypeOf DJStr(i) Is DJ_Curve
                                If Not IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射已经关闭时不可运行曲线")
                                End If
                                If i + 2 > DJStr.Count Then
                                    Throw New ArgumentException("第" & i & "行单点运行没有终点")
                                End If
                                IsCurve += 1
                            ' One Curve_End clears the whole IsCurve count, however many DJ_Curve
                            ' rows came before.
                            Case TypeOf DJStr(i) Is DJ_Curve_End
                                If Not IsStart Then
                                    Throw New ArgumentException("第" & i & "行点射已经关闭时不可运行曲线")
                                End If
                                If i + 2 > DJStr.Count Then
                                    Throw New ArgumentException("第" & i & "行单点运行没有终点")
                                End If
                                Dim qCurve_End As DJ_Curve_End
                                qCurve_End = DirectCast(DJStr(i), DJ_Curve_End)
                                IsCurve = 0
                            ' Drawing a circle requires the switch closed and no open curve.
                            Case TypeOf DJStr(i) Is DJ_Annular
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行画圈指令")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If

                            ' An empty Dis.AxisExt rejects any axis run or stop row.
                            Case TypeOf DJStr(i) Is DJ_AxisRun
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                If Dis.AxisExt.Count = 0 Then
                                    Throw New ArgumentException("第" & i & "行轴仪未连接")
                                End If

                            Case TypeOf DJStr(i) Is DJ_AxisStop
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                                If Dis.AxisExt.Count = 0 Then
                                    Throw New ArgumentException("第" & i & "行轴仪未连接")
                                End If

                            ' Vision and calibration rows are single-step, so an open switch or
                            ' open curve rejects them.
                            Case TypeOf DJStr(i) Is DJ_Vision
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行视觉取点")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            Case TypeOf DJStr(i) Is DJ_VisionCalculate
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行视觉标定计算")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If

                            ' AOI, Altimetry and Action follow the same single-step rule as the
                            ' vision rows.
                            Case TypeOf DJStr(i) Is DJ_AOI
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行视觉放胶计算")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If

                            Case TypeOf DJStr(i) Is DJ_Altimetry
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数测高")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            Case TypeOf DJStr(i) Is DJ_Action
                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行Action")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If
                            ' Example: Init, Array, Dot, ArrayEnd passes these tests, with Init as
                            ' the previous row and Dot as the next.
                            Case TypeOf DJStr(i) Is DJ_Array

                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行阵列指令")
                                End If


                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If

                                ' Because row 0 is DJ_Init, the index i - 1 is always valid when
                                ' an array row is reached.
                                If TypeOf DJStr(i - 1) Is DJ_Start Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时上一行不可为打开指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_Line Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时上一行不可为直线插补指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_GroupLine Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时上一行不可为组直线指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_Arc_Cen Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时上一行不可为圆心弧指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_Arc_Pass Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时上一行不可为圆心弧指令")
                                End If
                                If i = DJStr.Length - 1 Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时下一行不可为空")
                                End If
                                If TypeOf DJStr(i + 1) Is DJ_Line Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时下一行不可为直线插补指令")
                                End If
                                If TypeOf DJStr(i + 1) Is DJ_GroupLine Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时下一行不可为组直线指令")
                                End If
                                If TypeOf DJStr(i + 1) Is DJ_Arc_Cen Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时下一行不可为圆心弧指令")
                                End If
                                If TypeOf DJStr(i + 1) Is DJ_Arc_Pass Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时下一行不可为圆心弧指令")
                                End If
                                ' With Init, Array, ArrayEnd, the array row already throws here
                                ' before the end row is reached.
                                If TypeOf DJStr(i + 1) Is DJ_ArrayEnd Then
                                    Throw New ArgumentException("第" & i & "行运行阵列指令时下一行不可为阵列结束指令")
                                End If
                            ' An end row must also be outside an open switch or curve, matching
                            ' its array row.
                            Case TypeOf DJStr(i) Is DJ_ArrayEnd

                                If IsStart Then
                                    Throw New ArgumentException("第" & i & "行只可单参数运行阵列指令")
                                End If
                                If IsCurve > 0 Then
                                    Throw New ArgumentException("第" & i & "行曲线未关闭时不可打开点射开关")
                                End If

                                If TypeOf DJStr(i - 1) Is DJ_Start Then
                                    Throw New ArgumentException("第" & i & "行运行阵列结束指令时上一行不可为打开指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_Line Then
                                    Throw New ArgumentException("第" & i & "行运行阵列结束指令时上一行不可为直线插补指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_GroupLine Then
                                    Throw New ArgumentException("第" & i & "行运行阵列结束指令时上一行不可为组直线指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_Arc_Cen Then
                                    Throw New ArgumentException("第" & i & "行运行阵列结束指令时上一行不可为圆心弧指令")
                                End If
                                If TypeOf DJStr(i - 1) Is DJ_Arc_Pass Then
                                    Throw New ArgumentException("第" & i & "行运行阵列结束指令时上一行不可为圆心弧指令")
                                End If
                                ' Looking back, an array row directly above means an empty array
                                ' body.
                                If TypeOf DJStr(i - 1) Is DJ_Array Then
                                    Throw New ArgumentException("第" & i & "行运行阵列结束指令时上一行不可为阵列指令")
                                End If

                                ' The forward tests are skipped when the end row is the program's
                                ' last row.
                                If i < DJStr.Length - 1 Then
                                    If TypeOf DJStr(i + 1) Is DJ_Line Then
                                        Throw New ArgumentException("第" & i & "行运行阵列结束指令时下一行不可为直线插补指令")
                                    End If
                                    If TypeOf DJStr(i + 1) Is DJ_GroupLine Then
                                        Throw New ArgumentException("第" & i & "行运行阵列结束指令时下一行不可为组直线指令")
                                    End If
                                    If TypeOf DJStr(i + 1) Is DJ_Arc_Cen Then
                                        Throw New ArgumentException("第" & i & "行运行阵列结束指令时下一行不可为圆心弧指令")
                                    End If
                                    If TypeOf DJStr(i + 1) Is DJ_Arc_Pass Then
                                        Throw New ArgumentException("第" & i & "行运行阵列结束指令时下一行不可为圆心弧指令")
                                    End If

                                End If
                            ' Unrecognised command objects are rejected with their row index.
                            Case Else
                                Throw New ArgumentException("第" & i & "行无法识别的指令")
                        End Select
                    Next
                    ' Both end-of-program tests cite the last row index; this branch's open-curve
                    ' text differs from the English branch.
                    If IsStart Then Throw New ArgumentException("第" & DJ_dbDataSet.DJ.Rows.Count - 1 & "行点射未关闭")
                    If IsCurve > 0 Then Throw New ArgumentException("第" & DJ_dbDataSet.DJ.Rows.Count - 1 & "行未关闭曲线")
            End Select

            ' Reached only when the row walk and both end-of-program tests have passed.
            Return True
        Catch ex As Exception
            ' Each failure path ends here, so ErrMsg always holds the text of the first rule
            ' broken.
            ErrMsg = ex.Message
            If ShowMsg Then
                ' The box is shown only on request, so silent callers can rely on ErrMsg alone.
                MessageBox.Show(ex.Message, "故障", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End Try
    End Function

End Class
End Namespace
