' Stand-in for the calibration library (Kintai.Motion.Calibrations: CaliFunction, PositionArray),
' which can't be had here. It does the small computation its callers need, on the images the
' camera stand-in draws (one round dark mark on a light table):
' - CameraDataIsOk: the image holds the mark.
' - GetCameraCaliDataDot: pairs the machine position with the mark's pixel and, from three pairs
'   on, fits the point-to-pixel map (a least-squares affine map, pixel -> X/Y in mm) and stores it
'   in CameraDataFile, the file ReadCameraData reads back.
' - Generate_PhotoPositonDot, GetRobotCaliDataDot, RobotCaliFun: poses spread over the C/A ranges,
'   the mark's table position seen at each pose (through the camera map), and per pose group the
'   mean table position found.
' Images come as a whole image file (BMP bytes) or as raw 32-bit pixels (h * w * 4 bytes).
' The files the program names by a Windows drive (D:\CalFile2.ini) are kept beside the program,
' in a folder named after the drive (D/CalFile2.ini), made when needed.
Imports System.IO

Namespace Kintai.Motion.Calibrations
    Public Class PositionArray
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public C As Double
        Public A As Double
    End Class

    Public NotInheritable Class CaliFunction
        ''' <summary>Where the camera calibration is stored (the program reads it back with ReadCameraData).</summary>
        Public Shared CameraDataFile As String = "D:\CalFile2.ini"

        ' Camera calibration pairs: machine X/Y and the mark's pixel (u, v).
        Private Shared ReadOnly CameraDots As New List(Of Double())
        ' Camera map: X = M(0)*u + M(1)*v + M(2), Y = M(3)*u + M(4)*v + M(5).
        Private Shared Map As Double()
        ' Robot calibration: pose and the table position of the mark seen there.
        Private Shared ReadOnly RobotDots As New List(Of Tuple(Of PositionArray, PointF))

        Public Shared Function CameraDataIsOk(data As Byte(), h As Integer, w As Integer) As Boolean
            Return FindMark(data, h, w).HasValue
        End Function

        Public Shared Function GetCameraCaliDataDot(pos As PositionArray, data As Byte(), h As Integer, w As Integer) As Integer
            Dim m = FindMark(data, h, w)
            If Not m.HasValue Then Return -1
            CameraDots.Add({pos.X, pos.Y, m.Value.X, m.Value.Y})
            If CameraDots.Count < 3 Then Return 0
            Dim fit = FitAffine(CameraDots)
            If fit Is Nothing Then Return 0
            Dim lines As New List(Of String) From {"[Camera]", "Points=" & CameraDots.Count}
            For i As Integer = 0 To 5
                lines.Add("M" & i & "=" & fit(i).ToString("R", Globalization.CultureInfo.InvariantCulture))
            Next
            File.WriteAllLines(LocalPath(CameraDataFile), lines)
            Map = fit
            Return 0
        End Function

        ''' <summary>0 when the file holds a camera map (now in use), -1 otherwise.</summary>
        Public Shared Function ReadCameraData(path As String) As Integer
            path = LocalPath(path)
            If Not File.Exists(path) Then Return -1
            Dim m(5) As Double, found = 0
            For Each line In File.ReadAllLines(path)
                For i As Integer = 0 To 5
                    If line.StartsWith("M" & i & "=") AndAlso Double.TryParse(line.Substring(3), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, m(i)) Then found += 1
                Next
            Next
            If found <> 6 Then Return -1
            Map = m
            RobotDots.Clear()
            Return 0
        End Function

        ''' <summary>count poses from start: X/Y/Z kept, C spread over rangeC, A over rangeA.</summary>
        Public Shared Sub Generate_PhotoPositonDot(count As Integer, axes As Integer, start As PositionArray, rings As Integer,
                                                   rangeA As Double(), rangeC As Double(), count2 As Integer, ByRef positions As PositionArray())
            ReDim positions(count - 1)
            For i As Integer = 0 To count - 1
                Dim f = If(count = 1, 0.0, i / (count - 1))
                ' A steps through rings levels; C turns through its range on each level.
                Dim ring = i Mod Math.Max(rings, 1)
                positions(i) = New PositionArray With {.X = start.X, .Y = start.Y, .Z = start.Z,
                    .C = rangeC(0) + (rangeC(1) - rangeC(0)) * f,
                    .A = rangeA(0) + (rangeA(1) - rangeA(0)) * If(rings <= 1, 0.0, ring / (rings - 1))}
            Next
        End Sub

        Public Shared Function GetRobotCaliDataDot(pos As PositionArray, data As Byte(), h As Integer, w As Integer) As Integer
            Dim m = FindMark(data, h, w)
            If Not m.HasValue OrElse Map Is Nothing Then Return -1
            Dim p = New PositionArray With {.X = pos.X, .Y = pos.Y, .Z = pos.Z, .C = pos.C, .A = pos.A}
            RobotDots.Add(Tuple.Create(p, New PointF(CSng(Map(0) * m.Value.X + Map(1) * m.Value.Y + Map(2)),
                                                        CSng(Map(3) * m.Value.X + Map(4) * m.Value.Y + Map(5)))))
            Return 0
        End Function

        ''' <summary>The poses are split into as many groups as pointX holds (in order); each
        ''' group's mean table position of the mark goes to pointX/pointY and to paramPath.</summary>
        Public Shared Function RobotCaliFun(id As Integer, paramPath As String, ByRef pointX As Double(), ByRef pointY As Double()) As Integer
            If RobotDots.Count = 0 Then Return -1
            Dim n = pointX.Length
            Dim lines As New List(Of String) From {"[Robot" & id & "]"}
            For g As Integer = 0 To n - 1
                Dim part = RobotDots.Where(Function(d, i) i * n \ RobotDots.Count = g).ToList()
                If part.Count = 0 Then part = RobotDots
                pointX(g) = part.Average(Function(d) d.Item2.X)
                pointY(g) = part.Average(Function(d) d.Item2.Y)
                lines.Add("P" & g & "=" & pointX(g).ToString("R", Globalization.CultureInfo.InvariantCulture) & "," & pointY(g).ToString("R", Globalization.CultureInfo.InvariantCulture))
            Next
            File.WriteAllLines(LocalPath(paramPath), lines)
            Return 0
        End Function

        ''' <summary>Where a file that the program names is kept: a path on a drive (C:\a\b.ini) goes
        ''' to the folder of the drive's letter beside the program (C/a/b.ini), whose folder is made.</summary>
        Private Shared Function LocalPath(path As String) As String
            Dim Drive = System.Text.RegularExpressions.Regex.Match(path, "^([A-Za-z]):[\\/](.*)$")
            If Not Drive.Success Then Return path
            Dim Local = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Drive.Groups(1).Value, Drive.Groups(2).Value.Replace("\"c, IO.Path.DirectorySeparatorChar))
            Directory.CreateDirectory(IO.Path.GetDirectoryName(Local))
            Return Local
        End Function

        ' The mark: the centroid of the dark pixels, if there are some but not too many.
        Private Shared Function FindMark(data As Byte(), h As Integer, w As Integer) As PointF?
            If data Is Nothing OrElse h <= 0 OrElse w <= 0 Then Return Nothing
            Dim gray = ToGray(data, h, w)
            If gray Is Nothing Then Return Nothing
            Dim n = 0L, sx = 0.0, sy = 0.0
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    If gray(y * w + x) < 100 Then n += 1 : sx += x : sy += y
                Next
            Next
            If n < 20 OrElse n > h * w \ 4 Then Return Nothing
            Return New PointF(CSng(sx / n), CSng(sy / n))
        End Function

        Private Shared Function ToGray(data As Byte(), h As Integer, w As Integer) As Byte()
            Dim gray(h * w - 1) As Byte
            If data.Length > 2 AndAlso data(0) = AscW("B"c) AndAlso data(1) = AscW("M"c) Then
                Using ms As New MemoryStream(data), bmp As New Bitmap(ms)
                    If bmp.Width <> w OrElse bmp.Height <> h Then Return Nothing
                    For y As Integer = 0 To h - 1
                        For x As Integer = 0 To w - 1
                            Dim c = bmp.GetPixel(x, y)
                            gray(y * w + x) = CByte((CInt(c.R) + c.G + c.B) \ 3)
                        Next
                    Next
                End Using
            ElseIf data.Length = h * w * 4 Then
                For i As Integer = 0 To h * w - 1
                    gray(i) = CByte((CInt(data(i * 4)) + data(i * 4 + 1) + data(i * 4 + 2)) \ 3)
                Next
            Else
                Return Nothing
            End If
            Return gray
        End Function

        ' Least squares X = a*u + b*v + c and Y = d*u + e*v + f over the pairs {X, Y, u, v}.
        Private Shared Function FitAffine(pairs As List(Of Double())) As Double()
            Dim n(2, 2) As Double, rx(2) As Double, ry(2) As Double
            For Each p In pairs
                Dim r = {p(2), p(3), 1.0}
                For i As Integer = 0 To 2
                    For j As Integer = 0 To 2
                        n(i, j) += r(i) * r(j)
                    Next
                    rx(i) += r(i) * p(0)
                    ry(i) += r(i) * p(1)
                Next
            Next
            Dim ax = Solve3(n, rx), ay = Solve3(n, ry)
            If ax Is Nothing OrElse ay Is Nothing Then Return Nothing
            Return {ax(0), ax(1), ax(2), ay(0), ay(1), ay(2)}
        End Function

        ' Cramer's rule; Nothing when the points lie on one line.
        Private Shared Function Solve3(m As Double(,), r As Double()) As Double()
            Dim det = Det3(m, Nothing, -1)
            If Math.Abs(det) < 0.000000001 Then Return Nothing
            Return {Det3(m, r, 0) / det, Det3(m, r, 1) / det, Det3(m, r, 2) / det}
        End Function

        Private Shared Function Det3(m As Double(,), r As Double(), col As Integer) As Double
            Dim a(2, 2) As Double
            For i As Integer = 0 To 2
                For j As Integer = 0 To 2
                    a(i, j) = If(j = col, r(i), m(i, j))
                Next
            Next
            Return a(0, 0) * (a(1, 1) * a(2, 2) - a(1, 2) * a(2, 1)) - a(0, 1) * (a(1, 0) * a(2, 2) - a(1, 2) * a(2, 0)) + a(0, 2) * (a(1, 0) * a(2, 1) - a(1, 1) * a(2, 0))
        End Function
    End Class
End Namespace
