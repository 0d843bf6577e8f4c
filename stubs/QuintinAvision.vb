' Stand-in for the QuintinAvision camera library (the camera image control and the camera capture),
' which can't be had here.
' - C_NdividualImage: a plain control that shows an image (hWindow_Final1.Image) with a caption
'   (TextStr, or DefaultText while TextStr is empty) and raises the HALCON-style mouse events in
'   image pixel coordinates. While shown, it shows the live image of the camera that TextStr
'   names by its number from 1 ("Cam1", "1": the first camera of the last VisionCameras made).
' - VisionCameras: the camera capture (PLC.Cam.cloneobject.visionOperates(i).CaptureImage(bmp)).
'   The camera is a device: each VisionOperate hands back a drawn test pattern, a 640 x 480 image of
'   the table seen from above: a grid and one round dark mark at the table origin. The camera rides
'   on the gantry: where the mark appears follows axes 0 (X) and 1 (Y) of the simulated WMX3
'   controller (WMX3ApiCLR.vb), in mm, and the pixel size (Ratio, in µm); image X and Y run along
'   table X and Y.
Imports HalconDotNet

Namespace QuintinAvision
    Public Enum IsVision
        IsNothing
        _10_20
    End Enum

    ''' <summary>The camera image control: a caption over an image window.</summary>
    Public Class C_NdividualImage
        Inherits UserControl

        Public ReadOnly hWindow_Final1 As New HWindow_Final
        Private ReadOnly Caption As New Label
        Private _TextStr As String = ""
        Private _DefaultText As String = ""
        Private WithEvents Live As New Timer With {.Interval = 200, .Enabled = True}

        Public Property ControlVision As IsVision

        Public Sub New()
            Caption.Dock = DockStyle.Top
            Caption.Height = 20
            Caption.TextAlign = ContentAlignment.MiddleLeft
            hWindow_Final1.Dock = DockStyle.Fill
            Controls.Add(hWindow_Final1)
            Controls.Add(Caption)
        End Sub

        ' While shown, the named camera's image is captured anew.
        Private Sub Live_Tick(sender As Object, e As EventArgs) Handles Live.Tick
            Dim Digits = System.Text.RegularExpressions.Regex.Match(_TextStr, "\d+$")
            Dim Cameras = VisionCameras.Last
            If Not Visible OrElse Not Digits.Success OrElse Cameras Is Nothing Then Return
            Dim n = CInt(Digits.Value) - 1
            If n < 0 OrElse n >= Cameras.cloneobject.visionOperates.Count Then Return
            Dim bmp As Bitmap = Nothing
            Cameras.cloneobject.visionOperates(n).CaptureImage(bmp)
            Dim Old = hWindow_Final1.Image
            hWindow_Final1.Image = bmp
            Old?.Dispose()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Live.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Public Property DefaultText As String
            Get
                Return _DefaultText
            End Get
            Set(value As String)
                _DefaultText = If(value, "")
                ShowCaption()
            End Set
        End Property

        Public Property TextStr As String
            Get
                Return _TextStr
            End Get
            Set(value As String)
                _TextStr = If(value, "")
                ShowCaption()
            End Set
        End Property

        Private Sub ShowCaption()
            Caption.Text = If(_TextStr = "", _DefaultText, _TextStr)
        End Sub
    End Class

    ''' <summary>The image window: shows Image fitted to the window and raises a double-click in
    ''' image coordinates.</summary>
    Public Class HWindow_Final
        Inherits UserControl

        Public ReadOnly hWindowControl As New HWindowControl
        Public Event HDoubleclick As HMouseEventHandler

        Public Sub New()
            hWindowControl.Dock = DockStyle.Fill
            Controls.Add(hWindowControl)
            AddHandler hWindowControl.MouseDoubleClick,
                Sub(s, e) RaiseEvent HDoubleclick(Me, hWindowControl.ToImage(e))
        End Sub

        Public Property Image As Image
            Get
                Return hWindowControl.Image
            End Get
            Set(value As Image)
                hWindowControl.Image = value
            End Set
        End Property
    End Class

    ''' <summary>The drawing surface: paints the image and raises the mouse events with the image
    ''' pixel under the mouse.</summary>
    Public Class HWindowControl
        Inherits Control

        Private _Image As Image
        Public Event HMouseMove As HMouseEventHandler
        Public Event HMouseDown As HMouseEventHandler
        Public Event HMouseUp As HMouseEventHandler

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.Black
        End Sub

        Public Property Image As Image
            Get
                Return _Image
            End Get
            Set(value As Image)
                _Image = value
                Invalidate()
            End Set
        End Property

        ' The rectangle the image is drawn in: as large as fits, aspect kept, centred.
        Private Function ImageRect() As RectangleF
            If _Image Is Nothing OrElse ClientSize.Width = 0 OrElse ClientSize.Height = 0 Then Return RectangleF.Empty
            Dim scale = Math.Min(ClientSize.Width / _Image.Width, ClientSize.Height / _Image.Height)
            Dim w = CSng(_Image.Width * scale), h = CSng(_Image.Height * scale)
            Return New RectangleF((ClientSize.Width - w) / 2, (ClientSize.Height - h) / 2, w, h)
        End Function

        Friend Function ToImage(e As MouseEventArgs) As HMouseEventArgs
            Dim r = ImageRect()
            If r.Width = 0 Then Return New HMouseEventArgs(e.X, e.Y, e.Button)
            Return New HMouseEventArgs((e.X - r.X) * _Image.Width / r.Width, (e.Y - r.Y) * _Image.Height / r.Height, e.Button)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _Image IsNot Nothing Then e.Graphics.DrawImage(_Image, ImageRect())
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            RaiseEvent HMouseMove(Me, ToImage(e))
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            RaiseEvent HMouseDown(Me, ToImage(e))
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            RaiseEvent HMouseUp(Me, ToImage(e))
        End Sub
    End Class

    ''' <summary>The cameras (PLC.Cam): cloneobject.visionOperates(i) is camera i.</summary>
    Public Class VisionCameras
        Public ReadOnly cloneobject As New VisionClone
        ''' <summary>The cameras made last, which the image controls show.</summary>
        Friend Shared Last As VisionCameras

        Public Sub New(count As Integer)
            Last = Me
            For i As Integer = 0 To count - 1
                cloneobject.visionOperates.Add(New VisionOperate)
            Next
        End Sub
    End Class

    Public Class VisionClone
        Public ReadOnly visionOperates As New List(Of VisionOperate)
    End Class

    ''' <summary>One camera: CaptureImage hands back the image it sees now.</summary>
    Public Class VisionOperate
        Public Const ImageWidth As Integer = 640
        Public Const ImageHeight As Integer = 480
        Public Const MarkRadius As Integer = 20

        ''' <summary>Size of one pixel on the table, in µm.</summary>
        Public Property Ratio As Double = 10

        Public Sub CaptureImage(ByRef bmp As Bitmap)
            Dim Gantry = WMX3ApiCLR.SimEngine.Instance.Axes
            Dim p As New PointF(CSng(Gantry(0).Position), CSng(Gantry(1).Position))
            ' The table origin's mark, seen from the camera: the table moves opposite to the camera.
            Dim mx = ImageWidth / 2 - p.X * 1000 / Ratio
            Dim my = ImageHeight / 2 - p.Y * 1000 / Ratio
            bmp = New Bitmap(ImageWidth, ImageHeight)
            Using g = Graphics.FromImage(bmp), pen As New Pen(Color.LightGray)
                g.Clear(Color.White)
                For x As Integer = 0 To ImageWidth Step 40
                    g.DrawLine(pen, x, 0, x, ImageHeight)
                Next
                For y As Integer = 0 To ImageHeight Step 40
                    g.DrawLine(pen, 0, y, ImageWidth, y)
                Next
                g.FillEllipse(Brushes.Black, CSng(mx - MarkRadius), CSng(my - MarkRadius), MarkRadius * 2, MarkRadius * 2)
            End Using
        End Sub
    End Class
End Namespace
