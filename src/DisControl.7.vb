' Draws on an image viewer's default overlay the circular arc that passes through a start, a
' middle and an end point. It finds the circle through the three points, turns each point into a
' 0..360 degree angle about the center, and uses the middle point's angle to choose which of the
' two possible arcs joins start and end. A second helper returns the larger of two absolute
' values.
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports Vision

Namespace PLCAP
Partial Public Class DisControl
    Inherits UserControl

#Region "重建代码-加工"
    ''' <summary>
    ''' 基于圆弧创建
    ''' </summary>
    Private Shared Sub Image_Arc(viewer As ImageViewer, StartDot As XYPosition, PassDot As XYPosition, EndDot As XYPosition, Optional En As Boolean = True)
        Dim Arc As ArcContour = New ArcContour
        Dim detPS As Double
        Dim detPE As Double
        Dim detSE As Double
        ' Subtracting the circle equation at the pass and end points from the one at the start
        ' point gives two linear equations in the center: detPS*X + detPE*Y = detPP and detSE*X +
        ' deteSE*Y = detPP2.
        detPS = StartDot.X - PassDot.X
        detPE = StartDot.Y - PassDot.Y
        detSE = StartDot.X - EndDot.X
        Dim deteSE As Double
        deteSE = StartDot.Y - EndDot.Y
        Dim detPP As Double
        Dim detPP2 As Double
        Dim detPP3 As Double
        detPP = (StartDot.X * StartDot.X - PassDot.X * PassDot.X + (StartDot.Y * StartDot.Y - PassDot.Y * PassDot.Y)) / 2.0
        detPP2 = (StartDot.X * StartDot.X - EndDot.X * EndDot.X + (StartDot.Y * StartDot.Y - EndDot.Y * EndDot.Y)) / 2.0
        ' This is the negated determinant of that linear system. It nears zero when the three
        ' points are collinear or two of them coincide.
        detPP3 = detPE * detSE - detPS * deteSE
        ' If the points are (near) collinear there is no circle through them, and nothing is
        ' drawn.
        If (Math.Abs(detPP3) > 0.001) Then
            Dim CX As Double
            Dim Cy As Double
            ' Solves for the center by Cramer's rule, with the sign flipped to match detPP3. For
            ' example, (0,10), (10,0) and (0,-10) give the center (0,0).
            CX = -(deteSE * detPP - detPE * detPP2) / detPP3
            Cy = -(detPS * detPP2 - detSE * detPP) / detPP3
            Dim Rad As Double
            ' The radius is measured to the start point. The center is equidistant from all three
            ' points, so any of them would give the same value.
            Rad = Math.Sqrt((StartDot.X - CX) * (StartDot.X - CX) + (StartDot.Y - Cy) * (StartDot.Y - Cy))

            Dim Sa As Double
            Dim Sheta As Double
            Dim a As Double
            Dim B As Double
            Dim C As Double

            Sheta = (StartDot.Y - Cy) / Rad
            Sa = (StartDot.X - CX) / Rad

            ' Rounding can push the ratio just outside -1..1, where Math.Acos returns NaN. The
            ' clamp keeps it inside that range.
            If (Sa >= 0.99999) Then
                Sa = 0.99999
            End If
            If (Sa <= -0.99999) Then
                Sa = -0.99999
            End If
            a = Math.Acos(Sa) / Math.PI * 180
            ' Acos alone only yields 0..180 degrees; a negative sine mirrors the angle so it
            ' covers 0..360.
            If (Sheta < 0) Then
                a = 360 - a
            End If


            Sheta = (PassDot.Y - Cy) / Rad
            Sa = (PassDot.X - CX) / Rad
            If (Sa >= 0.99999) Then
                Sa = 0.99999
            End If
            If (Sa <= -0.99999) Then
                Sa = -0.99999
            End If
            B = Math.Acos(Sa) / Math.PI * 180
            If (Sheta < 0) Then
                B = 360 - B
            End If


            Sheta = (EndDot.Y - Cy) / Rad
            Sa = (EndDot.X - CX) / Rad

            If (Sa >= 0.99999) Then
                Sa = 0.99999
            End If
            If (Sa <= -0.99999) Then
                Sa = -0.99999
            End If
            C = Math.Acos(Sa) / Math.PI * 180
            If (Sheta < 0) Then
                C = 360 - C
            End If
            Dim C1 As Double
            Dim C2 As Double
            ' C1 and C2 are how far the end point and the pass point lie past the start, going
            ' toward increasing angle, wrapped into (0,360].
            C1 = (C - a)
            If (C1 <= 0) Then
                C1 = C1 + 360
            End If
            C2 = (B - a)
            If (C2 <= 0) Then
                C2 = C2 + 360
            End If

            ' If the pass point comes before the end point in that direction, the arc runs from
            ' the start angle toward increasing angle. For example, a=10, B=50, C=90 gives start
            ' 10 and sweep 80.
            If (C1 > C2) Then
                If (C > a) Then
                    Arc.Center.X = CX
                    Arc.Center.Y = Cy
                    Arc.Radius = Rad
                    Arc.StartAngle = a
                    Arc.SweepAngle = C - a
                    ' En chooses red when true and white otherwise. This is repeated in each
                    ' branch.
                    If (En) Then
                        viewer.Image.Overlays.Default.AddArc(Arc, Rgb32Value.RedColor)
                    Else
                        viewer.Image.Overlays.Default.AddArc(Arc, Rgb32Value.WhiteColor)
                    End If
                Else
                    Arc.Center.X = CX
                    Arc.Center.Y = Cy
                    Arc.Radius = Rad
                    Arc.StartAngle = a
                    Arc.SweepAngle = C - a + 360
                    If (En) Then
                        viewer.Image.Overlays.Default.AddArc(Arc, Rgb32Value.RedColor)
                    Else
                        viewer.Image.Overlays.Default.AddArc(Arc, Rgb32Value.WhiteColor)
                    End If
                End If
            Else
                ' Otherwise the arc is drawn from the end angle up to the start angle. For
                ' example, a=10, B=200, C=90 gives start 90 and sweep 280, which covers 200.
                If (a > C) Then
                    Arc.Center.X = CX
                    Arc.Center.Y = Cy
                    Arc.Radius = Rad
                    Arc.StartAngle = C
                    Arc.SweepAngle = a - C
                    If (En) Then
                        viewer.Image.Overlays.Default.AddArc(Arc, Rgb32Value.RedColor)
                    Else
                        viewer.Image.Overlays.Default.AddArc(Arc, Rgb32Value.WhiteColor)
                    End If
                Else
                    Arc.Center.X = CX
                    Arc.Center.Y = Cy
                    Arc.Radius = Rad
                    Arc.StartAngle = C
                    Arc.SweepAngle = a - C + 360
                    If (En) Then
                        viewer.Image.Overlays.Default.AddArc(Arc, Rgb32Value.RedColor)
                    Else
                        viewer.Image.Overlays.Default.AddArc(Arc, Rgb32Value.WhiteColor)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the larger of |a| and |b|. On a tie, |a| is returned.
    ''' </summary>
    Private Shared Function Cmp(ByVal a As Double, ByVal b As Double) As Double
        If (Math.Abs(a) >= Math.Abs(b)) Then
            Cmp = Math.Abs(a)
        Else
            Cmp = Math.Abs(b)
        End If
    End Function
#End Region
End Class
End Namespace
