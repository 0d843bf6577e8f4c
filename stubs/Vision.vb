' Stand-in for the vendor's "Vision" library (an image viewer control in the style of NI Vision:
' an image with overlays, ROI contours, zoom and pan). Only the members that the program calls:
' the viewer draws its image and overlays, lets the user drag ROI points, and raises the
' ImageMouseDown/Up, RoiChanged and ImageZoomed events that the program handles.
Imports System.Drawing.Drawing2D

Namespace Vision

    Public Module Module1
        Public Enum ImageType
            Gray
            Rgb32
        End Enum

        ''' <summary>An overlay colour.</summary>
        Public Class Rgb32Value
            Public ReadOnly Color As Color
            Public Sub New(c As Color)
                Color = c
            End Sub
            Public Shared ReadOnly Property BlackColor As New Rgb32Value(Drawing.Color.Black)
            Public Shared ReadOnly Property BlueColor As New Rgb32Value(Drawing.Color.Blue)
            Public Shared ReadOnly Property WhiteColor As New Rgb32Value(Drawing.Color.White)
            Public Shared ReadOnly Property RedColor As New Rgb32Value(Drawing.Color.Red)
            Public Shared ReadOnly Property YellowColor As New Rgb32Value(Drawing.Color.Yellow)
            Public Shared ReadOnly Property GreenColor As New Rgb32Value(Drawing.Color.Lime)
        End Class
    End Module

    Public Structure PointContour
        Public Enum PointSymbolType
            Point
            Plus
            Cross
        End Enum
        Public X As Double
        Public Y As Double
        Public Symbol As PointSymbolType
        Public Sub New(x As Double, y As Double, Optional symbol As PointSymbolType = PointSymbolType.Point)
            Me.X = x : Me.Y = y : Me.Symbol = symbol
        End Sub
    End Structure

    Public Class LineContour
        Public Start As PointContour
        Public [End] As PointContour
    End Class

    Public Class OvalContour
        Public Center As PointContour
        Public Radius As Double
    End Class

    Public Class ArcContour
        Public Center As PointContour
        Public Radius As Double
        Public StartAngle As Double
        Public SweepAngle As Double
    End Class

    Public Class RectangleContour
        Public Left, Top, Width, Height As Double
        Public Sub New(left As Double, top As Double, width As Double, height As Double)
            Me.Left = left : Me.Top = top : Me.Width = width : Me.Height = height
        End Sub
    End Class

    ''' <summary>One ROI element of the viewer.</summary>
    Public Class Contour
        Public Enum ContourType
            Point
            Line
            Rectangle
            Oval
        End Enum
        Public Enum ContoursChangedAction
            AddedElementContour
            RemovedElementContour
            ModifiedElementContour
            MovedElementContour
            PointChanged
        End Enum
        Public ReadOnly Property Type As ContourType
        Public Property Shape As Object
        Public Sub New(type As ContourType, shape As Object)
            Me.Type = type : Me.Shape = shape
        End Sub
    End Class

    ''' <summary>The viewer's ROI: a list of contours that raises the viewer's RoiChanged.</summary>
    Public Class Roi
        Private ReadOnly Items As New List(Of Contour)
        Private ReadOnly Owner As ImageViewer
        Friend Sub New(owner As ImageViewer)
            Me.Owner = owner
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Contour
            Get
                Return Items(index)
            End Get
        End Property
        Public Sub Clear()
            If Items.Count = 0 Then Return
            Items.Clear()
            Owner.RaiseRoiChanged(Contour.ContoursChangedAction.RemovedElementContour)
        End Sub
        Public Sub Add(point As PointContour)
            Items.Add(New Contour(Contour.ContourType.Point, point))
            Owner.RaiseRoiChanged(Contour.ContoursChangedAction.AddedElementContour)
        End Sub
        Friend Sub Move(index As Integer, point As PointContour)
            Items(index).Shape = point
            Owner.RaiseRoiChanged(Contour.ContoursChangedAction.MovedElementContour)
        End Sub
    End Class

    ''' <summary>A set of shapes drawn over the image.</summary>
    Public Class Overlay
        Public Enum DrawingMode
            Transparent
            Opaque
        End Enum
        Friend ReadOnly Shapes As New List(Of Action(Of Graphics))
        Friend Changed As Action

        Private Sub Add(draw As Action(Of Graphics))
            Shapes.Add(draw)
            Changed?.Invoke()
        End Sub
        Public Sub Clear()
            Shapes.Clear()
            Changed?.Invoke()
        End Sub
        Public Sub AddRectangle(r As RectangleContour, c As Rgb32Value, Optional mode As DrawingMode = DrawingMode.Transparent)
            Add(Sub(g)
                    Dim rc As New RectangleF(CSng(r.Left), CSng(r.Top), CSng(r.Width), CSng(r.Height))
                    If mode = DrawingMode.Opaque Then
                        Using b As New SolidBrush(c.Color) : g.FillRectangle(b, rc) : End Using
                    Else
                        Using p As New Pen(c.Color, 0) : g.DrawRectangle(p, rc.X, rc.Y, rc.Width, rc.Height) : End Using
                    End If
                End Sub)
        End Sub
        Public Sub AddLine(l As LineContour, c As Rgb32Value)
            Dim s = l.Start, e = l.End
            Add(Sub(g)
                    Using p As New Pen(c.Color, 0) : g.DrawLine(p, CSng(s.X), CSng(s.Y), CSng(e.X), CSng(e.Y)) : End Using
                End Sub)
        End Sub
        Public Sub AddOval(o As OvalContour, c As Rgb32Value, Optional mode As DrawingMode = DrawingMode.Transparent)
            Dim ce = o.Center, r = o.Radius
            Add(Sub(g)
                    Dim rc As New RectangleF(CSng(ce.X - r), CSng(ce.Y - r), CSng(2 * r), CSng(2 * r))
                    If mode = DrawingMode.Opaque Then
                        Using b As New SolidBrush(c.Color) : g.FillEllipse(b, rc) : End Using
                    Else
                        Using p As New Pen(c.Color, 0) : g.DrawEllipse(p, rc) : End Using
                    End If
                End Sub)
        End Sub
        Public Sub AddArc(a As ArcContour, c As Rgb32Value)
            Dim ce = a.Center, r = a.Radius, st = a.StartAngle, sw = a.SweepAngle
            Add(Sub(g)
                    If r <= 0 Then Return
                    Using p As New Pen(c.Color, 0)
                        g.DrawArc(p, CSng(ce.X - r), CSng(ce.Y - r), CSng(2 * r), CSng(2 * r), CSng(st), CSng(sw))
                    End Using
                End Sub)
        End Sub
        Public Sub AddCurve(points As PointContour(), c As Rgb32Value)
            Dim pts = ToPoints(points)
            Add(Sub(g)
                    If pts.Length < 2 Then Return
                    Using p As New Pen(c.Color, 0) : g.DrawCurve(p, pts) : End Using
                End Sub)
        End Sub
        Public Sub AddPolyline(points As PointContour(), c As Rgb32Value)
            Dim pts = ToPoints(points)
            Add(Sub(g)
                    If pts.Length < 2 Then Return
                    Using p As New Pen(c.Color, 0) : g.DrawLines(p, pts) : End Using
                End Sub)
        End Sub
        ''' <summary>
        ''' The symbol argument is ignored in this stub: every point is drawn as a plus of 5 pixels
        ''' each way, while a real overlay draws the symbol chosen.
        ''' </summary>
        Public Sub AddPoint(pt As PointContour, c As Rgb32Value, symbol As PointContour.PointSymbolType)
            Add(Sub(g)
                    Using p As New Pen(c.Color, 0)
                        g.DrawLine(p, CSng(pt.X - 5), CSng(pt.Y), CSng(pt.X + 5), CSng(pt.Y))
                        g.DrawLine(p, CSng(pt.X), CSng(pt.Y - 5), CSng(pt.X), CSng(pt.Y + 5))
                    End Using
                End Sub)
        End Sub
        Private Shared Function ToPoints(points As PointContour()) As PointF()
            Return points.Select(Function(q) New PointF(CSng(q.X), CSng(q.Y))).ToArray()
        End Function
    End Class

    Public Class OverlayCollection
        Public ReadOnly Property [Default] As New Overlay
    End Class

    ''' <summary>An image: its size and the overlays drawn on it.</summary>
    Public Class VisionImage
        Implements IDisposable
        Public Property MaskOffset As PointContour
        Public Property Type As ImageType
        Public ReadOnly Property Width As Integer
        Public ReadOnly Property Height As Integer
        Public ReadOnly Property Overlays As New OverlayCollection
        Friend Resized As Action

        Public Sub SetSize(width As Integer, height As Integer)
            _Width = Math.Max(0, width) : _Height = Math.Max(0, height)
            Resized?.Invoke()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Overlays.Default.Shapes.Clear()
        End Sub
    End Class

    ''' <summary>Shows a VisionImage with its overlays and ROI points; zoom, pan and point dragging.</summary>
    Public Class ImageViewer
        Inherits Control

        Public Enum ViewerTools
            Pointer
            Pan
            ROICreate
            ZoomIn
            ZoomOut
        End Enum

        Public Event ImageMouseDown(sender As Object, e As MouseEventArgs)
        Public Event ImageMouseUp(sender As Object, e As MouseEventArgs)
        Public Event RoiChanged(sender As Object, e As Contour.ContoursChangedAction)
        Public Event ImageZoomed(sender As Object, zoom As Double)

        Public Property ActiveTool As ViewerTools = ViewerTools.Pointer
        Public Property LimitMinZoom As Boolean = True
        Public Property OverlayAutoDel As Boolean
        ''' <summary>
        ''' Stored but never read in this stub, so no image information is shown, unlike a real
        ''' viewer.
        ''' </summary>
        Public Property ShowImageInfo As Boolean
        Public ReadOnly Property Roi As Roi

        Private _Image As VisionImage
        Private _Zoom As Double = 1
        Private _ZoomToFit As Boolean
        Private PanOffset As PointF
        Private DragIndex As Integer = -1
        Private DragFrom As Point

        Public Sub New()
            Roi = New Roi(Me)
            DoubleBuffered = True
            Image = New VisionImage
        End Sub

        Public Property Image As VisionImage
            Get
                Return _Image
            End Get
            Set(value As VisionImage)
                _Image = value
                If value IsNot Nothing Then
                    value.Overlays.Default.Changed = AddressOf Invalidate
                    value.Resized = AddressOf FitIfAsked
                End If
                FitIfAsked()
            End Set
        End Property

        Public Property Zoom As Double
            Get
                Return _Zoom
            End Get
            Set(value As Double)
                If LimitMinZoom AndAlso value < 0.01 Then value = 0.01
                If value <= 0 Then value = 0.01
                _ZoomToFit = False
                SetZoom(value)
            End Set
        End Property

        ''' <summary>The zoom that shows the whole image in the control.</summary>
        Public ReadOnly Property ZoomToFitZoom As Double
            Get
                If _Image Is Nothing OrElse _Image.Width = 0 OrElse _Image.Height = 0 OrElse ClientSize.Width = 0 OrElse ClientSize.Height = 0 Then Return 1
                Return Math.Min(ClientSize.Width / _Image.Width, ClientSize.Height / _Image.Height)
            End Get
        End Property

        Public Property ZoomToFit As Boolean
            Get
                Return _ZoomToFit
            End Get
            Set(value As Boolean)
                _ZoomToFit = value
                FitIfAsked()
            End Set
        End Property

        Private Sub SetZoom(value As Double)
            Dim changed As Boolean = value <> _Zoom
            _Zoom = value
            PanOffset = PointF.Empty
            Invalidate()
            If changed Then RaiseEvent ImageZoomed(Me, _Zoom)
        End Sub

        Private Sub FitIfAsked()
            If _ZoomToFit Then SetZoom(ZoomToFitZoom)
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            FitIfAsked()
        End Sub

        Friend Sub RaiseRoiChanged(action As Contour.ContoursChangedAction)
            Invalidate()
            RaiseEvent RoiChanged(Me, action)
        End Sub

        ''' <summary>Image pixel under a point of the control.</summary>
        Private Function ToImage(p As Point) As PointF
            Return New PointF(CSng((p.X - PanOffset.X) / _Zoom), CSng((p.Y - PanOffset.Y) / _Zoom))
        End Function

        ''' <summary>
        ''' VisionImage here holds no pixels, so the viewer clears the image area to black and draws
        ''' only the overlays and ROI points on it; a real image viewer shows the image's pixels
        ''' under the overlays.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _Image Is Nothing Then Return
            Dim g = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.TranslateTransform(PanOffset.X, PanOffset.Y)
            g.ScaleTransform(CSng(_Zoom), CSng(_Zoom))
            g.SetClip(New RectangleF(0, 0, _Image.Width, _Image.Height))
            g.Clear(Color.Black)
            For Each draw In _Image.Overlays.Default.Shapes.ToArray()
                draw(g)
            Next
            g.ResetClip()
            g.ResetTransform()
            For i As Integer = 0 To Roi.Count - 1
                If Roi(i).Type <> Contour.ContourType.Point Then Continue For
                Dim pt As PointContour = Roi(i).Shape
                Dim x = CSng(pt.X * _Zoom + PanOffset.X), y = CSng(pt.Y * _Zoom + PanOffset.Y)
                Using p As New Pen(Color.Lime, 2)
                    g.DrawRectangle(p, x - 4, y - 4, 8, 8)
                End Using
            Next
        End Sub

        ''' <summary>
        ''' Only point dragging and panning act here; the ZoomIn, ZoomOut and ROICreate tools behave
        ''' like Pointer in this stub, whereas a real viewer zooms or starts a new contour when
        ''' clicked with them.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            DragIndex = -1
            DragFrom = e.Location
            If e.Button = MouseButtons.Left AndAlso ActiveTool <> ViewerTools.Pan Then
                For i As Integer = Roi.Count - 1 To 0 Step -1
                    If Roi(i).Type <> Contour.ContourType.Point Then Continue For
                    Dim pt As PointContour = Roi(i).Shape
                    If Math.Abs(pt.X * _Zoom + PanOffset.X - e.X) <= 6 AndAlso Math.Abs(pt.Y * _Zoom + PanOffset.Y - e.Y) <= 6 Then
                        DragIndex = i
                        Exit For
                    End If
                Next
            End If
            RaiseEvent ImageMouseDown(Me, ImageArgs(e))
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If DragIndex >= 0 AndAlso e.Button = MouseButtons.Left Then
                Dim p = ToImage(e.Location)
                Dim old As PointContour = Roi(DragIndex).Shape
                Roi.Move(DragIndex, New PointContour(p.X, p.Y, old.Symbol))
            ElseIf e.Button <> MouseButtons.None AndAlso (ActiveTool = ViewerTools.Pan OrElse e.Button = MouseButtons.Right) Then
                PanOffset = New PointF(PanOffset.X + e.X - DragFrom.X, PanOffset.Y + e.Y - DragFrom.Y)
                DragFrom = e.Location
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            DragIndex = -1
            RaiseEvent ImageMouseUp(Me, ImageArgs(e))
        End Sub

        Private Function ImageArgs(e As MouseEventArgs) As MouseEventArgs
            Dim p = ToImage(e.Location)
            Return New MouseEventArgs(e.Button, e.Clicks, CInt(p.X), CInt(p.Y), e.Delta)
        End Function
    End Class

End Namespace
