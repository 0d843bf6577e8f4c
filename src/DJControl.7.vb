' Shows a taught dispensing step on the image viewer and sends it to the PLC. ShowTeachStep clears
' the viewer's ROI and picks a branch by the step's runtime type. A typical branch adds one or
' more point markers at the step position plus the jz offset, times PanelScale, and writes that
' position, scaled by 100, into PLC.DT registers after OperationAddr. It then writes a per-type
' operation code into OperationAddr itself. A separate handler sets PointsChanged when a viewer
' point is dragged, but only once LoadComp is True.
Imports Vision
Imports Kintai.App.WMX3
Imports Kintai.Core
Imports WMX3ApiCLR
Imports Kintai.Logging
Imports KT_Viewer

Namespace PLCAP
Partial Public Class DJControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Starts False and can only become True here, on the first point edit that arrives after
    ''' LoadComp is set.
    ''' </summary>
    Private PointsChanged As Boolean
#Region "示教添加"

    ''' <summary>
    ''' Ignored while LoadComp is False. Only PointChanged sets PointsChanged, and nothing here
    ''' clears it again.
    ''' </summary>
    Private Sub OnContoursChanged(e As Vision.ImageViewer, g As Vision.Contour.ContoursChangedAction)
        If LoadComp = False Then Exit Sub
        ' Only PointChanged is acted on; every other contour action falls through the Select and
        ' leaves the flag as it was.
        Select Case g
            Case Vision.Contour.ContoursChangedAction.PointChanged
                PointsChanged = True
        End Select

    End Sub

    ''' <summary>
    ''' Each branch writes its coordinate registers before the code register at OperationAddr, so
    ''' the code is the last value set. If e matches none of the types, including when it is
    ''' Nothing, the method only clears the ROI.
    ''' </summary>
    Private Sub ShowTeachStep(e As Object)
        Dim g As Dispensing.DJ_Move
        Dim h As Dispensing.DJ_Start
        Dim m As Dispensing.DJ_Line
        Dim n As Dispensing.DJ_GroupLine
        Dim o As Dispensing.DJ_Dot
        Dim r As Dispensing.DJ_Arc_Pass
        Dim s As Dispensing.DJ_Arc_Cen
        Dim t As Dispensing.DJ_Curve
        Dim u As Dispensing.DJ_Curve_End
        Dim v As Dispensing.DJ_Annular
        Dim w As Dispensing.DJ_Vision
        Dim x As Dispensing.DJ_AOI
        Dim y As Dispensing.DJ_Altimetry
        Dim z As Dispensing.DJ_AxisRun

        Dim a As XYPosition = Nothing

        Dim radius As Double
        Dim rad As Double
        ' Select Case True runs the first Case whose TypeOf test is True. Case order matters only
        ' if one step type derives from another.
        Dim b As Boolean = True
        Me.ImageViewer1.Roi.Clear()
        Select Case b
            Case TypeOf e Is Dispensing.DJ_Move
                Dim c(0) As PointContour
                Dim ede = CType(e, Dispensing.DJ_Move)
                g = ede
                c(0) = New PointContour()
                ' The marker is placed in panel pixels. For example, X = 10, jz.X = 5 and
                ' PanelScale = 2 give a marker X of (10 + 5) * 2 = 30.
                c(0).X = (g.X + jz.X) * PanelScale
                c(0).Y = (g.Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(0))
                ' Positions go to the PLC as hundredths, with no jz offset. CInt rounds halves to
                ' even, so 12.345 becomes 1234.5 and then 1234. Values beyond the Int32 range
                ' raise OverflowException. The .L writes use offsets 1, 3, 5 and so on, stepping
                ' by two.
                PLC.DT(OperationAddr + 1).L = CInt(g.X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(g.Y * 100)
                PLC.DT(OperationAddr + 5).L = CInt(g.Z * 100)
                ' Move uses code 5, and so do Line, Curve and Curve_End below. Only the
                ' coordinates differ between those cases.
                PLC.DT(OperationAddr).S = 5
            Case TypeOf e Is Dispensing.DJ_Start
                Dim f(0) As PointContour
                Dim ede = CType(e, Dispensing.DJ_Start)
                h = ede
                f(0) = New PointContour()
                f(0).X = (h.X + jz.X) * PanelScale
                f(0).Y = (h.Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(f(0))
                PLC.DT(OperationAddr + 1).L = CInt(h.X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(h.Y * 100)
                PLC.DT(OperationAddr + 5).L = CInt(h.Z * 100)
                ' Start is the only step type here that uses code 3.
                PLC.DT(OperationAddr).S = 3
            Case TypeOf e Is Dispensing.DJ_Line
                Dim c(0) As PointContour
                Dim ede = CType(e, Dispensing.DJ_Line)
                m = ede
                c(0) = New PointContour()
                c(0).X = (m.X + jz.X) * PanelScale
                c(0).Y = (m.Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(0))
                PLC.DT(OperationAddr + 1).L = CInt(m.X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(m.Y * 100)
                PLC.DT(OperationAddr + 5).L = CInt(m.Z * 100)
                PLC.DT(OperationAddr).S = 5
            Case TypeOf e Is Dispensing.DJ_GroupLine
                ' A group line needs two markers, one at the start and one at the end. Both go
                ' into the ROI in that order.
                Dim c(1) As PointContour
                Dim ede = CType(e, Dispensing.DJ_GroupLine)
                n = ede
                c(0) = New PointContour()
                c(0).X = (n.START_X + jz.X) * PanelScale
                c(0).Y = (n.START_Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(0))
                c(1) = New PointContour()
                c(1).X = (n.END_X + jz.X) * PanelScale
                c(1).Y = (n.END_Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(1))
                ' Start X, Y and Z fill offsets 1, 3 and 5, and end X, Y and Z fill offsets 7, 9
                ' and 11, before code 6 is written.
                PLC.DT(OperationAddr + 1).L = CInt(n.START_X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(n.START_Y * 100)
                PLC.DT(OperationAddr + 5).L = CInt(n.START_Z * 100)
                PLC.DT(OperationAddr + 7).L = CInt(n.END_X * 100)
                PLC.DT(OperationAddr + 9).L = CInt(n.END_Y * 100)
                PLC.DT(OperationAddr + 11).L = CInt(n.END_Z * 100)
                PLC.DT(OperationAddr).S = 6
            Case TypeOf e Is Dispensing.DJ_Dot
                Dim c(0) As PointContour
                Dim ede = CType(e, Dispensing.DJ_Dot)
                o = ede
                c(0) = New PointContour()
                c(0).X = (o.X + jz.X) * PanelScale
                c(0).Y = (o.Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(0))
                PLC.DT(OperationAddr + 1).L = CInt(o.X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(o.Y * 100)
                PLC.DT(OperationAddr + 5).L = CInt(o.Z * 100)
                ' A dot uses code 7, which the annular case below also writes.
                PLC.DT(OperationAddr).S = 7
            Case TypeOf e Is Dispensing.DJ_Arc_Pass
                ' An arc through a pass point is drawn as the pass point followed by the end
                ' point. The PLC receives them in the same order under code 13.
                Dim c(1) As PointContour
                Dim ede = CType(e, Dispensing.DJ_Arc_Pass)
                r = ede
                c(0) = New PointContour()
                c(0).X = (r.Pass_X + jz.X) * PanelScale
                c(0).Y = (r.Pass_Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(0))
                c(1) = New PointContour()
                c(1).X = (r.End_X + jz.X) * PanelScale
                c(1).Y = (r.End_Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(1))
                PLC.DT(OperationAddr + 1).L = CInt(r.Pass_X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(r.Pass_Y * 100)
                PLC.DT(OperationAddr + 5).L = CInt(r.Pass_Z * 100)
                PLC.DT(OperationAddr + 7).L = CInt(r.End_X * 100)
                PLC.DT(OperationAddr + 9).L = CInt(r.End_Y * 100)
                PLC.DT(OperationAddr + 11).L = CInt(r.End_Z * 100)
                PLC.DT(OperationAddr).S = 13
            Case TypeOf e Is Dispensing.DJ_Arc_Cen
                ' For a centre-defined arc, the markers go centre first and then end point.
                Dim c(1) As PointContour
                Dim ede = CType(e, Dispensing.DJ_Arc_Cen)
                s = ede
                c(0) = New PointContour()
                c(0).X = (s.Cen_X + jz.X) * PanelScale
                c(0).Y = (s.Cen_Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(0))
                c(1) = New PointContour()
                c(1).X = (s.End_X + jz.X) * PanelScale
                c(1).Y = (s.End_Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(1))
                ' The PLC layout reverses the marker order. The end point fills offsets 1 to 5,
                ' and the centre X and Y go to offsets 7 and 9, under code 14.
                PLC.DT(OperationAddr + 1).L = CInt(s.End_X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(s.End_Y * 100)
                PLC.DT(OperationAddr + 5).L = CInt(s.End_Z * 100)
                PLC.DT(OperationAddr + 7).L = CInt(s.Cen_X * 100)
                PLC.DT(OperationAddr + 9).L = CInt(s.Cen_Y * 100)
                PLC.DT(OperationAddr + 11).L = CInt(s.End_Z * 100)
                PLC.DT(OperationAddr).S = 14
            Case TypeOf e Is Dispensing.DJ_Curve
                Dim c(0) As PointContour
                Dim ede = CType(e, Dispensing.DJ_Curve)
                t = ede
                c(0) = New PointContour()
                c(0).X = (t.X + jz.X) * PanelScale
                c(0).Y = (t.Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(0))
                PLC.DT(OperationAddr + 1).L = CInt(t.X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(t.Y * 100)
                PLC.DT(OperationAddr + 5).L = CInt(t.Z * 100)
                PLC.DT(OperationAddr).S = 5
            Case TypeOf e Is Dispensing.DJ_Curve_End
                Dim c(0) As PointContour
                Dim ede = CType(e, Dispensing.DJ_Curve_End)
                u = ede
                c(0) = New PointContour()
                c(0).X = (u.X + jz.X) * PanelScale
                c(0).Y = (u.Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(0))
                PLC.DT(OperationAddr + 1).L = CInt(u.X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(u.Y * 100)
                PLC.DT(OperationAddr + 5).L = CInt(u.Z * 100)
                PLC.DT(OperationAddr).S = 5
            Case TypeOf e Is Dispensing.DJ_Annular
                Dim c(2) As PointContour
                Dim ede = CType(e, Dispensing.DJ_Annular)
                v = ede

                ' The annular point is built from polar values and not from an absolute X/Y; only
                ' jz is added for display. The angle is converted from degrees to radians. For
                ' example, Radius 10 with OffsetAngle 90 gives a ≈ (0, 10). A radius of zero or
                ' less puts the point at the origin.
                radius = v.Radius
                If radius > 0 Then
                    rad = v.OffsetAngle / (180 / Math.PI)
                    a.X = radius * Math.Cos(rad)
                    a.Y = radius * Math.Sin(rad)
                Else
                    a.X = 0
                    a.Y = 0
                End If
                c(0) = New PointContour()
                c(0).X = (a.X + jz.X) * PanelScale
                c(0).Y = (a.Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(0))
                ' Only this offset point reaches the PLC, with Z forced to 0 and code 7.
                PLC.DT(OperationAddr + 1).L = CInt(a.X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(a.Y * 100)
                PLC.DT(OperationAddr + 5).L = 0
                PLC.DT(OperationAddr).S = 7

                ' The inner and outer radius markers are drawn only, with no PLC writes. Both use
                ' ImageAngle, so they lie on the same ray, at distances InnerRadius and
                ' OuterRadius from the origin.
                radius = v.InnerRadius
                If radius > 0 Then
                    rad = v.ImageAngle / (180 / Math.PI)
                    a.X = radius * Math.Cos(rad)
                    a.Y = radius * Math.Sin(rad)
                Else
                    a.X = 0
                    a.Y = 0
                End If
                c(1) = New PointContour()
                c(1).X = (a.X + jz.X) * PanelScale
                c(1).Y = (a.Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(1))

                ' The variable a is reused here, so the outer point overwrites the inner one after
                ' it has been copied into c(1).
                radius = v.OuterRadius
                If radius > 0 Then
                    rad = v.ImageAngle / (180 / Math.PI)
                    a.X = radius * Math.Cos(rad)
                    a.Y = radius * Math.Sin(rad)
                Else
                    a.X = 0
                    a.Y = 0
                End If
                c(2) = New PointContour()
                c(2).X = (a.X + jz.X) * PanelScale
                c(2).Y = (a.Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(2))

            Case TypeOf e Is Dispensing.DJ_Vision
                Dim c(0) As PointContour
                Dim ede = CType(e, Dispensing.DJ_Vision)
                w = ede
                c(0) = New PointContour()
                c(0).X = (w.X + jz.X) * PanelScale
                c(0).Y = (w.Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(0))
                ' Vision, AOI and Altimetry steps send only X and Y, with offset 5 set to 0. Their
                ' codes are 20, 22 and 23.
                PLC.DT(OperationAddr + 1).L = CInt(w.X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(w.Y * 100)
                PLC.DT(OperationAddr + 5).L = 0
                PLC.DT(OperationAddr).S = 20
            Case TypeOf e Is Dispensing.DJ_AOI
                Dim c(0) As PointContour
                Dim ede = CType(e, Dispensing.DJ_AOI)
                x = ede
                c(0) = New PointContour()
                c(0).X = (x.X + jz.X) * PanelScale
                c(0).Y = (x.Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(0))
                PLC.DT(OperationAddr + 1).L = CInt(x.X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(x.Y * 100)
                PLC.DT(OperationAddr + 5).L = 0
                PLC.DT(OperationAddr).S = 22
            Case TypeOf e Is Dispensing.DJ_Altimetry
                Dim c(0) As PointContour
                Dim ede = CType(e, Dispensing.DJ_Altimetry)
                y = ede
                c(0) = New PointContour()
                c(0).X = (y.X + jz.X) * PanelScale
                c(0).Y = (y.Y + jz.Y) * PanelScale
                ImageViewer1.Roi.Add(c(0))
                PLC.DT(OperationAddr + 1).L = CInt(y.X * 100)
                PLC.DT(OperationAddr + 3).L = CInt(y.Y * 100)
                PLC.DT(OperationAddr + 5).L = 0
                PLC.DT(OperationAddr).S = 23
            ' An axis run has no position, so no marker is added and the viewer stays empty after
            ' the earlier Clear.
            Case TypeOf e Is Dispensing.DJ_AxisRun
                Dim ede = CType(e, Dispensing.DJ_AxisRun)
                z = ede
                ' Distance, Speed and Acc are scaled by 100 like the coordinates. Mode passes
                ' through CUShort, which throws for values outside 0 to 65535. Num is written as
                ' it is, with no scaling, and code 18 follows last.
                PLC.DT(OperationAddr + 1).L = CInt(z.Distance * 100)
                PLC.DT(OperationAddr + 3).L = CInt(z.Speed * 100)
                PLC.DT(OperationAddr + 5).L = CInt(z.Acc * 100)
                PLC.DT(OperationAddr + 7).L = CUShort(z.Mode)
                PLC.DT(OperationAddr + 9).L = z.Num
                PLC.DT(OperationAddr).S = 18
        End Select
    End Sub
#End Region
End Class
End Namespace
