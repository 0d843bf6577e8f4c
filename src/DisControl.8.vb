Imports PLCAP.Dispensing

Namespace PLCAP
Partial Public Class DisControl
    Inherits UserControl

    ''' <summary>
    ''' Checks the command rows of DotTableDataGridView in order and stops at the first rule broken.
    ''' Returns True when every row passes. Otherwise it returns False with the message in Str, and
    ''' also shows the message when ALM is True. Messages are in English when Language.SysLanguage
    ''' is 英文, otherwise in Chinese.
    ''' </summary>
    Private Function Conti_Checked(ByVal ALM As Boolean, ByRef Str As String) As Boolean '连续检查
        ' Every rule below reports failure by throwing an ArgumentException whose message begins
        ' with the row index, so the first broken rule ends the whole check. The single Catch at
        ' the end turns that into the False result. A new rule therefore only needs a Throw with a
        ' message, never a return path of its own.
        Try
            ' XY_Position is the path's current point and carries over from row to row. DJ_Start,
            ' DJ_Line, DJ_GroupLine, DJ_Arc_Pass and DJ_Arc_Cen rows overwrite it. Only
            ' DJ_Arc_Pass reads it, as the first of the three points handed to GetCenter.
            Dim XY_Position As New XYPosition
            ' Pass_XY_Position and End_XY_Position are scratch points. Each DJ_Arc_Pass row fills
            ' them afresh just before GetCenter is called, and no other case reads or writes them.
            Dim Pass_XY_Position As New XYPosition
            Dim End_XY_Position As New XYPosition
            ' A Boolean local starts as False, so row 0 is checked as lying outside any Start/End
            ' block. Within this method the flag serves only to mark that such a block is open.
            Dim ArcDirection As Boolean
            ' Result is handed to GetCenter as its output argument. The pass or fail decision
            ' rests on GetCenter's Boolean return.
            Dim Result As ArcPass
            ' Each of these typed locals receives an element of the Object array after that
            ' element's TypeOf test has matched. The assignment is therefore a conversion from
            ' Object to the tested type, which compiles only with Option Strict Off.
            Dim DJ_StartP As DJ_Start, DJ_LineP As DJ_Line, DJ_GroupLineP As DJ_GroupLine, DJ_Arc_PassP As DJ_Arc_Pass, DJ_Arc_CenP As DJ_Arc_Cen
            ' DJ_ArrayLst and DJ_ArrayEndLst are filled only by the pre-scan in the DJ_Init case
            ' and read by the pairing and crossing tests in that same case. The per-row cases
            ' further down do not consult them.
            Dim DJ_ArrayLst As Generic.List(Of DJ_Array) = New Generic.List(Of DJ_Array)
            Dim DJ_ArrayEndLst As Generic.List(Of DJ_ArrayEnd) = New Generic.List(Of DJ_ArrayEnd)
            Dim DJ_ArrayEndP As DJ_ArrayEnd
            Dim DJ_ArrayP As DJ_Array
            ' An Integer local starts at 0, so no curve-compensation block is open at row 0. The
            ' DJ_Init case sets it to 0 again once the pre-scan is done.
            Dim DJ_ArraySum As Integer
            ' Only the message text depends on the language here. Both branches throw the same
            ' exception type for an empty grid, and the Catch handles them alike.
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    ' An empty grid fails before DJArr is sized. The throw is caught below, so the
                    ' caller gets False and a message rather than an exception.
                    If DotTableDataGridView.Rows.Count = 0 Then
                        Throw New ArgumentException("No any dots!")
                    End If
                ' Every language value other than 英文 lands in Case Else, so the Chinese text is
                ' what any other setting gets.
                Case Else
                    If DotTableDataGridView.Rows.Count = 0 Then
                        Throw New ArgumentException("没有任何点")
                    End If
            End Select

            ' Dim without As gives an Object array sized to the grid. With 5 rows it is DJArr(4),
            ' indices 0 to 4, and grid row i maps to DJArr(i). Cells(1) is the second column.
            ' Anything DJ_SetStr returns that matches no Case below, Nothing included, ends in
            ' Case Else.
            Dim DJArr(DotTableDataGridView.Rows.Count - 1)
            ' All rows are converted before any rule is checked. This order is what lets the
            ' DJ_Init case scan every later row for array commands, and lets the array cases look
            ' one row ahead at DJArr(Index + 1) with nothing converted on demand.
            For index = 0 To DotTableDataGridView.Rows.Count - 1
                ' Whatever DJ_SetStr returns for the second column is stored as it is, with
                ' Dispenser passed along. The rules below classify each element only by its
                ' run-time type.
                DJArr(index) = DJ_SetStr(DotTableDataGridView.Rows(index).Cells(1).Value, Dispenser)
            Next
            ' The language is read once more to pick one of two complete rule walks. It does not
            ' change during the walk, so every message from one call comes in the same language.
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    ' Rows are walked strictly in order, and ArcDirection, DJ_ArraySum and
                    ' XY_Position carry over from one row to the next. Whether a row passes can
                    ' therefore depend on every row before it, and moving a test within a case
                    ' changes which error is reported first.
                    For Index = 0 To DJArr.Length - 1
                        ' Row 0 must be DJ_Init. This also keeps Index - 1 a valid index wherever
                        ' a later case reads the previous row.
                        If Index = 0 And Not TypeOf DJArr(Index) Is DJ_Init Then
                            ' Example: a grid whose first row is a DJ_Dot fails here, with a
                            ' message beginning Line0Cmd, before any other rule runs.
                            Throw New ArgumentException("Line" & Index & "Cmd:The first line must be the initialization command")
                        End If
                        ' Select Case True runs only the first Case whose TypeOf test holds. If
                        ' one command type derives from another, the derived type must be listed
                        ' before its base, or its own rules are never applied.
                        Select Case True
                            ' In any program that gets this far, this case is reached for row 0,
                            ' since the test just above throws unless row 0 is DJ_Init.
                            Case TypeOf DJArr(Index) Is DJ_Init
                                '复位
                                If Index > 0 Then '不是第一行 则报错
                                    ' A second DJ_Init anywhere after row 0 fails here, so the
                                    ' pre-scan cannot run again. Example: rows Init, Dot, Init
                                    ' pass rows 0 and 1 and then fail at row 2.
                                    Throw New ArgumentException("Line" & Index & "Cmd：Init cmd should be in the first line")
                                End If
                                ' The whole-program array scan lives in the DJ_Init case. DJ_Init
                                ' is accepted only at row 0, so the scan runs once, before any
                                ' other row is checked. This is why array pairing errors are
                                ' reported before any per-row error.
                                DJ_ArrayLst.Clear()
                                DJ_ArrayEndLst.Clear()

                                '获取结束点位置
                                For index1 = 1 To DJArr.Length - 1
                                    If TypeOf DJArr(index1) Is DJ_ArrayEnd Then '是阵列结束点
                                        ' Example: DJ_ArrayEnd rows at 4 and 9 carrying Num 1 and
                                        ' Num 2 leave DJ_ArrayEndLst with two entries in row
                                        ' order, with PosNum 4 and 9.
                                        DJ_ArrayEndP = DJArr(index1)
                                        ' Num is the key that pairs a start with its end, so two
                                        ' ends with the same Num are refused.
                                        For index2 = 0 To DJ_ArrayEndLst.Count - 1
                                            ' Each new end is compared with every end already
                                            ' collected, so N end rows take up to N*(N-1)/2
                                            ' comparisons. The first duplicate stops the scan and
                                            ' reports the row of the later copy.
                                            If DJ_ArrayEndLst(index2).Num = DJ_ArrayEndP.Num Then
                                                Throw New ArgumentException("Line" & index1 & "Cmd：There are duplicate end-of-array points")
                                            End If
                                        Next
                                        ' PosNum is the zero-based row index, the same number the
                                        ' messages report.
                                        DJ_ArrayEndP.PosNum = index1 '记录结束点所在点位

                                        ' An end is added only after its duplicate test passes, so
                                        ' the list holds distinct Num values in ascending row
                                        ' order.
                                        DJ_ArrayEndLst.Add(DJ_ArrayEndP) '添加到集合中
                                    End If
                                Next
                                '获取阵列起始点位置
                                For index1 As Long = 1 To DJArr.Length - 1
                                    If TypeOf DJArr(index1) Is DJ_Array Then '是阵列起始点
                                        DJ_ArrayP = DJArr(index1)

                                        ' A repeated start Num would make two starts claim the
                                        ' same end, so it is refused here.
                                        For index2 = 0 To DJ_ArrayLst.Count - 1
                                            ' Example: DJ_Array rows at 2 and 6 that both carry
                                            ' Num 1 fail at row 6. The row 2 start is already in
                                            ' DJ_ArrayLst, and the duplicate test runs before the
                                            ' count test.
                                            If DJ_ArrayLst(index2).Num = DJ_ArrayP.Num Then
                                                Throw New ArgumentException("Line" & index1 & "cmd：There are duplicate starting points for the array")
                                            End If
                                        Next
                                        ' All end rows were collected before any start is read, so
                                        ' this fails as soon as the starts outnumber the ends.
                                        ' With two DJ_ArrayEnd rows, the third DJ_Array row throws
                                        ' here. Surplus ends are caught by the count comparison
                                        ' after this loop.
                                        If DJ_ArrayLst.Count >= DJ_ArrayEndLst.Count Then
                                            Throw New ArgumentException("Line" & index1 & "Cmd：No ending array command")
                                        End If

                                        If DJ_ArrayEndLst.Count > 0 Then
                                            ' Ends are searched in row order, and the loop stops
                                            ' at the first Num match. Duplicate end Num values
                                            ' were refused above, so at most one entry can match.
                                            ' Example: ends with Num 1 at row 5 and Num 2 at row
                                            ' 9, and a start with Num 2. At index2 0 there is no
                                            ' match and it is not the last entry. At index2 1 they
                                            ' match, so EndPosNum becomes 9.
                                            For index2 = 0 To DJ_ArrayEndLst.Count - 1
                                                If DJ_ArrayEndLst(index2).Num = DJ_ArrayP.Num Then
                                                    ' A start is paired with the end carrying the same
                                                    ' Num, not with the nearest end row. EndPosNum takes
                                                    ' that end's row index.
                                                    DJ_ArrayP.EndPosNum = DJ_ArrayEndLst(index2).PosNum
                                                    Exit For
                                                ElseIf index2 = DJ_ArrayEndLst.Count - 1 Then '最后循环了都没找到，说明阵列起始点与结束点不匹配
                                                    Throw New ArgumentException("Line" & index1 & "Cmd：The start point and end point of the array cmd are not match")
                                                End If
                                            Next
                                        Else
                                            Throw New ArgumentException("Line" & index1 & "Cmd：The start point and end point of the array cmd are not match")
                                        End If

                                        ' From here on, each entry in DJ_ArrayLst carries both its
                                        ' own row and its end's row. These are the two numbers the
                                        ' crossing test compares.
                                        DJ_ArrayP.PosNum = index1
                                        ' Each count is stored one lower than the value read. A
                                        ' DJ_Array with X_Count 3 is added to DJ_ArrayLst with
                                        ' X_Count 2.
                                        DJ_ArrayP.X_Count -= 1
                                        DJ_ArrayP.Y_Count -= 1
                                        DJ_ArrayP.Z_Count -= 1

                                        ' Only a start that passed every test above is added.
                                        ' DJ_ArrayLst.Count therefore counts accepted starts, and
                                        ' that count is what the outnumbering test measures
                                        ' against the number of end rows.
                                        DJ_ArrayLst.Add(DJ_ArrayP) '添加到集合中
                                    End If
                                Next

                                ' This catches end rows that no start claims, which the test
                                ' inside the loop cannot see. Example: three DJ_ArrayEnd rows
                                ' against two DJ_Array rows.
                                If DJ_ArrayLst.Count <> DJ_ArrayEndLst.Count Then
                                    ' This message has no row index, unlike the per-row messages,
                                    ' because it concerns the program as a whole.
                                    Throw New ArgumentException("The start point of the array and the end point of the array do not match")
                                End If

                                '判断阵列指令是否有冲突
                                '假设：起点序号1 ~ N ，结束点序号 P_1~P_N
                                '起点1影响的点位区间为 起点1.PosNum ~ (起点1.EndPosNum - 1)
                                '起点1、起点2、起点3 ……起点N 影响的所有点位序号计为 区间1 ~ M
                                '对于区间 （起点1.PosNum）～（起点1.EndPosNum）、（起点2.PosNum）～（起点2.EndPosNum） ，若起点1在起点2之前，判断起点1的结束点EndPosNum是否放置在起点2的PosNum ～ EndPosNum 之间，如是，则抛出异常
                                If DJ_ArrayLst.Count > 1 Then
                                    ' The loop over earlier entries and the loop over later
                                    ' entries together visit every ordered pair once. Each pair of
                                    ' arrays is therefore tested with each one in the index1 role.
                                    ' The crossing test only bites in the branch where index1
                                    ' starts first, so both visits are needed.
                                    For index1 = 0 To DJ_ArrayLst.Count - 1
                                        ' For a list of three entries, index1 1 visits index2 0,
                                        ' and index1 2 visits index2 0 and 1. Together with the
                                        ' later-entries loop below, each entry is compared with
                                        ' every other entry.
                                        If index1 > 0 Then
                                            For index2 = 0 To index1 - 1
                                                Select Case True
                                                    ' Two entries never share a PosNum, since each comes
                                                    ' from a different grid row. Exactly one of the two
                                                    ' Cases therefore runs for every pair.
                                                    Case DJ_ArrayLst(index1).PosNum < DJ_ArrayLst(index2).PosNum
                                                        ' When this array starts first, its end row must
                                                        ' come before the other's start row (the two are
                                                        ' disjoint) or after the other's end row (it
                                                        ' encloses the other). An end row anywhere in
                                                        ' between is a crossing. Example: arrays on rows
                                                        ' 2..6 and 4..8 fail, since 6 is neither below 4 nor
                                                        ' above 8. Rows 2..8 with 4..6 pass.
                                                        If Not ((DJ_ArrayLst(index1).EndPosNum < DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum < DJ_ArrayLst(index2).EndPosNum) Or (DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).EndPosNum)) Then
                                                            ' The message names the span of the array in the
                                                            ' index1 role, as its start row and end row joined
                                                            ' by a tilde.
                                                            Throw New ArgumentException("Line" & DJ_ArrayLst(index1).PosNum & "~" & DJ_ArrayLst(index1).EndPosNum & "Cmd：Array cmd dislocation")
                                                        End If
                                                    ' DJ_ArrayLst was filled in ascending row order, so
                                                    ' an index2 taken from the earlier entries always
                                                    ' starts before index1. In this loop each pair is
                                                    ' therefore judged by this Case.
                                                    Case DJ_ArrayLst(index1).PosNum > DJ_ArrayLst(index2).PosNum
                                                        ' When this array starts after the other one, its
                                                        ' end row must lie past the other's end or inside
                                                        ' the other's span. On its own this lets a crossing
                                                        ' through: rows 4..8 against rows 2..6 pass here.
                                                        ' That pair is rejected when it is visited the other
                                                        ' way round, through the branch above.
                                                        If Not ((DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).EndPosNum) Or (DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum < DJ_ArrayLst(index2).EndPosNum)) Then
                                                            ' Example: index1 on rows 4..6 against index2 on
                                                            ' rows 2..8. Since 6 is above 2 and below 8, the
                                                            ' second alternative holds and the nested pair
                                                            ' passes.
                                                            Throw New ArgumentException("Line" & DJ_ArrayLst(index1).PosNum & "~" & DJ_ArrayLst(index1).EndPosNum & "Cmd：Array cmd dislocation")
                                                        End If
                                                End Select
                                            Next
                                        End If

                                        ' This pairs index1 with every entry after it. Later
                                        ' entries start on later rows, so this loop meets each
                                        ' pair with the earlier array in the index1 role, where
                                        ' the crossing test can reject it.
                                        If index1 < DJ_ArrayLst.Count - 1 Then
                                            For index2 = index1 + 1 To DJ_ArrayLst.Count - 1
                                                Select Case True
                                                    Case DJ_ArrayLst(index1).PosNum < DJ_ArrayLst(index2).PosNum
                                                        ' Same test as the earlier-entries loop, applied to
                                                        ' entries after index1.
                                                        If Not ((DJ_ArrayLst(index1).EndPosNum < DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum < DJ_ArrayLst(index2).EndPosNum) Or (DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).EndPosNum)) Then
                                                            ' Example: arrays on rows 2..6 and 4..8 fail here on
                                                            ' the very first pair, index1 0 against index2 1,
                                                            ' with a message beginning Line2~6Cmd.
                                                            Throw New ArgumentException("Line" & DJ_ArrayLst(index1).PosNum & "~" & DJ_ArrayLst(index1).EndPosNum & "Cmd：Array cmd dislocation")
                                                        End If
                                                    Case DJ_ArrayLst(index1).PosNum > DJ_ArrayLst(index2).PosNum
                                                        If Not ((DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).EndPosNum) Or (DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum < DJ_ArrayLst(index2).EndPosNum)) Then
                                                            Throw New ArgumentException("Line" & DJ_ArrayLst(index1).PosNum & "~" & DJ_ArrayLst(index1).EndPosNum & "Cmd：Array cmd dislocation")
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    Next
                                End If
                                '清空阵列点位缓存集
                                DJ_Array.Clear()
                                DJ_ArrayEnd.Clear()
                                ' The row walk begins with no curve block open.
                                DJ_ArraySum = 0
                            ' DJ_SetMoveSelect, DJ_Move and DJ_Dot rows share one rule: they must
                            ' lie outside every Start/End block. None of them tests DJ_ArraySum. A
                            ' curve block can only be open while a Start/End block is open, so the
                            ' ArcDirection test already refuses them inside one.
                            Case TypeOf DJArr(Index) Is DJ_SetMoveSelect
                                '设置运动选择
                                If ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc specifies the center of the circle and the radius only supports absolute motion mode")
                                End If

                            Case TypeOf DJArr(Index) Is DJ_Move
                                '移动
                                If ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc specifies the center of the circle and the radius only supports absolute motion mode")
                                End If
                            ' A DJ_Start while a block is already open fails here, so Start/End
                            ' blocks cannot nest. Example: rows Init, Start, Start fail at row 2.
                            Case TypeOf DJArr(Index) Is DJ_Start
                                '起点
                                If ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc specifies the center of the circle and the radius only supports absolute motion mode")
                                End If
                                ' DJ_ArraySum counts DJ_Curve rows since the last DJ_Curve_End.
                                ' Above zero means the row lies inside a curve-compensation block.
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If

                                ' ArcDirection is True from a DJ_Start until the next DJ_End.
                                ' Start marks the current point of the path, which the arc rows
                                ' below use.
                                ArcDirection = True
                                ' The block's starting X and Y become the current point. A
                                ' DJ_Arc_Pass that follows before any other path row measures its
                                ' arc from here.
                                DJ_StartP = DJArr(Index)
                                XY_Position.X = DJ_StartP.X
                                XY_Position.Y = DJ_StartP.Y
                            ' No ArcDirection test is made for DJ_End, so an End with no open
                            ' block passes and leaves the flag False. Example: rows Init, Dot, End
                            ' pass the whole walk.
                            Case TypeOf DJArr(Index) Is DJ_End
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If

                                ' XY_Position is left as it was. No arc row can read it before the
                                ' next DJ_Start overwrites it, because arc rows need the flag that
                                ' only DJ_Start sets.
                                ArcDirection = False

                            Case TypeOf DJArr(Index) Is DJ_Line
                                '直线
                                If Not ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc specifies the center point of the circle and the radius must be between the Start and End commands")
                                End If
                                ' (Index + 2) > DJArr.Length holds only on the last row: with 5
                                ' rows, Index 4 gives 6 > 5. A row has to follow, because the
                                ' DJ_End that closes the block must come later.
                                If (Index + 2) > DJArr.Length Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The last point must be an End command")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If

                                ' The line's X and Y become the current point, so a DJ_Arc_Pass
                                ' right after a line starts its arc where the line ended.
                                DJ_LineP = DJArr(Index)
                                XY_Position.X = DJ_LineP.X
                                XY_Position.Y = DJ_LineP.Y
                            ' The placement rules are the same as for DJ_Line: inside a block, not
                            ' on the last row, not inside a curve block. Only the way the current
                            ' point is set differs.
                            Case TypeOf DJArr(Index) Is DJ_GroupLine
                                '组直线
                                If Not ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc specifies the center point of the circle and the radius must be between the Start and End commands")
                                End If
                                ' Example: with 7 rows, a DJ_GroupLine on row 6 gives 8 > 7 and
                                ' fails. On row 5 it gives 7 > 7, which is False, so it passes
                                ' this test.
                                If (Index + 2) > DJArr.Length Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The last point must be an End command")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If

                                DJ_GroupLineP = DJArr(Index)
                                ' After a group line, the current point is its end plus the Extend
                                ' offsets. END_X 10 with Extend_F 2 leaves X at 12. A following
                                ' DJ_Arc_Pass takes this point as its arc start.
                                XY_Position.X = DJ_GroupLineP.END_X + DJ_GroupLineP.Extend_F
                                XY_Position.Y = DJ_GroupLineP.END_Y + DJ_GroupLineP.Extend_R
                            ' A DJ_Dot fails inside a Start/End block, and so inside any curve
                            ' block as well.
                            Case TypeOf DJArr(Index) Is DJ_Dot
                                '单点
                                If ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc specifies the center of the circle and the radius only supports absolute motion mode")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_Delay
                                '延时
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                            ' Delay, jog and IO rows are allowed inside a Start/End block, but not
                            ' inside a curve block.
                            Case TypeOf DJArr(Index) Is DJ_Actuate
                                '点动
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_Out
                                'IO输出
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_In
                                'IO等待
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                            ' DJ_AxisWait follows the same rule as the delay and IO rows: it is
                            ' allowed in or out of a Start/End block and refused only inside a
                            ' curve block. Unlike DJ_AxisRun and DJ_AxisStop, it does not need any
                            ' Dispenser.AxisExt entries.
                            Case TypeOf DJArr(Index) Is DJ_AxisWait
                                '轴等待
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                            ' An arc-through-point row needs an open block, a following row and no
                            ' open curve block, tested in that order. A row that breaks several of
                            ' these rules reports the first one.
                            Case TypeOf DJArr(Index) Is DJ_Arc_Pass
                                '弧线过渡点
                                If Not ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc transition point must be between the Start and End commands")
                                End If
                                If (Index + 2) > DJArr.Length Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc transition point cannot be in the last row")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If

                                ' The pass and end coordinates are written into the two scratch
                                ' points. GetCenter then receives the current point, the pass
                                ' point and the end point as three separate XYPosition values.
                                DJ_Arc_PassP = DJArr(Index)
                                Pass_XY_Position.X = DJ_Arc_PassP.Pass_X
                                Pass_XY_Position.Y = DJ_Arc_PassP.Pass_Y
                                End_XY_Position.X = DJ_Arc_PassP.End_X
                                End_XY_Position.Y = DJ_Arc_PassP.End_Y
                                ' The arc start is the current point left by the DJ_Start, line,
                                ' group line or arc row before this one. A False result from
                                ' GetCenter rejects the row.
                                If Not GetCenter(XY_Position, Pass_XY_Position, End_XY_Position, Result) Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：When the arc transition point switching logic, a StartXY value, a PassXY value, an end point value, the three points cannot be collinear, and there are ≥2 XY value combinations that can form an arc")
                                End If
                                ' The arc's end point becomes the start for any following arc row.
                                XY_Position.X = DJ_Arc_PassP.End_X
                                XY_Position.Y = DJ_Arc_PassP.End_Y
                            ' The placement rules and messages match DJ_Arc_Pass, but the row is
                            ' placed only by those rules.
                            Case TypeOf DJArr(Index) Is DJ_Arc_Cen
                                If Not ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc transition point must be between the Start and End commands")
                                End If
                                If (Index + 2) > DJArr.Length Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc transition point cannot be in the last row")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If

                                DJ_Arc_CenP = DJArr(Index)
                                ' No geometry test is made for DJ_Arc_Cen here. It only moves the
                                ' current point to its end.
                                XY_Position.X = DJ_Arc_CenP.End_X
                                XY_Position.Y = DJ_Arc_CenP.End_Y
                            ' DJ_Curve must be inside an open block and not on the last row. It is
                            ' not refused when a curve block is already open, so consecutive
                            ' DJ_Curve rows keep raising the count.
                            Case TypeOf DJArr(Index) Is DJ_Curve
                                If Not ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：Curve compensation must be between the Start and End commands")
                                End If
                                If (Index + 2) > DJArr.Length Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                                ' Inside a curve-compensation block only DJ_Curve and DJ_Curve_End
                                ' rows pass. Every other case either refuses DJ_ArraySum > 0 or
                                ' needs ArcDirection to be False. ArcDirection can only be cleared
                                ' by DJ_End, and DJ_End is itself refused while DJ_ArraySum > 0.
                                DJ_ArraySum += 1
                            ' DJ_Curve_End does not need an open curve block. With DJ_ArraySum
                            ' already 0 it passes and leaves the count at 0, but it must still lie
                            ' inside a Start/End block and not on the last row.
                            Case TypeOf DJArr(Index) Is DJ_Curve_End
                                If Not ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The end of the curve compensation must be between the Start and End commands")
                                End If
                                If (Index + 2) > DJArr.Length Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The end of curve compensation cannot be in the last row")
                                End If
                                Dim CurveEnd As DJ_Curve_End = DJArr(Index)
                                ' This resets the count rather than lowering it. Two DJ_Curve rows
                                ' and then one DJ_Curve_End take DJ_ArraySum from 1 to 2 and then
                                ' to 0.
                                DJ_ArraySum = 0
                            Case TypeOf DJArr(Index) Is DJ_Annular
                                ' Height-adjust compensation must lie outside every Start/End
                                ' block.
                                If ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The height adjustment compensation can only appear outside the Start and End commands")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                            ' Run and stop rows for the extra axis are not tied to Start/End
                            ' blocks. Only an open curve block or an empty Dispenser.AxisExt
                            ' refuses them.
                            Case TypeOf DJArr(Index) Is DJ_AxisRun
                                '轴运行
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                                ' Extra-axis commands need at least one entry in
                                ' Dispenser.AxisExt. With an empty collection, every DJ_AxisRun
                                ' and DJ_AxisStop row fails.
                                If Dispenser.AxisExt.Count = 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The point cannot set an additional axis, because the axis-bound valve is not connected")
                                End If
                            ' The same two tests as DJ_AxisRun run in the same order. Inside a
                            ' curve block the array message is therefore reported, even when
                            ' Dispenser.AxisExt is empty.
                            Case TypeOf DJArr(Index) Is DJ_AxisStop
                                '轴停止
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                                If Dispenser.AxisExt.Count = 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The point cannot set an additional axis, because the axis-bound valve is not connected")
                                End If
                            ' DJ_Vision, DJ_VisionCalculate, DJ_AOI and DJ_Altimetry share one
                            ' rule: each must lie outside every Start/End block and outside any
                            ' curve block, and all give the same vision message when inside a
                            ' block.
                            Case TypeOf DJArr(Index) Is DJ_Vision
                                '视觉动作
                                If ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc specifies the center and radius cannot use visual instructions")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_VisionCalculate
                                '视觉计算动作
                                If ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc specifies the center and radius cannot use visual instructions")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_AOI
                                '区域轮廓
                                If ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc specifies the center and radius cannot use visual instructions")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_Altimetry
                                '视觉测高
                                If ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc specifies the center and radius cannot use visual instructions")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                            ' Label rows follow the same placement as the vision rows, with a
                            ' message of their own.
                            Case TypeOf DJArr(Index) Is DJ_Action
                                '标签点
                                If ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The arc specifies that the center and radius of the circle cannot use label points")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If
                            ' An array start row must lie outside any Start/End block and curve
                            ' block, and its neighbours are restricted. The row before may not be
                            ' a path row. The row after may be neither a path row nor a
                            ' DJ_ArrayEnd.
                            Case TypeOf DJArr(Index) Is DJ_Array
                                '阵列起始点
                                If ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The array command cannot be used in a nested manner")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If

                                '判断上一行指令的类型

                                If TypeOf DJArr(Index - 1) Is DJ_Start Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The array command does not support connecting after the Start command")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Line Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The Line command is not supported by the array command following the line")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_GroupLine Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The GroupLine command is not supported by the array command following the line")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Arc_Cen Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The array command does not support following the 7-axis specified arc center and radius command")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Arc_Pass Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The array command does not support following the 7-axis specified arc center and radius command")
                                End If


                                ' The last-row test comes first in the ElseIf chain, so
                                ' DJArr(Index + 1) is read only when a next row exists.
                                If Index = DJArr.Length - 1 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The array command does not support being placed in the last row")
                                ElseIf TypeOf DJArr(Index + 1) Is DJ_Line Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The array command does not support Line commands in the next row")
                                ElseIf TypeOf DJArr(Index + 1) Is DJ_GroupLine Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The array command under the next line does not support the GroupLine command")
                                ElseIf TypeOf DJArr(Index + 1) Is DJ_Arc_Cen Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The next row of array commands does not support 7-axis specified arc center and radius commands")
                                ElseIf TypeOf DJArr(Index + 1) Is DJ_Arc_Pass Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The next row of array commands does not support 7-axis specified arc center and radius commands")
                                ElseIf TypeOf DJArr(Index + 1) Is DJ_ArrayEnd Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The array command does not support being followed by the end of the array command in the middle")
                                End If
                            ' An array end row follows the same block rules as a start row. Its
                            ' neighbour tests differ in that a DJ_Array before it is refused and
                            ' it may sit on the last row.
                            Case TypeOf DJArr(Index) Is DJ_ArrayEnd
                                '阵列结束点
                                If ArcDirection Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The array command cannot be used in a nested manner")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：This type of point is not supported in the array")
                                End If

                                ' This rejects an end row placed directly after its start row.
                                If TypeOf DJArr(Index - 1) Is DJ_Start Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The array command end command does not support being placed after the Start command")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Line Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The end of the array command does not support the Line command following the line")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_GroupLine Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The end of the array command does not support the GroupLine command following the line")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Arc_Cen Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The end of the array command does not support following the 7-axis specified arc center and radius command")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Arc_Pass Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The end of the array command does not support following the 7-axis specified arc center and radius command")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Array Then
                                    Throw New ArgumentException("Line" & Index & "Cmd：The start and end commands of the array command cannot be used consecutively")
                                End If

                                ' A DJ_ArrayEnd may be the last row. The next-row checks run only
                                ' when a next row exists.
                                If Index < (DJArr.Length - 1) Then
                                    ' The row after an end may not be a path row. Other commands,
                                    ' including another DJ_Array, may follow it.
                                    If TypeOf DJArr(Index + 1) Is DJ_Line Then
                                        Throw New ArgumentException("Line" & Index & "Cmd：The array command end command next row does not support Line commands")
                                    ElseIf TypeOf DJArr(Index + 1) Is DJ_GroupLine Then
                                        Throw New ArgumentException("Line" & Index & "Cmd：The next line of the array command end command does not support the GroupLine command")
                                    ElseIf TypeOf DJArr(Index + 1) Is DJ_Arc_Cen Then
                                        Throw New ArgumentException("Line" & Index & "Cmd：The next line of the array command end command does not support 7-axis specified arc center and radius commands")
                                    ElseIf TypeOf DJArr(Index + 1) Is DJ_Arc_Pass Then
                                        Throw New ArgumentException("Line" & Index & "Cmd：The next line of the array command end command does not support 7-axis specified arc center and radius commands")
                                    End If
                                End If

                            ' Any element that matches none of the listed types fails with this
                            ' message, including a command type with no Case of its own here. A
                            ' new command type therefore needs a Case in both language branches
                            ' before programs that use it can pass.
                            Case Else
                                Throw New ArgumentException("Line" & Index & "Cmd：Unknown point type")
                        End Select
                    Next

                    ' After the last row, an unclosed Start block or curve block fails. It is
                    ' reported against the last row index, Rows.Count - 1.
                    If ArcDirection Then
                        ' The index reported is Rows.Count - 1, the index of the last element of
                        ' DJArr. For a ten-row grid the message begins Line9Cmd.
                        Throw New ArgumentException("Line" & DotTableDataGridView.Rows.Count - 1 & "Cmd:You cannot end the arc inside the arc, you need to complete the End command first and then end the point")
                    End If
                    If DJ_ArraySum > 0 Then
                        Throw New ArgumentException("Line" & DotTableDataGridView.Rows.Count - 1 & "Cmd:You cannot end the arc inside the arc, you need to complete the End command first and then end the point")
                    End If
                ' This branch repeats every rule of the English branch with Chinese messages. A
                ' rule changed in one branch has to be changed in the other.
                Case Else
                    ' This is the same walk over the converted rows. Messages begin with 点 and the
                    ' row index, so row 3 reads 点3指令.
                    For Index = 0 To DJArr.Length - 1
                        If Index = 0 And Not TypeOf DJArr(Index) Is DJ_Init Then
                            Throw New ArgumentException("点" & Index & "指令：第一行必须是初始化指令")
                        End If
                        Select Case True
                            Case TypeOf DJArr(Index) Is DJ_Init
                                '复位
                                If Index > 0 Then '不是第一行 则报错
                                    Throw New ArgumentException("点" & Index & "指令：初始化指令只能位于第一行")
                                End If
                                ' Same array pre-scan as the English branch, run once from row 0.
                                DJ_ArrayLst.Clear()
                                DJ_ArrayEndLst.Clear()

                                '获取结束点位置
                                For index1 = 1 To DJArr.Length - 1
                                    If TypeOf DJArr(index1) Is DJ_ArrayEnd Then '是阵列结束点
                                        DJ_ArrayEndP = DJArr(index1)
                                        For index2 = 0 To DJ_ArrayEndLst.Count - 1
                                            If DJ_ArrayEndLst(index2).Num = DJ_ArrayEndP.Num Then
                                                Throw New ArgumentException("点" & index1 & "指令：出现重复的结束点序号")
                                            End If
                                        Next
                                        DJ_ArrayEndP.PosNum = index1 '记录结束点所在点位

                                        DJ_ArrayEndLst.Add(DJ_ArrayEndP) '添加到集合中
                                    End If
                                Next
                                '获取阵列起始点位置
                                For index1 As Long = 1 To DJArr.Length - 1
                                    If TypeOf DJArr(index1) Is DJ_Array Then '是阵列起始点
                                        DJ_ArrayP = DJArr(index1)

                                        For index2 = 0 To DJ_ArrayLst.Count - 1
                                            If DJ_ArrayLst(index2).Num = DJ_ArrayP.Num Then
                                                Throw New ArgumentException("点" & index1 & "指令：出现重复的阵列起始点序号")
                                            End If
                                        Next
                                        ' Fails as soon as the starts outnumber all end rows
                                        ' found.
                                        If DJ_ArrayLst.Count >= DJ_ArrayEndLst.Count Then
                                            Throw New ArgumentException("点" & index1 & "指令：出现未结束的阵列指令")
                                        End If

                                        If DJ_ArrayEndLst.Count > 0 Then
                                            ' The first end with the same Num sets EndPosNum.
                                            ' Reaching the last end without a match rejects the
                                            ' start, reported at the start's row.
                                            For index2 = 0 To DJ_ArrayEndLst.Count - 1
                                                If DJ_ArrayEndLst(index2).Num = DJ_ArrayP.Num Then
                                                    DJ_ArrayP.EndPosNum = DJ_ArrayEndLst(index2).PosNum
                                                    Exit For
                                                ElseIf index2 = DJ_ArrayEndLst.Count - 1 Then '最后循环了都没找到，说明阵列起始点与结束点不匹配
                                                    Throw New ArgumentException("点" & index1 & "指令：阵列起始点与结束点不匹配")
                                                End If
                                            Next
                                        Else
                                            Throw New ArgumentException("点" & index1 & "指令：阵列起始点与结束点不匹配")
                                        End If

                                        ' The counts are lowered by one here just as in the
                                        ' English branch, so the stored values do not depend on
                                        ' the language.
                                        DJ_ArrayP.PosNum = index1
                                        DJ_ArrayP.X_Count -= 1
                                        DJ_ArrayP.Y_Count -= 1
                                        DJ_ArrayP.Z_Count -= 1

                                        DJ_ArrayLst.Add(DJ_ArrayP) '添加到集合中
                                    End If
                                Next

                                ' Catches end rows that no start claims.
                                If DJ_ArrayLst.Count <> DJ_ArrayEndLst.Count Then
                                    Throw New ArgumentException("阵列开始指令与结束指令不匹配")
                                End If

                                '判断阵列指令是否有冲突
                                '假设：起点序号1 ~ N ，结束点序号 P_1~P_N
                                '起点1影响的点位区间为 起点1.PosNum ~ (起点1.EndPosNum - 1)
                                '起点1、起点2、起点3 ……起点N 影响的所有点位序号计为 区间1 ~ M
                                '对于区间 （起点1.PosNum）～（起点1.EndPosNum）、（起点2.PosNum）～（起点2.EndPosNum） ，若起点1在起点2之前，判断起点1的结束点EndPosNum是否放置在起点2的PosNum ～ EndPosNum 之间，如是，则抛出异常
                                If DJ_ArrayLst.Count > 1 Then
                                    ' This is the same ordered-pair crossing test as the other
                                    ' branch. Each pair is met twice, once with each array in the
                                    ' index1 role.
                                    For index1 = 0 To DJ_ArrayLst.Count - 1
                                        If index1 > 0 Then
                                            For index2 = 0 To index1 - 1
                                                Select Case True
                                                    Case DJ_ArrayLst(index1).PosNum < DJ_ArrayLst(index2).PosNum
                                                        ' Disjoint or enclosing spans pass, and a crossing
                                                        ' fails. Rows 2..6 against 4..8 fail.
                                                        If Not ((DJ_ArrayLst(index1).EndPosNum < DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum < DJ_ArrayLst(index2).EndPosNum) Or (DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).EndPosNum)) Then
                                                            Throw New ArgumentException("点" & DJ_ArrayLst(index1).PosNum & "~" & DJ_ArrayLst(index1).EndPosNum & "指令：阵列指令错位")
                                                        End If
                                                    Case DJ_ArrayLst(index1).PosNum > DJ_ArrayLst(index2).PosNum
                                                        If Not ((DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).EndPosNum) Or (DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum < DJ_ArrayLst(index2).EndPosNum)) Then
                                                            Throw New ArgumentException("点" & DJ_ArrayLst(index1).PosNum & "~" & DJ_ArrayLst(index1).EndPosNum & "指令：阵列指令错位")
                                                        End If
                                                End Select
                                            Next
                                        End If

                                        If index1 < DJ_ArrayLst.Count - 1 Then
                                            For index2 = index1 + 1 To DJ_ArrayLst.Count - 1
                                                Select Case True
                                                    Case DJ_ArrayLst(index1).PosNum < DJ_ArrayLst(index2).PosNum
                                                        If Not ((DJ_ArrayLst(index1).EndPosNum < DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum < DJ_ArrayLst(index2).EndPosNum) Or (DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).EndPosNum)) Then
                                                            Throw New ArgumentException("点" & DJ_ArrayLst(index1).PosNum & "~" & DJ_ArrayLst(index1).EndPosNum & "指令：阵列指令错位")
                                                        End If
                                                    Case DJ_ArrayLst(index1).PosNum > DJ_ArrayLst(index2).PosNum
                                                        If Not ((DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).EndPosNum) Or (DJ_ArrayLst(index1).EndPosNum > DJ_ArrayLst(index2).PosNum And DJ_ArrayLst(index1).EndPosNum < DJ_ArrayLst(index2).EndPosNum)) Then
                                                            Throw New ArgumentException("点" & DJ_ArrayLst(index1).PosNum & "~" & DJ_ArrayLst(index1).EndPosNum & "指令：阵列指令错位")
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    Next
                                End If
                                '清空阵列点位缓存集
                                DJ_Array.Clear()
                                DJ_ArrayEnd.Clear()

                                ' The row walk continues with no curve block open.
                                DJ_ArraySum = 0
                            ' This row is refused inside an open Start/End block, and therefore
                            ' inside any curve block too.
                            Case TypeOf DJArr(Index) Is DJ_SetMoveSelect
                                '设置运动选择
                                If ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线指定圆心及半径仅支持使用绝对运动模式")
                                End If

                            Case TypeOf DJArr(Index) Is DJ_Move
                                '移动
                                If ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线指定圆心及半径仅支持使用绝对运动模式")
                                End If
                            ' This opens a Start/End block and sets the current point for the arc
                            ' rows that follow. It is refused when a block is already open.
                            Case TypeOf DJArr(Index) Is DJ_Start
                                '起点
                                If ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线指定圆心及半径仅支持使用绝对运动模式")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If

                                ArcDirection = True
                                DJ_StartP = DJArr(Index)
                                XY_Position.X = DJ_StartP.X
                                XY_Position.Y = DJ_StartP.Y
                            ' This closes the block without testing that one was open. It is
                            ' refused only inside a curve block.
                            Case TypeOf DJArr(Index) Is DJ_End
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If

                                ArcDirection = False

                            ' Path segment rows must be inside a block, not on the last row and
                            ' not inside a curve block. Each one moves the current point.
                            Case TypeOf DJArr(Index) Is DJ_Line
                                '直线
                                If Not ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线指定圆心及半径必须位于Start和End指令之间")
                                End If
                                If (Index + 2) > DJArr.Length Then
                                    Throw New ArgumentException("点" & Index & "指令：位于最后的点必须为End指令")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If

                                DJ_LineP = DJArr(Index)
                                XY_Position.X = DJ_LineP.X
                                XY_Position.Y = DJ_LineP.Y
                            Case TypeOf DJArr(Index) Is DJ_GroupLine
                                '组直线
                                If Not ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线指定圆心及半径必须位于Start和End指令之间")
                                End If
                                If (Index + 2) > DJArr.Length Then
                                    Throw New ArgumentException("点" & Index & "指令：位于最后的点必须为End指令")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If

                                DJ_GroupLineP = DJArr(Index)
                                ' The current point becomes the group line's end plus its Extend
                                ' offsets. For example, END_Y 5 with Extend_R -1 gives Y 4.
                                XY_Position.X = DJ_GroupLineP.END_X + DJ_GroupLineP.Extend_F
                                XY_Position.Y = DJ_GroupLineP.END_Y + DJ_GroupLineP.Extend_R
                            Case TypeOf DJArr(Index) Is DJ_Dot
                                '单点
                                If ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线指定圆心及半径仅支持使用绝对运动模式")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_Delay
                                '延时
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_Actuate
                                '点动
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_Out
                                'IO输出
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_In
                                'IO等待
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_AxisWait
                                '轴等待
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                            ' GetCenter judges the current point, the pass point and the end point
                            ' together. Only after it passes does the end point become the current
                            ' point.
                            Case TypeOf DJArr(Index) Is DJ_Arc_Pass
                                '弧线过渡点
                                If Not ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线过渡点必须位于Start和End指令之间")
                                End If
                                If (Index + 2) > DJArr.Length Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线过渡点不能位于最后一行")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If

                                DJ_Arc_PassP = DJArr(Index)
                                Pass_XY_Position.X = DJ_Arc_PassP.Pass_X
                                Pass_XY_Position.Y = DJ_Arc_PassP.Pass_Y
                                End_XY_Position.X = DJ_Arc_PassP.End_X
                                End_XY_Position.Y = DJ_Arc_PassP.End_Y
                                If Not GetCenter(XY_Position, Pass_XY_Position, End_XY_Position, Result) Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线过渡点切换逻辑时，一个StartXY值，一个PassXY值，一个终点值，三个点不能共线，并且存在≥2种XY值组合，可以组成圆弧")
                                End If
                                XY_Position.X = DJ_Arc_PassP.End_X
                                XY_Position.Y = DJ_Arc_PassP.End_Y
                            ' No geometry test is made here. Only the current point moves to the
                            ' arc's end.
                            Case TypeOf DJArr(Index) Is DJ_Arc_Cen
                                If Not ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线过渡点必须位于Start和End指令之间")
                                End If
                                If (Index + 2) > DJArr.Length Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线过渡点不能位于最后一行")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If

                                DJ_Arc_CenP = DJArr(Index)
                                XY_Position.X = DJ_Arc_CenP.End_X
                                XY_Position.Y = DJ_Arc_CenP.End_Y
                            Case TypeOf DJArr(Index) Is DJ_Curve
                                If Not ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：曲线补偿必须位于Start和End指令之间")
                                End If
                                If (Index + 2) > DJArr.Length Then
                                    Throw New ArgumentException("点" & Index & "指令：曲线补偿不能位于最后一行")
                                End If
                                ' Opens or deepens a curve block. The single DJ_Curve_End below
                                ' resets the count to 0.
                                DJ_ArraySum += 1
                            ' This resets the curve count to 0, however many DJ_Curve rows came
                            ' before it.
                            Case TypeOf DJArr(Index) Is DJ_Curve_End
                                If Not ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：曲线补偿结束必须位于Start和End指令之间")
                                End If
                                If (Index + 2) > DJArr.Length Then
                                    Throw New ArgumentException("点" & Index & "指令：曲线补偿结束不能位于最后一行")
                                End If
                                Dim CurveEnd As DJ_Curve_End = DJArr(Index)
                                DJ_ArraySum = 0
                            ' Height-adjust rows are allowed only outside Start/End blocks and
                            ' outside curve blocks.
                            Case TypeOf DJArr(Index) Is DJ_Annular
                                If ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：调高补偿只能出现在Start、End指令之外")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                            ' Extra-axis rows need at least one Dispenser.AxisExt entry. That is
                            ' tested after the curve-block rule.
                            Case TypeOf DJArr(Index) Is DJ_AxisRun
                                '轴运行
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                                If Dispenser.AxisExt.Count = 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：该点无法设置附加轴，原因为绑定了轴的阀未连接")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_AxisStop
                                '轴停止
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                                If Dispenser.AxisExt.Count = 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：该点无法设置附加轴，原因为绑定了轴的阀未连接")
                                End If
                            ' The four vision types and the label rows below share the
                            ' outside-block rule and the curve-block rule.
                            Case TypeOf DJArr(Index) Is DJ_Vision
                                '视觉动作
                                If ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线指定圆心及半径不能使用视觉指令")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_VisionCalculate
                                '视觉计算动作
                                If ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线指定圆心及半径不能使用视觉指令")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_AOI
                                '区域轮廓
                                If ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线指定圆心及半径不能使用视觉指令")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_Altimetry
                                '视觉测高
                                If ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线指定圆心及半径不能使用视觉指令")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                            Case TypeOf DJArr(Index) Is DJ_Action
                                '标签点
                                If ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：弧线指定圆心及半径不能使用标签点")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If
                            ' An array start must lie outside all blocks and may not be on the
                            ' last row, and its previous and next rows are restricted.
                            Case TypeOf DJArr(Index) Is DJ_Array
                                '阵列起始点
                                If ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令不能嵌套使用")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If

                                '判断上一行指令的类型

                                If TypeOf DJArr(Index - 1) Is DJ_Start Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令不支持接在Start指令后")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Line Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令不支持接在Line指令后")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_GroupLine Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令不支持接在GroupLine指令后")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Arc_Cen Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令不支持接在7轴指定弧线圆心及半径指令后")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Arc_Pass Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令不支持接在7轴指定弧线圆心及半径指令后")
                                End If


                                ' The last-row test guards the reads of DJArr(Index + 1) in the
                                ' ElseIf chain that follows.
                                If Index = DJArr.Length - 1 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令不支持位于最后行")
                                ElseIf TypeOf DJArr(Index + 1) Is DJ_Line Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令下一行不支持Line指令")
                                ElseIf TypeOf DJArr(Index + 1) Is DJ_GroupLine Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令下一行不支持GroupLine指令")
                                ElseIf TypeOf DJArr(Index + 1) Is DJ_Arc_Cen Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令下一行不支持7轴指定弧线圆心及半径指令")
                                ElseIf TypeOf DJArr(Index + 1) Is DJ_Arc_Pass Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令下一行不支持7轴指定弧线圆心及半径指令")
                                ElseIf TypeOf DJArr(Index + 1) Is DJ_ArrayEnd Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令不支持跟在阵列结束指令中间")
                                End If

                            ' An array end follows the same block rules. Its previous row may not
                            ' be a path row or a DJ_Array, and its next row, if there is one, may
                            ' not be a path row.
                            Case TypeOf DJArr(Index) Is DJ_ArrayEnd
                                '阵列结束点
                                If ArcDirection Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令不能嵌套使用")
                                End If
                                If DJ_ArraySum > 0 Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列内不支持该类型点")
                                End If

                                If TypeOf DJArr(Index - 1) Is DJ_Start Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令结束指令不支持接在Start指令后")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Line Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令结束指令不支持接在Line指令后")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_GroupLine Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令结束指令不支持接在GroupLine指令后")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Arc_Cen Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令结束指令不支持接在7轴指定弧线圆心及半径指令后")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Arc_Pass Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令结束指令不支持接在7轴指定弧线圆心及半径指令后")
                                ElseIf TypeOf DJArr(Index - 1) Is DJ_Array Then
                                    Throw New ArgumentException("点" & Index & "指令：阵列指令不支持起始与结束指令连续使用")
                                End If

                                ' An end on the last row skips the next-row tests.
                                If Index < (DJArr.Length - 1) Then
                                    If TypeOf DJArr(Index + 1) Is DJ_Line Then
                                        Throw New ArgumentException("点" & Index & "指令：阵列指令结束指令下一行不支持Line指令")
                                    ElseIf TypeOf DJArr(Index + 1) Is DJ_GroupLine Then
                                        Throw New ArgumentException("点" & Index & "指令：阵列指令结束指令下一行不支持GroupLine指令")
                                    ElseIf TypeOf DJArr(Index + 1) Is DJ_Arc_Cen Then
                                        Throw New ArgumentException("点" & Index & "指令：阵列指令结束指令下一行不支持7轴指定弧线圆心及半径指令")
                                    ElseIf TypeOf DJArr(Index + 1) Is DJ_Arc_Pass Then
                                        Throw New ArgumentException("点" & Index & "指令：阵列指令结束指令下一行不支持7轴指定弧线圆心及半径指令")
                                    End If
                                End If

                            ' Unrecognised elements fail here. A new command type needs a Case in
                            ' this branch as well.
                            Case Else
                                Throw New ArgumentException("点" & Index & "指令：未知的点类型")
                        End Select
                    Next

                    ' An unclosed Start block or curve block is reported against the last row.
                    If ArcDirection Then
                        Throw New ArgumentException("点" & DotTableDataGridView.Rows.Count - 1 & "指令：不能结束再弧线内部，需要先完成End指令再结束点")
                    End If
                    ' A curve block still open after the last row fails as well, with a message of
                    ' its own.
                    If DJ_ArraySum > 0 Then
                        Throw New ArgumentException("点" & DotTableDataGridView.Rows.Count - 1 & "指令：不能结束再阵列指令内部，需要先完成阵列指令再结束点")
                    End If
            End Select

            ' Assigning to the function name sets the return value. Str is left unchanged on
            ' success.
            Conti_Checked = True '成功返回true
        Catch ex As Exception
            ' Every exception raised in the Try ends here, including ones from called members and
            ' casts. Str receives the message and the result is False.
            Str = ex.Message
            ' ALM only decides whether the modal message box is shown. Str is filled either way.
            If ALM Then
                ' The caption is the same fixed Chinese text for both languages. MessageBox.Show
                ' is modal, so the method does not return until the user closes the box.
                MessageBox.Show(ex.Message, "运行指令检查", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' This Return and the assignment to Conti_Checked on success are the only two ways
            ' out. The Try body never returns early.
            Return False
        End Try
    End Function

End Class
End Namespace
