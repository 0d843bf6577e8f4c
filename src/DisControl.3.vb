Namespace PLCAP
Partial Public Class DisControl
    Inherits UserControl


    ''' <summary>
    ''' Builds the dispensing step list for Auto_Type into DataList, one row per step. Each row
    ''' holds its step number and the step's ToStr(Dispenser) output. The chip and strip paths take
    ''' geometry from Panle, Offset and DefaultValue, while the silver-point and TV paths read
    ''' PlcController.DT registers. The usual order is init, optional vision, optional AOI,
    ''' dispensing, then a lift to WaitPos_Z.
    ''' </summary>
    Private Sub Auto(DataList As DataGridView, Auto_Type As Type)
        ' Count has several jobs. In the chip paths it is first a running total of GroupLines
        ' entries, then a write cursor, then the total again. In the FPC paths it holds the strip
        ' count, and in the Ag paths it is only an AOI loop index. The first pass adds to it with
        ' += and needs it to start at 0. That holds because Count is a local and only one
        ' Auto_Type branch runs per call.
        Dim Count As Integer
        ' Point is set only in the two chip paths with IC_Count above zero, where it is the
        ' GroupLines index of the first band below the chips. The lower-band layout writes from
        ' Point upward. The pin emission also uses it to split the array into top bands (below
        ' Point − IC_Count − 1), the chip row (the next IC_Count + 1 entries) and the lower bands.
        ' On every other path it stays 0 and nothing reads it.
        Dim Point As Integer
        ' Each step variable is reused for every row of its kind. A field that one row sets and a
        ' later row leaves alone carries over into that later row.
        Dim Step_CV As Dispensing.DJ_Init
        ' Step_VS and Step_VC always come as a set. Every path that adds alignment adds two
        ' Step_VS rows, with SavePos 0 and then 1, followed by one Step_VC row whose SavePos0 and
        ' SavePos1 name those same two slots.
        Dim Step_VS As Dispensing.DJ_Vision
        Dim Step_VC As Dispensing.DJ_VisionCalculate
        ' Step_ST is the positioning move that opens a dispensing run. Start_Delay depends on the
        ' path: 0 for IC_PicoDot and FPC_PicoDot, 100 for IC_Pin and TV, 150 for FPC_Pin and 200
        ' for the three Ag line paths. The PicoDot paths put it Extend before the first line's
        ' start X, and IC_PicoDot also adds Shift. The pin paths put it exactly on the first
        ' line's start.
        Dim Step_ST As Dispensing.DJ_Start
        ' Step_DY is used only in FPC_Pin, with Delay 100, and in the Ag line paths, with Delay
        ' 50. Each time it comes directly after an Actuate row and before the line it precedes.
        Dim Step_DY As Dispensing.DJ_Delay
        ' Step_DT is used only by Ag_Dot. Each dot row carries its own lift settings (WaitPos,
        ' Slow, Slow_L, Up_Delay), so Ag_Dot never adds a separate End row after a dot.
        Dim Step_DT As Dispensing.DJ_Dot
        ' Step_ON is always given Value 1. It follows each Start in IC_Pin, FPC_Pin and the Ag
        ' line paths. IC_PicoDot, FPC_PicoDot and TV never add it; they emit GroupLine rows whose
        ' own Value field is set to 1.
        Dim Step_ON As Dispensing.DJ_Actuate
        ' Step_UP always lifts to Dispenser.WaitPos_Z with Slow 10 and Up_Delay 0. Slow_L is 0 in
        ' the IC and FPC paths and 1 in the Ag line and TV paths, so a row's Slow_L shows which
        ' family of paths produced it.
        Dim Step_UP As Dispensing.DJ_End
        ' Step_GL holds a whole band in one row: start, end, both extensions and Shift. Speed is
        ' 50 on every path except FPC_Pin, which uses 10. ActuateNum is always 0 and Value always
        ' 1. Extend_F and Extend_R vary by path, which is where the PicoDot, pin and TV rows
        ' differ most.
        Dim Step_GL As Dispensing.DJ_GroupLine
        ' Step_ACL is a Line move to a single point. The pin paths use it at Speed 50 and the Ag
        ' line paths at Speed 20, with EndVel 100 and EndDelay 0 every time. Because it holds one
        ' point, drawing a band takes one row for its end, plus one for its start whenever the
        ' needle is not already there.
        Dim Step_ACL As Dispensing.DJ_Line
        ' Step_AOI rows take their points from Panle.AG_X and AG_Y at WaitPos_Z. The IC paths add
        ' them before the start move, and the Ag_Dot, Ag_LineUP and Ag_LineDown paths add them
        ' after all dispensing rows. The FPC, Ag_Line, Vision and TV paths never add them.
        Dim Step_AOI As Dispensing.DJ_AOI
        ' GroupLines holds the band end points in program coordinates before any row is emitted.
        ' It is sized with ReDim in the IC and FPC paths and is not touched by the Ag, Vision or
        ' TV paths. ReDim without Preserve gives fresh entries at their default values, and the
        ' layout code that follows writes each entry by index.
        Dim GroupLines() As GroupLINE
        ' Direction is False at the start of every call. False means the next band runs from the
        ' left margin to the right margin, and True means right to left. Each block flips it so
        ' that a band starts at the end where the previous one finished.
        Dim Direction As Boolean
        ' The Try spans every branch, so any exception stops row generation at the point where it
        ' occurs. What reaches DataList depends on how far that branch had got.
        Try

            ' Exactly one branch runs per call. An Auto_Type value with no Case here falls through
            ' and leaves DataList unchanged. Eexternal, and the IC paths with IC_Count at zero, do
            ' not clear DataList. Every other branch that produces steps clears it before adding
            ' its first row.
            Select Case Auto_Type
                Case Type.Eexternal
                    ' Read_db runs only when AutoWork() returns True, and this path adds no rows
                    ' itself.
                    If AutoWork() = True Then
                        Read_db()
                    End If
                ' With IC_Count above zero, both IC paths work in two stages. First the panel
                ' geometry becomes GroupLines band end points, and no grid is touched. Only then
                ' is DataList cleared and filled. A failure in the layout stage therefore reaches
                ' the Catch with DataList still holding the previous program.
                Case Type.IC_PicoDot
                    Select Case True
                        ' Select Case True takes the first Case whose condition is True. Only a
                        ' panel with ITO_U above zero and the other three edges at zero gets a
                        ' program. The layouts below only show a message and add no rows. And
                        ' evaluates every operand, which changes nothing here because the operands
                        ' only read fields.
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L = 0 And Panle.ITO_R = 0
                            ' IC_Count above zero lays fill bands above the chips, one broken band
                            ' through the chip row, and fill bands below. An IC_Count of zero lays
                            ' plain bands over ITO_U instead.
                            If Panle.IC_Count > 0 Then

                                ' First pass counts the GroupLines entries so the array can be
                                ' sized once. Every length is taken in hundredths: CInt rounds it
                                ' to a whole number, and \ and Mod then work on integers. A
                                ' remainder above DotMaxWidthFailover adds one more band, and a
                                ' smaller remainder is spread over the others. Example: IC_Y(0) =
                                ' 3.5, DotMaxWidth = 1.0 and DotMaxWidthFailover = 0.3 give 350 \
                                ' 100 = 3 with remainder 50 > 30, so there are 4 bands above the
                                ' chips. If CInt(DotMaxWidth * 100) is 0, the division throws
                                ' DivideByZeroException and the Catch at the end reports it.
                                Count += CInt(Panle.IC_Y(0) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                ' The top-band test compares the integer remainder with
                                ' DotMaxWidthFailover × 100 unrounded, while the lower-band tests
                                ' round that value with CInt first. The two agree whenever the
                                ' product is whole. Example: a failover of 0.296 gives 29.6 here
                                ' but 30 in the lower test, so a remainder of 30 adds a band above
                                ' the chips and none below.
                                If CInt(Panle.IC_Y(0) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100) > (DefaultValue.DotMaxWidthFailover * 100) Then
                                    Count += 1
                                End If
                                ' The chip row takes IC_Count + 1 entries: one from each panel
                                ' margin to the nearest chip, and one in every gap between
                                ' neighbouring chips. Point is the index of the first band
                                ' below the chips. Continuing the example with IC_Count = 2: 4
                                ' + 3 = 7, so Point = 7. When IC_Y(0) is not above DotMaxWidth, the
                                ' same rule gives at most one band above the chips.
                                Count += (Panle.IC_Count + 1)
                                Point = Count

                                ' The lower region is ITO_U minus the bottom of chip 0 (IC_Y(0) +
                                ' IC_Height(0)). Only chip 0 sets this height, and the same
                                ' hundredths rule applies. Example: ITO_U = 8, IC_Y(0) = 3.5 and
                                ' IC_Height(0) = 1.5 leave 3.0, so 300 \ 100 = 3 with no remainder
                                ' gives 3 bands, and the array holds 7 + 3 = 10 entries.
                                Count += CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                ' If the bottom of chip 0 lies beyond ITO_U, this region is
                                ' negative. \ truncates toward zero, so −250 \ 100 = −2 and Count
                                ' drops by 2. The negative remainder is never above the failover.
                                ' The array is then two entries shorter than the top bands plus
                                ' chip row need, and the first write past its end reaches the
                                ' Catch.
                                If CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100) > CInt(DefaultValue.DotMaxWidthFailover * 100) Then
                                    Count += 1
                                End If

                                ' Second pass. Count is reset and reused as the write cursor into
                                ' GroupLines, starting from the number of bands above the chips.
                                ' This pass must reach the same indices the first pass counted. In
                                ' particular, the cursor must equal Point once the chip row is
                                ' written, because the lower bands are placed from Point onward.
                                ReDim GroupLines(Count - 1)
                                Count = 0

                                ' The top bands are counted again for the layout with the same
                                ' rule as the first pass, so the indices match what was reserved.
                                Count = CInt(Panle.IC_Y(0) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                If CInt(Panle.IC_Y(0) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100) > (DefaultValue.DotMaxWidthFailover * 100) Then
                                    Count += 1
                                End If

                                ' Bands above the chips. With 1 band it runs halfway down to
                                ' IC_Y(0). With 2 or 3 bands, the outer ones sit Up_Spare below
                                ' the top and IC_UpDown_Spare above the chips. Each case leaves
                                ' Direction set for the chip row. A count of 0 falls to Case Else,
                                ' whose loop then does nothing and leaves Direction False.
                                Select Case Count
                                    ' A single band above the chips arises when IC_Y(0) holds one
                                    ' DotMaxWidth and a remainder not above the failover. Example:
                                    ' IC_Y(0) = 1.2, DotMaxWidth 1.0 and failover 0.3 give 120 \
                                    ' 100 = 1 with remainder 20, so the band lies at Y = 0.6
                                    ' before Offset.Y is taken off.
                                    Case 1
                                        ' A single band is centred at IC_Y(0) / 2 and spans the
                                        ' full width between the two LeftRight_Spare margins.
                                        ' Example: Width 60, Offset.X 0 and LeftRight_Spare 1 give
                                        ' X from 1 to 59.
                                        GroupLines(0).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                        GroupLines(0).START_Y = -Offset.Y + (Panle.IC_Y(0) / 2)
                                        GroupLines(0).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                        GroupLines(0).END_Y = -Offset.Y + (Panle.IC_Y(0) / 2)
                                        ' The single band ran left to right, so the chip row has
                                        ' to begin at the right margin. True sends it there and
                                        ' makes it walk the chips from the last one to chip 0.
                                        Direction = True
                                    ' Two bands come, for example, from IC_Y(0) = 2.0 with
                                    ' DotMaxWidth 1.0: 200 \ 100 = 2 with remainder 0. With
                                    ' Up_Spare 0.2 and IC_UpDown_Spare 0.3, the bands lie at Y =
                                    ' 0.2 and 1.7 before Offset.Y is taken off.
                                    Case 2
                                        ' Two bands: the first sits Up_Spare below the top edge
                                        ' and runs left to right. The second sits IC_UpDown_Spare
                                        ' above chip 0 and runs back right to left.
                                        GroupLines(0).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                        GroupLines(0).START_Y = -Offset.Y + DefaultValue.Up_Spare
                                        GroupLines(0).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                        GroupLines(0).END_Y = -Offset.Y + DefaultValue.Up_Spare
                                        ' Band 1 starts at the right margin, where band 0 ended,
                                        ' so the two form a back-and-forth pass with no long
                                        ' return move between them.
                                        GroupLines(1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                        GroupLines(1).START_Y = -Offset.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare
                                        GroupLines(1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                        GroupLines(1).END_Y = -Offset.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare
                                        ' Two bands end back at the left margin, so False makes
                                        ' the chip row start there and walk from chip 0 to the
                                        ' last chip.
                                        Direction = False
                                    ' Three bands come, for example, from IC_Y(0) = 2.5: 250 \ 100
                                    ' = 2 with remainder 50, which is above 30 and adds a band.
                                    ' They sit at Up_Spare, 1.25 and 2.5 − IC_UpDown_Spare, with
                                    ' Offset.Y then taken off each.
                                    Case 3
                                        ' Three bands are the two bands of the previous case plus
                                        ' one at IC_Y(0) / 2 between them, laid left, right, left.
                                        GroupLines(0).START_X = -Offset.X + DefaultValue.LeftRight_Spare : GroupLines(0).START_Y = -Offset.Y + DefaultValue.Up_Spare
                                        GroupLines(0).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare : GroupLines(0).END_Y = -Offset.Y + DefaultValue.Up_Spare

                                        GroupLines(1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare : GroupLines(1).START_Y = -Offset.Y + (Panle.IC_Y(0) / 2)
                                        GroupLines(1).END_X = -Offset.X + DefaultValue.LeftRight_Spare : GroupLines(1).END_Y = -Offset.Y + (Panle.IC_Y(0) / 2)

                                        GroupLines(2).START_X = -Offset.X + DefaultValue.LeftRight_Spare : GroupLines(2).START_Y = -Offset.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare
                                        GroupLines(2).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare : GroupLines(2).END_Y = -Offset.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare
                                        ' An odd number of bands finishes at the right margin,
                                        ' hence True, so the chip row begins on the right.
                                        Direction = True
                                    ' With four or more bands, the outer two sit 0.3 × DotMaxWidth
                                    ' (half minus a fifth) inside the region. The rest are placed
                                    ' at equal steps of IC_Y(0) / (Count + 1). Example: IC_Y(0) =
                                    ' 3.5, DotMaxWidth = 1.0 and Count = 4 give Y = 0.3, 1.4, 2.1
                                    ' and 3.2 before Offset.Y is taken off. Direction is still
                                    ' False on entry, so band 0 runs left to right.
                                    Case Else
                                        For Count1 As Integer = 0 To Count - 1
                                            ' Case 0 and Case (Count − 1) are tested before Case
                                            ' Else. So only the first and last bands get the 0.3 ×
                                            ' DotMaxWidth inset, and every band between them uses
                                            ' the even spacing. Direction flips after every band,
                                            ' so with an even Count it is False again when the
                                            ' loop ends and the chip row begins at the left
                                            ' margin.
                                            If Direction = True Then
                                                Select Case Count1
                                                    Case 0
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + (DefaultValue.DotMaxWidth / 2) - (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + (DefaultValue.DotMaxWidth / 2) - (DefaultValue.DotMaxWidth / 5)
                                                    Case (Count - 1)
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) - (DefaultValue.DotMaxWidth / 2) + (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) - (DefaultValue.DotMaxWidth / 2) + (DefaultValue.DotMaxWidth / 5)
                                                    Case Else
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + (Panle.IC_Y(0) / (Count + 1) * (Count1 + 1))
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + (Panle.IC_Y(0) / (Count + 1) * (Count1 + 1))
                                                End Select
                                                Direction = False

                                            Else
                                                ' This branch mirrors the one above with the same Y
                                                ' values, but X runs from the left margin to the
                                                ' right margin. Each branch sets Direction to the
                                                ' opposite value for the next band.
                                                Select Case Count1
                                                    Case 0
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + (DefaultValue.DotMaxWidth / 2) - (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + (DefaultValue.DotMaxWidth / 2) - (DefaultValue.DotMaxWidth / 5)
                                                    Case (Count - 1)
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) - (DefaultValue.DotMaxWidth / 2) + (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) - (DefaultValue.DotMaxWidth / 2) + (DefaultValue.DotMaxWidth / 5)
                                                    Case Else
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + (Panle.IC_Y(0) / (Count + 1) * (Count1 + 1))
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + (Panle.IC_Y(0) / (Count + 1) * (Count1 + 1))
                                                End Select
                                                Direction = True
                                            End If
                                        Next
                                End Select


                                ' Chip row. Every segment runs at the vertical centre of a chip
                                ' (IC_Y + IC_Height / 2) and stops IC_LeftRight_Spare short of
                                ' each chip side, so each segment ends outside the chip's X range.
                                ' Direction True walks the chips from the last one to chip 0, and
                                ' False from chip 0 to the last; either way IC_Count + 1 segments
                                ' are written. The segments take chip k + 1 to lie to the right of
                                ' chip k.
                                If Direction = True Then
                                    ' For Direction True, the row starts at the right margin and
                                    ' the first segment ends IC_LeftRight_Spare to the right of
                                    ' the last chip.
                                    GroupLines(Count).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                    ' The opening segment is level with the centre of the last
                                    ' chip, index IC_Count − 1, because this row walks from the
                                    ' right. With IC_Y(1) = 3.5 and IC_Height(1) = 1.0, it lies at
                                    ' Y = 4.0 before Offset.Y is taken off.
                                    GroupLines(Count).START_Y = -Offset.Y + Panle.IC_Y(Panle.IC_Count - 1) + (Panle.IC_Height(Panle.IC_Count - 1) / 2)
                                    ' Chip X values are used as they stand: IC_X and IC_Width have
                                    ' no Offset.X taken off, while the margin end of the same
                                    ' segment does. Example: IC_X(1) = 30, IC_Width(1) = 8 and
                                    ' IC_LeftRight_Spare 0.5 give END_X = 38.5.
                                    GroupLines(Count).END_X = Panle.IC_X(Panle.IC_Count - 1) + Panle.IC_Width(Panle.IC_Count - 1) + DefaultValue.IC_LeftRight_Spare
                                    GroupLines(Count).END_Y = -Offset.Y + Panle.IC_Y(Panle.IC_Count - 1) + (Panle.IC_Height(Panle.IC_Count - 1) / 2)
                                    Count += 1
                                    ' Count1 counts up, but chips are visited from the right
                                    ' through index IC_Count − 1 − Count1. Trace with IC_Count =
                                    ' 2, IC_X = 10 and 30, widths 8, IC_LeftRight_Spare 0.5, Width
                                    ' 60, LeftRight_Spare 1 and Offset 0. The opening segment runs
                                    ' 59 → 38.5, Count1 = 0 gives 29.5 → 18.5, and Count1 = 1
                                    ' gives 9.5 → 1. That makes three segments, IC_Count + 1.
                                    For Count1 As Integer = 0 To Panle.IC_Count - 1
                                        If Count1 = (Panle.IC_Count - 1) Then
                                            ' The last segment runs from IC_LeftRight_Spare left
                                            ' of chip 0 out to the left margin.
                                            GroupLines(Count).START_X = Panle.IC_X(Panle.IC_Count - 1 - Count1) - DefaultValue.IC_LeftRight_Spare
                                            ' The final segment sits at the centre height of chip
                                            ' 0 and runs outward to the left margin. After it,
                                            ' Count is one past the chip row, which must equal
                                            ' Point for the lower bands to land correctly.
                                            GroupLines(Count).START_Y = -Offset.Y + Panle.IC_Y(Panle.IC_Count - 1 - Count1) + (Panle.IC_Height(Panle.IC_Count - 1 - Count1) / 2)
                                            GroupLines(Count).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Count).END_Y = -Offset.Y + Panle.IC_Y(Panle.IC_Count - 1 - Count1) + (Panle.IC_Height(Panle.IC_Count - 1 - Count1) / 2)
                                            Count += 1
                                        Else
                                            ' For a middle gap, IC_Count − 2 − Count1 names the
                                            ' chip to the left of the one just passed. The segment
                                            ' runs from IC_LeftRight_Spare left of chip IC_Count −
                                            ' 1 − Count1 to IC_LeftRight_Spare right of its left
                                            ' neighbour.
                                            GroupLines(Count).START_X = Panle.IC_X(Panle.IC_Count - 1 - Count1) - DefaultValue.IC_LeftRight_Spare
                                            GroupLines(Count).START_Y = -Offset.Y + Panle.IC_Y(Panle.IC_Count - 1 - Count1) + (Panle.IC_Height(Panle.IC_Count - 1 - Count1) / 2)
                                            ' A gap segment starts at the centre height of one
                                            ' chip and ends at the centre height of its neighbour.
                                            ' It therefore slants when the two chips differ in
                                            ' IC_Y or IC_Height.
                                            GroupLines(Count).END_X = Panle.IC_X(Panle.IC_Count - 2 - Count1) + Panle.IC_Width(Panle.IC_Count - 2 - Count1) + DefaultValue.IC_LeftRight_Spare
                                            GroupLines(Count).END_Y = -Offset.Y + Panle.IC_Y(Panle.IC_Count - 2 - Count1) + (Panle.IC_Height(Panle.IC_Count - 2 - Count1) / 2)
                                            Count += 1
                                        End If
                                    Next
                                    ' The row ended at the left margin, so False makes the first
                                    ' lower band start on the left.
                                    Direction = False
                                Else
                                    ' For Direction False, the row starts at the left margin and
                                    ' the first segment ends IC_LeftRight_Spare left of chip 0.
                                    ' After that, each chip's right side joins the next chip's
                                    ' left side, and the last chip joins the right margin.
                                    GroupLines(Count).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                    ' This is the trace of the right-to-left row read forwards: 1
                                    ' → 9.5, then 18.5 → 29.5, then 38.5 → 59. The cursor rises by
                                    ' one per segment, so afterwards it has grown by IC_Count + 1,
                                    ' the same amount the first pass reserved.
                                    GroupLines(Count).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) / 2
                                    GroupLines(Count).END_X = Panle.IC_X(0) - DefaultValue.IC_LeftRight_Spare
                                    GroupLines(Count).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) / 2
                                    Count += 1
                                    For Count1 As Integer = 0 To Panle.IC_Count - 1
                                        ' The last chip takes this branch and joins the right
                                        ' margin. Every earlier chip joins its right neighbour
                                        ' Count1 + 1, so IC_X, IC_Y, IC_Width and IC_Height each
                                        ' need at least IC_Count entries.
                                        If Count1 = (Panle.IC_Count - 1) Then
                                            ' START_X is IC_LeftRight_Spare to the right of the
                                            ' last chip's right side, and its Y is that chip's
                                            ' centre height.
                                            GroupLines(Count).START_X = Panle.IC_X(Count1) + Panle.IC_Width(Count1) + DefaultValue.IC_LeftRight_Spare
                                            GroupLines(Count).START_Y = -Offset.Y + Panle.IC_Y(Count1) + Panle.IC_Height(Count1) / 2
                                            GroupLines(Count).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Count).END_Y = -Offset.Y + Panle.IC_Y(Count1) + Panle.IC_Height(Count1) / 2
                                            Count += 1
                                        Else
                                            GroupLines(Count).START_X = Panle.IC_X(Count1) + Panle.IC_Width(Count1) + DefaultValue.IC_LeftRight_Spare
                                            GroupLines(Count).START_Y = -Offset.Y + Panle.IC_Y(Count1) + (Panle.IC_Height(Count1) / 2)
                                            GroupLines(Count).END_X = Panle.IC_X(Count1 + 1) - DefaultValue.IC_LeftRight_Spare
                                            GroupLines(Count).END_Y = -Offset.Y + Panle.IC_Y(Count1 + 1) + (Panle.IC_Height(Count1 + 1) / 2)
                                            Count += 1
                                        End If
                                    Next
                                    ' The row ended at the right margin, so True makes the first
                                    ' lower band start on the right.
                                    Direction = True
                                End If

                                ' The cursor now equals the top bands plus IC_Count + 1. Adding
                                ' the lower-band count gives the total, so Count − Point below is
                                ' the number of lower bands. In the running example the cursor is
                                ' 7, and adding 3 makes Count = 10.
                                Count += CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                ' This test must match the first-pass test for the lower region
                                ' exactly, including the CInt on DotMaxWidthFailover. If the two
                                ' disagreed, Count would differ from the array length, and the
                                ' lower bands would either leave the last entries at their
                                ' defaults or write past the end.
                                If CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100) > CInt(DefaultValue.DotMaxWidthFailover * 100) Then
                                    Count += 1
                                End If

                                ' These are the bands below the chips, between the bottom of chip
                                ' 0 and ITO_U. With 1 band it runs halfway across the gap. With 2
                                ' or 3 bands, the outer ones sit IC_UpDown_Spare below the chips
                                ' and Down_Spare above ITO_U. Each case starts from the end where
                                ' the chip row finished.
                                Select Case (Count - Point)
                                    ' Count − Point is the number of lower bands. Zero, or a
                                    ' negative value from a region that ends before the chip
                                    ' bottom, goes to Case Else, whose loop from Point to Count −
                                    ' 1 then runs no times.
                                    Case 1
                                        ' Example: a gap of 3.0 below the chip bottom puts the
                                        ' single band 1.5 below it.
                                        If Direction = True Then
                                            GroupLines(Point).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            GroupLines(Point).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            Direction = False
                                        Else
                                            GroupLines(Point).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            GroupLines(Point).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            Direction = True
                                        End If
                                    ' This case does not set Direction; nothing in this path reads
                                    ' Direction after the lower bands.
                                    Case 2
                                        ' Example with the chip bottom at 5.0, ITO_U 7,
                                        ' IC_UpDown_Spare 0.3 and Down_Spare 0.3: the first band
                                        ' lies at 5.3 and the second at 6.7. With Direction True
                                        ' the first runs right to left and the second left to
                                        ' right.
                                        If Direction = True Then
                                            GroupLines(Point).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point + 1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            GroupLines(Point + 1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare

                                        Else
                                            GroupLines(Point).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point + 1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            GroupLines(Point + 1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                        End If
                                    ' Three bands are the two bands of the previous case plus one
                                    ' halfway across the gap.
                                    Case 3
                                        ' Example with the chip bottom at 5.0, ITO_U 8 and both
                                        ' spares 0.3: the bands lie at 5.3, 6.5 and 7.7, laid
                                        ' right, left, right. The middle one sits at half the 3.0
                                        ' gap.
                                        If Direction = True Then
                                            GroupLines(Point).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point + 1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            GroupLines(Point + 1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            GroupLines(Point + 2).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 2).START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            GroupLines(Point + 2).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 2).END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            Direction = False
                                        Else
                                            GroupLines(Point).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point + 1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            GroupLines(Point + 1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            GroupLines(Point + 2).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 2).START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            GroupLines(Point + 2).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 2).END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            Direction = True
                                        End If
                                    ' Four or more lower bands are spaced evenly at gap / (n + 1),
                                    ' where n = Count − Point. The first band is moved by
                                    ' −DotMaxWidth / 5. Direction is not flipped inside this loop:
                                    ' the alternation comes from (Count1 − Point) Mod 2, and
                                    ' Direction only decides which end band Point starts from.
                                    ' Example: a gap of 4.0 with n = 4 and DotMaxWidth 1.0 gives
                                    ' offsets 0.6, 1.6, 2.4 and 3.2 below the chips. A count of 0
                                    ' also lands here and writes nothing.
                                    Case Else
                                        For Count1 As Integer = Point To Count - 1
                                            If Direction = True Then
                                                ' Only the band at index Point takes the
                                                ' −DotMaxWidth / 5 term, which moves it toward the
                                                ' chips. Every later band sits exactly on its even
                                                ' step. For that first band (Count1 − Point) is 0,
                                                ' so it runs from the end that Direction names.
                                                If Count1 = Point Then
                                                    If ((Count1 - Point) Mod 2) = 0 Then
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        ' The divisor is Count − Point + 1, one more than
                                                        ' the number of bands, so the steps stop short of
                                                        ' ITO_U. With n = 4 and a 4.0 gap, each step is 0.8.
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                    Else
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                    End If
                                                Else
                                                    ' With Direction True, bands at even offsets from
                                                    ' Point run right to left and those at odd offsets
                                                    ' left to right. The bands alternate without
                                                    ' Direction changing: with n = 4 they run right,
                                                    ' left, right, left.
                                                    If ((Count1 - Point) Mod 2) = 0 Then
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                    Else
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                    End If
                                                End If


                                            Else
                                                If Count1 = Point Then
                                                    If ((Count1 - Point) Mod 2) = 0 Then
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                    Else
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                    End If
                                                Else
                                                    ' With Direction False the pattern is mirrored: even
                                                    ' offsets run left to right and odd offsets right to
                                                    ' left, with the same Y values as the True branch.
                                                    If ((Count1 - Point) Mod 2) = 0 Then
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                    Else
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                    End If
                                                End If
                                            End If
                                        Next
                                End Select
                                ' From here the path emits its steps. Every band becomes one
                                ' GroupLine step with Value 1 and Extend_F and Extend_R set to
                                ' Extend, and no Actuate step is added.
                                DataList.Rows.Clear()
                                ' Step_CV opens every program with DispensingVel and DataInti.
                                ' Altimetry_limit 1 and CornerRadial 0 are the same on every path.
                                Step_CV.Vel = DefaultValue.DispensingVel
                                Step_CV.Altimetry_limit = 1
                                Step_CV.CornerRadial = 0
                                Step_CV.DataInti = DefaultValue.DataInti
                                ' The first column gets Rows.Count read before the add, so steps
                                ' are numbered 0, 1, 2 in order when the grid holds no new-row
                                ' placeholder. With AllowUserToAddRows on, that placeholder is
                                ' counted and numbering starts at 1.
                                DataList.Rows.Add(DataList.Rows.Count, Step_CV.ToStr(Dispenser))
                                ' Vision_EN adds two mark steps and one calculation. SavePos0 = 0
                                ' and SavePos1 = 1 match the SavePos values given to the two mark
                                ' steps, so keep them paired when changing either. The calculation
                                ' is added after both.
                                If Vision_EN = True Then
                                    Step_VS.T_Num = 0
                                    ' The two marks are Panle.Mark_X1/Mark_Y1 and Mark_X2/Mark_Y2.
                                    ' Each is visited at the wait height and MaxSpeed with a Delay
                                    ' of 100, with T_Num 0 for the first mark and 1 for the
                                    ' second.
                                    Step_VS.X = Panle.Mark_X1
                                    Step_VS.Y = Panle.Mark_Y1
                                    Step_VS.Z = Dispenser.WaitPos_Z
                                    Step_VS.Speed = MaxSpeed
                                    Step_VS.Delay = 100
                                    Step_VS.NG_Goto = 0
                                    Step_VS.SavePos = 0
                                    DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                                    ' Every field of Step_VS is set again for the second mark, so
                                    ' the second row depends on nothing left over from the first.
                                    Step_VS.T_Num = 1
                                    Step_VS.X = Panle.Mark_X2
                                    Step_VS.Y = Panle.Mark_Y2
                                    Step_VS.Z = Dispenser.WaitPos_Z
                                    Step_VS.Speed = MaxSpeed
                                    Step_VS.Delay = 100
                                    Step_VS.NG_Goto = 0
                                    Step_VS.SavePos = 1
                                    DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                                    Step_VC.SavePos0 = 0
                                    Step_VC.SavePos1 = 1
                                    ' Mode is set to the enum member 双点定位, used together with the
                                    ' two mark slots above. NG_Goto is 0, as it is for the mark
                                    ' rows.
                                    Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                                    Step_VC.NG_Goto = 0
                                    DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                                End If
                                ' The AOI points come from Panle.AG_X and Panle.AG_Y at the wait
                                ' height WaitPos_Z. Nothing is added when AG_Count is 0.
                                If AOI_EN = True Then
                                    ' AG_Count bounds the loop, so AG_X and AG_Y need at least
                                    ' that many entries. EN 1, Speed MaxSpeed and Delay 100 are
                                    ' the same for every AOI point, and the rows follow the AG
                                    ' index order.
                                    For Count1 = 0 To Panle.AG_Count - 1
                                        Step_AOI.X = Panle.AG_X(Count1)
                                        Step_AOI.Y = Panle.AG_Y(Count1)
                                        Step_AOI.Z = Dispenser.WaitPos_Z
                                        Step_AOI.EN = 1
                                        Step_AOI.Speed = MaxSpeed
                                        Step_AOI.Delay = 100
                                        DataList.Rows.Add(DataList.Rows.Count, Step_AOI.ToStr(Dispenser))
                                    Next
                                End If
                                ' GroupLines(0) runs left to right in this path, so subtracting
                                ' Extend places the start before its left end, and Shift then
                                ' moves it. Example: START_X = 1.0, Extend = 0.5 and Shift = 0.2
                                ' give 0.7.
                                Step_ST.X = GroupLines(0).START_X - DefaultValue.Extend + DefaultValue.Shift
                                ' Only X takes the Extend and Shift correction. Y is band 0's
                                ' START_Y unchanged, Z is 0, and Start_Delay is 0 on this path.
                                Step_ST.Y = GroupLines(0).START_Y
                                Step_ST.Z = 0
                                Step_ST.Speed = MaxSpeed
                                Step_ST.Start_Delay = 0
                                DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                                ' Count here is the full number of entries, so every band becomes
                                ' one GroupLine step at Speed 50.
                                For Count1 As Integer = 0 To Count - 1
                                    ' Each GroupLine row copies one GroupLines entry with Z 0 at
                                    ' both ends, so the rows follow the array order: top bands,
                                    ' chip row, then lower bands. No Start or lift row sits
                                    ' between bands, and no separate rows are written for the
                                    ' links between band ends.
                                    Step_GL.START_X = GroupLines(Count1).START_X
                                    Step_GL.START_Y = GroupLines(Count1).START_Y
                                    Step_GL.START_Z = 0
                                    Step_GL.END_X = GroupLines(Count1).END_X
                                    Step_GL.END_Y = GroupLines(Count1).END_Y
                                    Step_GL.END_Z = 0
                                    Step_GL.Speed = 50
                                    Step_GL.Value = 1
                                    Step_GL.Extend_F = DefaultValue.Extend
                                    Step_GL.Extend_R = DefaultValue.Extend
                                    Step_GL.ActuateNum = 0
                                    Step_GL.Shift = DefaultValue.Shift
                                    DataList.Rows.Add(DataList.Rows.Count, Step_GL.ToStr(Dispenser))
                                Next
                                ' A single lift closes the program. Row count example: with 10
                                ' bands and no vision or AOI, the rows are init, start, 10
                                ' GroupLines and this lift, 13 rows in all.
                                Step_UP.WaitPos = Dispenser.WaitPos_Z
                                Step_UP.Slow = 10
                                Step_UP.Slow_L = 0
                                Step_UP.Up_Delay = 0
                                DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                            Else ''IC==0
                                ' When IC_Count is 0, the band count comes from DT(10).S. The
                                ' register is compared against DotMaxWidth × 100, so it is read in
                                ' the same hundredths scale. A count of 0 gives an empty
                                ' GroupLines, and the first access to GroupLines(0) then throws,
                                ' which the Catch reports.
                                Count = (PlcController.DT(10).S \ (DefaultValue.DotMaxWidth * 100))
                                ' The remainder is compared with DotMaxWidthFailover × 100
                                ' unrounded. Example: DT(10).S = 450 with DotMaxWidth 1.0 and
                                ' failover 0.3 gives 4 with remainder 50, which is above 30, so
                                ' Count = 5. The divisor here is not passed through CInt, unlike
                                ' the chip path.
                                If (PlcController.DT(10).S Mod (DefaultValue.DotMaxWidth * 100)) > (DefaultValue.DotMaxWidthFailover * 100) Then
                                    Count += 1
                                End If
                                ReDim GroupLines(Count - 1)
                                ' Band 0 sits Up_Spare in from the top and the last band
                                ' Down_Spare short of ITO_U. The others are spaced evenly between
                                ' them at (ITO_U − Up_Spare − Down_Spare) / (Count − 1). Case 0 is
                                ' tested first, so a single band sits at Up_Spare. Example: ITO_U
                                ' = 5, Up_Spare = Down_Spare = 0.5 and Count = 5 give Y = 0.5,
                                ' 1.5, 2.5, 3.5 and 4.5. Direction flips after every band,
                                ' starting left to right.
                                For Count1 As Integer = 0 To Count - 1
                                    Select Case Count1
                                        ' Direction is still False from its declaration, so band 0
                                        ' runs left to right and the bands then alternate. With
                                        ' Count = 5 they run left, right, left, right, left.
                                        Case 0
                                            If Direction = True Then
                                                GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).START_Y = -Offset.Y + DefaultValue.Up_Spare
                                                GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).END_Y = -Offset.Y + DefaultValue.Up_Spare
                                                Direction = False
                                            Else
                                                GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).START_Y = -Offset.Y + DefaultValue.Up_Spare
                                                GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).END_Y = -Offset.Y + DefaultValue.Up_Spare
                                                Direction = True
                                            End If
                                        Case (Count - 1)
                                            If Direction = True Then
                                                GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                                GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                                Direction = False
                                            Else
                                                GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                                GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                                Direction = True
                                            End If
                                        Case Else
                                            If Direction = True Then
                                                GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                ' Case Else only runs for 0 < Count1 < Count − 1,
                                                ' which needs Count ≥ 3. Count − 1 is therefore at
                                                ' least 2 here, so this division is never by zero.
                                                GroupLines(Count1).START_Y = -Offset.Y + DefaultValue.Up_Spare + ((Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Count - 1)) * Count1
                                                GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).END_Y = -Offset.Y + DefaultValue.Up_Spare + ((Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Count - 1)) * Count1
                                                Direction = False
                                            Else
                                                GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).START_Y = -Offset.Y + DefaultValue.Up_Spare + ((Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Count - 1)) * Count1
                                                GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).END_Y = -Offset.Y + DefaultValue.Up_Spare + ((Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Count - 1)) * Count1
                                                Direction = True
                                            End If
                                    End Select
                                Next

                                ' Rows.Count is read once when the loop starts, so RemoveAt(0)
                                ' runs once for each row counted then. This happens before
                                ' Write_db is called.
                                For i As Integer = 0 To DotTableDataGridView.Rows.Count - 1
                                    DotTableDataGridView.Rows.RemoveAt(0)
                                Next
                                ' The order here is: empty DotTableDataGridView, call Write_db,
                                ' then add the step rows. DataList is not cleared on this path, so
                                ' these rows follow any rows it already holds, and their numbers
                                ' continue from its Rows.Count.
                                Write_db()
                                Step_CV.Vel = DefaultValue.DispensingVel
                                Step_CV.Altimetry_limit = 1
                                Step_CV.CornerRadial = 0
                                Step_CV.DataInti = DefaultValue.DataInti
                                DataList.Rows.Add(DataList.Rows.Count, Step_CV.ToStr(Dispenser))
                                If Vision_EN = True Then
                                    Step_VS.T_Num = 0
                                    Step_VS.X = Panle.Mark_X1
                                    Step_VS.Y = Panle.Mark_Y1
                                    Step_VS.Z = Dispenser.WaitPos_Z
                                    Step_VS.Speed = MaxSpeed
                                    Step_VS.Delay = 100
                                    Step_VS.NG_Goto = 0
                                    Step_VS.SavePos = 0
                                    DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                                    Step_VS.T_Num = 1
                                    Step_VS.X = Panle.Mark_X2
                                    Step_VS.Y = Panle.Mark_Y2
                                    Step_VS.Z = Dispenser.WaitPos_Z
                                    Step_VS.Speed = MaxSpeed
                                    Step_VS.Delay = 100
                                    Step_VS.NG_Goto = 0
                                    Step_VS.SavePos = 1
                                    DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                                    Step_VC.SavePos0 = 0
                                    Step_VC.SavePos1 = 1
                                    Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                                    Step_VC.NG_Goto = 0
                                    DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                                End If
                                ' The AOI rows again come after the alignment rows and before the
                                ' start move, as in the chip layout above.
                                If AOI_EN = True Then
                                    For Count1 = 0 To Panle.AG_Count - 1
                                        Step_AOI.X = Panle.AG_X(Count1)
                                        Step_AOI.Y = Panle.AG_Y(Count1)
                                        Step_AOI.Z = Dispenser.WaitPos_Z
                                        Step_AOI.EN = 1
                                        Step_AOI.Speed = MaxSpeed
                                        Step_AOI.Delay = 100
                                        DataList.Rows.Add(DataList.Rows.Count, Step_AOI.ToStr(Dispenser))
                                    Next
                                End If
                                ' Band 0 also starts at its left end here, so the same Extend and
                                ' Shift correction applies.
                                Step_ST.X = GroupLines(0).START_X - DefaultValue.Extend + DefaultValue.Shift
                                Step_ST.Y = GroupLines(0).START_Y
                                Step_ST.Z = 0
                                Step_ST.Speed = MaxSpeed
                                Step_ST.Start_Delay = 0
                                DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                                ' Emission matches the chip layout: one GroupLine per band at
                                ' Speed 50, with Extend on both ends, in index order. The rows
                                ' therefore alternate direction as the bands were laid out.
                                For Count1 As Integer = 0 To Count - 1
                                    Step_GL.START_X = GroupLines(Count1).START_X
                                    Step_GL.START_Y = GroupLines(Count1).START_Y
                                    Step_GL.START_Z = 0
                                    Step_GL.END_X = GroupLines(Count1).END_X
                                    Step_GL.END_Y = GroupLines(Count1).END_Y
                                    Step_GL.END_Z = 0
                                    Step_GL.Speed = 50
                                    Step_GL.Value = 1
                                    Step_GL.Extend_F = DefaultValue.Extend
                                    Step_GL.Extend_R = DefaultValue.Extend
                                    Step_GL.ActuateNum = 0
                                    Step_GL.Shift = DefaultValue.Shift
                                    DataList.Rows.Add(DataList.Rows.Count, Step_GL.ToStr(Dispenser))
                                Next
                                ' A single lift ends the program. With Count = 5 and no vision or
                                ' AOI, the rows added are init, start, five GroupLines and this
                                ' lift, eight rows.
                                Step_UP.WaitPos = Dispenser.WaitPos_Z
                                Step_UP.Slow = 10
                                Step_UP.Slow_L = 0
                                Step_UP.Up_Delay = 0
                                DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                            End If
                        ' A layout with ITO_U and exactly one of ITO_L or ITO_R set shows message
                        ' 8102 when SysLanguage is 英文, otherwise 8238. The next Case shares these
                        ' ids, and no steps are generated.
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L > 0 And Panle.ITO_R = 0
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox(Resources2.ResourceStrings.GetString(8102))
                                Case Else
                                    MsgBox(Resources2.ResourceStrings.GetString(8238))
                            End Select
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L = 0 And Panle.ITO_R > 0
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox(Resources2.ResourceStrings.GetString(8102))
                                Case Else
                                    MsgBox(Resources2.ResourceStrings.GetString(8238))
                            End Select
                        ' A layout with ITO_U, ITO_L and ITO_R set shows message 8282 or 8416 and
                        ' generates nothing.
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L > 0 And Panle.ITO_R > 0
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox(Resources2.ResourceStrings.GetString(8282))
                                Case Else
                                    MsgBox(Resources2.ResourceStrings.GetString(8416))
                            End Select
                        ' A layout with all four ITO edges set shows message 8460 or 8592 and
                        ' generates nothing.
                        Case Panle.ITO_U > 0 And Panle.ITO_D > 0 And Panle.ITO_L > 0 And Panle.ITO_R > 0
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox(Resources2.ResourceStrings.GetString(8460))
                                Case Else
                                    MsgBox(Resources2.ResourceStrings.GetString(8592))
                            End Select
                        ' Any other layout, including ITO_U at zero, shows message 8636 or 8680.
                        Case Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox(Resources2.ResourceStrings.GetString(8636))
                                Case Else
                                    MsgBox(Resources2.ResourceStrings.GetString(8680))
                            End Select
                    End Select


                ' IC_Pin shares the panel test and all the layout of IC_PicoDot. It differs in
                ' emission: it writes Start, Actuate and Line rows instead of GroupLine rows, and
                ' lifts between separate runs around the chips.
                Case Type.IC_Pin
                    Select Case True
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L = 0 And Panle.ITO_R = 0
                            ' The band layout and counting here match the IC_PicoDot path; only
                            ' the emitted steps differ. Change the geometry of both paths
                            ' together.
                            If Panle.IC_Count > 0 Then

                                ' Count is 0 here because no other Auto_Type branch ran in this
                                ' call, so the += chain starts from zero just as it does in the
                                ' IC_PicoDot path.
                                Count += CInt(Panle.IC_Y(0) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                If CInt(Panle.IC_Y(0) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100) > (DefaultValue.DotMaxWidthFailover * 100) Then
                                    Count += 1
                                End If
                                Count += (Panle.IC_Count + 1)
                                Point = Count

                                Count += CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                If CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100) > CInt(DefaultValue.DotMaxWidthFailover * 100) Then
                                    Count += 1
                                End If

                                ' From here through the lower bands, the layout matches IC_PicoDot
                                ' entry for entry, so the same counting rules hold. The cursor
                                ' must reach Point after the chip row, and Count must equal the
                                ' array length at the end.
                                ReDim GroupLines(Count - 1)
                                Count = 0

                                Count = CInt(Panle.IC_Y(0) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                If CInt(Panle.IC_Y(0) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100) > (DefaultValue.DotMaxWidthFailover * 100) Then
                                    Count += 1
                                End If

                                ' The top-band cases are the same as in IC_PicoDot. Each leaves
                                ' Direction set for the chip row, and a count of 0 leaves it
                                ' False.
                                Select Case Count
                                    Case 1
                                        GroupLines(0).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                        GroupLines(0).START_Y = -Offset.Y + (Panle.IC_Y(0) / 2)
                                        GroupLines(0).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                        GroupLines(0).END_Y = -Offset.Y + (Panle.IC_Y(0) / 2)
                                        Direction = True
                                    Case 2
                                        GroupLines(0).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                        GroupLines(0).START_Y = -Offset.Y + DefaultValue.Up_Spare
                                        GroupLines(0).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                        GroupLines(0).END_Y = -Offset.Y + DefaultValue.Up_Spare
                                        GroupLines(1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                        GroupLines(1).START_Y = -Offset.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare
                                        GroupLines(1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                        GroupLines(1).END_Y = -Offset.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare
                                        Direction = False
                                    Case 3
                                        GroupLines(0).START_X = -Offset.X + DefaultValue.LeftRight_Spare : GroupLines(0).START_Y = -Offset.Y + DefaultValue.Up_Spare
                                        GroupLines(0).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare : GroupLines(0).END_Y = -Offset.Y + DefaultValue.Up_Spare

                                        GroupLines(1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare : GroupLines(1).START_Y = -Offset.Y + (Panle.IC_Y(0) / 2)
                                        GroupLines(1).END_X = -Offset.X + DefaultValue.LeftRight_Spare : GroupLines(1).END_Y = -Offset.Y + (Panle.IC_Y(0) / 2)

                                        GroupLines(2).START_X = -Offset.X + DefaultValue.LeftRight_Spare : GroupLines(2).START_Y = -Offset.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare
                                        GroupLines(2).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare : GroupLines(2).END_Y = -Offset.Y + Panle.IC_Y(0) - DefaultValue.IC_UpDown_Spare
                                        Direction = True
                                    Case Else
                                        For Count1 As Integer = 0 To Count - 1
                                            If Direction = True Then
                                                Select Case Count1
                                                    Case 0
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + (DefaultValue.DotMaxWidth / 2) - (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + (DefaultValue.DotMaxWidth / 2) - (DefaultValue.DotMaxWidth / 5)
                                                    Case (Count - 1)
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) - (DefaultValue.DotMaxWidth / 2) + (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) - (DefaultValue.DotMaxWidth / 2) + (DefaultValue.DotMaxWidth / 5)
                                                    Case Else
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + (Panle.IC_Y(0) / (Count + 1) * (Count1 + 1))
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + (Panle.IC_Y(0) / (Count + 1) * (Count1 + 1))
                                                End Select
                                                Direction = False

                                            Else
                                                Select Case Count1
                                                    Case 0
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + (DefaultValue.DotMaxWidth / 2) - (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + (DefaultValue.DotMaxWidth / 2) - (DefaultValue.DotMaxWidth / 5)
                                                    Case (Count - 1)
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) - (DefaultValue.DotMaxWidth / 2) + (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) - (DefaultValue.DotMaxWidth / 2) + (DefaultValue.DotMaxWidth / 5)
                                                    Case Else
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + (Panle.IC_Y(0) / (Count + 1) * (Count1 + 1))
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + (Panle.IC_Y(0) / (Count + 1) * (Count1 + 1))
                                                End Select
                                                Direction = True
                                            End If
                                        Next
                                End Select


                                ' The chip row produces IC_Count + 1 segments. The emission below
                                ' reads them at indices Point − IC_Count − 1 to Point − 1, so
                                ' their position in the array matters as much as their
                                ' coordinates.
                                If Direction = True Then
                                    GroupLines(Count).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                    GroupLines(Count).START_Y = -Offset.Y + Panle.IC_Y(Panle.IC_Count - 1) + (Panle.IC_Height(Panle.IC_Count - 1) / 2)
                                    GroupLines(Count).END_X = Panle.IC_X(Panle.IC_Count - 1) + Panle.IC_Width(Panle.IC_Count - 1) + DefaultValue.IC_LeftRight_Spare
                                    GroupLines(Count).END_Y = -Offset.Y + Panle.IC_Y(Panle.IC_Count - 1) + (Panle.IC_Height(Panle.IC_Count - 1) / 2)
                                    Count += 1
                                    For Count1 As Integer = 0 To Panle.IC_Count - 1
                                        If Count1 = (Panle.IC_Count - 1) Then
                                            GroupLines(Count).START_X = Panle.IC_X(Panle.IC_Count - 1 - Count1) - DefaultValue.IC_LeftRight_Spare
                                            GroupLines(Count).START_Y = -Offset.Y + Panle.IC_Y(Panle.IC_Count - 1 - Count1) + (Panle.IC_Height(Panle.IC_Count - 1 - Count1) / 2)
                                            GroupLines(Count).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Count).END_Y = -Offset.Y + Panle.IC_Y(Panle.IC_Count - 1 - Count1) + (Panle.IC_Height(Panle.IC_Count - 1 - Count1) / 2)
                                            Count += 1
                                        Else
                                            GroupLines(Count).START_X = Panle.IC_X(Panle.IC_Count - 1 - Count1) - DefaultValue.IC_LeftRight_Spare
                                            GroupLines(Count).START_Y = -Offset.Y + Panle.IC_Y(Panle.IC_Count - 1 - Count1) + (Panle.IC_Height(Panle.IC_Count - 1 - Count1) / 2)
                                            GroupLines(Count).END_X = Panle.IC_X(Panle.IC_Count - 2 - Count1) + Panle.IC_Width(Panle.IC_Count - 2 - Count1) + DefaultValue.IC_LeftRight_Spare
                                            GroupLines(Count).END_Y = -Offset.Y + Panle.IC_Y(Panle.IC_Count - 2 - Count1) + (Panle.IC_Height(Panle.IC_Count - 2 - Count1) / 2)
                                            Count += 1
                                        End If
                                    Next
                                    Direction = False
                                Else
                                    ' The left-to-right chip row begins at the left margin and
                                    ' ends IC_LeftRight_Spare before chip 0. The pin emission
                                    ' lifts after this first segment.
                                    GroupLines(Count).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                    GroupLines(Count).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) / 2
                                    GroupLines(Count).END_X = Panle.IC_X(0) - DefaultValue.IC_LeftRight_Spare
                                    GroupLines(Count).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) / 2
                                    Count += 1
                                    For Count1 As Integer = 0 To Panle.IC_Count - 1
                                        If Count1 = (Panle.IC_Count - 1) Then
                                            GroupLines(Count).START_X = Panle.IC_X(Count1) + Panle.IC_Width(Count1) + DefaultValue.IC_LeftRight_Spare
                                            GroupLines(Count).START_Y = -Offset.Y + Panle.IC_Y(Count1) + Panle.IC_Height(Count1) / 2
                                            GroupLines(Count).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Count).END_Y = -Offset.Y + Panle.IC_Y(Count1) + Panle.IC_Height(Count1) / 2
                                            Count += 1
                                        Else
                                            GroupLines(Count).START_X = Panle.IC_X(Count1) + Panle.IC_Width(Count1) + DefaultValue.IC_LeftRight_Spare
                                            GroupLines(Count).START_Y = -Offset.Y + Panle.IC_Y(Count1) + (Panle.IC_Height(Count1) / 2)
                                            GroupLines(Count).END_X = Panle.IC_X(Count1 + 1) - DefaultValue.IC_LeftRight_Spare
                                            GroupLines(Count).END_Y = -Offset.Y + Panle.IC_Y(Count1 + 1) + (Panle.IC_Height(Count1 + 1) / 2)
                                            Count += 1
                                        End If
                                    Next
                                    Direction = True
                                End If

                                ' The lower-band count is added with the same CInt-rounded test as
                                ' the first pass, so Count − Point below is the reserved number of
                                ' lower bands.
                                Count += CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) \ CInt(DefaultValue.DotMaxWidth * 100)
                                If CInt((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) * 100) Mod CInt(DefaultValue.DotMaxWidth * 100) > CInt(DefaultValue.DotMaxWidthFailover * 100) Then
                                    Count += 1
                                End If

                                ' The lower bands occupy Point to Count − 1, which is exactly the
                                ' range the last emission loop reads.
                                Select Case (Count - Point)
                                    Case 1
                                        If Direction = True Then
                                            GroupLines(Point).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            GroupLines(Point).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            Direction = False
                                        Else
                                            GroupLines(Point).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            GroupLines(Point).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            Direction = True
                                        End If
                                    Case 2
                                        If Direction = True Then
                                            GroupLines(Point).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point + 1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            GroupLines(Point + 1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare

                                        Else
                                            GroupLines(Point).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point + 1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            GroupLines(Point + 1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                        End If
                                    Case 3
                                        If Direction = True Then
                                            GroupLines(Point).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point + 1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            GroupLines(Point + 1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            GroupLines(Point + 2).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 2).START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            GroupLines(Point + 2).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 2).END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            Direction = False
                                        Else
                                            GroupLines(Point).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + DefaultValue.IC_UpDown_Spare
                                            GroupLines(Point + 1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            GroupLines(Point + 1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / 2)
                                            GroupLines(Point + 2).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 2).START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            GroupLines(Point + 2).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                            GroupLines(Point + 2).END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                            Direction = True
                                        End If
                                    Case Else
                                        For Count1 As Integer = Point To Count - 1
                                            If Direction = True Then
                                                If Count1 = Point Then
                                                    If ((Count1 - Point) Mod 2) = 0 Then
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                    Else
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                    End If
                                                Else
                                                    If ((Count1 - Point) Mod 2) = 0 Then
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                    Else
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                    End If
                                                End If


                                            Else
                                                If Count1 = Point Then
                                                    If ((Count1 - Point) Mod 2) = 0 Then
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                    Else
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1)) - (DefaultValue.DotMaxWidth / 5)
                                                    End If
                                                Else
                                                    If ((Count1 - Point) Mod 2) = 0 Then
                                                        GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                        GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                    Else
                                                        GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).START_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                        GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                        GroupLines(Count1).END_Y = -Offset.Y + Panle.IC_Y(0) + Panle.IC_Height(0) + ((Panle.ITO_U - Panle.IC_Y(0) - Panle.IC_Height(0)) / (Count - Point + 1) * (Count1 - Point + 1))
                                                    End If
                                                End If
                                            End If
                                        Next
                                End Select
                                ' DataList is cleared only after the whole layout has been built.
                                ' A failure during the layout therefore leaves the grid holding
                                ' its previous rows.
                                DataList.Rows.Clear()
                                Step_CV.Vel = DefaultValue.DispensingVel
                                Step_CV.Altimetry_limit = 1
                                Step_CV.CornerRadial = 0
                                Step_CV.DataInti = DefaultValue.DataInti
                                DataList.Rows.Add(DataList.Rows.Count, Step_CV.ToStr(Dispenser))
                                If Vision_EN = True Then
                                    Step_VS.T_Num = 0
                                    Step_VS.X = Panle.Mark_X1
                                    Step_VS.Y = Panle.Mark_Y1
                                    Step_VS.Z = Dispenser.WaitPos_Z
                                    Step_VS.Speed = MaxSpeed
                                    Step_VS.Delay = 100
                                    Step_VS.NG_Goto = 0
                                    Step_VS.SavePos = 0
                                    DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                                    Step_VS.T_Num = 1
                                    Step_VS.X = Panle.Mark_X2
                                    Step_VS.Y = Panle.Mark_Y2
                                    Step_VS.Z = Dispenser.WaitPos_Z
                                    Step_VS.Speed = MaxSpeed
                                    Step_VS.Delay = 100
                                    Step_VS.NG_Goto = 0
                                    Step_VS.SavePos = 1
                                    DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                                    Step_VC.SavePos0 = 0
                                    Step_VC.SavePos1 = 1
                                    Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                                    Step_VC.NG_Goto = 0
                                    DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                                End If
                                If AOI_EN = True Then
                                    For Count1 = 0 To Panle.AG_Count - 1
                                        Step_AOI.X = Panle.AG_X(Count1)
                                        Step_AOI.Y = Panle.AG_Y(Count1)
                                        Step_AOI.Z = Dispenser.WaitPos_Z
                                        Step_AOI.EN = 1
                                        Step_AOI.Speed = MaxSpeed
                                        Step_AOI.Delay = 100
                                        ' The AOI rows again come before the first Start, between
                                        ' the alignment rows and the dispensing run.
                                        DataList.Rows.Add(DataList.Rows.Count, Step_AOI.ToStr(Dispenser))
                                    Next
                                End If
                                ' In the pin path, the start move goes straight to band 0's start
                                ' with no Extend or Shift and waits Start_Delay 100. An Actuate
                                ' step with Value 1 follows, and the bands are then drawn as Line
                                ' steps at Speed 50.
                                Step_ST.X = GroupLines(0).START_X
                                Step_ST.Y = GroupLines(0).START_Y
                                Step_ST.Z = 0
                                Step_ST.Speed = MaxSpeed
                                ' Start_Delay 100 applies to every Start in this path, including
                                ' those that open each middle chip-row run and the final run.
                                Step_ST.Start_Delay = 100
                                DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))

                                ' Every Start in the pin path is followed by an Actuate step with
                                ' Value 1.
                                Step_ON.Value = 1
                                DataList.Rows.Add(DataList.Rows.Count, Step_ON.ToStr(Dispenser))

                                ' Bands above the chips run from index 0 to Point − IC_Count − 2;
                                ' with Point = top bands + IC_Count + 1, that is the top-band
                                ' count − 1. Band 0 only needs its end point, because the start
                                ' move already placed the needle at its start. Later bands first
                                ' add a Line to their own start, so the short link between band
                                ' ends is drawn as well. Example: Point = 7 and IC_Count = 2 cover
                                ' indices 0 to 3.
                                For j As Integer = 0 To Point - Panle.IC_Count - 2
                                    ' For j > 0 the needle is at the end of band j − 1, so the
                                    ' first Line goes to band j's start and belongs to the same
                                    ' run. Band 0 ends at the right margin and band 1 starts
                                    ' there, so the link runs along that margin from one band's Y
                                    ' to the next.
                                    If j > 0 Then
                                        Step_ACL.X = GroupLines(j).START_X
                                        Step_ACL.Y = GroupLines(j).START_Y
                                        Step_ACL.Z = 0
                                        Step_ACL.Speed = 50
                                        Step_ACL.EndVel = 100
                                        Step_ACL.EndDelay = 0
                                        DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                        ' The second Line of the pair draws the band itself, from
                                        ' its start to its end. The next band's link then starts
                                        ' from this end.
                                        Step_ACL.X = GroupLines(j).END_X
                                        Step_ACL.Y = GroupLines(j).END_Y
                                        Step_ACL.Z = 0
                                        Step_ACL.Speed = 50
                                        Step_ACL.EndVel = 100
                                        Step_ACL.EndDelay = 0
                                        DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                    Else
                                        ' Band 0 needs only its end point, because the start move
                                        ' already placed the needle on its start. With no top
                                        ' bands this loop does not run, and band 0 is the first
                                        ' chip-row segment, which the chip-row loop draws from its
                                        ' start.
                                        Step_ACL.X = GroupLines(j).END_X
                                        Step_ACL.Y = GroupLines(j).END_Y
                                        Step_ACL.Z = 0
                                        Step_ACL.Speed = 50
                                        Step_ACL.EndVel = 100
                                        Step_ACL.EndDelay = 0
                                        DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                    End If
                                Next
                                ' The chip row covers indices Point − IC_Count − 1 to Point − 1.
                                ' The first segment continues the running line and ends with a
                                ' lift. Each middle gap is a run of its own: start, Actuate, Line,
                                ' lift. The last segment opens a new run that is not lifted, so it
                                ' carries on into the lower bands.
                                For j As Integer = 0 To Panle.IC_Count
                                    ' Case 0 is tested before Case Panle.IC_Count, and IC_Count is
                                    ' above zero on this path, so j = 0 always takes the first
                                    ' branch. Example: Point = 7 and IC_Count = 2 map j = 0, 1 and
                                    ' 2 to indices 4, 5 and 6. These are handled by Case 0, Case
                                    ' Else and Case IC_Count in turn.
                                    Select Case j
                                        Case 0
                                            ' The first segment continues the open run. A Line to
                                            ' its start links it to the last top band, then a Line
                                            ' to its end draws it, and the lift that follows ends
                                            ' the run.
                                            Step_ACL.X = GroupLines(Point - Panle.IC_Count - 1 + j).START_X
                                            Step_ACL.Y = GroupLines(Point - Panle.IC_Count - 1 + j).START_Y
                                            Step_ACL.Z = 0
                                            Step_ACL.Speed = 50
                                            Step_ACL.EndVel = 100
                                            Step_ACL.EndDelay = 0
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                            Step_ACL.X = GroupLines(Point - Panle.IC_Count - 1 + j).END_X
                                            Step_ACL.Y = GroupLines(Point - Panle.IC_Count - 1 + j).END_Y
                                            Step_ACL.Z = 0
                                            Step_ACL.Speed = 50
                                            Step_ACL.EndVel = 100
                                            Step_ACL.EndDelay = 0
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                            ' The run is lifted after the first chip-row segment,
                                            ' which ends IC_LeftRight_Spare before the first chip
                                            ' it meets.
                                            Step_UP.WaitPos = Dispenser.WaitPos_Z
                                            Step_UP.Slow = 10
                                            Step_UP.Slow_L = 0
                                            Step_UP.Up_Delay = 0
                                            DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                                        ' The last segment opens a new run with Start, Actuate and
                                        ' a Line to its end, and adds no lift. The lower-band
                                        ' Lines that follow are therefore part of this run.
                                        Case Panle.IC_Count
                                            Step_ST.X = GroupLines(Point - Panle.IC_Count - 1 + j).START_X
                                            Step_ST.Y = GroupLines(Point - Panle.IC_Count - 1 + j).START_Y
                                            Step_ST.Z = 0
                                            Step_ST.Speed = MaxSpeed
                                            Step_ST.Start_Delay = 100
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                                            Step_ON.Value = 1
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ON.ToStr(Dispenser))
                                            Step_ACL.X = GroupLines(Point - Panle.IC_Count - 1 + j).END_X
                                            Step_ACL.Y = GroupLines(Point - Panle.IC_Count - 1 + j).END_Y
                                            Step_ACL.Z = 0
                                            Step_ACL.Speed = 50
                                            Step_ACL.EndVel = 100
                                            Step_ACL.EndDelay = 0
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                        ' Each middle gap between neighbouring chips is a complete
                                        ' run: Start on the segment start, Actuate, one Line to
                                        ' its end, then a lift. With IC_Count = 1 there are no
                                        ' middle gaps and this branch never runs.
                                        Case Else
                                            Step_ST.X = GroupLines(Point - Panle.IC_Count - 1 + j).START_X
                                            Step_ST.Y = GroupLines(Point - Panle.IC_Count - 1 + j).START_Y
                                            Step_ST.Z = 0
                                            Step_ST.Speed = MaxSpeed
                                            Step_ST.Start_Delay = 100
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                                            Step_ON.Value = 1
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ON.ToStr(Dispenser))
                                            Step_ACL.X = GroupLines(Point - Panle.IC_Count - 1 + j).END_X
                                            Step_ACL.Y = GroupLines(Point - Panle.IC_Count - 1 + j).END_Y
                                            Step_ACL.Z = 0
                                            Step_ACL.Speed = 50
                                            Step_ACL.EndVel = 100
                                            Step_ACL.EndDelay = 0
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                            Step_UP.WaitPos = Dispenser.WaitPos_Z
                                            Step_UP.Slow = 10
                                            Step_UP.Slow_L = 0
                                            Step_UP.Up_Delay = 0
                                            DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                                    End Select
                                Next
                                ' Each lower band gets a Line to its start and then one to its
                                ' end. All of these belong to the run opened by the last chip-row
                                ' segment, which ends with the lift below.
                                For j As Integer = Point To Count - 1
                                    ' The first lower band's start Line links from the end of the
                                    ' last chip-row segment, at the margin where the chip row
                                    ' finished. Each band then adds its own end Line.
                                    Step_ACL.X = GroupLines(j).START_X
                                    Step_ACL.Y = GroupLines(j).START_Y
                                    Step_ACL.Z = 0
                                    Step_ACL.Speed = 50
                                    Step_ACL.EndVel = 100
                                    Step_ACL.EndDelay = 0
                                    DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                    Step_ACL.X = GroupLines(j).END_X
                                    Step_ACL.Y = GroupLines(j).END_Y
                                    Step_ACL.Z = 0
                                    Step_ACL.Speed = 50
                                    Step_ACL.EndVel = 100
                                    Step_ACL.EndDelay = 0
                                    DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                Next
                                Step_UP.WaitPos = Dispenser.WaitPos_Z
                                Step_UP.Slow = 10
                                Step_UP.Slow_L = 0
                                Step_UP.Up_Delay = 0
                                DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                            Else ''IC==0
                                ' The DT(10).S band count and the band spacing match the
                                ' IC_PicoDot path with IC_Count = 0.
                                Count = (PlcController.DT(10).S \ (DefaultValue.DotMaxWidth * 100))
                                If (PlcController.DT(10).S Mod (DefaultValue.DotMaxWidth * 100)) > (DefaultValue.DotMaxWidthFailover * 100) Then
                                    Count += 1
                                End If
                                ' With Count 0 this is an empty array. The emission loop below
                                ' then runs no times and never reads GroupLines(0), so the program
                                ' is init, optional vision and AOI, and a lift.
                                ReDim GroupLines(Count - 1)
                                For Count1 As Integer = 0 To Count - 1
                                    Select Case Count1
                                        Case 0
                                            If Direction = True Then
                                                GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).START_Y = -Offset.Y + DefaultValue.Up_Spare
                                                GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).END_Y = -Offset.Y + DefaultValue.Up_Spare
                                                Direction = False
                                            Else
                                                GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).START_Y = -Offset.Y + DefaultValue.Up_Spare
                                                GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).END_Y = -Offset.Y + DefaultValue.Up_Spare
                                                Direction = True
                                            End If
                                        Case (Count - 1)
                                            If Direction = True Then
                                                GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                                GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                                Direction = False
                                            Else
                                                GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                                GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.Down_Spare
                                                Direction = True
                                            End If
                                        Case Else
                                            If Direction = True Then
                                                GroupLines(Count1).START_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).START_Y = -Offset.Y + DefaultValue.Up_Spare + ((Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Count - 1)) * Count1
                                                GroupLines(Count1).END_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).END_Y = -Offset.Y + DefaultValue.Up_Spare + ((Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Count - 1)) * Count1
                                                Direction = False
                                            Else
                                                GroupLines(Count1).START_X = -Offset.X + DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).START_Y = -Offset.Y + DefaultValue.Up_Spare + ((Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Count - 1)) * Count1
                                                GroupLines(Count1).END_X = Panle.Width - Offset.X - DefaultValue.LeftRight_Spare
                                                GroupLines(Count1).END_Y = -Offset.Y + DefaultValue.Up_Spare + ((Panle.ITO_U - DefaultValue.Up_Spare - DefaultValue.Down_Spare) / (Count - 1)) * Count1
                                                Direction = True
                                            End If
                                    End Select
                                Next

                                ' RemoveAt(0) repeats once for each row counted when the loop
                                ' began. This empties DotTableDataGridView before Write_db runs,
                                ' in the same order as in IC_PicoDot.
                                For i As Integer = 0 To DotTableDataGridView.Rows.Count - 1
                                    DotTableDataGridView.Rows.RemoveAt(0)
                                Next
                                ' DataList is not cleared on this path either, so the rows below
                                ' are appended after whatever it already holds.
                                Write_db()
                                Step_CV.Vel = DefaultValue.DispensingVel
                                Step_CV.Altimetry_limit = 1
                                Step_CV.CornerRadial = 0
                                Step_CV.DataInti = DefaultValue.DataInti
                                DataList.Rows.Add(DataList.Rows.Count, Step_CV.ToStr(Dispenser))
                                If Vision_EN = True Then
                                    Step_VS.T_Num = 0
                                    Step_VS.X = Panle.Mark_X1
                                    Step_VS.Y = Panle.Mark_Y1
                                    Step_VS.Z = Dispenser.WaitPos_Z
                                    Step_VS.Speed = MaxSpeed
                                    Step_VS.Delay = 100
                                    Step_VS.NG_Goto = 0
                                    Step_VS.SavePos = 0
                                    DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                                    Step_VS.T_Num = 1
                                    Step_VS.X = Panle.Mark_X2
                                    Step_VS.Y = Panle.Mark_Y2
                                    Step_VS.Z = Dispenser.WaitPos_Z
                                    Step_VS.Speed = MaxSpeed
                                    Step_VS.Delay = 100
                                    Step_VS.NG_Goto = 0
                                    Step_VS.SavePos = 1
                                    DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                                    Step_VC.SavePos0 = 0
                                    Step_VC.SavePos1 = 1
                                    Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                                    Step_VC.NG_Goto = 0
                                    DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                                End If
                                If AOI_EN = True Then
                                    For Count1 = 0 To Panle.AG_Count - 1
                                        Step_AOI.X = Panle.AG_X(Count1)
                                        Step_AOI.Y = Panle.AG_Y(Count1)
                                        Step_AOI.Z = Dispenser.WaitPos_Z
                                        Step_AOI.EN = 1
                                        Step_AOI.Speed = MaxSpeed
                                        Step_AOI.Delay = 100
                                        DataList.Rows.Add(DataList.Rows.Count, Step_AOI.ToStr(Dispenser))
                                    Next
                                End If


                                ' All bands form one run: the start move and Actuate come before
                                ' band 0, then Line steps follow. From band 1 onward, a Line to
                                ' the band's start is added first, so the links between bands are
                                ' drawn too. Case 0 is matched first, so with a single band only
                                ' its end point is added. The Count − 1 branch and Case Else emit
                                ' the same steps.
                                For Count1 As Integer = 0 To Count - 1
                                    Select Case Count1
                                        Case 0
                                            ' Case 0 opens the only run: a Start on band 0's start
                                            ' with Start_Delay 100, an Actuate, then a Line to
                                            ' band 0's end.
                                            Step_ST.X = GroupLines(0).START_X
                                            Step_ST.Y = GroupLines(0).START_Y
                                            Step_ST.Z = 0
                                            Step_ST.Speed = MaxSpeed
                                            Step_ST.Start_Delay = 100
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                                            Step_ON.Value = 1
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ON.ToStr(Dispenser))
                                            Step_ACL.X = GroupLines(Count1).END_X
                                            Step_ACL.Y = GroupLines(Count1).END_Y
                                            Step_ACL.Z = 0
                                            Step_ACL.Speed = 50
                                            Step_ACL.EndVel = 100
                                            Step_ACL.EndDelay = 0
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                        ' Case Count − 1 is compared after Case 0, so with Count =
                                        ' 1 this branch is skipped and band 0 alone is drawn.
                                        Case Count - 1
                                            Step_ACL.X = GroupLines(Count1).START_X
                                            Step_ACL.Y = GroupLines(Count1).START_Y
                                            Step_ACL.Z = 0
                                            Step_ACL.Speed = 50
                                            Step_ACL.EndVel = 100
                                            Step_ACL.EndDelay = 0
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                            Step_ACL.X = GroupLines(Count1).END_X
                                            Step_ACL.Y = GroupLines(Count1).END_Y
                                            Step_ACL.Z = 0
                                            Step_ACL.Speed = 50
                                            Step_ACL.EndVel = 100
                                            Step_ACL.EndDelay = 0
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                        Case Else
                                            Step_ACL.X = GroupLines(Count1).START_X
                                            Step_ACL.Y = GroupLines(Count1).START_Y
                                            Step_ACL.Z = 0
                                            Step_ACL.Speed = 50
                                            Step_ACL.EndVel = 100
                                            Step_ACL.EndDelay = 0
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                            Step_ACL.X = GroupLines(Count1).END_X
                                            Step_ACL.Y = GroupLines(Count1).END_Y
                                            Step_ACL.Z = 0
                                            Step_ACL.Speed = 50
                                            Step_ACL.EndVel = 100
                                            Step_ACL.EndDelay = 0
                                            DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                                    End Select
                                Next
                                ' One lift closes the single run. With five bands and no vision or
                                ' AOI, the rows are init, start, actuate, 1 + 4 × 2 Lines and this
                                ' lift, 13 rows.
                                Step_UP.WaitPos = Dispenser.WaitPos_Z
                                Step_UP.Slow = 10
                                Step_UP.Slow_L = 0
                                Step_UP.Up_Delay = 0
                                DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                            End If
                        ' The rejected layouts use the same message ids as in IC_PicoDot. None of
                        ' them adds rows or clears DataList.
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L > 0 And Panle.ITO_R = 0
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox(Resources2.ResourceStrings.GetString(8102))
                                Case Else
                                    MsgBox(Resources2.ResourceStrings.GetString(8238))
                            End Select
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L = 0 And Panle.ITO_R > 0
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox(Resources2.ResourceStrings.GetString(8102))
                                Case Else
                                    MsgBox(Resources2.ResourceStrings.GetString(8238))
                            End Select
                        Case Panle.ITO_U > 0 And Panle.ITO_D = 0 And Panle.ITO_L > 0 And Panle.ITO_R > 0
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox(Resources2.ResourceStrings.GetString(8282))
                                Case Else
                                    MsgBox(Resources2.ResourceStrings.GetString(8416))
                            End Select
                        Case Panle.ITO_U > 0 And Panle.ITO_D > 0 And Panle.ITO_L > 0 And Panle.ITO_R > 0
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox(Resources2.ResourceStrings.GetString(8460))
                                Case Else
                                    MsgBox(Resources2.ResourceStrings.GetString(8592))
                            End Select
                        ' Any layout not matched above lands here, including ITO_U at zero or
                        ' ITO_D set without all four edges.
                        Case Else
                            Select Case Language.SysLanguage
                                Case Language.LanguageEnum.英文
                                    MsgBox(Resources2.ResourceStrings.GetString(8636))
                                Case Else
                                    MsgBox(Resources2.ResourceStrings.GetString(8680))
                            End Select
                    End Select

                ' FPC_PicoDot and FPC_Pin share the FPC_Count check and the strip layout. They
                ' differ only in how each strip becomes rows.
                Case Type.FPC_PicoDot
                    ' FPC_Count must be from 1 to 8; anything else shows message 8698 when
                    ' SysLanguage is 英文, otherwise 8790, and adds no steps. And evaluates both
                    ' comparisons every time.
                    If ((Panle.FPC_Count > 0) And (Panle.FPC_Count <= 8)) Then
                        ' Each strip becomes one horizontal line at Y = 0 from FPC_X(i) to
                        ' FPC_X(i) + FPC_Width(i). FPC_X and FPC_Width need at least FPC_Count
                        ' entries. Example: FPC_X = 20 and FPC_Width = 8 give a line from 20 to
                        ' 28.
                        ReDim GroupLines(Panle.FPC_Count - 1)
                        ' Count holds the strip count for both loops below.
                        Count = GroupLines.Length
                        ' Strips use FPC_X directly, with no Offset and no margin, and every strip
                        ' lies at Y = 0. All the lines therefore lie on one horizontal, in FPC
                        ' index order.
                        For i As Integer = 0 To Count - 1
                            GroupLines(i).START_X = Panle.FPC_X(i)
                            GroupLines(i).START_Y = 0
                            GroupLines(i).END_X = Panle.FPC_X(i) + Panle.FPC_Width(i)
                            GroupLines(i).END_Y = 0
                        Next
                        ' The grid is cleared only after the strips are built. FPC_Count is at
                        ' least 1 here, so GroupLines(0) below always exists.
                        DataList.Rows.Clear()
                        Step_CV.Vel = DefaultValue.DispensingVel
                        Step_CV.Altimetry_limit = 1
                        Step_CV.CornerRadial = 0
                        Step_CV.DataInti = DefaultValue.DataInti
                        DataList.Rows.Add(DataList.Rows.Count, Step_CV.ToStr(Dispenser))
                        ' AOI_EN is not read on this path, so after the optional alignment rows
                        ' the start move comes next.
                        If Vision_EN = True Then
                            Step_VS.T_Num = 0
                            Step_VS.X = Panle.Mark_X1
                            Step_VS.Y = Panle.Mark_Y1
                            Step_VS.Z = Dispenser.WaitPos_Z
                            Step_VS.Speed = MaxSpeed
                            Step_VS.Delay = 100
                            Step_VS.NG_Goto = 0
                            Step_VS.SavePos = 0
                            DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                            Step_VS.T_Num = 1
                            Step_VS.X = Panle.Mark_X2
                            Step_VS.Y = Panle.Mark_Y2
                            Step_VS.Z = Dispenser.WaitPos_Z
                            Step_VS.Speed = MaxSpeed
                            Step_VS.Delay = 100
                            Step_VS.NG_Goto = 0
                            Step_VS.SavePos = 1
                            DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                            Step_VC.SavePos0 = 0
                            Step_VC.SavePos1 = 1
                            Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                            Step_VC.NG_Goto = 0
                            DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                        End If

                        ' The start move sits Extend before the first strip's START_X. Unlike the
                        ' IC paths, no Shift is added to the start here.
                        Step_ST.X = GroupLines(0).START_X - DefaultValue.Extend
                        Step_ST.Y = GroupLines(0).START_Y
                        Step_ST.Z = 0
                        Step_ST.Speed = MaxSpeed
                        Step_ST.Start_Delay = 0
                        ' Start_Delay is 0 here, as in IC_PicoDot, and Z is 0.
                        DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))

                        ' There is one GroupLine step per strip in index order, with no lift
                        ' between strips.
                        For Count1 As Integer = 0 To Count - 1
                            Step_GL.START_X = GroupLines(Count1).START_X
                            Step_GL.START_Y = GroupLines(Count1).START_Y
                            Step_GL.START_Z = 0
                            Step_GL.END_X = GroupLines(Count1).END_X
                            Step_GL.END_Y = GroupLines(Count1).END_Y
                            Step_GL.END_Z = 0
                            Step_GL.Speed = 50
                            Step_GL.Value = 1
                            Step_GL.ActuateNum = 0
                            Step_GL.Extend_F = DefaultValue.Extend
                            Step_GL.Extend_R = DefaultValue.Extend
                            Step_GL.Shift = DefaultValue.Shift
                            DataList.Rows.Add(DataList.Rows.Count, Step_GL.ToStr(Dispenser))
                        Next
                        ' One lift after the last strip ends the program. With three strips and no
                        ' vision, the rows are init, start, three GroupLines and this lift, six
                        ' rows.
                        Step_UP.WaitPos = Dispenser.WaitPos_Z
                        Step_UP.Slow = 10
                        Step_UP.Slow_L = 0
                        Step_UP.Up_Delay = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                    Else
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                MsgBox(Resources2.ResourceStrings.GetString(8698))
                            Case Else
                                MsgBox(Resources2.ResourceStrings.GetString(8790))
                        End Select
                    End If

                Case Type.FPC_Pin
                    ' This path uses the same 1 to 8 check and the same message ids as
                    ' FPC_PicoDot, and rejected counts add no rows.
                    If ((Panle.FPC_Count > 0) And (Panle.FPC_Count <= 8)) Then
                        ReDim GroupLines(Panle.FPC_Count - 1)
                        Count = GroupLines.Length
                        For i As Integer = 0 To Count - 1
                            GroupLines(i).START_X = Panle.FPC_X(i)
                            GroupLines(i).START_Y = 0
                            GroupLines(i).END_X = Panle.FPC_X(i) + Panle.FPC_Width(i)
                            GroupLines(i).END_Y = 0
                        Next
                        DataList.Rows.Clear()
                        Step_CV.Vel = DefaultValue.DispensingVel
                        Step_CV.Altimetry_limit = 1
                        Step_CV.CornerRadial = 0
                        Step_CV.DataInti = DefaultValue.DataInti
                        DataList.Rows.Add(DataList.Rows.Count, Step_CV.ToStr(Dispenser))
                        If Vision_EN = True Then
                            Step_VS.T_Num = 0
                            Step_VS.X = Panle.Mark_X1
                            Step_VS.Y = Panle.Mark_Y1
                            Step_VS.Z = Dispenser.WaitPos_Z
                            Step_VS.Speed = MaxSpeed
                            Step_VS.Delay = 100
                            Step_VS.NG_Goto = 0
                            Step_VS.SavePos = 0
                            DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                            Step_VS.T_Num = 1
                            Step_VS.X = Panle.Mark_X2
                            Step_VS.Y = Panle.Mark_Y2
                            Step_VS.Z = Dispenser.WaitPos_Z
                            Step_VS.Speed = MaxSpeed
                            Step_VS.Delay = 100
                            Step_VS.NG_Goto = 0
                            Step_VS.SavePos = 1
                            DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                            Step_VC.SavePos0 = 0
                            Step_VC.SavePos1 = 1
                            Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                            Step_VC.NG_Goto = 0
                            DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                        End If
                        ' In the pin strips, each strip is a run of its own: start (Start_Delay
                        ' 150), Actuate, Delay 100, one GroupLine at Speed 10, then lift. The line
                        ' stops 0.5 short of the strip end and has no front extension. Example: a
                        ' strip from 20 to 28 is drawn from 20 to 27.5, with Extend_R still equal
                        ' to DefaultValue.Extend.
                        For i As Integer = 0 To Count - 1
                            ' Each strip's start move lands exactly on the strip start with no
                            ' Extend before it, which matches the Extend_F of 0 on the line below.
                            Step_ST.X = GroupLines(i).START_X
                            Step_ST.Y = GroupLines(i).START_Y
                            Step_ST.Z = 0
                            Step_ST.Speed = MaxSpeed
                            Step_ST.Start_Delay = 150
                            DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                            Step_ON.Value = 1
                            DataList.Rows.Add(DataList.Rows.Count, Step_ON.ToStr(Dispenser))
                            ' A Delay of 100 sits between the Actuate step and the line.
                            Step_DY.Delay = 100
                            ' Each strip's run has five rows in this order: start, actuate, delay,
                            ' GroupLine, lift.
                            DataList.Rows.Add(DataList.Rows.Count, Step_DY.ToStr(Dispenser))
                            Step_GL.START_X = GroupLines(i).START_X
                            Step_GL.START_Y = GroupLines(i).START_Y
                            Step_GL.START_Z = 0
                            Step_GL.END_X = GroupLines(i).END_X - 0.5
                            Step_GL.END_Y = GroupLines(i).END_Y
                            Step_GL.END_Z = 0
                            ' Speed 10 here compares with 50 on every other GroupLine row.
                            Step_GL.Speed = 10
                            Step_GL.Value = 1
                            Step_GL.ActuateNum = 0
                            Step_GL.Extend_F = 0
                            ' Only the rear extension is kept, while the line end is pulled 0.5
                            ' in. Both apply to the same strip.
                            Step_GL.Extend_R = DefaultValue.Extend
                            Step_GL.Shift = DefaultValue.Shift
                            DataList.Rows.Add(DataList.Rows.Count, Step_GL.ToStr(Dispenser))
                            Step_UP.WaitPos = Dispenser.WaitPos_Z
                            Step_UP.Slow = 10
                            Step_UP.Slow_L = 0
                            Step_UP.Up_Delay = 0
                            ' Row count example: three strips with vision give init 1, alignment 3
                            ' and 3 × 5 strip rows, 19 rows.
                            DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                        Next
                    Else
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                MsgBox(Resources2.ResourceStrings.GetString(8698))
                            Case Else
                                MsgBox(Resources2.ResourceStrings.GetString(8790))
                        End Select
                    End If

                ' Ag_Dot reads no panel geometry and builds no GroupLines; its dot positions come
                ' only from PLC registers. It clears DataList and starts with the init and
                ' optional alignment rows.
                Case Type.Ag_Dot
                    DataList.Rows.Clear()
                    Step_CV.Vel = DefaultValue.DispensingVel
                    Step_CV.Altimetry_limit = 1
                    Step_CV.CornerRadial = 0
                    Step_CV.DataInti = DefaultValue.DataInti
                    DataList.Rows.Add(DataList.Rows.Count, Step_CV.ToStr(Dispenser))
                    If Vision_EN = True Then
                        Step_VS.T_Num = 0
                        Step_VS.X = Panle.Mark_X1
                        Step_VS.Y = Panle.Mark_Y1
                        Step_VS.Z = Dispenser.WaitPos_Z
                        Step_VS.Speed = MaxSpeed
                        Step_VS.Delay = 100
                        Step_VS.NG_Goto = 0
                        Step_VS.SavePos = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                        Step_VS.T_Num = 1
                        Step_VS.X = Panle.Mark_X2
                        Step_VS.Y = Panle.Mark_Y2
                        Step_VS.Z = Dispenser.WaitPos_Z
                        Step_VS.Speed = MaxSpeed
                        Step_VS.Delay = 100
                        Step_VS.NG_Goto = 0
                        Step_VS.SavePos = 1
                        DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                        Step_VC.SavePos0 = 0
                        Step_VC.SavePos1 = 1
                        Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                        Step_VC.NG_Goto = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                    End If
                    ' DT(80).S gives the number of points. Point i is held in registers 81 + 2i
                    ' for X and 82 + 2i for Y, each divided by 100. Example: i = 2 reads DT(85)
                    ' and DT(86), and a raw 12345 becomes 123.45. A count of 0 or less adds no
                    ' dots.
                    For i As Integer = 0 To PlcController.DT(80).S - 1
                        ' Division by 100 is floating-point, so the hundredths are kept: a raw
                        ' 12345 becomes 123.45 rather than being cut to a whole number.
                        Step_DT.X = PlcController.DT(81 + (i * 2)).S / 100
                        Step_DT.Y = PlcController.DT(82 + (i * 2)).S / 100
                        Step_DT.Z = 0
                        Step_DT.Speed = MaxSpeed
                        ' Each dot sets Value 1, ON_Delay 100 and Time from DefaultValue.Ag_Time.
                        ' The dot rows follow in register order.
                        Step_DT.Value = 1
                        Step_DT.ON_Delay = 100
                        ' DJ_Dot carries WaitPos, Slow, Slow_L and Up_Delay itself, and no End
                        ' step is added after a dot.
                        Step_DT.Time = DefaultValue.Ag_Time
                        Step_DT.WaitPos = Dispenser.WaitPos_Z
                        Step_DT.Slow = 10
                        ' Slow_L 1 here matches the lift settings of the Ag line paths.
                        Step_DT.Slow_L = 1
                        Step_DT.Up_Delay = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_DT.ToStr(Dispenser))
                    Next
                    ' Here the AOI points come after the dispensing steps, the reverse of the IC
                    ' paths. Count is used only as the loop index.
                    If AOI_EN = True Then
                        For Count = 0 To Panle.AG_Count - 1
                            Step_AOI.X = Panle.AG_X(Count)
                            Step_AOI.Y = Panle.AG_Y(Count)
                            Step_AOI.Z = Dispenser.WaitPos_Z
                            Step_AOI.EN = 1
                            Step_AOI.Speed = MaxSpeed
                            Step_AOI.Delay = 100
                            DataList.Rows.Add(DataList.Rows.Count, Step_AOI.ToStr(Dispenser))
                        Next
                    End If

                ' Ag_LineUP, Ag_LineDown and Ag_Line share the init and alignment rows with
                ' Ag_Dot. They differ only in how each point becomes a run.
                Case Type.Ag_LineUP
                    DataList.Rows.Clear()
                    Step_CV.Vel = DefaultValue.DispensingVel
                    Step_CV.Altimetry_limit = 1
                    Step_CV.CornerRadial = 0
                    Step_CV.DataInti = DefaultValue.DataInti
                    DataList.Rows.Add(DataList.Rows.Count, Step_CV.ToStr(Dispenser))
                    If Vision_EN = True Then
                        Step_VS.T_Num = 0
                        Step_VS.X = Panle.Mark_X1
                        Step_VS.Y = Panle.Mark_Y1
                        Step_VS.Z = Dispenser.WaitPos_Z
                        Step_VS.Speed = MaxSpeed
                        Step_VS.Delay = 100
                        Step_VS.NG_Goto = 0
                        Step_VS.SavePos = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                        Step_VS.T_Num = 1
                        Step_VS.X = Panle.Mark_X2
                        Step_VS.Y = Panle.Mark_Y2
                        Step_VS.Z = Dispenser.WaitPos_Z
                        Step_VS.Speed = MaxSpeed
                        Step_VS.Delay = 100
                        Step_VS.NG_Goto = 0
                        Step_VS.SavePos = 1
                        DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                        Step_VC.SavePos0 = 0
                        Step_VC.SavePos1 = 1
                        Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                        Step_VC.NG_Goto = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                    End If
                    ' Each point becomes a short run of its own. It starts 1.5 before the point in
                    ' Y at Z 0 with Start_Delay 200, then comes Actuate and a delay of 50. A Line
                    ' at Speed 20 goes to the point at Z 0.1, followed by a lift with Slow_L 1.
                    ' Example: raw values 5000 and 3000 give a start of (50.00, 28.50) and a line
                    ' end of (50.00, 30.00).
                    For i As Integer = 0 To PlcController.DT(80).S - 1
                        Step_ST.X = PlcController.DT(81 + (i * 2)).S / 100
                        ' The start sits 1.5 before the point in Y with X unchanged. The Line that
                        ' follows is therefore a short move along Y that ends on the point.
                        Step_ST.Y = PlcController.DT(82 + (i * 2)).S / 100 - 1.5
                        Step_ST.Z = 0
                        Step_ST.Speed = MaxSpeed
                        Step_ST.Start_Delay = 200
                        DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                        ' Actuate and a delay of 50 come between the start move and the Line.
                        ' Ag_LineDown and Ag_Line use the same order.
                        Step_ON.Value = 1
                        DataList.Rows.Add(DataList.Rows.Count, Step_ON.ToStr(Dispenser))
                        Step_DY.Delay = 50
                        DataList.Rows.Add(DataList.Rows.Count, Step_DY.ToStr(Dispenser))
                        Step_ACL.X = PlcController.DT(81 + (i * 2)).S / 100
                        Step_ACL.Y = PlcController.DT(82 + (i * 2)).S / 100
                        ' The line end is raised to Z 0.1, while its start is at Z 0.
                        Step_ACL.Z = 0.1
                        ' Speed 20 for the Line is shared by all three Ag line paths.
                        Step_ACL.Speed = 20
                        Step_ACL.EndVel = 100
                        Step_ACL.EndDelay = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                        Step_UP.WaitPos = Dispenser.WaitPos_Z
                        Step_UP.Slow = 10
                        Step_UP.Slow_L = 1
                        Step_UP.Up_Delay = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                    Next
                    ' The AOI rows come after all point runs. Each point adds five rows (start,
                    ' actuate, delay, Line, lift), so two points without vision or AOI give 1 + 10
                    ' = 11 rows.
                    If AOI_EN = True Then
                        For Count = 0 To Panle.AG_Count - 1
                            Step_AOI.X = Panle.AG_X(Count)
                            Step_AOI.Y = Panle.AG_Y(Count)
                            Step_AOI.Z = Dispenser.WaitPos_Z
                            Step_AOI.EN = 1
                            Step_AOI.Speed = MaxSpeed
                            Step_AOI.Delay = 100
                            DataList.Rows.Add(DataList.Rows.Count, Step_AOI.ToStr(Dispenser))
                        Next
                    End If
                Case Type.Ag_LineDown
                    DataList.Rows.Clear()
                    Step_CV.Vel = DefaultValue.DispensingVel
                    Step_CV.Altimetry_limit = 1
                    Step_CV.CornerRadial = 0
                    Step_CV.DataInti = DefaultValue.DataInti
                    DataList.Rows.Add(DataList.Rows.Count, Step_CV.ToStr(Dispenser))
                    If Vision_EN = True Then
                        Step_VS.T_Num = 0
                        Step_VS.X = Panle.Mark_X1
                        Step_VS.Y = Panle.Mark_Y1
                        Step_VS.Z = Dispenser.WaitPos_Z
                        Step_VS.Speed = MaxSpeed
                        Step_VS.Delay = 100
                        Step_VS.NG_Goto = 0
                        Step_VS.SavePos = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                        Step_VS.T_Num = 1
                        Step_VS.X = Panle.Mark_X2
                        Step_VS.Y = Panle.Mark_Y2
                        Step_VS.Z = Dispenser.WaitPos_Z
                        Step_VS.Speed = MaxSpeed
                        Step_VS.Delay = 100
                        Step_VS.NG_Goto = 0
                        Step_VS.SavePos = 1
                        DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                        Step_VC.SavePos0 = 0
                        Step_VC.SavePos1 = 1
                        Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                        Step_VC.NG_Goto = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                    End If
                    ' This matches the Ag_LineUP path except for Z: the start is at Z 0.1 and the
                    ' Line ends at Z 0.
                    For i As Integer = 0 To PlcController.DT(80).S - 1
                        Step_ST.X = PlcController.DT(81 + (i * 2)).S / 100
                        Step_ST.Y = PlcController.DT(82 + (i * 2)).S / 100 - 1.5
                        Step_ST.Z = 0.1
                        Step_ST.Speed = MaxSpeed
                        Step_ST.Start_Delay = 200
                        DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                        Step_ON.Value = 1
                        DataList.Rows.Add(DataList.Rows.Count, Step_ON.ToStr(Dispenser))
                        Step_DY.Delay = 50
                        DataList.Rows.Add(DataList.Rows.Count, Step_DY.ToStr(Dispenser))
                        Step_ACL.X = PlcController.DT(81 + (i * 2)).S / 100
                        ' The Line ends on the point at Z 0, coming from a start at Z 0.1.
                        Step_ACL.Y = PlcController.DT(82 + (i * 2)).S / 100
                        Step_ACL.Z = 0
                        Step_ACL.Speed = 20
                        Step_ACL.EndVel = 100
                        Step_ACL.EndDelay = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                        Step_UP.WaitPos = Dispenser.WaitPos_Z
                        Step_UP.Slow = 10
                        Step_UP.Slow_L = 1
                        Step_UP.Up_Delay = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                    Next
                    ' As in Ag_LineUP, the AOI rows come after every point run.
                    If AOI_EN = True Then
                        For Count = 0 To Panle.AG_Count - 1
                            Step_AOI.X = Panle.AG_X(Count)
                            Step_AOI.Y = Panle.AG_Y(Count)
                            Step_AOI.Z = Dispenser.WaitPos_Z
                            Step_AOI.EN = 1
                            Step_AOI.Speed = MaxSpeed
                            Step_AOI.Delay = 100
                            DataList.Rows.Add(DataList.Rows.Count, Step_AOI.ToStr(Dispenser))
                        Next
                    End If
                ' Ag_Line builds one run from four registers and adds no AOI rows.
                Case Type.Ag_Line
                    DataList.Rows.Clear()
                    Step_CV.Vel = DefaultValue.DispensingVel
                    Step_CV.Altimetry_limit = 1
                    Step_CV.CornerRadial = 0
                    Step_CV.DataInti = DefaultValue.DataInti
                    DataList.Rows.Add(DataList.Rows.Count, Step_CV.ToStr(Dispenser))
                    If Vision_EN = True Then
                        Step_VS.T_Num = 0
                        Step_VS.X = Panle.Mark_X1
                        Step_VS.Y = Panle.Mark_Y1
                        Step_VS.Z = Dispenser.WaitPos_Z
                        Step_VS.Speed = MaxSpeed
                        Step_VS.Delay = 100
                        Step_VS.NG_Goto = 0
                        Step_VS.SavePos = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                        Step_VS.T_Num = 1
                        Step_VS.X = Panle.Mark_X2
                        Step_VS.Y = Panle.Mark_Y2
                        Step_VS.Z = Dispenser.WaitPos_Z
                        Step_VS.Speed = MaxSpeed
                        Step_VS.Delay = 100
                        Step_VS.NG_Goto = 0
                        Step_VS.SavePos = 1
                        DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                        Step_VC.SavePos0 = 0
                        Step_VC.SavePos1 = 1
                        Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                        Step_VC.NG_Goto = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                    End If
                    ' This path draws one line only, from registers 81/82 to 83/84, and DT(80) is
                    ' not read. The run starts 1.5 before the first point in Y at Z −0.1 and goes
                    ' to the first point and then the second at Z 0. It ends with a 1.5 tail back
                    ' in −Y at Z −0.1 before the lift.
                    Step_ST.X = PlcController.DT(81).S / 100
                    Step_ST.Y = PlcController.DT(82).S / 100 - 1.5
                    Step_ST.Z = -0.1
                    Step_ST.Speed = MaxSpeed
                    Step_ST.Start_Delay = 200
                    DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                    Step_ON.Value = 1
                    DataList.Rows.Add(DataList.Rows.Count, Step_ON.ToStr(Dispenser))
                    Step_DY.Delay = 50
                    DataList.Rows.Add(DataList.Rows.Count, Step_DY.ToStr(Dispenser))
                    ' The first Line rises from the start at Z −0.1 to the first point at Z 0.
                    ' Example: DT(81) = 1000 and DT(82) = 2000 give a start at (10.00, 18.50,
                    ' −0.1) and this Line to (10.00, 20.00, 0).
                    Step_ACL.X = PlcController.DT(81).S / 100
                    Step_ACL.Y = PlcController.DT(82).S / 100
                    Step_ACL.Z = 0
                    Step_ACL.Speed = 20
                    Step_ACL.EndVel = 100
                    Step_ACL.EndDelay = 0
                    DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                    ' The second Line runs straight from the first point to the second at Z 0 and
                    ' draws the line itself.
                    Step_ACL.X = PlcController.DT(83).S / 100
                    Step_ACL.Y = PlcController.DT(84).S / 100
                    Step_ACL.Z = 0
                    Step_ACL.Speed = 20
                    Step_ACL.EndVel = 100
                    Step_ACL.EndDelay = 0
                    DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                    Step_ACL.X = PlcController.DT(83).S / 100
                    ' The tail is taken from the second point: same X, Y − 1.5 and Z −0.1. With
                    ' DT(83) = 4000 and DT(84) = 2000 it ends at (40.00, 18.50).
                    Step_ACL.Y = PlcController.DT(84).S / 100 - 1.5
                    Step_ACL.Z = -0.1
                    Step_ACL.Speed = 20
                    Step_ACL.EndVel = 100
                    Step_ACL.EndDelay = 0
                    DataList.Rows.Add(DataList.Rows.Count, Step_ACL.ToStr(Dispenser))
                    Step_UP.WaitPos = Dispenser.WaitPos_Z
                    Step_UP.Slow = 10
                    ' Slow_L is 1, as in the other Ag line paths. The path has seven rows without
                    ' vision: init, start, actuate, delay, three Lines… plus this lift, eight in
                    ' all.
                    Step_UP.Slow_L = 1
                    Step_UP.Up_Delay = 0
                    DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))

                ' This path adds the init step and the two-mark alignment only, whatever Vision_EN
                ' holds, with no dispensing steps.
                Case Type.Vision
                    DataList.Rows.Clear()
                    Step_CV.Vel = DefaultValue.DispensingVel
                    Step_CV.Altimetry_limit = 1
                    Step_CV.CornerRadial = 0
                    Step_CV.DataInti = DefaultValue.DataInti
                    DataList.Rows.Add(DataList.Rows.Count, Step_CV.ToStr(Dispenser))
                    Step_VS.T_Num = 0
                    Step_VS.X = Panle.Mark_X1
                    Step_VS.Y = Panle.Mark_Y1
                    Step_VS.Z = Dispenser.WaitPos_Z
                    Step_VS.Speed = MaxSpeed
                    Step_VS.Delay = 100
                    Step_VS.NG_Goto = 0
                    Step_VS.SavePos = 0
                    DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                    Step_VS.T_Num = 1
                    Step_VS.X = Panle.Mark_X2
                    Step_VS.Y = Panle.Mark_Y2
                    Step_VS.Z = Dispenser.WaitPos_Z
                    Step_VS.Speed = MaxSpeed
                    Step_VS.Delay = 100
                    Step_VS.NG_Goto = 0
                    Step_VS.SavePos = 1
                    DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                    ' The path ends after Step_VC with four rows: init, two marks and the
                    ' calculation.
                    Step_VC.SavePos0 = 0
                    Step_VC.SavePos1 = 1
                    Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                    Step_VC.NG_Goto = 0
                    DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))

                ' Up to four edge lines are built, each gated by its own register: DT(11), DT(10),
                ' DT(12) and DT(13) with .S above zero. Each line is a run of its own (start,
                ' GroupLine, lift) with Extend_R = UV_Extend. Mark positions come from registers
                ' read with .L and divided by 100.
                Case Type.TV
                    ' No panel-layout check runs on this path. Which lines appear depends only on
                    ' DT(10) to DT(13).
                    DataList.Rows.Clear()
                    Step_CV.Vel = DefaultValue.DispensingVel
                    Step_CV.Altimetry_limit = 1
                    Step_CV.CornerRadial = 0
                    Step_CV.DataInti = DefaultValue.DataInti
                    DataList.Rows.Add(DataList.Rows.Count, Step_CV.ToStr(Dispenser))
                    ' This line's mark steps use registers 28/30 and 32/34 and are always added
                    ' when DT(11).S is set. For the other three lines, the marks are added only
                    ' when DT(16).U = 1.
                    If PlcController.DT(11).S > 0 Then
                        Step_VS.T_Num = 0
                        ' Mark coordinates are read through .L, the gating registers through .S
                        ' and the option registers through .U. Each coordinate is divided by 100
                        ' as a floating-point value, so DT(28).L = 15025 gives X = 150.25.
                        Step_VS.X = PlcController.DT(28).L / 100
                        Step_VS.Y = PlcController.DT(30).L / 100
                        Step_VS.Z = Dispenser.WaitPos_Z
                        Step_VS.Speed = MaxSpeed
                        Step_VS.Delay = 100
                        Step_VS.NG_Goto = 0
                        Step_VS.SavePos = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                        Step_VS.T_Num = 0
                        Step_VS.X = PlcController.DT(32).L / 100
                        Step_VS.Y = PlcController.DT(34).L / 100
                        Step_VS.Z = Dispenser.WaitPos_Z
                        Step_VS.Speed = MaxSpeed
                        Step_VS.Delay = 100
                        Step_VS.NG_Goto = 0
                        Step_VS.SavePos = 1
                        DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                        Step_VC.SavePos0 = 0
                        Step_VC.SavePos1 = 1
                        Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                        Step_VC.NG_Goto = 0
                        ' This line's marks are not gated by DT(16).U: whenever DT(11).S is above
                        ' zero, all three alignment rows come before its start move.
                        DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))

                        ' DT(15).U selects the front extension. A value of 0 moves the start
                        ' Extend further out and sets Extend_F = Extend; a value of 1 does
                        ' neither. Example: Extend = 2 with DT(15).U = 0 puts the start 2 beyond
                        ' the GroupLine start, while DT(15).U = 1 puts it exactly on the start.
                        ' Any other value leaves Extend_F at the last value set and shifts the
                        ' start by Extend × (1 − DT(15).U).
                        Step_ST.X = (Offset.X + Panle.Width) - Panle.ITO_R - DefaultValue.TV_Space + (DefaultValue.Extend * (1 - PlcController.DT(15).U))
                        ' UDNegative_EN selects Offset.Y − Length instead of Offset.Y + Length for
                        ' this line's Y.
                        If UDNegative_EN = True Then
                            ' The two branches differ only in the sign of Length. Example:
                            ' Offset.Y 5, Length 100, ITO_D 5 and TV_Spare 0.5 give Y = −99.5 with
                            ' UDNegative_EN and 100.5 without.
                            Step_ST.Y = (Offset.Y - Panle.Length) - Panle.ITO_D + DefaultValue.TV_Spare
                        Else
                            Step_ST.Y = (Offset.Y + Panle.Length) - Panle.ITO_D + DefaultValue.TV_Spare
                        End If
                        Step_ST.Z = 0
                        Step_ST.Speed = MaxSpeed
                        Step_ST.Start_Delay = 100
                        DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                        ' The horizontal line runs from TV_Space inside the ITO_R edge to TV_Space
                        ' inside the ITO_L edge, at TV_Spare from the ITO_D side. START_Y and
                        ' END_Y are equal.
                        Step_GL.START_X = (Offset.X + Panle.Width) - Panle.ITO_R - DefaultValue.TV_Space
                        ' Here Offset.X is added, while the IC paths take it off. Example:
                        ' Offset.X 0, Width 60, ITO_R 3, ITO_L 3 and TV_Space 1 give a line from X
                        ' 56 to X 4, toward smaller X. With Extend 2 and DT(15).U = 0, the start
                        ' move sits at X 58.
                        Step_GL.END_X = (Offset.X + Panle.ITO_L) + DefaultValue.TV_Space
                        If UDNegative_EN = True Then
                            Step_GL.START_Y = (Offset.Y - Panle.Length) - Panle.ITO_D + DefaultValue.TV_Spare
                            Step_GL.END_Y = (Offset.Y - Panle.Length) - Panle.ITO_D + DefaultValue.TV_Spare
                        Else
                            Step_GL.START_Y = (Offset.Y + Panle.Length) - Panle.ITO_D + DefaultValue.TV_Spare
                            Step_GL.END_Y = (Offset.Y + Panle.Length) - Panle.ITO_D + DefaultValue.TV_Spare
                        End If
                        Step_GL.START_Z = 0
                        Step_GL.END_Z = 0
                        Step_GL.Speed = 50
                        Step_GL.ActuateNum = 0
                        Step_GL.Value = 1
                        Select Case PlcController.DT(15).U
                            Case 0
                                Step_GL.Extend_F = DefaultValue.Extend
                            Case 1
                                Step_GL.Extend_F = 0
                        End Select
                        ' Every TV line takes UV_Extend for Extend_R, not Extend, and
                        ' DefaultValue.Shift as elsewhere.
                        Step_GL.Extend_R = DefaultValue.UV_Extend
                        Step_GL.Shift = DefaultValue.Shift
                        DataList.Rows.Add(DataList.Rows.Count, Step_GL.ToStr(Dispenser))
                        Step_UP.WaitPos = Dispenser.WaitPos_Z
                        Step_UP.Slow = 10
                        ' Each TV line is closed by its own lift, so the next enabled line begins
                        ' with its own start move.
                        Step_UP.Slow_L = 1
                        Step_UP.Up_Delay = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                    End If
                    ' This line lies at ITO_U − TV_Spare, and its marks come from registers 20/22
                    ' and 24/26.
                    If PlcController.DT(10).S > 0 Then
                        ' For this line and the two vertical ones, the mark rows are added only
                        ' when DT(16).U is exactly 1. Any other value adds the line without new
                        ' alignment rows.
                        If PlcController.DT(16).U = 1 Then
                            Step_VS.T_Num = 0
                            Step_VS.X = PlcController.DT(20).L / 100
                            Step_VS.Y = PlcController.DT(22).L / 100
                            Step_VS.Z = Dispenser.WaitPos_Z
                            Step_VS.Speed = MaxSpeed
                            Step_VS.Delay = 100
                            Step_VS.NG_Goto = 0
                            Step_VS.SavePos = 0
                            DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                            Step_VS.T_Num = 0
                            Step_VS.X = PlcController.DT(24).L / 100
                            Step_VS.Y = PlcController.DT(26).L / 100
                            Step_VS.Z = Dispenser.WaitPos_Z
                            Step_VS.Speed = MaxSpeed
                            Step_VS.Delay = 100
                            Step_VS.NG_Goto = 0
                            Step_VS.SavePos = 1
                            DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                            Step_VC.SavePos0 = 0
                            Step_VC.SavePos1 = 1
                            Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                            Step_VC.NG_Goto = 0
                            DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                        End If
                        ' The same extension rule applies here to the line along ITO_U.
                        Step_ST.X = (Offset.X + Panle.Width) - Panle.ITO_R - DefaultValue.TV_Space + (DefaultValue.Extend * (1 - PlcController.DT(15).U))
                        ' With UDNegative_EN the Y is −Offset.Y + ITO_U − TV_Spare, otherwise
                        ' Offset.Y + ITO_U − TV_Spare. Example: Offset.Y 5, ITO_U 8 and TV_Spare
                        ' 0.5 give 2.5 or 12.5.
                        If UDNegative_EN = True Then
                            Step_ST.Y = -Offset.Y + Panle.ITO_U - DefaultValue.TV_Spare
                        Else
                            Step_ST.Y = Offset.Y + Panle.ITO_U - DefaultValue.TV_Spare
                        End If
                        Step_ST.Z = 0
                        Step_ST.Speed = MaxSpeed
                        Step_ST.Start_Delay = 50
                        Step_ST.Start_Delay = 100
                        DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                        ' The X ends match those of the line along ITO_D, so both horizontal lines
                        ' span the same X range and run in the same direction.
                        Step_GL.START_X = (Offset.X + Panle.Width) - Panle.ITO_R - DefaultValue.TV_Space
                        Step_GL.END_X = (Offset.X + Panle.ITO_L) + DefaultValue.TV_Space
                        If UDNegative_EN = True Then
                            Step_GL.START_Y = -Offset.Y + Panle.ITO_U - DefaultValue.TV_Spare
                            Step_GL.END_Y = -Offset.Y + Panle.ITO_U - DefaultValue.TV_Spare
                        Else
                            Step_GL.START_Y = Offset.Y + Panle.ITO_U - DefaultValue.TV_Spare
                            Step_GL.END_Y = Offset.Y + Panle.ITO_U - DefaultValue.TV_Spare
                        End If
                        Step_GL.START_Z = 0
                        Step_GL.END_Z = 0
                        Step_GL.Speed = 50
                        Step_GL.ActuateNum = 0
                        Step_GL.Value = 1
                        Select Case PlcController.DT(15).U
                            Case 0
                                Step_GL.Extend_F = DefaultValue.Extend
                            Case 1
                                Step_GL.Extend_F = 0
                        End Select
                        Step_GL.Extend_R = DefaultValue.UV_Extend
                        Step_GL.Shift = DefaultValue.Shift
                        ' This line uses the same Extend_F choice, UV_Extend and Speed 50 as the
                        ' line along ITO_D.
                        DataList.Rows.Add(DataList.Rows.Count, Step_GL.ToStr(Dispenser))
                        Step_UP.WaitPos = Dispenser.WaitPos_Z
                        Step_UP.Slow = 10
                        Step_UP.Slow_L = 1
                        Step_UP.Up_Delay = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                    End If
                    ' This is a vertical line by the ITO_L edge, with marks from registers 36/38
                    ' and 40/42.
                    If PlcController.DT(12).S > 0 Then
                        If PlcController.DT(16).U = 1 Then
                            Step_VS.T_Num = 0
                            Step_VS.X = PlcController.DT(36).L / 100
                            Step_VS.Y = PlcController.DT(38).L / 100
                            Step_VS.Z = Dispenser.WaitPos_Z
                            Step_VS.Speed = MaxSpeed
                            Step_VS.Delay = 100
                            Step_VS.NG_Goto = 0
                            Step_VS.SavePos = 0
                            DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                            Step_VS.T_Num = 0
                            Step_VS.X = PlcController.DT(40).L / 100
                            Step_VS.Y = PlcController.DT(42).L / 100
                            Step_VS.Z = Dispenser.WaitPos_Z
                            Step_VS.Speed = MaxSpeed
                            Step_VS.Delay = 100
                            Step_VS.NG_Goto = 0
                            Step_VS.SavePos = 1
                            DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                            Step_VC.SavePos0 = 0
                            Step_VC.SavePos1 = 1
                            Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                            Step_VC.NG_Goto = 0
                            DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                        End If
                        ' The vertical line lies at X = Offset.X + ITO_L − TV_Spare. In Y,
                        ' TV_Space is subtracted at the ITO_D end and added at the ITO_U end. Here
                        ' the DT(15).U extension moves the start in Y rather than X.
                        Step_ST.X = Offset.X + Panle.ITO_L - DefaultValue.TV_Spare
                        If UDNegative_EN = True Then
                            Step_ST.Y = (Offset.Y - Panle.Length) - Panle.ITO_D - DefaultValue.TV_Space + (DefaultValue.Extend * (1 - PlcController.DT(15).U))
                        Else
                            Step_ST.Y = (Offset.Y + Panle.Length) - Panle.ITO_D - DefaultValue.TV_Space + (DefaultValue.Extend * (1 - PlcController.DT(15).U))
                        End If
                        Step_ST.Z = 0
                        Step_ST.Speed = MaxSpeed
                        Step_ST.Start_Delay = 100
                        DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                        Step_GL.START_X = Offset.X + Panle.ITO_L - DefaultValue.TV_Spare
                        Step_GL.END_X = Offset.X + Panle.ITO_L - DefaultValue.TV_Spare
                        ' In the UDNegative_EN branch, the start uses Offset.Y − Length and the
                        ' end uses −Offset.Y + ITO_U. The other branch uses +Offset.Y for both.
                        ' Example without it: Offset.Y 0, Length 100, ITO_D 5, ITO_U 8 and
                        ' TV_Space 1 give a line from Y 94 to Y 9. With Extend 2 and DT(15).U = 0,
                        ' the start move sits at Y 96, on the side away from the end.
                        If UDNegative_EN = True Then
                            Step_GL.START_Y = (Offset.Y - Panle.Length) - Panle.ITO_D - DefaultValue.TV_Space
                            Step_GL.END_Y = -Offset.Y + Panle.ITO_U + DefaultValue.TV_Space
                        Else
                            Step_GL.START_Y = (Offset.Y + Panle.Length) - Panle.ITO_D - DefaultValue.TV_Space
                            Step_GL.END_Y = Offset.Y + Panle.ITO_U + DefaultValue.TV_Space
                        End If
                        Step_GL.START_Z = 0
                        Step_GL.END_Z = 0
                        Step_GL.Speed = 50
                        Step_GL.ActuateNum = 0
                        Step_GL.Value = 1
                        Select Case PlcController.DT(15).U
                            Case 0
                                Step_GL.Extend_F = DefaultValue.Extend
                            Case 1
                                Step_GL.Extend_F = 0
                        End Select
                        Step_GL.Extend_R = DefaultValue.UV_Extend
                        Step_GL.Shift = DefaultValue.Shift
                        DataList.Rows.Add(DataList.Rows.Count, Step_GL.ToStr(Dispenser))
                        Step_UP.WaitPos = Dispenser.WaitPos_Z
                        Step_UP.Slow = 10
                        Step_UP.Slow_L = 1
                        Step_UP.Up_Delay = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                    End If
                    ' This is a vertical line by the ITO_R edge, with marks from registers 44/46
                    ' and 48/50.
                    If PlcController.DT(13).S > 0 Then
                        If PlcController.DT(16).U = 1 Then
                            Step_VS.T_Num = 0
                            Step_VS.X = PlcController.DT(44).L / 100
                            Step_VS.Y = PlcController.DT(46).L / 100
                            Step_VS.Z = Dispenser.WaitPos_Z
                            Step_VS.Speed = MaxSpeed
                            Step_VS.Delay = 100
                            Step_VS.NG_Goto = 0
                            Step_VS.SavePos = 0
                            DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                            Step_VS.T_Num = 0
                            Step_VS.X = PlcController.DT(48).L / 100
                            Step_VS.Y = PlcController.DT(50).L / 100
                            Step_VS.Z = Dispenser.WaitPos_Z
                            Step_VS.Speed = MaxSpeed
                            Step_VS.Delay = 100
                            Step_VS.NG_Goto = 0
                            Step_VS.SavePos = 1
                            DataList.Rows.Add(DataList.Rows.Count, Step_VS.ToStr(Dispenser))
                            Step_VC.SavePos0 = 0
                            Step_VC.SavePos1 = 1
                            Step_VC.Mode = Dispensing.VisionCalculateMode.双点定位
                            Step_VC.NG_Goto = 0
                            DataList.Rows.Add(DataList.Rows.Count, Step_VC.ToStr(Dispenser))
                        End If
                        ' This matches the previous vertical line, mirrored to X = Offset.X +
                        ' Width − ITO_R + TV_Spare.
                        Step_ST.X = Offset.X + Panle.Width - Panle.ITO_R + DefaultValue.TV_Spare
                        If UDNegative_EN = True Then
                            Step_ST.Y = (Offset.Y - Panle.Length) - Panle.ITO_D - DefaultValue.TV_Space + (DefaultValue.Extend * (1 - PlcController.DT(15).U))
                        Else
                            Step_ST.Y = (Offset.Y + Panle.Length) - Panle.ITO_D - DefaultValue.TV_Space + (DefaultValue.Extend * (1 - PlcController.DT(15).U))
                        End If
                        Step_ST.Z = 0
                        Step_ST.Speed = MaxSpeed
                        Step_ST.Start_Delay = 100
                        DataList.Rows.Add(DataList.Rows.Count, Step_ST.ToStr(Dispenser))
                        ' START_X and END_X are equal, so this is a vertical line. With Offset.X
                        ' 0, Width 60, ITO_R 3 and TV_Spare 0.5 it lies at X 57.5, while the ITO_L
                        ' line with ITO_L 3 lies at X 2.5.
                        Step_GL.START_X = Offset.X + Panle.Width - Panle.ITO_R + DefaultValue.TV_Spare
                        Step_GL.END_X = Offset.X + Panle.Width - Panle.ITO_R + DefaultValue.TV_Spare
                        If UDNegative_EN = True Then
                            Step_GL.START_Y = (Offset.Y - Panle.Length) - Panle.ITO_D - DefaultValue.TV_Space
                            Step_GL.END_Y = -Offset.Y + Panle.ITO_U + DefaultValue.TV_Space
                        Else
                            Step_GL.START_Y = (Offset.Y + Panle.Length) - Panle.ITO_D - DefaultValue.TV_Space
                            Step_GL.END_Y = Offset.Y + Panle.ITO_U + DefaultValue.TV_Space
                        End If
                        Step_GL.START_Z = 0
                        Step_GL.END_Z = 0
                        Step_GL.Speed = 50
                        Step_GL.ActuateNum = 0
                        Step_GL.Value = 1
                        Select Case PlcController.DT(15).U
                            Case 0
                                Step_GL.Extend_F = DefaultValue.Extend
                            Case 1
                                Step_GL.Extend_F = 0
                        End Select
                        Step_GL.Extend_R = DefaultValue.UV_Extend
                        Step_GL.Shift = DefaultValue.Shift
                        DataList.Rows.Add(DataList.Rows.Count, Step_GL.ToStr(Dispenser))
                        ' Row count for TV: init 1, then for each enabled line a start, a
                        ' GroupLine and a lift, plus three alignment rows when that line's marks
                        ' are added. All four lines with DT(16).U = 1 give 1 + 4 × 6 = 25 rows.
                        Step_UP.WaitPos = Dispenser.WaitPos_Z
                        Step_UP.Slow = 10
                        Step_UP.Slow_L = 1
                        Step_UP.Up_Delay = 0
                        DataList.Rows.Add(DataList.Rows.Count, Step_UP.ToStr(Dispenser))
                    End If
            End Select
        Catch ex As Exception
            ' Any failure inside Auto ends here, such as an index outside GroupLines or a division
            ' by zero. ex.ToString is shown, and the rows added so far remain in DataList.
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
