Imports System.Runtime.InteropServices
Imports Kintai.Motion.Calibrations

Namespace PLCAP
''' <summary>
''' The members of CalibrationForm that its other parts call and that no file declares: the height
''' probe task, the guards and folders of the screen, the image bytes of a capture, and the camera
''' calibration's point list (CameraCaliView) and current-point highlight
''' (CameraCaliJob.HighlightCurrent).
''' </summary>
Partial Public Class CalibrationForm

    ''' <summary>The scene files' folder (Open/Save scene).</summary>
    Private ReadOnly RecipeOpenDirectory As String = Sys_Dir

    ''' <summary>Caption of the altimeter points' root node: the screen's own caption.</summary>
    Private ReadOnly Property CalailFrom As String
        Get
            Return Text
        End Get
    End Property

    ''' <summary>Motion and capture are allowed while the soft-PLC and the motion controller run.</summary>
    Private Function PlcEnabled() As Boolean
        Return PLCRun
    End Function

    ''' <summary>Locks (False) or frees (True) the screen's controls around a height probe.</summary>
    Private Sub ObjectSizeCheck(enabled As Boolean)
        SetControlsEnabled(enabled)
    End Sub

    ''' <summary>The height probe: Z goes down by H until the probe input stops it (ZTouchJob).</summary>
    Private Function CalibrationTask(H As Double, Input As Wmx_X, X As Wmx_Axis, Y As Wmx_Axis, Z As Wmx_Axis, C As Wmx_Axis, A As Wmx_Axis) As Boolean
        Dim job As New ZTouchJob(Nothing)
        job.Distance = H
        job.CaliForm = Me
        Return job.Run()
    End Function

    ''' <summary>The image's pixels as bytes, 4 per pixel (32-bit ARGB), row after row.</summary>
    Private Function PtrToBytes(bmp As Bitmap) As Byte()
        Dim data = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
        Try
            Dim bytes(bmp.Width * bmp.Height * 4 - 1) As Byte
            For y As Integer = 0 To bmp.Height - 1
                Marshal.Copy(data.Scan0 + y * data.Stride, bytes, y * bmp.Width * 4, bmp.Width * 4)
            Next
            Return bytes
        Finally
            bmp.UnlockBits(data)
        End Try
    End Function

    ''' <summary>The camera calibration's points: ReadPoints (on the UI thread) reads them from
    ''' TreeView1, ShowProgress shows the progress.</summary>
    Friend NotInheritable Class CameraCaliView
        Public Job As CameraCaliJob
        Public Positions As List(Of PositionArray)

        Public Sub New(other As CameraCaliView)
            If other IsNot Nothing Then
                Job = other.Job
                Positions = other.Positions
            End If
        End Sub

        Public Sub ReadPoints()
            For Each node As TreeNode In Job.CaliForm.TreeView1.Nodes(0).Nodes
                Dim ArrayIns = node.Text.Split()
                Positions.Add(New PositionArray With {.X = CType(ArrayIns(0).Remove(0, 2), Double), .Y = CType(ArrayIns(1).Remove(0, 2), Double),
                       .Z = CType(ArrayIns(2).Remove(0, 2), Double), .C = CType(ArrayIns(3).Remove(0, 2), Double), .A = CType(ArrayIns(4).Remove(0, 2), Double)})
            Next
            Job.CaliForm.Photo_Process.Text = "0/" & Positions.Count
        End Sub

        Public Sub ShowProgress()
            Job.CaliForm.Photo_Process.Text = Job.Index + 1 & "/" & Positions.Count
        End Sub
    End Class

    Partial Friend NotInheritable Class CameraCaliJob
        ''' <summary>Marks the current point (Index) green in TreeView1.</summary>
        Public Sub HighlightCurrent()
            For i As Integer = 0 To CaliForm.TreeView1.Nodes(0).Nodes.Count - 1
                CaliForm.TreeView1.Nodes(0).Nodes(i).BackColor = If(i = Index, Color.Green, SystemColors.Control)
            Next
        End Sub
    End Class
End Class
End Namespace
