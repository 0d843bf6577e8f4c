' Provides geometry helpers for the DJControl user control. One function returns the larger of two
' magnitudes. The other fits a circle through three image points and adds the arc that joins two
' of them, passing through the third, to the viewer's default overlay. The arc routine uses only
' its arguments and writes only to the overlay, so each call adds one more arc.
Imports Vision
Imports Module1
Imports KT_Viewer
Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.Drawing.Drawing2D
Imports Kintai.QuintinVision
Imports CSharp_DotNet
Imports Kintai.Repository
Imports Kintai.App

Namespace PLCAP
Partial Public Class DJControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Compares magnitudes, so signs are dropped; for (-3, 2) the result is 3, and a tie returns
    ''' the shared magnitude.
    ''' </summary>
    Private Function GetMaxAbs(value1 As Double, value2 As Double) As Double
        Dim result As Double
        If Math.Abs(value1) >= Math.Abs(value2) Then
            result = Math.Abs(value1)
        Else
            result = Math.Abs(value2)
        End If
        GetMaxAbs = result
    End Function

    ''' <summary>
    ''' The arc runs between firstPoint and secondPoint and passes through thirdPoint, which is the
    ''' middle argument; useRed picks red, otherwise white.
    ''' </summary>
    Private Sub DrawArcThroughPoints(viewer As ImageViewer, firstPoint As XYPosition, thirdPoint As XYPosition, secondPoint As XYPosition, Optional ByVal useRed As Boolean = True)
        Dim cArc As New ArcContour
        ' The center lies where the perpendicular bisectors of chords first-third and first-second
        ' meet; these differences and c1, c2 are the coefficients of those two linear equations.
        Dim center1X As Double = firstPoint.X - thirdPoint.X
        Dim center1Y As Double = firstPoint.Y - thirdPoint.Y
        Dim center2X As Double = firstPoint.X - secondPoint.X
        Dim center2Y As Double = firstPoint.Y - secondPoint.Y
        Dim c1 As Double = (firstPoint.X * firstPoint.X - thirdPoint.X * thirdPoint.X + (firstPoint.Y * firstPoint.Y - thirdPoint.Y * thirdPoint.Y)) / 2
        Dim c2 As Double = (firstPoint.X * firstPoint.X - secondPoint.X * secondPoint.X + (firstPoint.Y * firstPoint.Y - secondPoint.Y * secondPoint.Y)) / 2
        ' Determinant of that 2x2 system; a value near zero means the points are collinear or
        ' coincide, so no circle exists and nothing is drawn.
        Dim a As Double = center1Y * center2X - center1X * center2Y
        If Not (Math.Abs(a) > 0.001) Then
            Exit Sub
        End If
        ' Cramer's rule on the two bisector equations gives the center (XX, YY), and the radius is
        ' its distance to the first point.
        Dim XX As Double = -(center2Y * c1 - center1Y * c2) / a
        Dim YY As Double = -(center1X * c2 - center2X * c1) / a
        Dim cR As Double = Math.Sqrt(((firstPoint.X - XX) * (firstPoint.X - XX) + (firstPoint.Y - YY) * (firstPoint.Y - YY)))
        Dim sinpp1 As Double = (firstPoint.Y - YY) / cR
        Dim cospp1 As Double = (firstPoint.X - XX) / cR
        ' Clamping keeps Acos defined when rounding pushes the ratio just past ±1, at the cost of
        ' a tiny angle error near 0 and 180 degrees.
        If cospp1 >= 0.99999 Then cospp1 = 0.99999
        If cospp1 <= -0.99999 Then cospp1 = -0.99999
        ' Acos yields 0 to 180 degrees; a negative sine moves the point to 180 to 360, so all
        ' three angles share one full-turn scale.
        Dim ppFirstAngle As Double = Math.Acos(cospp1) / Math.PI * 180
        If (sinpp1 < 0) Then
            ppFirstAngle = 360 - ppFirstAngle
        End If

        Dim sinpp2 As Double = (thirdPoint.Y - YY) / cR
        Dim cospp2 As Double = (thirdPoint.X - XX) / cR
        If cospp2 >= 0.99999 Then cospp2 = 0.99999
        If cospp2 <= -0.99999 Then cospp2 = -0.99999
        Dim ppThirdAngle As Double = Math.Acos(cospp2) / Math.PI * 180
        If (sinpp2 < 0) Then
            ppThirdAngle = 360 - ppThirdAngle
        End If

        Dim sinpp3 As Double = (secondPoint.Y - YY) / cR
        Dim cospp3 As Double = (secondPoint.X - XX) / cR
        If cospp3 >= 0.99999 Then cospp3 = 0.99999
        If cospp3 <= -0.99999 Then cospp3 = -0.99999
        Dim ppSecondAngle As Double = Math.Acos(cospp3) / Math.PI * 180
        If (sinpp3 < 0) Then
            ppSecondAngle = 360 - ppSecondAngle
        End If

        ' s1 and s2 measure, in the direction of increasing angle, how far the second and third
        ' points lie from the first, wrapping through 360. For angles first 0, third 90 and second
        ' 180, s1 = 180 > s2 = 90, so the third point lies on that path and the arc starts at the
        ' first point with sweep 180.
        Dim s1 As Double = If(ppFirstAngle >= ppSecondAngle, ppSecondAngle - ppFirstAngle + 360, ppSecondAngle - ppFirstAngle)
        Dim s2 As Double = If(ppFirstAngle >= ppThirdAngle, ppThirdAngle - ppFirstAngle + 360, ppThirdAngle - ppFirstAngle)
        If s1 > s2 Then
            If (ppSecondAngle > ppFirstAngle) Then
                cArc.Center.X = XX
                cArc.Center.Y = YY
                cArc.Radius = cR
                cArc.StartAngle = ppFirstAngle
                cArc.SweepAngle = ppSecondAngle - ppFirstAngle
                If useRed = True Then
                    viewer.Image.Overlays.Default.AddArc(cArc, Rgb32Value.RedColor)
                Else
                    viewer.Image.Overlays.Default.AddArc(cArc, Rgb32Value.WhiteColor)
                End If
            Else
                ' The second angle is at or below the first, so the path wraps past 360 and the
                ' +360 keeps the sweep positive.
                cArc.Center.X = XX
                cArc.Center.Y = YY
                cArc.Radius = cR
                cArc.StartAngle = ppFirstAngle
                cArc.SweepAngle = ppSecondAngle - ppFirstAngle + 360
                If useRed = True Then
                    viewer.Image.Overlays.Default.AddArc(cArc, Rgb32Value.RedColor)
                Else
                    viewer.Image.Overlays.Default.AddArc(cArc, Rgb32Value.WhiteColor)
                End If
            End If
        Else
            ' The third point is not on the increasing path from first to second, so the arc
            ' starts at the second point and runs to the first, which does pass through it.
            If (ppFirstAngle > ppSecondAngle) Then
                cArc.Center.X = XX
                cArc.Center.Y = YY
                cArc.Radius = cR
                cArc.StartAngle = ppSecondAngle
                cArc.SweepAngle = ppFirstAngle - ppSecondAngle
                If useRed = True Then
                    viewer.Image.Overlays.Default.AddArc(cArc, Rgb32Value.RedColor)
                Else
                    viewer.Image.Overlays.Default.AddArc(cArc, Rgb32Value.WhiteColor)
                End If
            Else
                ' The first angle is at or below the second here, so adding 360 wraps the sweep to
                ' stay positive.
                cArc.Center.X = XX
                cArc.Center.Y = YY
                cArc.Radius = cR
                cArc.StartAngle = ppSecondAngle
                cArc.SweepAngle = ppFirstAngle - ppSecondAngle + 360
                If useRed = True Then
                    viewer.Image.Overlays.Default.AddArc(cArc, Rgb32Value.RedColor)
                Else
                    viewer.Image.Overlays.Default.AddArc(cArc, Rgb32Value.WhiteColor)
                End If
            End If

        End If
    End Sub

End Class
End Namespace
