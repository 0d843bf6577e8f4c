' Draws a top-down preview of the dispensing program onto an image viewer's overlay layer. First
' it paints the panel: a black background, blue border strips, and white IC and yellow FPC
' rectangles. Then it reads each row of the point table into a command object and runs the
' commands in order. It tracks a current position and a dispensing flag, and draws each line, arc,
' dot or curve in red while dispensing and in white otherwise. Array-start and array-end commands
' rewind the command index, so their enclosed block is drawn once per grid cell. The lists
' DJ_Array and DJ_ArrayEnd hold the per-array counters during the run and are cleared on entry and
' exit.
Imports PLCAP.Module1
Imports Vision

Namespace PLCAP
Partial Public Class DisControl
    Inherits UserControl

#Region "配胶计算"

    ''' <summary>
    ''' Program coordinates become pixels by adding Offset and then multiplying by PanelScale, so a
    ''' program point (x, y) is drawn at ((x + Offset.X) * PanelScale, (y + Offset.Y) * PanelScale).
    ''' Every case below follows this rule, and it also adds ArrayX()/ArrayY() where the command
    ''' takes part in an array.
    ''' </summary>
    Private Sub DrawImage(viewer As Vision.ImageViewer)
        Dim Mark As String = String.Empty
        ' DisData holds one parsed command per grid row, in row order. Its index is the program
        ' counter that the DJ_ArrayEnd case rewinds.
        Dim DisData(), a As Object
        ' XYPos is the current position in program units, before Offset and PanelScale are
        ' applied. Line, arc and curve commands start from it, and each drawing command leaves its
        ' end point here for the next one.
        Dim XYPos As XYPosition = New XYPosition

        Dim DJ_Move As DJ_Move = Nothing
        Dim DJ_Start As DJ_Start = Nothing
        Dim DJ_Line As DJ_Line = Nothing
        Dim DJ_GroupLine As DJ_GroupLine = Nothing
        Dim DJ_Dot As DJ_Dot = Nothing
        Dim DJ_Arc_Pass As DJ_Arc_Pass = Nothing
        Dim DJ_Arc_Cen As DJ_Arc_Cen = Nothing
        Dim DJ_Curve As DJ_Curve = Nothing
        Dim DJ_Curve_End As DJ_Curve_End = Nothing
        Dim DJ_Annular As DJ_Annular = Nothing
        Dim DJ_Vision As DJ_Vision = Nothing
        Dim DJ_AOI As DJ_AOI = Nothing
        Dim DJ_Altimetry As DJ_Altimetry = Nothing

        ' Scratch points in pixel coordinates. Each case overwrites them, so no case may rely on
        ' values left by an earlier one.
        Dim XY0Pos As XYPosition = New XYPosition
        Dim XY1Pos As XYPosition = New XYPosition
        Dim XY2Pos As XYPosition = New XYPosition
        Dim XY3Pos As XYPosition = New XYPosition

        '绘图
        Dim Img(Panle.Width * PanelScale, PanelLength * PanelScale) As Byte

        ' GJ and GXj are scratch lengths and XHJ is a scratch angle in radians. TmpXY holds the
        ' polar offset built from them.
        Dim GJ, GXj, XHJ As Double
        Dim TmpXY As New XYPosition
        ' Points of the curve now being built; DJ_Curve commands add to it and DJ_Curve_End draws
        ' and empties it.
        Dim DJ_Curve_PostionList As New List(Of Vision.PointContour)  '曲线的点集
        Dim DJ_Curve_PostionEndList As New List(Of Vision.PointContour)  '曲线的点集

        ' Clears array state before any command runs, so counters from an earlier draw cannot leak
        ' into this one.
        DJ_Array.Clear()
        DJ_ArrayEnd.Clear()

        ' Starts as False, so drawing begins in white. DJ_Actuate sets it, while dots, group
        ' lines, annular patterns and DJ_End reset it.
        Dim Start As Boolean

        Try
            ' Removes the previous preview before redrawing. Overlays are painted in call order,
            ' so later shapes cover earlier ones.
            viewer.Image.Overlays.Default.Clear()
            Dim rectangleContour4 As New Vision.RectangleContour(0F, 0F, CSng(viewer.Image.Width), CSng(viewer.Image.Height))
            viewer.Image.Overlays.Default.AddRectangle(rectangleContour4, Vision.Module1.Rgb32Value.BlackColor, Overlay.DrawingMode.Opaque)

            ' Top border strip, ITO_U program units tall, scaled to pixels.
            rectangleContour4 = New Vision.RectangleContour(0F, 0.0F, CSng(viewer.Image.Width), CSng(Panle.ITO_U * PanelScale))
            viewer.Image.Overlays.Default.AddRectangle(rectangleContour4, Vision.Module1.Rgb32Value.BlueColor, Overlay.DrawingMode.Opaque)

            ' Bottom border strip: it starts ITO_D * PanelScale pixels above the bottom edge of
            ' the image.
            rectangleContour4 = New Vision.RectangleContour(0F, CSng(viewer.Image.Height - Panle.ITO_D * PanelScale), CSng(viewer.Image.Width), CSng(Panle.ITO_D * PanelScale))
            viewer.Image.Overlays.Default.AddRectangle(rectangleContour4, Vision.Module1.Rgb32Value.BlueColor, Overlay.DrawingMode.Opaque)

            ' Left border strip, ITO_L units wide and the full height of the image.
            rectangleContour4 = New Vision.RectangleContour(0F, 0.0F, CSng(Panle.ITO_L * PanelScale), CSng(viewer.Image.Height))
            viewer.Image.Overlays.Default.AddRectangle(rectangleContour4, Vision.Module1.Rgb32Value.BlueColor, Overlay.DrawingMode.Opaque)

            ' Right border strip, placed so that its right edge meets the image's right edge.
            rectangleContour4 = New Vision.RectangleContour(CSng(viewer.Image.Width - Panle.ITO_R * PanelScale), 0.0F, CSng(Panle.ITO_R * PanelScale), CSng(viewer.Image.Height))
            viewer.Image.Overlays.Default.AddRectangle(rectangleContour4, Vision.Module1.Rgb32Value.BlueColor, Overlay.DrawingMode.Opaque)

            '绘制IC
            If IC_EN And Panle.IC_Count > 0 Then
                ' IC rectangles use the same Offset-then-scale mapping as the program points, so
                ' they line up with the dispensing paths drawn later.
                For j As Integer = 0 To Panle.IC_Count - 1
                    Dim rectangleContour1 As New Vision.RectangleContour(CSng((Panle.IC_X(j) + Offset.X) * PanelScale), CSng((Panle.IC_Y(j) + Offset.Y) * PanelScale), CSng(Panle.IC_Width(j) * PanelScale), CSng(Panle.IC_Height(j) * PanelScale))
                    viewer.Image.Overlays.Default.AddRectangle(rectangleContour1, Vision.Module1.Rgb32Value.WhiteColor, Overlay.DrawingMode.Opaque)
                Next
            End If
            '绘制FPC
            If FPC_EN And Panle.FPC_Count > 0 Then
                For j As Integer = 0 To Panle.FPC_Count - 1
                    ' FPC_Y is treated as the bottom edge: the rectangle's top is FPC_Y minus
                    ' FPC_Length. For example, FPC_Y 50 with length 20 spans program Y from 30 to
                    ' 50.
                    Dim rectangleContour1 As New Vision.RectangleContour(CSng((Panle.FPC_X(j) + Offset.X) * PanelScale), CSng((Panle.FPC_Y(j) + Offset.Y - Panle.FPC_Length(j)) * PanelScale), CSng(Panle.FPC_Width(j) * PanelScale), CSng(Panle.FPC_Length(j) * PanelScale))
                    viewer.Image.Overlays.Default.AddRectangle(rectangleContour1, Vision.Module1.Rgb32Value.YellowColor, Overlay.DrawingMode.Opaque)
                Next
            End If

            ' When the program check fails, only the panel is drawn and Status shows the message
            ' from Conti_Checked; no commands are parsed.
            If Conti_Checked(False, Mark) = False Then
                Status.Text = Mark
            Else
                If SysLanguage = LanguageEnum.英文 Then
                    Status.Text = "Drawing"
                Else
                    Status.Text = "绘图中"
                End If

                ' One slot per grid row. With zero rows this gives an empty array and the loops
                ' below do nothing.
                ReDim DisData(0 To DotTableDataGridView.Rows.Count - 1)

                For I = 0 To DotTableDataGridView.Rows.Count - 1
                    ' Column 1 of each row holds the command text. A row whose result matches none
                    ' of the TypeOf cases below is skipped, because TypeOf on Nothing is False.
                    DisData(I) = DJ_SetStr(DotTableDataGridView.Rows(I).Cells(1).Value, Dispenser)
                Next

                For I = 0 To DisData.Length - 1
                    ' Select Case True runs the first case whose TypeOf test holds, so order
                    ' matters only if one command type derives from another.
                    Select Case True
                        Case TypeOf DisData(I) Is DJ_Init
                            ' An init command rebuilds all array state from the whole program, not
                            ' just from the rows after it.
                            DJ_Array.Clear()
                            DJ_ArrayEnd.Clear()
                            DJ_Curve_PostionList.Clear()
                            ' Scanning starts at index 1, so index 0, where the init command sits,
                            ' is never registered. PosNum records each array-end's row index.
                            For J = 1 To DisData.Length - 1
                                If TypeOf DisData(J) Is DJ_ArrayEnd Then
                                    Dim ArrayEnd As DJ_ArrayEnd = CType(DisData(J), DJ_ArrayEnd)
                                    ArrayEnd.PosNum = J
                                    DJ_ArrayEnd.Add(ArrayEnd)
                                End If
                            Next

                            ' Each array-start is linked to the first array-end with the same Num,
                            ' and that end's row is stored in EndPosNum. An array-start with no
                            ' matching end keeps its existing EndPosNum.
                            For J = 1 To DisData.Length - 1
                                If TypeOf DisData(J) Is DJ_Array Then
                                    Dim Array As DJ_Array = CType(DisData(J), DJ_Array)
                                    If DJ_ArrayEnd.Count > 0 Then
                                        For k = 0 To DJ_ArrayEnd.Count - 1
                                            ' Matching is by Num, so several nested or sequential
                                            ' arrays can coexist as long as their Num values
                                            ' differ.
                                            If DJ_ArrayEnd.Item(k).Num = Array.Num Then
                                                Array.EndPosNum = DJ_ArrayEnd.Item(k).PosNum
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    Array.PosNum = J
                                    ' Counts become last zero-based indexes. A 3-column array ends
                                    ' with X_Count = 2, which the array-end case compares against
                                    ' with >=.
                                    Array.X_Count -= 1
                                    Array.Y_Count -= 1
                                    Array.Z_Count -= 1
                                    DJ_Array.Add(Array)
                                End If
                            Next

                        ' Move and start commands only change the current position; they draw
                        ' nothing.
                        Case TypeOf DisData(I) Is DJ_Move
                            DJ_Move = CType(DisData(I), DJ_Move)
                            XYPos.X = DJ_Move.X + ArrayX()
                            XYPos.Y = DJ_Move.Y + ArrayY()
                        Case TypeOf DisData(I) Is DJ_Start
                            DJ_Start = CType(DisData(I), DJ_Start)
                            XYPos.X = DJ_Start.X + ArrayX()
                            XYPos.Y = DJ_Start.Y + ArrayY()
                        ' An end command stops dispensing, so the following segments are drawn in
                        ' white.
                        Case TypeOf DisData(I) Is DJ_End
                            Start = False
                        ' Draws a straight segment from the current position to the target, then
                        ' moves the current position to the target.
                        Case TypeOf DisData(I) Is DJ_Line
                            Dim Line51 As New Vision.LineContour
                            Dim Line52 As New Vision.LineContour
                            DJ_Line = CType(DisData(I), DJ_Line)
                            ' The segment's start uses XYPos without ArrayX(), because XYPos
                            ' already includes the array offset that was current when it was
                            ' stored.
                            XY0Pos.X = (XYPos.X + Offset.X) * PanelScale
                            XY0Pos.Y = (XYPos.Y + Offset.Y) * PanelScale
                            XY1Pos.X = (DJ_Line.X + ArrayX() + Offset.X) * PanelScale
                            XY1Pos.Y = (DJ_Line.Y + ArrayY() + Offset.Y) * PanelScale

                            Line51.Start.X = CSng(XY0Pos.X)
                            Line51.Start.Y = CSng(XY0Pos.Y)
                            Line51.End.X = CSng(XY1Pos.X)
                            Line51.End.Y = CSng(XY1Pos.Y)

                            ' Red when dispensing has been switched on by DJ_Actuate, white
                            ' otherwise.
                            If Start Then
                                viewer.Image.Overlays.Default.AddLine(Line51, Vision.Module1.Rgb32Value.RedColor)
                            Else
                                viewer.Image.Overlays.Default.AddLine(Line51, Vision.Module1.Rgb32Value.WhiteColor)
                            End If

                            Line52.Start.X = CSng(XY0Pos.X)
                            Line52.Start.Y = CSng(XY0Pos.Y)
                            Line52.End.X = CSng(XY1Pos.X)
                            Line52.End.Y = CSng(XY1Pos.Y)

                            XYPos.X = DJ_Line.X + ArrayX()
                            XYPos.Y = DJ_Line.Y + ArrayY()
                        ' A group line is a START→END segment with optional lead-in (Extend_F)
                        ' before START and lead-out (Extend_R) after END, drawn as separate white
                        ' segments. Any nonzero extension is applied. A negative one shortens the
                        ' segment, because it is added to the length.
                        Case TypeOf DisData(I) Is DJ_GroupLine
                            Dim Line51 As New Vision.LineContour
                            Dim Line52 As New Vision.LineContour

                            DJ_GroupLine = CType(DisData(I), DJ_GroupLine)
                            ' Lead-in: take the vector END→START and lengthen it by Extend_F from
                            ' END. For START (0,0), END (10,0) and Extend_F 2, the length 10
                            ' becomes 12 and the lead-in point is END + (-12, 0) = (-2, 0).
                            If Math.Abs(DJ_GroupLine.Extend_F) > 0 Then
                                XY0Pos.X = DJ_GroupLine.START_X - DJ_GroupLine.END_X
                                XY0Pos.Y = DJ_GroupLine.START_Y - DJ_GroupLine.END_Y

                                ' GXj is the segment length. When START equals END it is 0, no
                                ' direction exists, and the offset falls back to zero.
                                GXj = Math.Sqrt(XY0Pos.X ^ 2 + XY0Pos.Y ^ 2)
                                If GXj > 0 Then
                                    XHJ = Angle(XY0Pos, GXj)

                                    ' Angles above π are moved down by one full turn; cos and sin
                                    ' are unchanged.
                                    If XHJ > Math.PI Then
                                        XHJ -= Math.PI * 2
                                    End If

                                    GXj += DJ_GroupLine.Extend_F

                                    TmpXY.X = GXj * Math.Cos(XHJ)
                                    ' Rounds the offset to three decimals, e.g. -11.99987 becomes
                                    ' -12. CLng rounds half to even.
                                    TmpXY.X = CLng(TmpXY.X * 1000) / 1000

                                    TmpXY.Y = GXj * Math.Sin(XHJ)
                                    TmpXY.Y = CLng(TmpXY.Y * 1000) / 1000
                                Else
                                    TmpXY.X = 0
                                    TmpXY.Y = 0
                                End If

                                ' Lead-in start point = END plus the lengthened vector, which
                                ' lands Extend_F beyond START. It is drawn from there to START.
                                XY0Pos.X = (DJ_GroupLine.END_X + ArrayX() + TmpXY.X + Offset.X) * PanelScale
                                XY0Pos.Y = (DJ_GroupLine.END_Y + ArrayY() + TmpXY.Y + Offset.Y) * PanelScale
                                XY1Pos.X = (DJ_GroupLine.START_X + ArrayX() + Offset.X) * PanelScale
                                XY1Pos.Y = (DJ_GroupLine.START_Y + ArrayY() + Offset.Y) * PanelScale

                                Line52.Start.X = CSng(XY0Pos.X)
                                Line52.Start.Y = CSng(XY0Pos.Y)

                                Line51.Start.X = CSng(XY0Pos.X)
                                Line51.Start.Y = CSng(XY0Pos.Y)
                                Line51.End.X = CSng(XY1Pos.X)
                                Line51.End.Y = CSng(XY1Pos.Y)

                                viewer.Image.Overlays.Default.AddLine(Line51, Vision.Module1.Rgb32Value.WhiteColor)
                            Else
                                XY0Pos.X = (DJ_GroupLine.START_X + ArrayX() + Offset.X) * PanelScale
                                XY0Pos.Y = (DJ_GroupLine.START_Y + ArrayY() + Offset.Y) * PanelScale

                                Line52.Start.X = CSng(XY0Pos.X)
                                Line52.Start.Y = CSng(XY0Pos.Y)
                            End If

                            Line51 = New Vision.LineContour
                            ' Main segment START→END. Its colour depends only on this command's
                            ' Value, not on the Start flag.
                            XY0Pos.X = (DJ_GroupLine.START_X + ArrayX() + Offset.X) * PanelScale
                            XY0Pos.Y = (DJ_GroupLine.START_Y + ArrayY() + Offset.Y) * PanelScale
                            XY1Pos.X = (DJ_GroupLine.END_X + ArrayX() + Offset.X) * PanelScale
                            XY1Pos.Y = (DJ_GroupLine.END_Y + ArrayY() + Offset.Y) * PanelScale
                            Line51.Start.X = CSng(XY0Pos.X)
                            Line51.Start.Y = CSng(XY0Pos.Y)
                            Line51.End.X = CSng(XY1Pos.X)
                            Line51.End.Y = CSng(XY1Pos.Y)
                            If DJ_GroupLine.Value > 0 Then
                                viewer.Image.Overlays.Default.AddLine(Line51, Vision.Module1.Rgb32Value.RedColor)
                            Else
                                viewer.Image.Overlays.Default.AddLine(Line51, Vision.Module1.Rgb32Value.WhiteColor)
                            End If

                            ' Lead-out mirrors the lead-in: the vector START→END is lengthened by
                            ' Extend_R from START. Its tip lands Extend_R beyond END, and the
                            ' white segment runs from that tip back to END.
                            If Math.Abs(DJ_GroupLine.Extend_R) > 0 Then
                                XY0Pos.X = DJ_GroupLine.END_X - DJ_GroupLine.START_X
                                XY0Pos.Y = DJ_GroupLine.END_Y - DJ_GroupLine.START_Y

                                GXj = Math.Sqrt(XY0Pos.X ^ 2 + XY0Pos.Y ^ 2)
                                If GXj > 0 Then
                                    XHJ = Angle(XY0Pos, GXj)

                                    If XHJ > Math.PI Then
                                        XHJ -= Math.PI * 2
                                    End If

                                    GXj += DJ_GroupLine.Extend_R

                                    TmpXY.X = GXj * Math.Cos(XHJ)
                                    TmpXY.X = CLng(TmpXY.X * 1000) / 1000

                                    TmpXY.Y = GXj * Math.Sin(XHJ)
                                    TmpXY.Y = CLng(TmpXY.Y * 1000) / 1000
                                Else
                                    TmpXY.X = 0
                                    TmpXY.Y = 0
                                End If

                                ' XY0Pos is the lead-out tip and XY1Pos is END, both in pixels.
                                XY0Pos.X = (DJ_GroupLine.START_X + ArrayX() + TmpXY.X + Offset.X) * PanelScale
                                XY0Pos.Y = (DJ_GroupLine.START_Y + ArrayY() + TmpXY.Y + Offset.Y) * PanelScale
                                XY1Pos.X = (DJ_GroupLine.END_X + ArrayX() + Offset.X) * PanelScale
                                XY1Pos.Y = (DJ_GroupLine.END_Y + ArrayY() + Offset.Y) * PanelScale

                                Line51 = New Vision.LineContour
                                Line51.Start.X = CSng(XY0Pos.X)
                                Line51.Start.Y = CSng(XY0Pos.Y)
                                Line51.End.X = CSng(XY1Pos.X)
                                Line51.End.Y = CSng(XY1Pos.Y)

                                Line52.End.X = CSng(XY1Pos.X)
                                Line52.End.Y = CSng(XY1Pos.Y)

                                viewer.Image.Overlays.Default.AddLine(Line51, Vision.Module1.Rgb32Value.WhiteColor)

                                ' With a lead-out, the next command starts from the lead-out tip,
                                ' not from END.
                                XYPos.X = DJ_GroupLine.START_X + ArrayX() + TmpXY.X
                                XYPos.Y = DJ_GroupLine.START_Y + ArrayY() + TmpXY.Y
                            Else
                                Line52.End.X = CSng(XY1Pos.X)
                                Line52.End.Y = CSng(XY1Pos.Y)

                                XYPos.X = DJ_GroupLine.END_X + ArrayX()
                                XYPos.Y = DJ_GroupLine.END_Y + ArrayY()
                            End If
                            ' Group lines switch dispensing off afterwards, so the next plain line
                            ' starts white.
                            Start = False
                        ' A dot is a filled circle of radius 5 pixels, whatever PanelScale is. It
                        ' is red when Value > 0, and it also switches the dispensing flag off.
                        Case TypeOf DisData(I) Is DJ_Dot
                            Dim Circle1 As New Vision.OvalContour
                            DJ_Dot = CType(DisData(I), DJ_Dot)
                            Start = False

                            XY0Pos.X = (DJ_Dot.X + ArrayX() + Offset.X) * PanelScale
                            XY0Pos.Y = (DJ_Dot.Y + ArrayY() + Offset.Y) * PanelScale
                            Circle1.Center.X = CSng(XY0Pos.X)
                            Circle1.Center.Y = CSng(XY0Pos.Y)
                            Circle1.Radius = 5
                            If DJ_Dot.Value > 0 Then
                                viewer.Image.Overlays.Default.AddOval(Circle1, Vision.Module1.Rgb32Value.RedColor, Overlay.DrawingMode.Opaque)
                            Else
                                viewer.Image.Overlays.Default.AddOval(Circle1, Vision.Module1.Rgb32Value.WhiteColor, Overlay.DrawingMode.Opaque)
                            End If

                            XYPos.X = DJ_Dot.X + ArrayX()
                            XYPos.Y = DJ_Dot.Y + ArrayY()
                        ' Only this command switches the dispensing flag on; several other
                        ' commands switch it off.
                        Case TypeOf DisData(I) Is DJ_Actuate
                            Dim DJ_Actuate = CType(DisData(I), DJ_Actuate)
                            If DJ_Actuate.Value Then
                                Start = True
                            Else
                                Start = False
                            End If
                        ' Three-point arc from the current position, through Pass, to End.
                        ' Image_Arc draws it using the current dispensing flag for its colour.
                        Case TypeOf DisData(I) Is DJ_Arc_Pass
                            DJ_Arc_Pass = CType(DisData(I), DJ_Arc_Pass)

                            XY0Pos.X = (XYPos.X + Offset.X) * PanelScale
                            XY0Pos.Y = (XYPos.Y + Offset.Y) * PanelScale

                            XY1Pos.X = (DJ_Arc_Pass.Pass_X + ArrayX() + Offset.X) * PanelScale
                            XY1Pos.Y = (DJ_Arc_Pass.Pass_Y + ArrayY() + Offset.Y) * PanelScale

                            XY2Pos.X = (DJ_Arc_Pass.End_X + ArrayX() + Offset.X) * PanelScale
                            XY2Pos.Y = (DJ_Arc_Pass.End_Y + ArrayY() + Offset.Y) * PanelScale

                            Image_Arc(viewer, XY0Pos, XY1Pos, XY2Pos, Start)
                            XYPos.X = DJ_Arc_Pass.End_X + ArrayX()
                            XYPos.Y = DJ_Arc_Pass.End_Y + ArrayY()

                            a = DisData(I)
                        ' Arc by centre: the radius and angle of the start and end points are
                        ' measured around Cen in pixel space. The point list is built with the
                        ' radius changing linearly with angle, so unequal start and end distances
                        ' give a spiral instead of failing.
                        Case TypeOf DisData(I) Is DJ_Arc_Cen
                            Dim StartAngle, EndAngle, Lx, Lxj As Double
                            Dim Arc_Pos As List(Of Vision.PointContour)

                            DJ_Arc_Cen = CType(DisData(I), DJ_Arc_Cen)

                            XY0Pos.X = (XYPos.X + Offset.X) * PanelScale
                            XY0Pos.Y = (XYPos.Y + Offset.Y) * PanelScale

                            XY1Pos.X = (DJ_Arc_Cen.End_X + ArrayX() + Offset.X) * PanelScale
                            XY1Pos.Y = (DJ_Arc_Cen.End_Y + ArrayY() + Offset.Y) * PanelScale

                            XY2Pos.X = (DJ_Arc_Cen.Cen_X + ArrayX() + Offset.X) * PanelScale
                            XY2Pos.Y = (DJ_Arc_Cen.Cen_Y + ArrayY() + Offset.Y) * PanelScale

                            ' Vector from the centre to the start point. Lx is the start radius in
                            ' pixels.
                            XY3Pos.X = XY0Pos.X - XY2Pos.X
                            XY3Pos.Y = XY0Pos.Y - XY2Pos.Y

                            Lx = Math.Sqrt(XY3Pos.X ^ 2 + XY3Pos.Y ^ 2)

                            ' When the start point equals the centre, Lx is 0 and StartAngle is
                            ' not recomputed here.
                            If Lx > 0 Then
                                StartAngle = Angle(XY3Pos, Lx)
                                If StartAngle > Math.PI Then
                                    StartAngle -= Math.PI * 2
                                End If
                            End If

                            XY3Pos.X = XY1Pos.X - XY2Pos.X
                            XY3Pos.Y = XY1Pos.Y - XY2Pos.Y

                            Lxj = Math.Sqrt(XY3Pos.X ^ 2 + XY3Pos.Y ^ 2)

                            If Lxj > 0 Then
                                EndAngle = Angle(XY3Pos, Lxj)
                                If EndAngle > Math.PI Then
                                    EndAngle -= Math.PI * 2
                                End If
                            End If


                            ' Points are generated every 0.01 rad. A quarter turn (π/2, about
                            ' 1.5708) gives 158 points, from θ = 0 to 1.57.
                            Arc_Pos = New List(Of Vision.PointContour)

                            ' Dir = 0 sweeps θ upward from StartAngle to EndAngle. Circle adds
                            ' that many extra full turns.
                            If DJ_Arc_Cen.Dir = 0 Then
                                Select Case True
                                    Case EndAngle > StartAngle
                                        ' When EndAngle > StartAngle, the sweep is EndAngle -
                                        ' StartAngle plus 2π·Circle. For 0 to π/2 with Circle 0,
                                        ' that is a quarter turn.
                                        For Theta As Double = StartAngle To EndAngle + Math.PI * 2 * DJ_Arc_Cen.Circle Step 0.01
                                            ' Radius goes linearly from Lx at StartAngle to Lxj at
                                            ' the sweep's end. With Lx 100, Lxj 80 and a
                                            ' quarter-turn sweep, θ = π/4 gives radius 90.
                                            XY3Pos.X = (Lx - ((Lx - Lxj) / (EndAngle - StartAngle + Math.PI * 2 * DJ_Arc_Cen.Circle)) * (Theta - StartAngle)) * Math.Cos(Theta) + XY2Pos.X
                                            XY3Pos.Y = (Lx - ((Lx - Lxj) / (EndAngle - StartAngle + Math.PI * 2 * DJ_Arc_Cen.Circle)) * (Theta - StartAngle)) * Math.Sin(Theta) + XY2Pos.Y

                                            Arc_Pos.Add(New Vision.PointContour(XY3Pos.X, XY3Pos.Y, Vision.PointContour.PointSymbolType.Plus))
                                        Next
                                    ' When EndAngle <= StartAngle, one full turn is added so the
                                    ' sweep still goes upward. Equal angles therefore draw a full
                                    ' circle.
                                    Case EndAngle <= StartAngle
                                        For Theta As Double = StartAngle To EndAngle + Math.PI * 2 + Math.PI * 2 * DJ_Arc_Cen.Circle Step 0.01
                                            XY3Pos.X = (Lx - ((Lx - Lxj) / (EndAngle + Math.PI * 2 - StartAngle + Math.PI * 2 * DJ_Arc_Cen.Circle)) * (Theta - StartAngle)) * Math.Cos(Theta) + XY2Pos.X
                                            XY3Pos.Y = (Lx - ((Lx - Lxj) / (EndAngle + Math.PI * 2 - StartAngle + Math.PI * 2 * DJ_Arc_Cen.Circle)) * (Theta - StartAngle)) * Math.Sin(Theta) + XY2Pos.Y

                                            Arc_Pos.Add(New Vision.PointContour(XY3Pos.X, XY3Pos.Y, Vision.PointContour.PointSymbolType.Plus))
                                        Next
                                End Select

                                ' The centre-arc for Dir = 0 is drawn as a smoothed curve through
                                ' the sampled points.
                                If Start Then
                                    viewer.Image.Overlays.Default.AddCurve(Arc_Pos.ToArray, Vision.Module1.Rgb32Value.RedColor)
                                Else
                                    viewer.Image.Overlays.Default.AddCurve(Arc_Pos.ToArray, Vision.Module1.Rgb32Value.WhiteColor)
                                End If

                                Arc_Pos.Clear()
                            Else
                                ' For other Dir values the same arc is sampled from EndAngle up to
                                ' StartAngle, which gives the opposite sweep. Its points run from
                                ' the end point back to the start point.
                                Select Case True
                                    Case EndAngle < StartAngle
                                        For Theta As Double = EndAngle To StartAngle + Math.PI * 2 * DJ_Arc_Cen.Circle Step 0.01
                                            ' Here the radius starts at Lxj at EndAngle and
                                            ' reaches Lx at the far end of the sweep: Lx + k·(θ -
                                            ' EndAngle) - (Lx - Lxj) is Lxj at θ = EndAngle.
                                            XY3Pos.X = (Lx + ((Lx - Lxj) / (StartAngle - EndAngle + Math.PI * 2 * DJ_Arc_Cen.Circle)) * (Theta - EndAngle) - (Lx - Lxj)) * Math.Cos(Theta) + XY2Pos.X
                                            XY3Pos.Y = (Lx + ((Lx - Lxj) / (StartAngle - EndAngle + Math.PI * 2 * DJ_Arc_Cen.Circle)) * (Theta - EndAngle) - (Lx - Lxj)) * Math.Sin(Theta) + XY2Pos.Y

                                            Arc_Pos.Add(New Vision.PointContour(XY3Pos.X, XY3Pos.Y, Vision.PointContour.PointSymbolType.Plus))
                                        Next
                                    Case EndAngle >= StartAngle
                                        ' When EndAngle >= StartAngle, one full turn is added so
                                        ' that θ still increases, so equal angles draw a full
                                        ' circle here too.
                                        For Theta As Double = EndAngle To StartAngle + Math.PI * 2 + Math.PI * 2 * DJ_Arc_Cen.Circle Step 0.01
                                            XY3Pos.X = (Lx + ((Lx - Lxj) / (StartAngle + Math.PI * 2 - EndAngle + Math.PI * 2 * DJ_Arc_Cen.Circle)) * (Theta - EndAngle) - (Lx - Lxj)) * Math.Cos(Theta) + XY2Pos.X
                                            XY3Pos.Y = (Lx + ((Lx - Lxj) / (StartAngle + Math.PI * 2 - EndAngle + Math.PI * 2 * DJ_Arc_Cen.Circle)) * (Theta - EndAngle) - (Lx - Lxj)) * Math.Sin(Theta) + XY2Pos.Y

                                            Arc_Pos.Add(New Vision.PointContour(XY3Pos.X, XY3Pos.Y, Vision.PointContour.PointSymbolType.Plus))
                                        Next
                                End Select

                                If Start Then
                                    ' This direction is drawn as straight segments between the
                                    ' samples rather than as a smoothed curve.
                                    viewer.Image.Overlays.Default.AddPolyline(Arc_Pos.ToArray, Vision.Module1.Rgb32Value.RedColor)
                                Else
                                    viewer.Image.Overlays.Default.AddPolyline(Arc_Pos.ToArray, Vision.Module1.Rgb32Value.WhiteColor)
                                End If

                                Arc_Pos.Clear()
                            End If

                            ' The arc always leaves the current position at End, whichever
                            ' direction was drawn.
                            XYPos.X = DJ_Arc_Cen.End_X + ArrayX()
                            XYPos.Y = DJ_Arc_Cen.End_Y + ArrayY()

                            a = DisData(I)
                        ' Curve points accumulate until a DJ_Curve_End. The first point added is
                        ' the current position, so the curve starts where the previous command
                        ' ended.
                        Case TypeOf DisData(I) Is DJ_Curve
                            DJ_Curve = CType(DisData(I), DJ_Curve)
                            If DJ_Curve_PostionList.Count = 0 Then
                                DJ_Curve_PostionList.Add(New Vision.PointContour((XYPos.X + Offset.X) * PanelScale, (XYPos.Y + Offset.Y) * PanelScale, Vision.PointContour.PointSymbolType.Plus))
                            End If

                            DJ_Curve_PostionList.Add(New Vision.PointContour((DJ_Curve.X + ArrayX() + Offset.X) * PanelScale, (DJ_Curve.Y + ArrayY() + Offset.Y) * PanelScale, Vision.PointContour.PointSymbolType.Plus))
                            XYPos.X = DJ_Curve.X + ArrayX()
                            XYPos.Y = DJ_Curve.Y + ArrayY()
                        ' Closes the curve: adds the final point and draws the whole list as one
                        ' smoothed curve. The colour is decided by the dispensing flag at this
                        ' command only.
                        Case TypeOf DisData(I) Is DJ_Curve_End
                            DJ_Curve_End = CType(DisData(I), DJ_Curve_End)
                            If DJ_Curve_PostionList.Count = 0 Then
                                DJ_Curve_PostionList.Add(New Vision.PointContour((XYPos.X + Offset.X) * PanelScale, (XYPos.Y + Offset.Y) * PanelScale, Vision.PointContour.PointSymbolType.Plus))
                            End If
                            DJ_Curve_PostionList.Add(New Vision.PointContour((DJ_Curve_End.X + ArrayX() + Offset.X) * PanelScale, (DJ_Curve_End.Y + ArrayY() + Offset.Y) * PanelScale, Vision.PointContour.PointSymbolType.Plus))

                            If Start Then
                                viewer.Image.Overlays.Default.AddCurve(DJ_Curve_PostionList.ToArray, Vision.Module1.Rgb32Value.RedColor)
                            Else
                                viewer.Image.Overlays.Default.AddCurve(DJ_Curve_PostionList.ToArray, Vision.Module1.Rgb32Value.WhiteColor)
                            End If

                            DJ_Curve_PostionEndList.Clear()

                            For k = 0 To DJ_Curve_PostionList.Count - 1
                                DJ_Curve_PostionEndList.Add(DJ_Curve_PostionList.Item(k))
                            Next

                            ' Emptying the list lets the next DJ_Curve start a new curve from the
                            ' current position.
                            DJ_Curve_PostionList.Clear()

                            XYPos.X = DJ_Curve_End.X + ArrayX()
                            XYPos.Y = DJ_Curve_End.Y + ArrayY()
                        ' An annular pattern is centred on the program origin (0,0), which is
                        ' mapped through Offset and PanelScale. No array offset is applied. Inner,
                        ' nominal and outer radii are drawn as green, white and blue circles.
                        Case TypeOf DisData(I) Is DJ_Annular
                            Dim Circles As New Vision.OvalContour
                            Dim Lines41 As New Vision.LineContour

                            DJ_Annular = CType(DisData(I), DJ_Annular)
                            ' Annular patterns switch dispensing off, like dots and group lines.
                            Start = False

                            ' Centre of every ring: program (0,0), i.e. Offset scaled to pixels.
                            Circles.Center.X = Offset.X * PanelScale
                            Circles.Center.Y = Offset.Y * PanelScale
                            Circles.Radius = DJ_Annular.InnerRadius * PanelScale

                            viewer.Image.Overlays.Default.AddOval(Circles, Vision.Module1.Rgb32Value.GreenColor)
                            Circles = New Vision.OvalContour

                            Circles.Center.X = Offset.X * PanelScale
                            Circles.Center.Y = Offset.Y * PanelScale
                            Circles.Radius = DJ_Annular.Radius * PanelScale

                            viewer.Image.Overlays.Default.AddOval(Circles, Vision.Module1.Rgb32Value.WhiteColor)

                            Circles = New Vision.OvalContour
                            Circles.Center.X = Offset.X * PanelScale
                            Circles.Center.Y = Offset.Y * PanelScale
                            Circles.Radius = DJ_Annular.OuterRadius * PanelScale

                            viewer.Image.Overlays.Default.AddOval(Circles, Vision.Module1.Rgb32Value.BlueColor)

                            Circles = New Vision.OvalContour
                            Circles.Center.X = Offset.X * PanelScale
                            Circles.Center.Y = Offset.Y * PanelScale
                            Circles.Radius = 5

                            viewer.Image.Overlays.Default.AddOval(Circles, Vision.Module1.Rgb32Value.GreenColor, Overlay.DrawingMode.Opaque)

                            ' Places a yellow marker on the inner ring at ImageAngle. The angle is
                            ' in degrees and is converted by dividing by degrees per radian
                            ' (180/π). An inner radius of 0 or less puts the marker on the centre.
                            GJ = DJ_Annular.InnerRadius

                            If GJ > 0 Then
                                ' For ImageAngle 90 and InnerRadius 10, TmpXY becomes (0, 10)
                                ' after rounding.
                                XHJ = DJ_Annular.ImageAngle / 57.29577951308232
                                TmpXY.X = GJ * Math.Cos(XHJ)
                                TmpXY.X = CLng(TmpXY.X * 1000) / 1000

                                TmpXY.Y = GJ * Math.Sin(XHJ)
                                TmpXY.Y = CLng(TmpXY.Y * 1000) / 1000
                            Else
                                TmpXY.X = 0
                                TmpXY.Y = 0
                            End If

                            ' The marker is placed relative to the ring centre, then converted to
                            ' pixels.
                            XY0Pos.X = (TmpXY.X + Offset.X) * PanelScale
                            XY0Pos.Y = (TmpXY.Y + Offset.Y) * PanelScale

                            Circles = New Vision.OvalContour
                            Circles.Center.X = XY0Pos.X
                            Circles.Center.Y = XY0Pos.Y
                            Circles.Radius = 5

                            viewer.Image.Overlays.Default.AddOval(Circles, Vision.Module1.Rgb32Value.YellowColor, Overlay.DrawingMode.Opaque)

                            ' Same construction on the outer ring, then a blue line from that
                            ' marker to the centre shows the image direction.
                            GJ = DJ_Annular.OuterRadius

                            If GJ > 0 Then
                                XHJ = DJ_Annular.ImageAngle / 57.29577951308232
                                TmpXY.X = GJ * Math.Cos(XHJ)
                                TmpXY.X = CLng(TmpXY.X * 1000) / 1000

                                TmpXY.Y = GJ * Math.Sin(XHJ)
                                TmpXY.Y = CLng(TmpXY.Y * 1000) / 1000
                            Else
                                TmpXY.X = 0
                                TmpXY.Y = 0
                            End If

                            XY0Pos.X = (TmpXY.X + Offset.X) * PanelScale
                            XY0Pos.Y = (TmpXY.Y + Offset.Y) * PanelScale

                            Circles = New Vision.OvalContour
                            Circles.Center.X = XY0Pos.X
                            Circles.Center.Y = XY0Pos.Y
                            Circles.Radius = 5

                            viewer.Image.Overlays.Default.AddOval(Circles, Vision.Module1.Rgb32Value.BlueColor, Overlay.DrawingMode.Opaque)
                            XY1Pos.X = Offset.X * PanelScale
                            XY1Pos.Y = Offset.Y * PanelScale

                            Lines41.Start.X = CSng(XY0Pos.X)
                            Lines41.Start.Y = CSng(XY0Pos.Y)
                            Lines41.End.X = CSng(XY1Pos.X)
                            Lines41.End.Y = CSng(XY1Pos.Y)

                            viewer.Image.Overlays.Default.AddLine(Lines41, Vision.Module1.Rgb32Value.BlueColor)

                            GJ = DJ_Annular.OuterRadius / 2

                            If GJ > 0 Then
                                XHJ = DJ_Annular.ImageAngle / 57.29577951308232
                                TmpXY.X = GJ * Math.Cos(XHJ)
                                TmpXY.X = CLng(TmpXY.X * 1000) / 1000

                                TmpXY.Y = GJ * Math.Sin(XHJ)
                                TmpXY.Y = CLng(TmpXY.Y * 1000) / 1000
                            Else
                                TmpXY.X = 0
                                TmpXY.Y = 0
                            End If

                            ' Count elements are spaced evenly at 360/Count degrees, starting at
                            ' OffsetAngle. A Count of 0 or less draws nothing, and the division by
                            ' Count is then never evaluated.
                            Select Case DJ_Annular.Type
                                Case Annular_Type.点
                                    For j = 0 To DJ_Annular.Count - 1
                                        ' Element j sits at angle 2π·j/Count + OffsetAngle on the
                                        ' nominal Radius. For Count 4 and OffsetAngle 45, the dots
                                        ' land at 45°, 135°, 225° and 315°.
                                        XY0Pos.X = (Math.Cos((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232) * DJ_Annular.Radius + Offset.X) * PanelScale
                                        XY0Pos.Y = (Math.Sin((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232) * DJ_Annular.Radius + Offset.Y) * PanelScale

                                        Circles = New Vision.OvalContour
                                        Circles.Center.X = XY0Pos.X
                                        Circles.Center.Y = XY0Pos.Y
                                        Circles.Radius = 5

                                        If DJ_Annular.Value > 0 Then
                                            viewer.Image.Overlays.Default.AddOval(Circles, Vision.Module1.Rgb32Value.RedColor, Overlay.DrawingMode.Opaque)
                                        Else
                                            viewer.Image.Overlays.Default.AddOval(Circles, Vision.Module1.Rgb32Value.WhiteColor, Overlay.DrawingMode.Opaque)
                                        End If

                                        ' After the last element, the current position is set in
                                        ' program units relative to the origin, matching how other
                                        ' commands store XYPos.
                                        If j = DJ_Annular.Count - 1 Then
                                            XYPos.X = Math.Cos((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232) * DJ_Annular.Radius
                                            XYPos.Y = Math.Sin((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232) * DJ_Annular.Radius
                                        End If
                                    Next
                                ' Each arc element spans from its angle minus Angle, through its
                                ' angle, to its angle plus Angle. Image_Arc draws it as a
                                ' three-point arc on the nominal radius.
                                Case Annular_Type.圆弧
                                    For j = 0 To DJ_Annular.Count - 1
                                        XY0Pos.X = (Math.Cos((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232 - DJ_Annular.Angle / 57.29577951308232) * DJ_Annular.Radius + Offset.X) * PanelScale
                                        XY0Pos.Y = (Math.Sin((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232 - DJ_Annular.Angle / 57.29577951308232) * DJ_Annular.Radius + Offset.Y) * PanelScale

                                        XY1Pos.X = (Math.Cos((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232) * DJ_Annular.Radius + Offset.X) * PanelScale
                                        XY1Pos.Y = (Math.Sin((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232) * DJ_Annular.Radius + Offset.Y) * PanelScale

                                        XY2Pos.X = (Math.Cos((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232 + DJ_Annular.Angle / 57.29577951308232) * DJ_Annular.Radius + Offset.X) * PanelScale
                                        XY2Pos.Y = (Math.Sin((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232 + DJ_Annular.Angle / 57.29577951308232) * DJ_Annular.Radius + Offset.Y) * PanelScale

                                        ' The colour comes from this command's Value, not from the
                                        ' dispensing flag.
                                        Image_Arc(viewer, XY0Pos, XY1Pos, XY2Pos, DJ_Annular.Value > 0)

                                        If j = DJ_Annular.Count - 1 Then
                                            XYPos.X = Math.Cos((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232 + DJ_Annular.Angle / 57.29577951308232) * DJ_Annular.Radius
                                            XYPos.Y = Math.Sin((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232 + DJ_Annular.Angle / 57.29577951308232) * DJ_Annular.Radius
                                        End If
                                    Next
                                ' Each line element is the chord between the same two end angles
                                ' that the arc type uses.
                                Case Annular_Type.直线
                                    For j = 0 To DJ_Annular.Count - 1
                                        ' Chord start at the element angle minus Angle. For Radius
                                        ' 10, Angle 30 and element angle 0, the chord runs from
                                        ' angle -30° to +30°.
                                        XY0Pos.X = (Math.Cos((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232 - DJ_Annular.Angle / 57.29577951308232) * DJ_Annular.Radius + Offset.X) * PanelScale
                                        XY0Pos.Y = (Math.Sin((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232 - DJ_Annular.Angle / 57.29577951308232) * DJ_Annular.Radius + Offset.Y) * PanelScale

                                        XY1Pos.X = (Math.Cos((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232 + DJ_Annular.Angle / 57.29577951308232) * DJ_Annular.Radius + Offset.X) * PanelScale
                                        XY1Pos.Y = (Math.Sin((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232 + DJ_Annular.Angle / 57.29577951308232) * DJ_Annular.Radius + Offset.Y) * PanelScale

                                        Lines41 = New Vision.LineContour

                                        Lines41.Start.X = CSng(XY0Pos.X)
                                        Lines41.Start.Y = CSng(XY0Pos.Y)
                                        Lines41.End.X = CSng(XY1Pos.X)
                                        Lines41.End.Y = CSng(XY1Pos.Y)

                                        If DJ_Annular.Value > 0 Then
                                            viewer.Image.Overlays.Default.AddLine(Lines41, Vision.Module1.Rgb32Value.RedColor)
                                        Else
                                            viewer.Image.Overlays.Default.AddLine(Lines41, Vision.Module1.Rgb32Value.WhiteColor)
                                        End If

                                        If j = DJ_Annular.Count - 1 Then
                                            XYPos.X = Math.Cos((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232 + DJ_Annular.Angle / 57.29577951308232) * DJ_Annular.Radius
                                            XYPos.Y = Math.Sin((2 * Math.PI) / DJ_Annular.Count * j + DJ_Annular.OffsetAngle / 57.29577951308232 + DJ_Annular.Angle / 57.29577951308232) * DJ_Annular.Radius
                                        End If
                                    Next
                            End Select
                        ' Vision, AOI and altimetry commands only mark their point with a white
                        ' plus. The current position is not changed.
                        Case TypeOf DisData(I) Is DJ_Vision
                            Dim POINT1 As New Vision.PointContour

                            DJ_Vision = CType(DisData(I), DJ_Vision)
                            POINT1.X = CSng((DJ_Vision.X + ArrayX() + Offset.X) * PanelScale)
                            POINT1.Y = CSng((DJ_Vision.Y + ArrayY() + Offset.Y) * PanelScale)
                            viewer.Image.Overlays.Default.AddPoint(POINT1, Vision.Module1.Rgb32Value.WhiteColor, Vision.PointContour.PointSymbolType.Plus)
                        Case TypeOf DisData(I) Is DJ_AOI
                            Dim POINT1 As New Vision.PointContour

                            DJ_AOI = CType(DisData(I), DJ_AOI)
                            POINT1.X = CSng((DJ_AOI.X + ArrayX() + Offset.X) * PanelScale)
                            POINT1.Y = CSng((DJ_AOI.Y + ArrayY() + Offset.Y) * PanelScale)
                            viewer.Image.Overlays.Default.AddPoint(POINT1, Vision.Module1.Rgb32Value.WhiteColor, Vision.PointContour.PointSymbolType.Plus)
                        Case TypeOf DisData(I) Is DJ_Altimetry

                            Dim POINT1 As New Vision.PointContour

                            DJ_Altimetry = CType(DisData(I), DJ_Altimetry)

                            POINT1.X = CSng((DJ_Altimetry.X + ArrayX() + Offset.X) * PanelScale)
                            POINT1.Y = CSng((DJ_Altimetry.Y + ArrayY() + Offset.Y) * PanelScale)
                            viewer.Image.Overlays.Default.AddPoint(POINT1, Vision.Module1.Rgb32Value.WhiteColor, Vision.PointContour.PointSymbolType.Plus)

                        ' Array start: looks up this array's counters by Num and computes the cell
                        ' offset for the current indexes. The block that follows is drawn with
                        ' that offset.
                        Case TypeOf DisData(I) Is DJ_Array
                            Dim DJ_Array_Temp As DJ_Array = CType(DisData(I), DJ_Array)

                            For J = 0 To DJ_Array.Count - 1
                                If DJ_Array.Item(J).Num = DJ_Array_Temp.Num Then
                                    DJ_Array_Temp = DJ_Array.Item(J)
                                    ' All three indexes at zero means a fresh or just-finished
                                    ' array, so the indexes are seeded from the preset values.
                                    If DJ_Array_Temp.Array_X = 0 AndAlso DJ_Array_Temp.Array_Y = 0 AndAlso DJ_Array_Temp.Array_Z = 0 Then
                                        DJ_Array_Temp.Array_X = DJ_Array_Temp.X_Preset
                                        DJ_Array_Temp.Array_Y = DJ_Array_Temp.Y_Preset
                                        DJ_Array_Temp.Array_Z = DJ_Array_Temp.Z_Preset
                                    End If

                                    ' Mode 0 steps along X within each row and reverses X on odd
                                    ' rows (serpentine). Mode 1 does the same along Y within each
                                    ' column.
                                    Select Case DJ_Array_Temp.Mode
                                        Case 0
                                            ' Even rows run X forward. With X_Offset 10 and three
                                            ' columns (X_Count 2 after init), row 0 gives X
                                            ' offsets 0, 10, 20.
                                            If DJ_Array_Temp.Array_Y Mod 2 = 0 Then
                                                DJ_Array_Temp.ArrayTemp.X = DJ_Array_Temp.X_Offset * DJ_Array_Temp.Array_X
                                            Else
                                                ' Odd rows run X backward from the last index,
                                                ' giving 20, 10, 0 for the same array.
                                                DJ_Array_Temp.ArrayTemp.X = DJ_Array_Temp.X_Offset * (DJ_Array_Temp.X_Count - DJ_Array_Temp.Array_X)
                                            End If
                                            DJ_Array_Temp.ArrayTemp.Y = DJ_Array_Temp.Y_Offset * DJ_Array_Temp.Array_Y
                                            DJ_Array_Temp.ArrayTemp.Z = DJ_Array_Temp.Z_Offset * DJ_Array_Temp.Array_Z
                                        ' Mode 1: Y reverses on odd columns, and X and Z are plain
                                        ' multiples.
                                        Case 1
                                            If DJ_Array_Temp.Array_X Mod 2 = 0 Then
                                                DJ_Array_Temp.ArrayTemp.Y = DJ_Array_Temp.Y_Offset * DJ_Array_Temp.Array_Y
                                            Else
                                                DJ_Array_Temp.ArrayTemp.Y = DJ_Array_Temp.Y_Offset * (DJ_Array_Temp.Y_Count - DJ_Array_Temp.Array_Y)
                                            End If
                                            DJ_Array_Temp.ArrayTemp.X = DJ_Array_Temp.X_Offset * DJ_Array_Temp.Array_X
                                            DJ_Array_Temp.ArrayTemp.Z = DJ_Array_Temp.Z_Offset * DJ_Array_Temp.Array_Z
                                    End Select
                                    ' The updated copy is written back into the list so the
                                    ' array-end case sees the new indexes and offsets.
                                    DJ_Array.Item(J) = DJ_Array_Temp
                                    Exit For
                                End If
                            Next
                        ' Array end: advances the matching array's indexes. If cells remain, the
                        ' program counter is rewound to the array-start row.
                        Case TypeOf DisData(I) Is DJ_ArrayEnd
                            Dim ArrayEnd As DJ_ArrayEnd = CType(DisData(I), DJ_ArrayEnd)
                            For J = 0 To DJ_Array.Count - 1
                                ' An array-end whose Num matches no registered array does nothing,
                                ' and execution simply continues.
                                If DJ_Array(J).Num = ArrayEnd.Num Then
                                    Dim Array As DJ_Array = DJ_Array(J)
                                    Select Case Array.Mode
                                        Case 0
                                            ' Mode 0 order: X is innermost, then Y, then Z. For
                                            ' 2×2×1 cells (counts 1, 1, 0 after init), the visits
                                            ' are (0,0), (1,0), (0,1), (1,1), so the block is
                                            ' drawn four times.
                                            If Array.Array_X >= Array.X_Count Then
                                                Array.Array_X = 0
                                                If Array.Array_Y >= Array.Y_Count Then
                                                    Array.Array_Y = 0
                                                    If Array.Array_Z >= Array.Z_Count Then
                                                        Array.Array_Z = 0
                                                        ' Every index has reached its last value: all
                                                        ' indexes and offsets reset to zero and execution
                                                        ' falls through past the array.
                                                        Array.ArrayTemp.X = 0
                                                        Array.ArrayTemp.Y = 0
                                                        Array.ArrayTemp.Z = 0
                                                    Else
                                                        Array.Array_Z += 1
                                                        I = Array.PosNum - 1
                                                    End If
                                                Else
                                                    Array.Array_Y += 1
                                                    I = Array.PosNum - 1
                                                End If
                                            Else
                                                Array.Array_X += 1
                                                I = Array.PosNum - 1
                                            End If
                                        ' Mode 1 order: Y is innermost, then X, then Z, with the
                                        ' same rewind and reset rules.
                                        Case 1
                                            If Array.Array_Y >= Array.Y_Count Then
                                                Array.Array_Y = 0
                                                If Array.Array_X >= Array.X_Count Then
                                                    Array.Array_X = 0
                                                    If Array.Array_Z >= Array.Z_Count Then
                                                        Array.Array_Z = 0
                                                        Array.ArrayTemp.X = 0
                                                        Array.ArrayTemp.Y = 0
                                                        Array.ArrayTemp.Z = 0
                                                    Else
                                                        Array.Array_Z += 1
                                                        I = Array.PosNum - 1
                                                    End If
                                                Else
                                                    Array.Array_X += 1
                                                    I = Array.PosNum - 1
                                                End If
                                            Else
                                                Array.Array_Y += 1
                                                I = Array.PosNum - 1
                                            End If
                                    End Select
                                    DJ_Array.Item(J) = Array
                                    Exit For
                                End If
                            Next
                    End Select
                Next
            End If

        Catch ex As Exception
            ' Any failure stops drawing at the failing command and shows the full exception text.
            ' The overlays drawn so far stay.
            MsgBox(ex.ToString)
        Finally
            ' Runs on success and failure alike, so array counters never survive into the next
            ' call.
            DJ_Array.Clear()
            DJ_ArrayEnd.Clear()
        End Try
    End Sub

#End Region

End Class
End Namespace
