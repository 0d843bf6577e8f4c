' Builds a step table in the DataTable handed to 自动生成表格_New from the size and IC fields of Panle,
' spacing values in DefaultValue and integer registers read through PLC.DT. The Type argument
' selects one layout. The panel-edge layouts first fill an array of DotPoint segments, each
' holding a start (Dis_X, Dis_Y) and an end (Dis_Next_X, Dis_Next_Y). These segments snake over
' rows above the ICs, pass through the gaps between ICs, and snake over rows below them. Segments
' or register coordinates then become rows: a PTP setup row, optional mark-vision and AOI rows,
' start, line or dot rows, and end rows. Every row is added as its running index plus the step's
' ToStr(Dis) text. Rows added before an exception are kept.
Imports CoreMotionApi_CLRLib
Imports Garretor.QuintinVision
Imports Garretor.Core.Utility
Imports Microsoft.Win32

Imports System.ComponentModel
Imports System.Net.NetworkInformation

Namespace PLCAP
Partial Public Class DJControl
    Inherits UserControl

    ''' <summary>
    ''' Fills dt with one row per step for the layout chosen by T. Every dt.Rows.Add passes
    ''' dt.Rows.Count as the first column, so rows are numbered 0, 1, 2 and so on in the order they
    ''' are added. Most layouts clear dt before adding. The no-IC branches instead remove rows
    ''' through DotTableDataGridView and call 自动更新底胶 before appending. The result lives only in dt
    ''' and in whatever those helpers change.
    ''' </summary>
    Private Sub 自动生成表格_New(ByRef dt As DataTable, T As Type)
        ' Dot_Sum plays several roles in turn: the total segment count used to size Dot, then the
        ' upper-row count, then a write cursor into Dot, and finally the total again. Dot_Sum_1
        ' holds the index of the first lower-row segment. _Ag_Show carries the snaking direction
        ' from one section to the next: True means the next row starts at the right edge, False
        ' the left. As a Boolean local it starts False.
        Dim Dot_Sum As Integer, Dot_Sum_1 As Integer, _Ag_Show As Boolean
        ' Each step variable is reused for every row of its kind, and only the fields assigned
        ' before a ToStr(Dis) call change. Any field left untouched keeps what the previous row of
        ' that kind set, as Extend_F does when PLC.DT(15).U is 2 in the TV layout.
        Dim PTP As Dispensing.DJ_Init, Vision As Dispensing.DJ_Vision, VisionCal As Dispensing.DJ_VisionCalculate, DJ_Start_M As Dispensing.DJ_Start, DJ_Actuate_M As Dispensing.DJ_Actuate, DJ_Delay_M As Dispensing.DJ_Delay, DotM As Dispensing.DJ_Dot, UD As Dispensing.DJ_End
        Dim GroupLine_M As Dispensing.DJ_GroupLine, Line As Dispensing.DJ_Line, AOI As Dispensing.DJ_AOI
        ' Dot is sized with ReDim once the segment count is known. Its element order is the order
        ' in which segments are later turned into rows, so the direction chosen for each element
        ' decides where the next one must begin.
        Dim Dot() As DotPoint

        Try
            ' Values of T not listed below match no case, so the method returns without touching
            ' dt.
            Select Case T
                Case Type.Eexternal
                    ' ReadXml() is called only when AutoWork() returns True; dt is not written
                    ' here.
                    If AutoWork() = True Then ReadXml()
                Case Type.IC_PicoDot
                    ' Select Case True runs the first case whose condition holds, so the checks
                    ' form an ordered list of ITO edge combinations. Only the upper-edge-only
                    ' combination builds rows; every other combination ends in a message box.
                    Select Case True
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L = 0 And Panle.ITO_R = 0
                            ' With at least one IC, the layout has three sections. First come rows
                            ' between the top and IC_Y(0). Then come IC_Count + 1 segments that
                            ' pass the ICs at their vertical centers. Last come rows between the
                            ' bottom of IC 0 (IC_Y(0) + IC_Height(0)) and ITO_U. The Else branch
                            ' spreads rows over the whole upper edge instead.
                            If Panle.IC_Count > 0 Then
                                ' Counting works in hundredths. Each length is multiplied by 100
                                ' and rounded with CInt, so \ and Mod run on integers, and a
                                ' leftover above DotMaxWidthFailover adds one more row. For
                                ' example, IC_Y(0) = 2.5, DotMaxWidth = 1 and DotMaxWidthFailover
                                ' = 0.3 give 250 \ 100 = 2 with remainder 50 > 30, so 3 upper
                                ' rows.
                                If Panle.IC_Y(0) > DefaultValue.DotMaxWidth Then
                                    Dot_Sum = CInt(Panle.IC_Y(0) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                    If (CInt(Panle.IC_Y(0) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100)) > DefaultValue.DotMaxWidthFailover * 100 Then Dot_Sum += 1
                                    ' Adds the IC segments: one from the edge to the nearest IC,
                                    ' one per gap between ICs, and one from the far IC to the
                                    ' other edge, for IC_Count + 1 in all. With 3 upper rows and
                                    ' IC_Count = 2, both counters become 6.
                                    Dot_Sum += Panle.IC_Count + 1 : Dot_Sum_1 = Dot_Sum 'Dot_Sum_1 上部分点胶点数总数
                                Else
                                    ' When IC 0 starts no lower than DotMaxWidth from the top,
                                    ' exactly one upper row is reserved, giving IC_Count + 1 IC
                                    ' segments plus 1. Dot_Sum is still 0 at this point, so +=
                                    ' acts as a plain assignment.
                                    Dot_Sum += Panle.IC_Count + 2 : Dot_Sum_1 = Dot_Sum
                                End If

                                ' Adds the lower rows, counted by the same hundredths rule over
                                ' the gap ITO_U - IC_Y(0) - IC_Height(0). With ITO_U = 5, IC_Y(0)
                                ' = 2.5 and IC_Height(0) = 1, the gap is 1.5: 150 \ 100 = 1, plus
                                ' one for the remainder 50 > 30, so the total goes from 6 to 8. A
                                ' gap within the failover adds no lower rows.
                                Dot_Sum += CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                If (CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100)) > CInt(DefaultValue.DotMaxWidthFailover * 100) Then Dot_Sum += 1

                                ' Dot gets indices 0 to Dot_Sum - 1, 0 to 7 for the numbers above.
                                ' The writes below stay inside that range only if the upper count
                                ' recomputed next equals the count reserved here.
                                ReDim Dot(Dot_Sum - 1)
                                Dot_Sum = 0
                                ' Recomputes the upper-row count alone with the same rounding used
                                ' for sizing. From here Dot_Sum also serves as the index of the
                                ' first IC segment.
                                Dot_Sum = CInt(Panle.IC_Y(0) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                If (CInt(Panle.IC_Y(0) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100)) > DefaultValue.DotMaxWidthFailover * 100 Then Dot_Sum += 1 'Dot_Sum 只有上部分的多点点数 不包括IC区
                                ' When IC_Y(0) is below DotMaxWidth and its hundredths do not
                                ' exceed the failover, both the quotient and the extra row are 0.
                                ' When IC_Y(0) equals DotMaxWidth, the quotient is already 1.
                                If Dot_Sum = 0 Then Dot_Sum = 1

                                ' One to three upper rows use fixed heights, and four or more are
                                ' spaced evenly. The count is at least 1 here, matching the one
                                ' upper row reserved when sizing the array.
                                Select Case Dot_Sum
                                    ' A single upper row sits at IC_Y(0) / 2. It runs from the
                                    ' left edge (-jz.X + LeftRight_Spare) to the right edge
                                    ' (Panle.Width - jz.X - LeftRight_Spare). Setting _Ag_Show to
                                    ' True makes the IC pass begin on the right, where this row
                                    ' ends.
                                    Case 1 : Dot(0).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(0).Dis_Y = -jz.Y + Panle.IC_Y(0) / 2 : Dot(0).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(0).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) / 2 : _Ag_Show = True
                                    Case 2
                                        ' Two rows. The first lies Up_Spare below the top and runs
                                        ' left to right. The second lies IC_UpDown_Spare above IC
                                        ' 0 and runs right to left. _Ag_Show ends False, so the IC
                                        ' pass starts on the left.
                                        Dot(0).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(0).Dis_Y = -jz.Y + DefaultValue.Up_Spare : Dot(0).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(0).Dis_Next_Y = -jz.Y + DefaultValue.Up_Spare
                                        Dot(1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(1).Dis_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare : Dot(1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare : _Ag_Show = False
                                    Case 3
                                        ' Three rows at Up_Spare, IC_Y(0) / 2 and IC_Y(0) -
                                        ' IC_UpDown_Spare, running left, right, left in turn.
                                        ' Ending on the right leaves _Ag_Show True.
                                        Dot(0).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(0).Dis_Y = -jz.Y + DefaultValue.Up_Spare : Dot(0).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(0).Dis_Next_Y = -jz.Y + DefaultValue.Up_Spare
                                        Dot(1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(1).Dis_Y = -jz.Y + Panle.IC_Y(0) / 2 : Dot(1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) / 2
                                        Dot(2).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(2).Dis_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare : Dot(2).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(2).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare : _Ag_Show = True
                                    Case Else
                                        ' Four or more rows. _Ag_Show still holds its default
                                        ' False here, so row 0 runs left to right and each row
                                        ' flips the direction. The first row sits 0.3 ×
                                        ' DotMaxWidth down (half minus a fifth), the last sits the
                                        ' same amount above IC_Y(0), and the rest sit at IC_Y(0) /
                                        ' (n + 1) × (i + 1). For IC_Y(0) = 4.5, DotMaxWidth = 1
                                        ' and n = 5, the rows fall at 0.3, 1.5, 2.25, 3.0 and 4.2.
                                        For i = 0 To Dot_Sum - 1
                                            If _Ag_Show Then
                                                Select Case True
                                                    ' Right-to-left form of the first row. Start and end
                                                    ' share one Y, so every upper segment is horizontal.
                                                    Case i = 0 : Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + DefaultValue.DotMaxWidth / 2 - DefaultValue.DotMaxWidth / 5 : Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + DefaultValue.DotMaxWidth / 2 - DefaultValue.DotMaxWidth / 5
                                                    ' The last upper row sits 0.3 × DotMaxWidth above
                                                    ' IC_Y(0), mirroring the first row's distance from
                                                    ' the top.
                                                    Case i = Dot_Sum - 1 : Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.DotMaxWidth / 2 + DefaultValue.DotMaxWidth / 5 : Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.DotMaxWidth / 2 + DefaultValue.DotMaxWidth / 5
                                                    ' Middle rows split IC_Y(0) into n + 1 equal steps
                                                    ' and use step i + 1. Only indices 1 to n - 2 reach
                                                    ' this case, because the first and last rows are
                                                    ' taken above.
                                                    Case Else : Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) / (Dot_Sum + 1) * (i + 1) : Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) / (Dot_Sum + 1) * (i + 1)
                                                End Select
                                                ' Flipping after each row makes every row start on
                                                ' the side where the previous row ended.
                                                _Ag_Show = False
                                            Else
                                                Select Case True
                                                    ' Left-to-right form. These three cases mirror the
                                                    ' branch above with start and end X swapped.
                                                    Case i = 0 : Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + DefaultValue.DotMaxWidth / 2 - DefaultValue.DotMaxWidth / 5 : Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + DefaultValue.DotMaxWidth / 2 - DefaultValue.DotMaxWidth / 5
                                                    Case i = Dot_Sum - 1 : Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.DotMaxWidth / 2 + DefaultValue.DotMaxWidth / 5 : Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.DotMaxWidth / 2 + DefaultValue.DotMaxWidth / 5
                                                    Case Else : Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) / (Dot_Sum + 1) * (i + 1) : Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) / (Dot_Sum + 1) * (i + 1)
                                                End Select
                                                ' Flipped after the row so the following row starts
                                                ' on the right.
                                                _Ag_Show = True
                                            End If
                                        Next
                                End Select

                                '***************ic 点胶 ***************
                                If _Ag_Show Then
                                    ' Starting on the right, the IC pass begins at the right edge.
                                    ' It ends IC_LeftRight_Spare to the right of the last IC, at
                                    ' that IC's vertical center. Dot_Sum is the write cursor here
                                    ' and starts at the upper-row count.
                                    Dot(Dot_Sum).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum).Dis_Y = -jz.Y + Panle.IC_Y(Panle.IC_Count - 1) + Panle.IC_Height(Panle.IC_Count - 1) / 2 : Dot(Dot_Sum).Dis_Next_X = Panle.IC_X(Panle.IC_Count - 1) + Panle.IC_Width(Panle.IC_Count - 1) + DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Next_Y = -jz.Y + Panle.IC_Y(Panle.IC_Count - 1) + Panle.IC_Height(Panle.IC_Count - 1) / 2
                                    Dot_Sum += 1
                                    ' Walks the ICs from last to first. Each segment starts
                                    ' IC_LeftRight_Spare left of IC k = IC_Count - 1 - i and ends
                                    ' IC_LeftRight_Spare right of IC k - 1, crossing the gap
                                    ' between them while Y moves from one IC center to the next.
                                    ' The last pass has no IC k - 1, so it ends at the left edge.
                                    ' With 3 upper rows and IC_Count = 2, this writes Dot(4) and
                                    ' Dot(5) and leaves the cursor at 6.
                                    For i = 0 To Panle.IC_Count - 1
                                        If i = Panle.IC_Count - 1 Then
                                            ' Final IC segment: from IC_LeftRight_Spare left of IC
                                            ' 0 to the left edge, at IC 0's vertical center.
                                            Dot(Dot_Sum).Dis_X = Panle.IC_X(Panle.IC_Count - 1 - i) - DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Y = -jz.Y + Panle.IC_Y(Panle.IC_Count - 1 - i) + Panle.IC_Height(Panle.IC_Count - 1 - i) / 2 : Dot(Dot_Sum).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum).Dis_Next_Y = -jz.Y + Panle.IC_Y(Panle.IC_Count - 1 - i) + Panle.IC_Height(Panle.IC_Count - 1 - i) / 2
                                            Dot_Sum += 1
                                        Else
                                            ' IC_Count - 2 - i indexes the neighbouring IC. It
                                            ' never drops below 0 here, because the last i takes
                                            ' the branch above.
                                            Dot(Dot_Sum).Dis_X = Panle.IC_X(Panle.IC_Count - 1 - i) - DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Y = -jz.Y + Panle.IC_Y(Panle.IC_Count - 1 - i) + Panle.IC_Height(Panle.IC_Count - 1 - i) / 2 : Dot(Dot_Sum).Dis_Next_X = Panle.IC_X(Panle.IC_Count - 2 - i) + Panle.IC_Width(Panle.IC_Count - 2 - i) + DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Next_Y = -jz.Y + Panle.IC_Y(Panle.IC_Count - 2 - i) + Panle.IC_Height(Panle.IC_Count - 2 - i) / 2
                                            Dot_Sum += 1
                                        End If
                                    Next
                                    ' The IC pass ended at the left edge, so the lower section
                                    ' begins on the left.
                                    _Ag_Show = False
                                Else
                                    ' Starting on the left, the first IC segment runs from the
                                    ' left edge to IC_LeftRight_Spare short of IC 0, at IC 0's
                                    ' vertical center.
                                    Dot(Dot_Sum).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) / 2 : Dot(Dot_Sum).Dis_Next_X = Panle.IC_X(0) - DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) / 2
                                    Dot_Sum += 1
                                    ' Walks the ICs in index order. Segment i leaves
                                    ' IC_LeftRight_Spare past the right side of IC i and ends
                                    ' IC_LeftRight_Spare before IC i + 1, or at the right edge for
                                    ' the last IC. Afterwards the cursor again equals the upper
                                    ' count plus IC_Count + 1.
                                    For i = 0 To Panle.IC_Count - 1
                                        If i = Panle.IC_Count - 1 Then
                                            Dot(Dot_Sum).Dis_X = Panle.IC_X(i) + Panle.IC_Width(i) + DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Y = -jz.Y + Panle.IC_Y(i) + Panle.IC_Height(i) / 2 : Dot(Dot_Sum).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum).Dis_Next_Y = -jz.Y + Panle.IC_Y(i) + Panle.IC_Height(i) / 2
                                            Dot_Sum += 1
                                        Else
                                            ' Y moves from the center of IC i to the center of IC
                                            ' i + 1, so ICs at different heights are joined by a
                                            ' slanted segment.
                                            Dot(Dot_Sum).Dis_X = Panle.IC_X(i) + Panle.IC_Width(i) + DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Y = -jz.Y + Panle.IC_Y(i) + Panle.IC_Height(i) / 2 : Dot(Dot_Sum).Dis_Next_X = Panle.IC_X(i + 1) - DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Next_Y = -jz.Y + Panle.IC_Y(i + 1) + Panle.IC_Height(i + 1) / 2
                                            Dot_Sum += 1
                                        End If
                                    Next
                                    ' The pass ended at the right edge, so the lower section
                                    ' begins on the right.
                                    _Ag_Show = True
                                End If
                                '***************ic 点胶 ***************
                                '-----------中部分判断----------
                                Dot_Sum += CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                ' These two steps turn the cursor back into the total by adding
                                ' the lower rows with the sizing rule. Dot_Sum - Dot_Sum_1 is then
                                ' the lower-row count, which the Select below dispatches on.
                                If (CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100)) > CInt(DefaultValue.DotMaxWidthFailover * 100) Then Dot_Sum += 1
                                '-----------中部分判断----------
                                '-----------下部分-----------
                                Select Case Dot_Sum - Dot_Sum_1
                                    ' The row lies at IC_Y(0) + IC_Height(0) plus half the gap to
                                    ' ITO_U. With IC_Y(0) = 2.5, IC_Height(0) = 1 and ITO_U = 5,
                                    ' that is 3.5 + 0.75 = 4.25 before the -jz.Y offset. Its
                                    ' direction follows _Ag_Show.
                                    Case 1 '这种情况下只会有一个点且在中间
                                        If _Ag_Show Then
                                            Dot(Dot_Sum_1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2 : Dot(Dot_Sum_1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2
                                            _Ag_Show = False
                                        Else
                                            Dot(Dot_Sum_1).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2 : Dot(Dot_Sum_1).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2
                                            _Ag_Show = True
                                        End If
                                    ' Two lower rows in opposite directions: one IC_UpDown_Spare
                                    ' below IC 0 and one Down_Spare above ITO_U. With the numbers
                                    ' above, they sit at 3.5 + IC_UpDown_Spare and 5 - Down_Spare.
                                    Case 2
                                        If _Ag_Show Then
                                            Dot(Dot_Sum_1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare : Dot(Dot_Sum_1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            Dot(Dot_Sum_1 + 1).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare : Dot(Dot_Sum_1 + 1).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Next_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                        Else
                                            Dot(Dot_Sum_1).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare : Dot(Dot_Sum_1).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            Dot(Dot_Sum_1 + 1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare : Dot(Dot_Sum_1 + 1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Next_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                        End If

                                    ' Three lower rows: IC_UpDown_Spare below IC 0, at the middle
                                    ' of the gap, and Down_Spare above ITO_U. They alternate
                                    ' direction, starting from the side _Ag_Show gives.
                                    Case 3
                                        If _Ag_Show Then
                                            Dot(Dot_Sum_1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare : Dot(Dot_Sum_1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            Dot(Dot_Sum_1 + 1).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2 : Dot(Dot_Sum_1 + 1).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2
                                            Dot(Dot_Sum_1 + 2).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 2).Dis_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare : Dot(Dot_Sum_1 + 2).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 2).Dis_Next_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            _Ag_Show = False
                                        Else
                                            Dot(Dot_Sum_1).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare : Dot(Dot_Sum_1).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            Dot(Dot_Sum_1 + 1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2 : Dot(Dot_Sum_1 + 1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2
                                            Dot(Dot_Sum_1 + 2).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 2).Dis_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare : Dot(Dot_Sum_1 + 2).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 2).Dis_Next_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            _Ag_Show = True
                                        End If
                                    ' Four or more lower rows, and also zero: when Dot_Sum equals
                                    ' Dot_Sum_1 the loop runs no times. Row k = i - Dot_Sum_1 of m
                                    ' rows lies at IC 0's bottom plus gap / (m + 1) × (k + 1). For
                                    ' a gap of 4 and m = 4, rows sit 0.8, 1.6, 2.4 and 3.2 below
                                    ' that bottom. The first row is further shifted by
                                    ' -DotMaxWidth / 5, to 0.6 with DotMaxWidth = 1.
                                    Case Else
                                        For i = Dot_Sum_1 To Dot_Sum - 1
                                            ' Here direction comes from the parity of k rather
                                            ' than from flipping _Ag_Show. With _Ag_Show True,
                                            ' even k run right to left and odd k left to right;
                                            ' the False branch swaps them. Rows still alternate,
                                            ' and row 0 starts on the side where the IC pass
                                            ' ended.
                                            If _Ag_Show Then
                                                Select Case True
                                                    ' Only the first row carries the -DotMaxWidth / 5
                                                    ' shift; the last and ordinary rows use the plain
                                                    ' evenly spaced Y.
                                                    Case i = Dot_Sum_1 '第一个点
                                                        If (i - Dot_Sum_1) Mod 2 = 0 Then '偶数
                                                            Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                            Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                        Else '奇数
                                                            Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                            Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                        End If
                                                    ' The last-row case computes the same Y and
                                                    ' direction as an ordinary row of the same parity.
                                                    Case i = Dot_Sum - 1 '最后一个点
                                                        If (i - Dot_Sum_1) Mod 2 = 0 Then '偶数
                                                            Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                            Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                        Else '奇数
                                                            Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                            Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                        End If
                                                    Case Else '普通点
                                                        If (i - Dot_Sum_1) Mod 2 = 0 Then '偶数
                                                            Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                            Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                        Else '奇数
                                                            Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                            Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                        End If
                                                End Select
                                            Else
                                                ' Branch for a lower section that starts on the
                                                ' left: even k run left to right, odd k right to
                                                ' left, each with the same Y formulas as above.
                                                Select Case True
                                                    Case i = Dot_Sum_1 '第一个点
                                                        If (i - Dot_Sum_1) Mod 2 = 0 Then '偶数
                                                            Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                            Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                        Else '奇数
                                                            Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                            Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                        End If
                                                    Case i = Dot_Sum - 1 '最后一个点
                                                        If (i - Dot_Sum_1) Mod 2 = 0 Then '偶数
                                                            Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                            Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                        Else '奇数
                                                            Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                            Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                        End If
                                                    Case Else '普通点
                                                        If (i - Dot_Sum_1) Mod 2 = 0 Then '偶数
                                                            Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                            Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                        Else '奇数
                                                            Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                            Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                        End If

                                                End Select
                                            End If
                                        Next
                                End Select
                                '-----------下部分-----------
                                dt.Rows.Clear()
                                ' dt was just cleared, so this setup row gets index 0. It carries
                                ' DispensingVel and DataInti with Altimetry_limit 1 and
                                ' CornerRadial 0.
                                PTP.Vel = DefaultValue.DispensingVel : PTP.Altimetry_limit = 1 : PTP.CornerRadial = 0 : PTP.DataInti = DefaultValue.DataInti : dt.Rows.Add(dt.Rows.Count, PTP.ToStr(Dis))
                                ' With Vision_EN, two mark rows and a calculation row follow. The
                                ' marks are at (Mark_X1, Mark_Y1) and (Mark_X2, Mark_Y2) at
                                ' WaitPos_Z and are saved to positions 0 and 1. VisionCal reads
                                ' those back as SavePos0 and SavePos1 in 双点定位 mode, so these
                                ' numbers must match across the three rows.
                                If Vision_EN Then
                                    Vision.T_Num = 0 : Vision.X = Panle.Mark_X1 : Vision.Y = Panle.Mark_Y1 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                                    Vision.T_Num = 1 : Vision.X = Panle.Mark_X2 : Vision.Y = Panle.Mark_Y2 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                                    VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                                End If
                                ' With AOI_EN, one inspection row per AG_X/AG_Y point, AG_Count in
                                ' all, goes before the dispensing rows in this layout.
                                If AOI_EN Then
                                    For i = 0 To Panle.AG_Count - 1 '塞入外观检查步骤
                                        AOI.X = Panle.AG_X(i) : AOI.Y = Panle.AG_Y(i) : AOI.Z = Dis.WaitPos_Z : AOI.EN = 1 : AOI.Speed = MaxSpeed : AOI.Delay = 100
                                        dt.Rows.Add(dt.Rows.Count, AOI.ToStr(Dis))
                                    Next
                                End If
                                ' The start row sits Extend before the first segment's start X,
                                ' plus Shift, at that segment's Y, with Z 0 and no start delay.
                                DJ_Start_M.X = Dot(0).Dis_X - DefaultValue.Extend + DefaultValue.Shift : DJ_Start_M.Y = Dot(0).Dis_Y : DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 0 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                                ' One GroupLine row per segment in array order, 8 rows for the
                                ' numbers above. Each runs from (Dis_X, Dis_Y) to (Dis_Next_X,
                                ' Dis_Next_Y) at Speed 50 with Value 1, ActuateNum 0, Extend front
                                ' and rear, and Shift. The snaking order set above makes each
                                ' segment begin where the previous one ended.
                                For i = 0 To Dot_Sum - 1
                                    GroupLine_M.START_X = Dot(i).Dis_X : GroupLine_M.START_Y = Dot(i).Dis_Y : GroupLine_M.START_Z = 0 : GroupLine_M.END_X = Dot(i).Dis_Next_X : GroupLine_M.END_Y = Dot(i).Dis_Next_Y : GroupLine_M.END_Z = 0 : GroupLine_M.Speed = 50 : GroupLine_M.Value = 1 : GroupLine_M.Extend_F = DefaultValue.Extend : GroupLine_M.Extend_R = DefaultValue.Extend : GroupLine_M.ActuateNum = 0 : GroupLine_M.Shift = DefaultValue.Shift : dt.Rows.Add(dt.Rows.Count, GroupLine_M.ToStr(Dis))
                                Next
                                ' One end row closes the whole pass: back to WaitPos_Z with Slow
                                ' 10 and Slow_L 0.
                                UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 0 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                            Else '没有IC区
                                ' Without ICs, the row count comes from the register PLC.DT(10).S
                                ' rather than from Panle. DotMaxWidth * 100 is not passed through
                                ' CInt here, so \ rounds both operands to whole numbers before
                                ' dividing, while Mod works on the floating values. PLC.DT(10).S =
                                ' 450 with DotMaxWidth = 1 and failover 0.3 gives 4 rows, plus one
                                ' for the remainder 50, for 5.
                                Dot_Sum = PLC.DT(10).S \ (DefaultValue.DotMaxWidth * 100)
                                If (PLC.DT(10).S Mod (DefaultValue.DotMaxWidth * 100)) > DefaultValue.DotMaxWidthFailover * 100 Then Dot_Sum += 1
                                '-----------上部分-----------
                                ReDim Dot(Dot_Sum - 1)
                                ' Rows span the whole upper edge: row 0 at Up_Spare, the last at
                                ' ITO_U - Down_Spare, and the rest at Up_Spare + (ITO_U - Up_Spare
                                ' - Down_Spare) / (n - 1) × i. With ITO_U = 5, both spares 0.5 and
                                ' n = 5, they fall at 0.5, 1.5, 2.5, 3.5 and 4.5. Each row flips
                                ' _Ag_Show.
                                For i = 0 To Dot_Sum - 1
                                    ' Case 0 is tested before Case Dot_Sum - 1, so a single row is
                                    ' written as the top row at Up_Spare and the n - 1 division is
                                    ' never reached.
                                    Select Case i
                                        Case 0
                                            If _Ag_Show Then
                                                Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + DefaultValue.Up_Spare : Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + DefaultValue.Up_Spare
                                                _Ag_Show = False
                                            Else
                                                Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + DefaultValue.Up_Spare : Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + DefaultValue.Up_Spare
                                                _Ag_Show = True
                                            End If
                                        Case Dot_Sum - 1
                                            If _Ag_Show Then
                                                Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare : Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                                _Ag_Show = False
                                            Else
                                                Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare : Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                                _Ag_Show = True
                                            End If
                                        Case Else
                                            If _Ag_Show Then
                                                ' Only middle rows use the (n - 1) division.
                                                ' Reaching this case needs n of at least 3, so the
                                                ' divisor is at least 2.
                                                Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + DefaultValue.Up_Spare + (Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Dot_Sum - 1) * i : Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + DefaultValue.Up_Spare + (Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Dot_Sum - 1) * i
                                                _Ag_Show = False
                                            Else
                                                Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + DefaultValue.Up_Spare + (Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Dot_Sum - 1) * i : Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + DefaultValue.Up_Spare + (Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Dot_Sum - 1) * i
                                                _Ag_Show = True
                                            End If
                                    End Select
                                Next
                                '-----------上部分-----------
                                For i = 0 To GetDotTableRows().Count - 1
                                    ' The For bound is read once at loop entry, and each pass
                                    ' removes the grid's current first row. So exactly as many
                                    ' rows are removed as GetDotTableRows().Count reported at that
                                    ' moment.
                                    DotTableDataGridView.Rows.RemoveAt(0)
                                Next
                                ' 自动更新底胶 runs after the grid rows are removed and before this
                                ' layout appends anything to dt.
                                Call 自动更新底胶()
                                ' Setup, vision and AOI rows are built the same way as in the IC
                                ' branch above.
                                PTP.Vel = DefaultValue.DispensingVel : PTP.Altimetry_limit = 1 : PTP.CornerRadial = 0 : PTP.DataInti = DefaultValue.DataInti : dt.Rows.Add(dt.Rows.Count, PTP.ToStr(Dis))
                                If Vision_EN Then
                                    Vision.T_Num = 0 : Vision.X = Panle.Mark_X1 : Vision.Y = Panle.Mark_Y1 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                                    Vision.T_Num = 1 : Vision.X = Panle.Mark_X2 : Vision.Y = Panle.Mark_Y2 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                                    VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                                End If
                                If AOI_EN Then
                                    For i = 0 To Panle.AG_Count - 1 '塞入外观检查步骤
                                        AOI.X = Panle.AG_X(i) : AOI.Y = Panle.AG_Y(i) : AOI.Z = Dis.WaitPos_Z : AOI.EN = 1 : AOI.Speed = MaxSpeed : AOI.Delay = 100
                                        dt.Rows.Add(dt.Rows.Count, AOI.ToStr(Dis))
                                    Next
                                End If
                                ' As in the IC branch: a start row Extend before row 0 plus Shift,
                                ' then one GroupLine per row and a single end row.
                                DJ_Start_M.X = Dot(0).Dis_X - DefaultValue.Extend + DefaultValue.Shift : DJ_Start_M.Y = Dot(0).Dis_Y : DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 0 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                                For i = 0 To Dot_Sum - 1
                                    GroupLine_M.START_X = Dot(i).Dis_X : GroupLine_M.START_Y = Dot(i).Dis_Y : GroupLine_M.START_Z = 0 : GroupLine_M.END_X = Dot(i).Dis_Next_X : GroupLine_M.END_Y = Dot(i).Dis_Next_Y : GroupLine_M.END_Z = 0 : GroupLine_M.Speed = 50 : GroupLine_M.Value = 1 : GroupLine_M.Extend_F = DefaultValue.Extend : GroupLine_M.Extend_R = DefaultValue.Extend : GroupLine_M.ActuateNum = 0 : GroupLine_M.Shift = DefaultValue.Shift : dt.Rows.Add(dt.Rows.Count, GroupLine_M.ToStr(Dis))
                                Next
                                UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 0 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                            End If


                        ' These remaining ITO combinations only show a modal message chosen by
                        ' SysLanguage and add nothing to dt.
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L > 0 And Panle.ITO_R = 0 : Select Case SysLanguage : Case Module1.LanguageEnum.英文 : MsgBox("", MsgBoxStyle.ApplicationModal) : Case Else : MsgBox("", MsgBoxStyle.ApplicationModal) : End Select
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L = 0 And Panle.ITO_R > 0 : Select Case SysLanguage : Case Module1.LanguageEnum.英文 : MsgBox("", MsgBoxStyle.ApplicationModal) : Case Else : MsgBox("", MsgBoxStyle.ApplicationModal) : End Select
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L > 0 And Panle.ITO_R > 0 : Select Case SysLanguage : Case Module1.LanguageEnum.英文 : MsgBox("", MsgBoxStyle.ApplicationModal) : Case Else : MsgBox("", MsgBoxStyle.ApplicationModal) : End Select
                        Case Panle.ITO_U > 0 And Panle.ITO_D > 0 And Panle.ITO_L > 0 And Panle.ITO_R > 0 : Select Case SysLanguage : Case Module1.LanguageEnum.英文 : MsgBox("", MsgBoxStyle.ApplicationModal) : Case Else : MsgBox("", MsgBoxStyle.ApplicationModal) : End Select
                        ' Catches everything not listed above, including any panel whose ITO_U is
                        ' not above 0.
                        Case Else : Select Case SysLanguage : Case Module1.LanguageEnum.英文 : MsgBox("", MsgBoxStyle.ApplicationModal) : Case Else : MsgBox("", MsgBoxStyle.ApplicationModal) : End Select
                    End Select
                ' Uses the same segment geometry as IC_PicoDot, computed by an identical sequence.
                ' Only the rows emitted from Dot differ: separate start, actuate, line and end
                ' rows replace one GroupLine per segment.
                Case Type.IC_Pin
                    Select Case True
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L = 0 And Panle.ITO_R = 0
                            If Panle.IC_Count > 0 Then
                                ' Counts and reserves segments exactly as the IC_PicoDot branch
                                ' does. Any change to sizing there must be copied here so Dot
                                ' stays large enough for the writes that follow.
                                If Panle.IC_Y(0) > DefaultValue.DotMaxWidth Then
                                    Dot_Sum = CInt(Panle.IC_Y(0) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                    If (CInt(Panle.IC_Y(0) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100)) > DefaultValue.DotMaxWidthFailover * 100 Then Dot_Sum += 1
                                    Dot_Sum += Panle.IC_Count + 1 : Dot_Sum_1 = Dot_Sum
                                Else
                                    Dot_Sum += Panle.IC_Count + 2 : Dot_Sum_1 = Dot_Sum
                                End If

                                Dot_Sum += CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                If (CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100)) > CInt(DefaultValue.DotMaxWidthFailover * 100) Then Dot_Sum += 1

                                ' Dot spans 0 to Dot_Sum - 1. Dot_Sum is then reset to the
                                ' upper-row count, at least 1, and serves as the IC write cursor.
                                ReDim Dot(Dot_Sum - 1)
                                Dot_Sum = 0
                                Dot_Sum = CInt(Panle.IC_Y(0) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                If (CInt(Panle.IC_Y(0) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100)) > DefaultValue.DotMaxWidthFailover * 100 Then Dot_Sum += 1
                                If Dot_Sum = 0 Then Dot_Sum = 1

                                ' Places the upper rows with the same one, two, three or many
                                ' rules as IC_PicoDot, leaving _Ag_Show on the side where the IC
                                ' pass must begin.
                                Select Case Dot_Sum
                                    Case 1 : Dot(0).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(0).Dis_Y = -jz.Y + Panle.IC_Y(0) / 2 : Dot(0).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(0).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) / 2 : _Ag_Show = True
                                    Case 2
                                        Dot(0).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(0).Dis_Y = -jz.Y + DefaultValue.Up_Spare : Dot(0).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(0).Dis_Next_Y = -jz.Y + DefaultValue.Up_Spare
                                        Dot(1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(1).Dis_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare : Dot(1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare : _Ag_Show = False
                                    Case 3
                                        Dot(0).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(0).Dis_Y = -jz.Y + DefaultValue.Up_Spare : Dot(0).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(0).Dis_Next_Y = -jz.Y + DefaultValue.Up_Spare
                                        Dot(1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(1).Dis_Y = -jz.Y + Panle.IC_Y(0) / 2 : Dot(1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) / 2
                                        Dot(2).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(2).Dis_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare : Dot(2).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(2).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare : _Ag_Show = True
                                    Case Else
                                        ' Four or more upper rows: 0.3 × DotMaxWidth from the top
                                        ' and from IC_Y(0), with the others at IC_Y(0) / (n + 1) ×
                                        ' (i + 1), alternating from left to right.
                                        For i = 0 To Dot_Sum - 1
                                            If _Ag_Show Then
                                                Select Case True
                                                    Case i = 0 : Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + DefaultValue.DotMaxWidth / 2 - DefaultValue.DotMaxWidth / 5 : Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + DefaultValue.DotMaxWidth / 2 - DefaultValue.DotMaxWidth / 5
                                                    Case i = Dot_Sum - 1 : Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.DotMaxWidth / 2 + DefaultValue.DotMaxWidth / 5 : Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.DotMaxWidth / 2 + DefaultValue.DotMaxWidth / 5
                                                    Case Else : Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) / (Dot_Sum + 1) * (i + 1) : Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) / (Dot_Sum + 1) * (i + 1)
                                                End Select
                                                _Ag_Show = False
                                            Else
                                                Select Case True
                                                    Case i = 0 : Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + DefaultValue.DotMaxWidth / 2 - DefaultValue.DotMaxWidth / 5 : Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + DefaultValue.DotMaxWidth / 2 - DefaultValue.DotMaxWidth / 5
                                                    Case i = Dot_Sum - 1 : Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.DotMaxWidth / 2 + DefaultValue.DotMaxWidth / 5 : Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) - DefaultValue.DotMaxWidth / 2 + DefaultValue.DotMaxWidth / 5
                                                    Case Else : Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) / (Dot_Sum + 1) * (i + 1) : Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) / (Dot_Sum + 1) * (i + 1)
                                                End Select
                                                _Ag_Show = True
                                            End If
                                        Next
                                End Select

                                '***************ic 点胶 ***************
                                If _Ag_Show Then
                                    ' IC pass from the right, last IC first, as in IC_PicoDot. The
                                    ' cursor finishes at the upper count plus IC_Count + 1.
                                    Dot(Dot_Sum).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum).Dis_Y = -jz.Y + Panle.IC_Y(Panle.IC_Count - 1) + Panle.IC_Height(Panle.IC_Count - 1) / 2 : Dot(Dot_Sum).Dis_Next_X = Panle.IC_X(Panle.IC_Count - 1) + Panle.IC_Width(Panle.IC_Count - 1) + DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Next_Y = -jz.Y + Panle.IC_Y(Panle.IC_Count - 1) + Panle.IC_Height(Panle.IC_Count - 1) / 2
                                    Dot_Sum += 1
                                    For i = 0 To Panle.IC_Count - 1
                                        If i = Panle.IC_Count - 1 Then
                                            Dot(Dot_Sum).Dis_X = Panle.IC_X(Panle.IC_Count - 1 - i) - DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Y = -jz.Y + Panle.IC_Y(Panle.IC_Count - 1 - i) + Panle.IC_Height(Panle.IC_Count - 1 - i) / 2 : Dot(Dot_Sum).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum).Dis_Next_Y = -jz.Y + Panle.IC_Y(Panle.IC_Count - 1 - i) + Panle.IC_Height(Panle.IC_Count - 1 - i) / 2
                                            Dot_Sum += 1
                                        Else
                                            Dot(Dot_Sum).Dis_X = Panle.IC_X(Panle.IC_Count - 1 - i) - DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Y = -jz.Y + Panle.IC_Y(Panle.IC_Count - 1 - i) + Panle.IC_Height(Panle.IC_Count - 1 - i) / 2 : Dot(Dot_Sum).Dis_Next_X = Panle.IC_X(Panle.IC_Count - 2 - i) + Panle.IC_Width(Panle.IC_Count - 2 - i) + DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Next_Y = -jz.Y + Panle.IC_Y(Panle.IC_Count - 2 - i) + Panle.IC_Height(Panle.IC_Count - 2 - i) / 2
                                            Dot_Sum += 1
                                        End If
                                    Next
                                    _Ag_Show = False
                                Else
                                    ' IC pass from the left, IC 0 first, ending at the right edge.
                                    Dot(Dot_Sum).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) / 2 : Dot(Dot_Sum).Dis_Next_X = Panle.IC_X(0) - DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) / 2
                                    Dot_Sum += 1
                                    For i = 0 To Panle.IC_Count - 1
                                        If i = Panle.IC_Count - 1 Then
                                            Dot(Dot_Sum).Dis_X = Panle.IC_X(i) + Panle.IC_Width(i) + DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Y = -jz.Y + Panle.IC_Y(i) + Panle.IC_Height(i) / 2 : Dot(Dot_Sum).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum).Dis_Next_Y = -jz.Y + Panle.IC_Y(i) + Panle.IC_Height(i) / 2
                                            Dot_Sum += 1
                                        Else
                                            Dot(Dot_Sum).Dis_X = Panle.IC_X(i) + Panle.IC_Width(i) + DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Y = -jz.Y + Panle.IC_Y(i) + Panle.IC_Height(i) / 2 : Dot(Dot_Sum).Dis_Next_X = Panle.IC_X(i + 1) - DefaultValue.IC_LeftRight_Spare : Dot(Dot_Sum).Dis_Next_Y = -jz.Y + Panle.IC_Y(i + 1) + Panle.IC_Height(i + 1) / 2
                                            Dot_Sum += 1
                                        End If
                                    Next
                                    _Ag_Show = True
                                End If
                                '***************ic 点胶 ***************
                                '-----------中部分判断----------
                                Dot_Sum += CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                ' Adds the lower rows to reach the total, so Dot_Sum - Dot_Sum_1
                                ' can pick the lower layout below.
                                If (CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100)) > CInt(DefaultValue.DotMaxWidthFailover * 100) Then Dot_Sum += 1
                                '-----------中部分判断----------
                                '-----------下部分-----------
                                Select Case Dot_Sum - Dot_Sum_1
                                    ' One, two and three lower rows follow the IC_PicoDot rules.
                                    Case 1 '这种情况下只会有一个点且在中间
                                        If _Ag_Show Then
                                            Dot(Dot_Sum_1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2 : Dot(Dot_Sum_1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2
                                            _Ag_Show = False
                                        Else
                                            Dot(Dot_Sum_1).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2 : Dot(Dot_Sum_1).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2
                                            _Ag_Show = True
                                        End If
                                    Case 2
                                        If _Ag_Show Then
                                            Dot(Dot_Sum_1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare : Dot(Dot_Sum_1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            Dot(Dot_Sum_1 + 1).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare : Dot(Dot_Sum_1 + 1).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Next_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                        Else
                                            Dot(Dot_Sum_1).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare : Dot(Dot_Sum_1).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            Dot(Dot_Sum_1 + 1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare : Dot(Dot_Sum_1 + 1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Next_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                        End If
                                    Case 3
                                        If _Ag_Show Then
                                            Dot(Dot_Sum_1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare : Dot(Dot_Sum_1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            Dot(Dot_Sum_1 + 1).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2 : Dot(Dot_Sum_1 + 1).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2
                                            Dot(Dot_Sum_1 + 2).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 2).Dis_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare : Dot(Dot_Sum_1 + 2).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 2).Dis_Next_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            _Ag_Show = False
                                        Else
                                            Dot(Dot_Sum_1).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare : Dot(Dot_Sum_1).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            Dot(Dot_Sum_1 + 1).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2 : Dot(Dot_Sum_1 + 1).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 1).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2
                                            Dot(Dot_Sum_1 + 2).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 2).Dis_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare : Dot(Dot_Sum_1 + 2).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(Dot_Sum_1 + 2).Dis_Next_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            _Ag_Show = True
                                        End If
                                    ' Four or more lower rows, or none. This If/ElseIf form places
                                    ' rows exactly like the Select Case form in IC_PicoDot: the
                                    ' first row gets the -DotMaxWidth / 5 shift, and direction
                                    ' comes from the parity of k = i - Dot_Sum_1 together with
                                    ' _Ag_Show.
                                    Case Else
                                        For i = Dot_Sum_1 To Dot_Sum - 1
                                            If _Ag_Show Then
                                                If i = Dot_Sum_1 Then '第一个点
                                                    If (i - Dot_Sum_1) Mod 2 = 0 Then '偶数
                                                        Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                        Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                    Else '奇数
                                                        Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                        Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                    End If
                                                ElseIf (i - Dot_Sum_1) Mod 2 = 0 Then '偶数
                                                    Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                    Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                Else '奇数
                                                    Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                    Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                End If
                                            ElseIf i = Dot_Sum_1 Then '第一个点
                                                If (i - Dot_Sum_1) Mod 2 = 0 Then '偶数
                                                    Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                    Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                Else '奇数
                                                    Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                    Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1) - DefaultValue.DotMaxWidth / 5
                                                End If
                                            ElseIf (i - Dot_Sum_1) Mod 2 = 0 Then '偶数
                                                Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                            Else '奇数
                                                Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                                Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + (Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Dot_Sum - Dot_Sum_1 + 1) * (i - Dot_Sum_1 + 1)
                                            End If
                                        Next
                                End Select
                                '-----------下部分-----------
                                dt.Rows.Clear()
                                ' Setup, vision and AOI rows match the PicoDot branches.
                                PTP.Vel = DefaultValue.DispensingVel : PTP.Altimetry_limit = 1 : PTP.CornerRadial = 0 : PTP.DataInti = DefaultValue.DataInti : dt.Rows.Add(dt.Rows.Count, PTP.ToStr(Dis))
                                If Vision_EN Then
                                    Vision.T_Num = 0 : Vision.X = Panle.Mark_X1 : Vision.Y = Panle.Mark_Y1 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                                    Vision.T_Num = 1 : Vision.X = Panle.Mark_X2 : Vision.Y = Panle.Mark_Y2 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                                    VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                                End If
                                If AOI_EN Then
                                    For i = 0 To Panle.AG_Count - 1 '塞入外观检查步骤
                                        AOI.X = Panle.AG_X(i) : AOI.Y = Panle.AG_Y(i) : AOI.Z = Dis.WaitPos_Z : AOI.EN = 1 : AOI.Speed = MaxSpeed : AOI.Delay = 100
                                        dt.Rows.Add(dt.Rows.Count, AOI.ToStr(Dis))
                                    Next
                                End If
                                ' The start row sits exactly at the first segment's start, with no
                                ' Extend or Shift and Start_Delay 100. The actuate row with Value
                                ' 1 that follows opens one continuous path of Line rows over the
                                ' upper rows.
                                DJ_Start_M.X = Dot(0).Dis_X : DJ_Start_M.Y = Dot(0).Dis_Y : DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 100 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                                DJ_Actuate_M.Value = 1 : dt.Rows.Add(dt.Rows.Count, DJ_Actuate_M.ToStr(Dis))
                                ' Covers the upper rows only. There are Dot_Sum_1 - (IC_Count + 1)
                                ' of them, so the inclusive bound is Dot_Sum_1 - IC_Count - 2;
                                ' with Dot_Sum_1 = 6 and IC_Count = 2 that is rows 0 to 2. Row 0
                                ' gets only a line to its end, because the start row already
                                ' reached its start. Each later row gets a line to its start,
                                ' joining the previous row's end, then a line to its end.
                                For i = 0 To Dot_Sum_1 - Panle.IC_Count - 2
                                    If i > 0 Then
                                        Line.X = Dot(i).Dis_X : Line.Y = Dot(i).Dis_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                        Line.X = Dot(i).Dis_Next_X : Line.Y = Dot(i).Dis_Next_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                    Else
                                        Line.X = Dot(i).Dis_Next_X : Line.Y = Dot(i).Dis_Next_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                    End If
                                Next
                                ' IC segments sit at Dot(Dot_Sum_1 - IC_Count - 1 + i) for i = 0
                                ' to IC_Count, which is Dot(3) to Dot(5) for the numbers above.
                                ' The first continues the upper path and is followed by an end
                                ' row. Each middle one gets its own start, actuate, line and end
                                ' rows. The last gets start, actuate and line but no end row, so
                                ' its path runs on into the lower rows.
                                For i = 0 To Panle.IC_Count
                                    Select Case i
                                        Case 0
                                            ' The first IC segment is reached by a line from the
                                            ' last upper row's end, which lies on the side where
                                            ' this segment starts.
                                            Line.X = Dot(Dot_Sum_1 - Panle.IC_Count - 1 + i).Dis_X : Line.Y = Dot(Dot_Sum_1 - Panle.IC_Count - 1 + i).Dis_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                            Line.X = Dot(Dot_Sum_1 - Panle.IC_Count - 1 + i).Dis_Next_X : Line.Y = Dot(Dot_Sum_1 - Panle.IC_Count - 1 + i).Dis_Next_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                            ' This end row breaks the path after the first IC
                                            ' segment, so the next segment needs its own start and
                                            ' actuate rows.
                                            UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 0 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                                        Case Panle.IC_Count
                                            ' The last IC segment opens a new path: a start row at
                                            ' its start with Start_Delay 100, an actuate row, then
                                            ' a line to its end.
                                            DJ_Start_M.X = Dot(Dot_Sum_1 - Panle.IC_Count - 1 + i).Dis_X : DJ_Start_M.Y = Dot(Dot_Sum_1 - Panle.IC_Count - 1 + i).Dis_Y : DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 100 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                                            DJ_Actuate_M.Value = 1 : dt.Rows.Add(dt.Rows.Count, DJ_Actuate_M.ToStr(Dis))
                                            Line.X = Dot(Dot_Sum_1 - Panle.IC_Count - 1 + i).Dis_Next_X : Line.Y = Dot(Dot_Sum_1 - Panle.IC_Count - 1 + i).Dis_Next_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                        Case Else
                                            DJ_Start_M.X = Dot(Dot_Sum_1 - Panle.IC_Count - 1 + i).Dis_X : DJ_Start_M.Y = Dot(Dot_Sum_1 - Panle.IC_Count - 1 + i).Dis_Y : DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 100 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                                            DJ_Actuate_M.Value = 1 : dt.Rows.Add(dt.Rows.Count, DJ_Actuate_M.ToStr(Dis))
                                            Line.X = Dot(Dot_Sum_1 - Panle.IC_Count - 1 + i).Dis_Next_X : Line.Y = Dot(Dot_Sum_1 - Panle.IC_Count - 1 + i).Dis_Next_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                            UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 0 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                                    End Select
                                Next
                                ' Lower rows extend the path opened by the last IC segment, each
                                ' with a line to its start and a line to its end. With no lower
                                ' rows this adds nothing, and the end row follows the last IC line
                                ' directly.
                                For i = Dot_Sum_1 To Dot_Sum - 1
                                    Line.X = Dot(i).Dis_X : Line.Y = Dot(i).Dis_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                    Line.X = Dot(i).Dis_Next_X : Line.Y = Dot(i).Dis_Next_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                Next
                                ' Final end row for the path through the last IC segment and the
                                ' lower rows.
                                UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 0 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                            Else '没有IC区
                                ' No-IC layout as in IC_PicoDot: the count comes from PLC.DT(10).S
                                ' with the same rounding, and rows span Up_Spare to ITO_U -
                                ' Down_Spare.
                                Dot_Sum = PLC.DT(10).S \ (DefaultValue.DotMaxWidth * 100)
                                If (PLC.DT(10).S Mod (DefaultValue.DotMaxWidth * 100)) > DefaultValue.DotMaxWidthFailover * 100 Then Dot_Sum += 1
                                '-----------上部分-----------
                                ReDim Dot(Dot_Sum - 1)
                                For i = 0 To Dot_Sum - 1
                                    Select Case i
                                        Case 0
                                            If _Ag_Show Then
                                                Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + DefaultValue.Up_Spare : Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + DefaultValue.Up_Spare
                                                _Ag_Show = False
                                            Else
                                                Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + DefaultValue.Up_Spare : Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + DefaultValue.Up_Spare
                                                _Ag_Show = True
                                            End If
                                        Case Dot_Sum - 1
                                            If _Ag_Show Then
                                                Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare : Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                                _Ag_Show = False
                                            Else
                                                Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare : Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                                _Ag_Show = True
                                            End If
                                        Case Else
                                            If _Ag_Show Then
                                                Dot(i).Dis_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + DefaultValue.Up_Spare + (Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Dot_Sum - 1) * i : Dot(i).Dis_Next_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + DefaultValue.Up_Spare + (Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Dot_Sum - 1) * i
                                                _Ag_Show = False
                                            Else
                                                Dot(i).Dis_X = -jz.X + DefaultValue.LeftRight_Spare : Dot(i).Dis_Y = -jz.Y + DefaultValue.Up_Spare + (Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Dot_Sum - 1) * i : Dot(i).Dis_Next_X = Panle.Width - jz.X - DefaultValue.LeftRight_Spare : Dot(i).Dis_Next_Y = -jz.Y + DefaultValue.Up_Spare + (Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Dot_Sum - 1) * i
                                                _Ag_Show = True
                                            End If
                                    End Select
                                Next
                                '-----------上部分-----------
                                For i = 0 To GetDotTableRows().Count - 1
                                    ' Grid rows are removed as in the IC_PicoDot no-IC branch
                                    ' before 自动更新底胶 runs.
                                    DotTableDataGridView.Rows.RemoveAt(0)
                                Next
                                Call 自动更新底胶()
                                PTP.Vel = DefaultValue.DispensingVel : PTP.Altimetry_limit = 1 : PTP.CornerRadial = 0 : PTP.DataInti = DefaultValue.DataInti : dt.Rows.Add(dt.Rows.Count, PTP.ToStr(Dis))
                                If Vision_EN Then
                                    Vision.T_Num = 0 : Vision.X = Panle.Mark_X1 : Vision.Y = Panle.Mark_Y1 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                                    Vision.T_Num = 1 : Vision.X = Panle.Mark_X2 : Vision.Y = Panle.Mark_Y2 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                                    VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                                End If
                                If AOI_EN Then
                                    For i = 0 To Panle.AG_Count - 1 '塞入外观检查步骤
                                        AOI.X = Panle.AG_X(i) : AOI.Y = Panle.AG_Y(i) : AOI.Z = Dis.WaitPos_Z : AOI.EN = 1 : AOI.Speed = MaxSpeed : AOI.Delay = 100
                                        dt.Rows.Add(dt.Rows.Count, AOI.ToStr(Dis))
                                    Next
                                End If
                                ' All rows form one path. Row 0 gets a start row at its start, an
                                ' actuate row and a line to its end. Every later row gets a line
                                ' to its start and a line to its end. Case 0 is tested first, so a
                                ' single row takes the first form.
                                For i = 0 To Dot_Sum - 1
                                    Select Case i
                                        Case 0
                                            DJ_Start_M.X = Dot(0).Dis_X : DJ_Start_M.Y = Dot(0).Dis_Y : DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 100 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                                            DJ_Actuate_M.Value = 1 : dt.Rows.Add(dt.Rows.Count, DJ_Actuate_M.ToStr(Dis))
                                            Line.X = Dot(i).Dis_Next_X : Line.Y = Dot(i).Dis_Next_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                        Case Dot_Sum - 1
                                            Line.X = Dot(i).Dis_X : Line.Y = Dot(i).Dis_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                            Line.X = Dot(i).Dis_Next_X : Line.Y = Dot(i).Dis_Next_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                        Case Else
                                            Line.X = Dot(i).Dis_X : Line.Y = Dot(i).Dis_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                            Line.X = Dot(i).Dis_Next_X : Line.Y = Dot(i).Dis_Next_Y : Line.Z = 0 : Line.Speed = 50 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                                    End Select
                                Next
                                ' One end row closes the whole path.
                                UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 0 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                            End If

                        ' Other ITO combinations only show a message, as in the IC_PicoDot branch.
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L > 0 And Panle.ITO_R = 0 : Select Case SysLanguage : Case Module1.LanguageEnum.英文 : MsgBox("", MsgBoxStyle.ApplicationModal) : Case Else : MsgBox("", MsgBoxStyle.ApplicationModal) : End Select
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L = 0 And Panle.ITO_R > 0 : Select Case SysLanguage : Case Module1.LanguageEnum.英文 : MsgBox("", MsgBoxStyle.ApplicationModal) : Case Else : MsgBox("", MsgBoxStyle.ApplicationModal) : End Select
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L > 0 And Panle.ITO_R > 0 : Select Case SysLanguage : Case Module1.LanguageEnum.英文 : MsgBox("", MsgBoxStyle.ApplicationModal) : Case Else : MsgBox("", MsgBoxStyle.ApplicationModal) : End Select
                        Case Panle.ITO_U > 0 And Panle.ITO_D > 0 And Panle.ITO_L > 0 And Panle.ITO_R > 0 : Select Case SysLanguage : Case Module1.LanguageEnum.英文 : MsgBox("", MsgBoxStyle.ApplicationModal) : Case Else : MsgBox("", MsgBoxStyle.ApplicationModal) : End Select
                        Case Else : Select Case SysLanguage : Case Module1.LanguageEnum.英文 : MsgBox("", MsgBoxStyle.ApplicationModal) : Case Else : MsgBox("", MsgBoxStyle.ApplicationModal) : End Select
                    End Select

                Case Type.FPC_PicoDot
                    ' A count of 0 or less, or above 8, goes to the message box and adds nothing
                    ' to dt.
                    If Panle.FPC_Count > 0 And Panle.FPC_Count <= 8 Then '除IC外的最大点数为8个
                        ' Each FPC segment runs from FPC_X(i) to FPC_X(i) + FPC_Width(i), with
                        ' both Y values 0, so Dot_Sum equals FPC_Count. dt is cleared only after
                        ' Dot is filled.
                        ReDim Dot(Panle.FPC_Count - 1) : Dot_Sum = Dot.Length : For i = 0 To Dot_Sum - 1 : Dot(i).Dis_X = Panle.FPC_X(i) : Dot(i).Dis_Y = 0 : Dot(i).Dis_Next_X = Panle.FPC_X(i) + Panle.FPC_Width(i) : Dot(i).Dis_Next_Y = 0 : Next : dt.Rows.Clear()
                        PTP.Vel = DefaultValue.DispensingVel : PTP.Altimetry_limit = 1 : PTP.CornerRadial = 0 : PTP.DataInti = DefaultValue.DataInti : dt.Rows.Add(dt.Rows.Count, PTP.ToStr(Dis))
                        If Vision_EN Then
                            Vision.T_Num = 0 : Vision.X = Panle.Mark_X1 : Vision.Y = Panle.Mark_Y1 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                            Vision.T_Num = 1 : Vision.X = Panle.Mark_X2 : Vision.Y = Panle.Mark_Y2 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                            VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                        End If
                        ' The start row sits Extend before the first segment's start X, without
                        ' Shift. GroupLine rows for every segment follow, each with Extend_F,
                        ' Extend_R and Shift, then one end row.
                        DJ_Start_M.X = Dot(0).Dis_X - DefaultValue.Extend : DJ_Start_M.Y = Dot(0).Dis_Y : DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 0 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                        For i = 0 To Dot_Sum - 1
                            GroupLine_M.START_X = Dot(i).Dis_X : GroupLine_M.START_Y = Dot(i).Dis_Y : GroupLine_M.START_Z = 0 : GroupLine_M.END_X = Dot(i).Dis_Next_X : GroupLine_M.END_Y = Dot(i).Dis_Next_Y : GroupLine_M.END_Z = 0 : GroupLine_M.Speed = 50 : GroupLine_M.Value = 1 : GroupLine_M.ActuateNum = 0 : GroupLine_M.Extend_F = DefaultValue.Extend : GroupLine_M.Extend_R = DefaultValue.Extend : GroupLine_M.Shift = DefaultValue.Shift : dt.Rows.Add(dt.Rows.Count, GroupLine_M.ToStr(Dis))
                        Next
                        UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 0 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                    Else
                        Select Case SysLanguage : Case Module1.LanguageEnum.英文 : MsgBox("", MsgBoxStyle.ApplicationModal) : Case Else : MsgBox("", MsgBoxStyle.ApplicationModal) : End Select
                    End If
                Case Type.FPC_Pin
                    If Panle.FPC_Count > 0 And Panle.FPC_Count <= 8 Then '除IC外的最大点数为8个
                        ' Same segment list as FPC_PicoDot.
                        ReDim Dot(Panle.FPC_Count - 1) : Dot_Sum = Dot.Length : For i = 0 To Dot_Sum - 1 : Dot(i).Dis_X = Panle.FPC_X(i) : Dot(i).Dis_Y = 0 : Dot(i).Dis_Next_X = Panle.FPC_X(i) + Panle.FPC_Width(i) : Dot(i).Dis_Next_Y = 0 : Next : dt.Rows.Clear()
                        PTP.Vel = DefaultValue.DispensingVel : PTP.Altimetry_limit = 1 : PTP.CornerRadial = 0 : PTP.DataInti = DefaultValue.DataInti : dt.Rows.Add(dt.Rows.Count, PTP.ToStr(Dis))
                        If Vision_EN Then
                            Vision.T_Num = 0 : Vision.X = Panle.Mark_X1 : Vision.Y = Panle.Mark_Y1 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                            Vision.T_Num = 1 : Vision.X = Panle.Mark_X2 : Vision.Y = Panle.Mark_Y2 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                            VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                        End If
                        ' Each FPC segment is drawn on its own. It gets a start row with
                        ' Start_Delay 150, an actuate row, a delay row of 100, and a GroupLine at
                        ' Speed 10 with Extend_F 0 that stops 0.5 short of the segment end, then
                        ' an end row. A segment from 10 to 14 has its line end at 13.5.
                        For i = 0 To Dot_Sum - 1
                            DJ_Start_M.X = Dot(i).Dis_X : DJ_Start_M.Y = Dot(i).Dis_Y : DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 150 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                            DJ_Actuate_M.Value = 1 : dt.Rows.Add(dt.Rows.Count, DJ_Actuate_M.ToStr(Dis))
                            DJ_Delay_M.Delay = 100 : dt.Rows.Add(dt.Rows.Count, DJ_Delay_M.ToStr(Dis))
                            GroupLine_M.START_X = Dot(i).Dis_X : GroupLine_M.START_Y = Dot(i).Dis_Y : GroupLine_M.START_Z = 0 : GroupLine_M.END_X = Dot(i).Dis_Next_X - 0.5 : GroupLine_M.END_Y = Dot(i).Dis_Next_Y : GroupLine_M.END_Z = 0 : GroupLine_M.Speed = 10 : GroupLine_M.Value = 1 : GroupLine_M.ActuateNum = 0 : GroupLine_M.Extend_F = 0 : GroupLine_M.Extend_R = DefaultValue.Extend : GroupLine_M.Shift = DefaultValue.Shift : dt.Rows.Add(dt.Rows.Count, GroupLine_M.ToStr(Dis))
                            UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 0 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                        Next
                    Else
                        Select Case SysLanguage : Case Module1.LanguageEnum.英文 : MsgBox("", MsgBoxStyle.ApplicationModal) : Case Else : MsgBox("", MsgBoxStyle.ApplicationModal) : End Select
                    End If

                ' Ag_Dot reads its points from registers. PLC.DT(80).S gives the count, and point
                ' i is (PLC.DT(81 + 2i).S, PLC.DT(82 + 2i).S) divided by 100, so point 2 uses
                ' registers 85 and 86. A count of 0 or less adds no dot rows.
                Case Type.Ag_Dot
                    dt.Rows.Clear()
                    PTP.Vel = DefaultValue.DispensingVel : PTP.Altimetry_limit = 1 : PTP.CornerRadial = 0 : PTP.DataInti = DefaultValue.DataInti : dt.Rows.Add(dt.Rows.Count, PTP.ToStr(Dis))
                    If Vision_EN Then
                        Vision.T_Num = 0 : Vision.X = Panle.Mark_X1 : Vision.Y = Panle.Mark_Y1 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                        Vision.T_Num = 1 : Vision.X = Panle.Mark_X2 : Vision.Y = Panle.Mark_Y2 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                        VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                    End If
                    For i = 0 To PLC.DT(80).S - 1
                        ' Each point becomes one dot row carrying its own ON_Delay 100,
                        ' DefaultValue.Ag_Time and lift to WaitPos_Z (Slow 10, Slow_L 1), so no
                        ' separate end rows are added.
                        DotM.X = PLC.DT(81 + i * 2).S / 100 : DotM.Y = PLC.DT(82 + i * 2).S / 100 : DotM.Z = 0 : DotM.Speed = MaxSpeed : DotM.Value = 1 : DotM.ON_Delay = 100 : DotM.Time = DefaultValue.Ag_Time : DotM.WaitPos = Dis.WaitPos_Z : DotM.Slow = 10 : DotM.Slow_L = 1 : DotM.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, DotM.ToStr(Dis))
                    Next
                    ' Here the AOI rows follow the dot rows, while the panel-edge layouts put them
                    ' before dispensing.
                    If AOI_EN Then
                        For i = 0 To Panle.AG_Count - 1 '塞入外观检查步骤
                            AOI.X = Panle.AG_X(i) : AOI.Y = Panle.AG_Y(i) : AOI.Z = Dis.WaitPos_Z : AOI.EN = 1 : AOI.Speed = MaxSpeed : AOI.Delay = 100
                            dt.Rows.Add(dt.Rows.Count, AOI.ToStr(Dis))
                        Next
                    End If
                ' Ag_LineUP turns each register point into a short stroke. It starts 1.5 lower in
                ' Y at Z 0 with Start_Delay 200, then actuates and waits 50. A line at Speed 20
                ' then runs to the point itself at Z 0.1, followed by a lift with Slow_L 1. A
                ' point stored as 1000, 2500 gives a stroke from (10, 23.5) to (10, 25).
                Case Type.Ag_LineUP
                    dt.Rows.Clear()
                    PTP.Vel = DefaultValue.DispensingVel : PTP.Altimetry_limit = 1 : PTP.CornerRadial = 0 : PTP.DataInti = DefaultValue.DataInti : dt.Rows.Add(dt.Rows.Count, PTP.ToStr(Dis))
                    If Vision_EN Then
                        Vision.T_Num = 0 : Vision.X = Panle.Mark_X1 : Vision.Y = Panle.Mark_Y1 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                        Vision.T_Num = 1 : Vision.X = Panle.Mark_X2 : Vision.Y = Panle.Mark_Y2 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                        VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                    End If
                    For i = 0 To PLC.DT(80).S - 1
                        DJ_Start_M.X = PLC.DT(81 + i * 2).S / 100 : DJ_Start_M.Y = PLC.DT(82 + i * 2).S / 100 - 1.5 : DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 200 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                        DJ_Actuate_M.Value = 1 : dt.Rows.Add(dt.Rows.Count, DJ_Actuate_M.ToStr(Dis))
                        DJ_Delay_M.Delay = 50 : dt.Rows.Add(dt.Rows.Count, DJ_Delay_M.ToStr(Dis))
                        Line.X = PLC.DT(81 + i * 2).S / 100 : Line.Y = PLC.DT(82 + i * 2).S / 100 : Line.Z = 0.1 : Line.Speed = 20 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                        UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 1 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                    Next
                    If AOI_EN Then
                        For i = 0 To Panle.AG_Count - 1 '塞入外观检查步骤
                            AOI.X = Panle.AG_X(i) : AOI.Y = Panle.AG_Y(i) : AOI.Z = Dis.WaitPos_Z : AOI.EN = 1 : AOI.Speed = MaxSpeed : AOI.Delay = 100
                            dt.Rows.Add(dt.Rows.Count, AOI.ToStr(Dis))
                        Next
                    End If

                ' Same stroke as Ag_LineUP with the Z values swapped: the start is at Z 0.1 and
                ' the line ends at Z 0.
                Case Type.Ag_LineDown
                    dt.Rows.Clear()
                    PTP.Vel = DefaultValue.DispensingVel : PTP.Altimetry_limit = 1 : PTP.CornerRadial = 0 : PTP.DataInti = DefaultValue.DataInti : dt.Rows.Add(dt.Rows.Count, PTP.ToStr(Dis))
                    If Vision_EN Then
                        Vision.T_Num = 0 : Vision.X = Panle.Mark_X1 : Vision.Y = Panle.Mark_Y1 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                        Vision.T_Num = 1 : Vision.X = Panle.Mark_X2 : Vision.Y = Panle.Mark_Y2 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                        VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                    End If
                    For i = 0 To PLC.DT(80).S - 1
                        DJ_Start_M.X = PLC.DT(81 + i * 2).S / 100 : DJ_Start_M.Y = PLC.DT(82 + i * 2).S / 100 - 1.5 : DJ_Start_M.Z = 0.1 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 200 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                        DJ_Actuate_M.Value = 1 : dt.Rows.Add(dt.Rows.Count, DJ_Actuate_M.ToStr(Dis))
                        DJ_Delay_M.Delay = 50 : dt.Rows.Add(dt.Rows.Count, DJ_Delay_M.ToStr(Dis))
                        Line.X = PLC.DT(81 + i * 2).S / 100 : Line.Y = PLC.DT(82 + i * 2).S / 100 : Line.Z = 0 : Line.Speed = 20 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                        UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 1 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                    Next
                    If AOI_EN Then
                        For i = 0 To Panle.AG_Count - 1 '塞入外观检查步骤
                            AOI.X = Panle.AG_X(i) : AOI.Y = Panle.AG_Y(i) : AOI.Z = Dis.WaitPos_Z : AOI.EN = 1 : AOI.Speed = MaxSpeed : AOI.Delay = 100
                            dt.Rows.Add(dt.Rows.Count, AOI.ToStr(Dis))
                        Next
                    End If
                ' Ag_Line draws one path from the first two register points only, PLC.DT(81) to
                ' (84); PLC.DT(80) is not read. It starts 1.5 lower in Y than the first point at Z
                ' -0.1, lines to the first point at Z 0 and then to the second point. It then
                ' moves 1.5 lower in Y at Z -0.1 and lifts. No AOI rows are added.
                Case Type.Ag_Line
                    dt.Rows.Clear()
                    PTP.Vel = DefaultValue.DispensingVel : PTP.Altimetry_limit = 1 : PTP.CornerRadial = 0 : PTP.DataInti = DefaultValue.DataInti : dt.Rows.Add(dt.Rows.Count, PTP.ToStr(Dis))
                    If Vision_EN Then
                        Vision.T_Num = 0 : Vision.X = Panle.Mark_X1 : Vision.Y = Panle.Mark_Y1 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                        Vision.T_Num = 1 : Vision.X = Panle.Mark_X2 : Vision.Y = Panle.Mark_Y2 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                        VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                    End If
                    DJ_Start_M.X = PLC.DT(81).S / 100 : DJ_Start_M.Y = PLC.DT(82).S / 100 - 1.5 : DJ_Start_M.Z = -0.1 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 200 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                    DJ_Actuate_M.Value = 1 : dt.Rows.Add(dt.Rows.Count, DJ_Actuate_M.ToStr(Dis))
                    DJ_Delay_M.Delay = 50 : dt.Rows.Add(dt.Rows.Count, DJ_Delay_M.ToStr(Dis))
                    Line.X = PLC.DT(81).S / 100 : Line.Y = PLC.DT(82).S / 100 : Line.Z = 0 : Line.Speed = 20 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                    Line.X = PLC.DT(83).S / 100 : Line.Y = PLC.DT(84).S / 100 : Line.Z = 0 : Line.Speed = 20 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                    Line.X = PLC.DT(83).S / 100 : Line.Y = PLC.DT(84).S / 100 - 1.5 : Line.Z = -0.1 : Line.Speed = 20 : Line.EndVel = 100 : Line.EndDelay = 0 : dt.Rows.Add(dt.Rows.Count, Line.ToStr(Dis))
                    UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 1 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                ' Adds only the setup row, both mark rows and the two-point calculation row,
                ' whatever Vision_EN holds.
                Case Type.Vision
                    dt.Rows.Clear()
                    PTP.Vel = DefaultValue.DispensingVel : PTP.Altimetry_limit = 1 : PTP.CornerRadial = 0 : PTP.DataInti = DefaultValue.DataInti : dt.Rows.Add(dt.Rows.Count, PTP.ToStr(Dis))
                    Vision.T_Num = 0 : Vision.X = Panle.Mark_X1 : Vision.Y = Panle.Mark_Y1 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                    Vision.T_Num = 1 : Vision.X = Panle.Mark_X2 : Vision.Y = Panle.Mark_Y2 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                    VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                ' TV adds up to four edge lines, each enabled by its own register being above 0.
                ' PLC.DT(11) gives the horizontal line near Length - ITO_D, PLC.DT(10) the one
                ' near ITO_U, PLC.DT(12) the vertical line near ITO_L, and PLC.DT(13) the one near
                ' Width - ITO_R. Besides any mark rows, each enabled edge adds a start row, one
                ' GroupLine and an end row, in that fixed order.
                Case Type.TV
                    dt.Rows.Clear()
                    PTP.Vel = DefaultValue.DispensingVel : PTP.Altimetry_limit = 1 : PTP.CornerRadial = 0 : PTP.DataInti = DefaultValue.DataInti : dt.Rows.Add(dt.Rows.Count, PTP.ToStr(Dis))
                    ' This edge always adds its mark rows, with marks from PLC.DT(28)/(30) and
                    ' PLC.DT(32)/(34) scaled by 1/100. The other edges add them only when
                    ' PLC.DT(16).U is 1. Both mark rows use T_Num 0 and differ only in SavePos 0
                    ' and 1.
                    If PLC.DT(11).S > 0 Then
                        Vision.T_Num = 0 : Vision.X = PLC.DT(28).L / 100 : Vision.Y = PLC.DT(30).L / 100 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                        Vision.T_Num = 0 : Vision.X = PLC.DT(32).L / 100 : Vision.Y = PLC.DT(34).L / 100 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                        VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                        ' The start X adds Extend × (1 - PLC.DT(15).U): value 0 adds Extend, 1
                        ' adds nothing, and 2 subtracts Extend. With Extend = 2 and value 0, the
                        ' start lies 2 beyond the line's START_X.
                        DJ_Start_M.X = jz.X + Panle.Width - Panle.ITO_R - DefaultValue.TV_Space + DefaultValue.Extend * (1 - PLC.DT(15).U) 'X=jz.X+w-o[].ITO_R-tv_space 'Y=jz.Y+Length-ITO_D+tv_spare 
                        ' UDNegative_EN picks the sign combining jz.Y and Panle.Length. The
                        ' GroupLine below makes the same choice, so the start row lies on the
                        ' line's Y.
                        If UDNegative_EN Then DJ_Start_M.Y = jz.Y - Panle.Length - Panle.ITO_D + DefaultValue.TV_Spare Else DJ_Start_M.Y = jz.Y + Panle.Length - Panle.ITO_D + DefaultValue.TV_Spare
                        DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 100 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                        ' The line runs from TV_Space inward of Width - ITO_R to TV_Space inward
                        ' of ITO_L, both offset by jz.X, at one constant Y.
                        GroupLine_M.START_X = jz.X + Panle.Width - Panle.ITO_R - DefaultValue.TV_Space : GroupLine_M.END_X = jz.X + Panle.ITO_L + DefaultValue.TV_Space
                        If UDNegative_EN Then GroupLine_M.START_Y = jz.Y - Panle.Length - Panle.ITO_D + DefaultValue.TV_Spare : GroupLine_M.END_Y = jz.Y - Panle.Length - Panle.ITO_D + DefaultValue.TV_Spare Else GroupLine_M.START_Y = jz.Y + Panle.Length - Panle.ITO_D + DefaultValue.TV_Spare : GroupLine_M.END_Y = jz.Y + Panle.Length - Panle.ITO_D + DefaultValue.TV_Spare
                        GroupLine_M.START_Z = 0 : GroupLine_M.END_Z = 0 : GroupLine_M.Speed = 50 : GroupLine_M.ActuateNum = 0 : GroupLine_M.Value = 1
                        ' PLC.DT(15).U also sets the front extension: 0 uses Extend, 1 uses none,
                        ' and 2 leaves Extend_F holding whatever it held before.
                        Select Case PLC.DT(15).U
                            Case 0 : GroupLine_M.Extend_F = DefaultValue.Extend
                            Case 1 : GroupLine_M.Extend_F = 0
                            Case 2
                        End Select
                        ' Every TV edge uses UV_Extend, not Extend, for the rear extension.
                        GroupLine_M.Extend_R = DefaultValue.UV_Extend : GroupLine_M.Shift = DefaultValue.Shift
                        dt.Rows.Add(dt.Rows.Count, GroupLine_M.ToStr(Dis))
                        ' Each edge ends with its own end row with Slow_L 1, so the four edges are
                        ' separate passes.
                        UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 1 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                    End If
                    ' Second edge along ITO_U - TV_Spare, with the same start-shift, extension and
                    ' end rules as the first. Its mark rows come from PLC.DT(20) to (26).
                    If PLC.DT(10).S > 0 Then
                        If PLC.DT(16).U = 1 Then
                            Vision.T_Num = 0 : Vision.X = PLC.DT(20).L / 100 : Vision.Y = PLC.DT(22).L / 100 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                            Vision.T_Num = 0 : Vision.X = PLC.DT(24).L / 100 : Vision.Y = PLC.DT(26).L / 100 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                            VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                        End If
                        ' Start X shifts by Extend × (1 - PLC.DT(15).U) as on the first edge. For
                        ' Y, UDNegative_EN flips the sign of jz.Y instead of bringing in Length,
                        ' matching the line rows below.
                        DJ_Start_M.X = jz.X + Panle.Width - Panle.ITO_R - DefaultValue.TV_Space + DefaultValue.Extend * (1 - PLC.DT(15).U)
                        'X=jz.X+w-o[].ITO_R-tv_space 'Y=-jz.Y+ITO_U-tv_spare 
                        If UDNegative_EN Then DJ_Start_M.Y = -jz.Y + Panle.ITO_U - DefaultValue.TV_Spare Else DJ_Start_M.Y = jz.Y + Panle.ITO_U - DefaultValue.TV_Spare
                        DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 50 : DJ_Start_M.Start_Delay = 100 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                        GroupLine_M.START_X = jz.X + Panle.Width - Panle.ITO_R - DefaultValue.TV_Space : GroupLine_M.END_X = jz.X + Panle.ITO_L + DefaultValue.TV_Space
                        If UDNegative_EN Then GroupLine_M.START_Y = -jz.Y + Panle.ITO_U - DefaultValue.TV_Spare : GroupLine_M.END_Y = -jz.Y + Panle.ITO_U - DefaultValue.TV_Spare Else GroupLine_M.START_Y = jz.Y + Panle.ITO_U - DefaultValue.TV_Spare : GroupLine_M.END_Y = jz.Y + Panle.ITO_U - DefaultValue.TV_Spare
                        GroupLine_M.START_Z = 0 : GroupLine_M.END_Z = 0 : GroupLine_M.Speed = 50 : GroupLine_M.ActuateNum = 0 : GroupLine_M.Value = 1
                        Select Case PLC.DT(15).U
                            Case 0 : GroupLine_M.Extend_F = DefaultValue.Extend
                            Case 1 : GroupLine_M.Extend_F = 0
                            Case 2
                        End Select
                        GroupLine_M.Extend_R = DefaultValue.UV_Extend : GroupLine_M.Shift = DefaultValue.Shift
                        dt.Rows.Add(dt.Rows.Count, GroupLine_M.ToStr(Dis))
                        UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 1 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                    End If
                    ' Third edge, vertical, at jz.X + ITO_L - TV_Spare, with mark rows from
                    ' PLC.DT(36) to (42). Here the Extend × (1 - PLC.DT(15).U) shift moves the
                    ' start Y instead of X.
                    If PLC.DT(12).S > 0 Then
                        If PLC.DT(16).U = 1 Then
                            Vision.T_Num = 0 : Vision.X = PLC.DT(36).L / 100 : Vision.Y = PLC.DT(38).L / 100 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                            Vision.T_Num = 0 : Vision.X = PLC.DT(40).L / 100 : Vision.Y = PLC.DT(42).L / 100 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                            VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                        End If
                        DJ_Start_M.X = jz.X + Panle.ITO_L - DefaultValue.TV_Spare
                        If UDNegative_EN Then DJ_Start_M.Y = jz.Y - Panle.Length - Panle.ITO_D - DefaultValue.TV_Space + DefaultValue.Extend * (1 - PLC.DT(15).U) Else DJ_Start_M.Y = jz.Y + Panle.Length - Panle.ITO_D - DefaultValue.TV_Space + DefaultValue.Extend * (1 - PLC.DT(15).U)
                        DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 100 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                        GroupLine_M.START_X = jz.X + Panle.ITO_L - DefaultValue.TV_Spare : GroupLine_M.END_X = jz.X + Panle.ITO_L - DefaultValue.TV_Spare
                        ' The start Y is built like the first edge's Y and the end Y like the
                        ' second edge's, each pushed outward by TV_Space. The line therefore runs
                        ' from the Length - ITO_D side to the ITO_U side.
                        If UDNegative_EN Then GroupLine_M.START_Y = jz.Y - Panle.Length - Panle.ITO_D - DefaultValue.TV_Space : GroupLine_M.END_Y = -jz.Y + Panle.ITO_U + DefaultValue.TV_Space Else GroupLine_M.START_Y = jz.Y + Panle.Length - Panle.ITO_D - DefaultValue.TV_Space : GroupLine_M.END_Y = jz.Y + Panle.ITO_U + DefaultValue.TV_Space
                        GroupLine_M.START_Z = 0 : GroupLine_M.END_Z = 0 : GroupLine_M.Speed = 50 : GroupLine_M.ActuateNum = 0 : GroupLine_M.Value = 1
                        Select Case PLC.DT(15).U
                            Case 0 : GroupLine_M.Extend_F = DefaultValue.Extend
                            Case 1 : GroupLine_M.Extend_F = 0
                            Case 2
                        End Select
                        GroupLine_M.Extend_R = DefaultValue.UV_Extend : GroupLine_M.Shift = DefaultValue.Shift
                        dt.Rows.Add(dt.Rows.Count, GroupLine_M.ToStr(Dis))
                        UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 1 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                    End If
                    ' Fourth edge mirrors the third on the right at jz.X + Width - ITO_R +
                    ' TV_Spare, with mark rows from PLC.DT(44) to (50).
                    If PLC.DT(13).S > 0 Then
                        If PLC.DT(16).U = 1 Then
                            Vision.T_Num = 0 : Vision.X = PLC.DT(44).L / 100 : Vision.Y = PLC.DT(46).L / 100 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 0 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                            Vision.T_Num = 0 : Vision.X = PLC.DT(48).L / 100 : Vision.Y = PLC.DT(50).L / 100 : Vision.Z = Dis.WaitPos_Z : Vision.Speed = MaxSpeed : Vision.Delay = 100 : Vision.NG_Goto = 0 : Vision.SavePos = 1 : dt.Rows.Add(dt.Rows.Count, Vision.ToStr(Dis))
                            VisionCal.SavePos0 = 0 : VisionCal.SavePos1 = 1 : VisionCal.Mode = Dispensing.VisionCalculateMode.双点定位 : VisionCal.NG_Goto = 0 : dt.Rows.Add(dt.Rows.Count, VisionCal.ToStr(Dis))
                        End If
                        DJ_Start_M.X = jz.X + Panle.Width - Panle.ITO_R + DefaultValue.TV_Spare
                        If UDNegative_EN Then DJ_Start_M.Y = jz.Y - Panle.Length - Panle.ITO_D - DefaultValue.TV_Space + DefaultValue.Extend * (1 - PLC.DT(15).U) Else DJ_Start_M.Y = jz.Y + Panle.Length - Panle.ITO_D - DefaultValue.TV_Space + DefaultValue.Extend * (1 - PLC.DT(15).U)
                        DJ_Start_M.Z = 0 : DJ_Start_M.Speed = MaxSpeed : DJ_Start_M.Start_Delay = 100 : dt.Rows.Add(dt.Rows.Count, DJ_Start_M.ToStr(Dis))
                        GroupLine_M.START_X = jz.X + Panle.Width - Panle.ITO_R + DefaultValue.TV_Spare : GroupLine_M.END_X = jz.X + Panle.Width - Panle.ITO_R + DefaultValue.TV_Spare
                        If UDNegative_EN Then GroupLine_M.START_Y = jz.Y - Panle.Length - Panle.ITO_D - DefaultValue.TV_Space : GroupLine_M.END_Y = -jz.Y + Panle.ITO_U + DefaultValue.TV_Space Else GroupLine_M.START_Y = jz.Y + Panle.Length - Panle.ITO_D - DefaultValue.TV_Space : GroupLine_M.END_Y = jz.Y + Panle.ITO_U + DefaultValue.TV_Space
                        GroupLine_M.START_Z = 0 : GroupLine_M.END_Z = 0 : GroupLine_M.Speed = 50 : GroupLine_M.ActuateNum = 0 : GroupLine_M.Value = 1
                        Select Case PLC.DT(15).U
                            Case 0 : GroupLine_M.Extend_F = DefaultValue.Extend
                            Case 1 : GroupLine_M.Extend_F = 0
                            Case 2
                        End Select
                        GroupLine_M.Extend_R = DefaultValue.UV_Extend : GroupLine_M.Shift = DefaultValue.Shift
                        dt.Rows.Add(dt.Rows.Count, GroupLine_M.ToStr(Dis))
                        UD.WaitPos = Dis.WaitPos_Z : UD.Slow = 10 : UD.Slow_L = 1 : UD.Up_Delay = 0 : dt.Rows.Add(dt.Rows.Count, UD.ToStr(Dis))
                    End If

            End Select

        Catch ex As Exception
            ' Any exception in a layout ends the method here with its full text in a message box,
            ' for example a DivideByZeroException from the integer counts when DotMaxWidth is 0.
            ' Rows already added to dt stay in place.
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
