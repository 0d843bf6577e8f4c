' Runs camera and robot calibration from the form by moving five axes (X, Y, Z, C, A) through a
' series of points and collecting one image and the measured axis positions at each point. Each
' button handler disables the controls and starts a job's Run on a thread-pool task. It awaits the
' task, clears the tree highlighting, re-enables the controls and reports the result. The jobs
' move with Line5, poll the axes until they are in position, capture through the camera object and
' pass the BMP bytes to CaliFunction. They update the UI only through synchronous Invoke calls.
' The form fields StopRequested and CameraCalibrated are shared between the UI thread and the job
' threads, and robot data collection is refused until a camera run has finished. ZTouchJob
' separately moves Z under a hardware I/O event that stops the axis when the sensor bit trips.
Imports Kintai.Core
Imports Kintai.App
Imports Kintai.Motion.Calibrations
Imports Kintai.VisionCore
Imports Microsoft.Win32
Imports System.IO.Ports
Imports WMX3ApiCLR
Imports System.Threading
Imports Kintai.Repository
Imports Kintai.QuintinVision


Namespace PLCAP
Partial Public Class CalibrationForm
    Inherits PLCForm

    ''' <summary>
    ''' Kept as fields so the click handlers can inspect IsFaulted and Result after the await.
    ''' </summary>
    Private CameraCaliTask As Task(Of Boolean)
    Private RobotCaliTask As Task(Of Boolean)

    ''' <summary>
    ''' Written on the worker thread by CameraCaliJob.Run and read on the UI thread by
    ''' CollectionData_Click.
    ''' </summary>
    Private CameraCalibrated As Boolean
    ''' <summary>
    ''' Set only by CalibrationStop_Click and polled by the job loops once per point, before that
    ''' point's move, so a move already started still finishes. Each job clears it at start, so a
    ''' click made before a run begins is discarded.
    ''' </summary>
    Private StopRequested As Boolean


    Private Async Sub CollectionData_Click(sender As Object, e As EventArgs) Handles CollectionData.Click
        Dim job As New RobotCaliJob(Nothing)
        job.CaliForm = Me
        ' New Double(11) gives indices 0 to 11, which matches the 0 To 11 loop in RobotCaliJob.Run
        ' that reads twelve values from each array.
        job.PointX = New Double(11) {}
        job.PointY = New Double(11) {}

        ' RobotCaliJob.Run appends the twelve formatted X/Y pairs to this string after the
        ' calculation.
        job.ResultText = "C:\Temp\cal_" & ObjectId & ".bmp"


        ' Robot calibration needs a finished camera calibration in this form instance.
        ' CameraCalibrated is set only at the end of a successful CameraCaliJob.Run.
        If CameraCalibrated = False Then
            MsgBox("标定完成后才可以获取标定数据")
            Return
        End If

        ' Disabling before the task starts keeps the user from starting a second job or pressing
        ' the jog controls while the worker moves the axes; CalibrationStop is not in the list and
        ' stays usable.
        SetControlsEnabled(False)

        TabControl2.SelectedIndex = 2
        ' Run executes on the thread pool, so the UI thread stays free to service the Invoke calls
        ' the job makes; without that, each Invoke would block.
        RobotCaliTask = Task.Run(Of Boolean)(AddressOf job.Run)
        Try
            ' The empty Catch swallows a job exception so that the cleanup below always runs; the
            ' fault is seen afterwards through IsFaulted.
            Await RobotCaliTask
        Catch
        End Try
        ''FOR回原点复位树目录颜色
        For FOR_ROOT_NUM_TV As Integer = 0 To TreeView3.Nodes(0).Nodes.Count - 1
            ' A run that stops or fails part way leaves one node green from HighlightCurrent, so
            ' every child is reset to the normal control colour here.
            If TreeView3.Nodes(0).Nodes(FOR_ROOT_NUM_TV).BackColor <> SystemColors.Control Then
                TreeView3.Nodes(0).Nodes(FOR_ROOT_NUM_TV).BackColor = SystemColors.Control
            End If
        Next
        ' The Async Sub resumes on the WinForms context after Await, so the controls are touched
        ' from the UI thread.
        SetControlsEnabled(True)

        ' IsFaulted is tested first with AndAlso because reading Result on a faulted task would
        ' throw again.
        If Not RobotCaliTask.IsFaulted AndAlso RobotCaliTask.Result = True Then
            MsgBox("标定完成")
        Else
            MsgBox("标定失败,请确认标定点的选取及数据的移动状态是否正常.")
        End If
    End Sub

    ''' <summary>
    ''' Same flow as CollectionData_Click but with CameraCaliJob, and it has no CameraCalibrated
    ''' precondition.
    ''' </summary>
    Private Async Sub CameraCalibration_Click(sender As Object, e As EventArgs) Handles CameraCalibration.Click
        Dim job As New CameraCaliJob(Nothing)
        job.CaliForm = Me

        ' Requires TreeView1 to have a root node; with no child points under it, the handler
        ' returns before disabling anything.
        If TreeView1.Nodes(0).Nodes.Count = 0 Then
            Return
        End If

        SetControlsEnabled(False)

        ' The camera run shows tab 0, and the robot run shows tab 2.
        TabControl2.SelectedIndex = 0
        CameraCaliTask = Task.Run(Of Boolean)(AddressOf job.Run)
        Try
            Await CameraCaliTask
        Catch
        End Try

        For FOR_ROOT_NUM_TV As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
            If TreeView1.Nodes(0).Nodes(FOR_ROOT_NUM_TV).BackColor <> SystemColors.Control Then
                TreeView1.Nodes(0).Nodes(FOR_ROOT_NUM_TV).BackColor = SystemColors.Control
            End If
        Next
        SetControlsEnabled(True)

        If Not CameraCaliTask.IsFaulted AndAlso CameraCaliTask.Result = True Then
            MsgBox("")
        Else
            MsgBox("")
        End If
    End Sub

    ''' <summary>
    ''' Only raises the flag; no axis is stopped here, and the job returns False at the top of its
    ''' next point.
    ''' </summary>
    Private Sub CalibrationStop_Click(sender As Object, e As EventArgs) Handles CalibrationStop.Click
        StopRequested = True
    End Sub


    ''' <summary>
    ''' Starts one point-to-point move and returns without waiting. It returns False, with nothing
    ''' commanded, when the PLC is not running, the servo is off or the axis is not CommandReady,
    ''' and it throws for Vel &lt;= 0. True means only that these checks passed: the controller's
    ''' result code goes to ErrProcess and is not part of the return value.
    ''' </summary>
    Private Function PMove(ByRef Axis As Wmx_Axis,
                           Vel As Double,
                           TargetPos As Double,
                           Acc As Double,
                           Optional Posi_Mode As Module1.Posi_Mode = Module1.Posi_Mode.绝对) As Boolean

        ' Or evaluates both operands; either condition alone makes the method return False.
        If PLC.PLCRun = False Or Axis.Servo_On = False Then
            Return False
        End If

        If Vel <= 0 Then
            Throw New ArgumentException("速度必须大于零")
        End If

        If Wmx_Axis.AxisStatus.AxesStatus(Axis.Num).CommandReady = False Then
            Return False
        End If

        ' The acceleration is stored on the axis object, so later calls that pass Axis.Acc, as
        ' ZTouchJob does, reuse this value.
        Axis.Acc = Acc

        Dim rslt As Integer

        ' Both branches build the same profile. For the absolute mode, StartPos treats Target as a
        ' position; for the relative mode, StartMov treats it as a distance from the current
        ' position. Any other enum value skips both branches and still returns True.
        Select Case Posi_Mode
            Case Module1.Posi_Mode.绝对
                Dim param As New WMX3ApiCLR.Motion.PosCommand
                param.Axis = Axis.Num
                param.Profile.Type = Axis.ProfileType
                param.Profile.Acc = Axis.Acc
                param.Profile.Dec = Axis.Acc
                ' Jerk is tied to acceleration at a factor of 20; for example, Acc 50 gives
                ' JerkAcc and JerkDec of 1000.
                param.Profile.JerkAcc = Axis.Acc * 20
                param.Profile.JerkDec = Axis.Acc * 20
                param.Profile.Velocity = Vel
                param.Target = TargetPos

                rslt = CaliMotion.Motion.StartPos(param)
                Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.CoreMotion, "", rslt, False, "", "")
            Case Module1.Posi_Mode.相对
                Dim param As New WMX3ApiCLR.Motion.PosCommand
                param.Axis = Axis.Num
                param.Profile.Type = Axis.ProfileType
                param.Profile.Acc = Axis.Acc
                param.Profile.Dec = Axis.Acc
                param.Profile.JerkAcc = Axis.Acc * 20
                param.Profile.JerkDec = Axis.Acc * 20
                param.Profile.Velocity = Vel
                param.Target = TargetPos

                rslt = CaliMotion.Motion.StartMov(param)
                Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.CoreMotion, "", rslt, False, "", "")
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Moves all five axes together to absolute targets with one linear-interpolation command, so
    ''' they start and arrive as a single path. Every axis must be servo-on, homed, free of its
    ''' error/limit flag and CommandReady; the first failed check returns False with no motion. It
    ''' returns True once the command has been issued, whatever code StartLinearIntplPos gives.
    ''' </summary>
    Private Function Line5(ByRef Axis1 As Wmx_Axis,
                           ByRef Axis2 As Wmx_Axis,
                           ByRef Axis3 As Wmx_Axis,
                           ByRef Axis4 As Wmx_Axis,
                           ByRef Axis5 As Wmx_Axis,
                           TargetPos1 As Double,
                           TargetPos2 As Double,
                           TargetPos3 As Double,
                           TargetPos4 As Double,
                           TargetPos5 As Double,
                           Vel As Double,
                           Acc As Double) As Boolean

        If Axis1.Servo_On = False Or Axis2.Servo_On = False Or Axis3.Servo_On = False Or Axis4.Servo_On = False Or Axis5.Servo_On = False Then
            Return False
        End If

        If Axis1.Home_OK = False Or Axis2.Home_OK = False Or Axis3.Home_OK = False Or Axis4.Home_OK = False Or Axis5.Home_OK = False Then
            Return False
        End If

        If Axis1.Err或硬限位触发 Or Axis2.Err或硬限位触发 Or Axis3.Err或硬限位触发 Or Axis4.Err或硬限位触发 Or Axis5.Err或硬限位触发 Then
            Return False
        End If

        If Wmx_Axis.AxisStatus.AxesStatus(Axis1.Num).CommandReady = False Then
            Return False
        End If

        If Wmx_Axis.AxisStatus.AxesStatus(Axis2.Num).CommandReady = False Then
            Return False
        End If

        If Wmx_Axis.AxisStatus.AxesStatus(Axis3.Num).CommandReady = False Then
            Return False
        End If

        If Wmx_Axis.AxisStatus.AxesStatus(Axis4.Num).CommandReady = False Then
            Return False
        End If

        If Wmx_Axis.AxisStatus.AxesStatus(Axis5.Num).CommandReady = False Then
            Return False
        End If

        ' Because this check comes after the readiness checks, a not-ready axis returns False even
        ' when Vel is invalid.
        If Vel <= 0 Then
            Throw New ArgumentException("速度必须大于零")
        End If

        Dim rslt As Integer

        Dim param As New WMX3ApiCLR.Motion.LinearIntplCommand
        ' Axis(i) pairs with Target(i), so the targets must be passed in the same axis order as
        ' Axis1 to Axis5.
        param.AxisCount = 5
        param.Axis(0) = Axis1.Num
        param.Axis(1) = Axis2.Num
        param.Axis(2) = Axis3.Num
        param.Axis(3) = Axis4.Num
        param.Axis(4) = Axis5.Num
        ' Only Axis1's profile type is used for the whole path; Vel and Acc come from the
        ' arguments and not from the axes.
        param.Profile.Type = Axis1.ProfileType
        param.Profile.Acc = Acc
        param.Profile.Dec = Acc
        param.Profile.JerkAcc = Acc * 20
        param.Profile.JerkDec = Acc * 20
        param.Profile.Velocity = Vel
        param.Target(0) = TargetPos1
        param.Target(1) = TargetPos2
        param.Target(2) = TargetPos3
        param.Target(3) = TargetPos4
        param.Target(4) = TargetPos5

        rslt = CaliMotion.Motion.StartLinearIntplPos(param)
        Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.CoreMotion, "", rslt, False, "", "")

        Return True
    End Function

    ''' <summary>
    ''' Encodes the bitmap as a complete BMP file in memory and returns a byte array of exactly the
    ''' stream's length. A Nothing bitmap makes Save throw; inside a job, that faults the task,
    ''' which the click handler then reports as a failure.
    ''' </summary>
    Private Function BitmapToBytes(
                                bmp As Bitmap) As Byte()
        Dim imageData As Byte()

        Using ms As New System.IO.MemoryStream()
            'Bmp格式
            bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)

            ' New Byte(n - 1) has n elements, so the array holds exactly ms.Length bytes.
            Dim bytes() As Byte = New [Byte](ms.Length - 1) {}
            ' Save leaves the stream position at the end, so without the Seek, Read would return
            ' no data.
            ms.Seek(0, System.IO.SeekOrigin.Begin)
            ms.Read(bytes, 0, Convert.ToInt32(ms.Length))
            imageData = bytes
        End Using

        Return imageData

    End Function

    ''' <summary>
    ''' One switch for everything the user could use to start a second run or move an axis during a
    ''' job; the same value goes to every control listed.
    ''' </summary>
    Private Sub SetControlsEnabled(enabled As Boolean)
        TabControl1.Enabled = enabled
        ContextMenuStrip1.Enabled = enabled
        修改ToolStripMenuItem.Enabled = enabled
        移动到ToolStripMenuItem.Enabled = enabled

        NewPos.EEnabled = enabled
        OpenScene.EEnabled = enabled
        SaveScene.EEnabled = enabled
        CollectionData.EEnabled = enabled
        CameraCalibration.EEnabled = enabled

        X_F.EEnabled = enabled
        Y_F.EEnabled = enabled
        Z_F.EEnabled = enabled
        C_F.EEnabled = enabled
        A_F.EEnabled = enabled

        X_R.EEnabled = enabled
        Y_R.EEnabled = enabled
        Z_R.EEnabled = enabled
        C_R.EEnabled = enabled
        A_R.EEnabled = enabled
    End Sub

    ''' <summary>
    ''' Returns True only when all five axes are servo-on and homed and none has its error/limit
    ''' flag set. The nested Ifs equal an AndAlso of the three values. CommandReady is not checked
    ''' here; Line5 checks it per move.
    ''' </summary>
    Private Function AxesReady() As Boolean
        Dim servoOn As Boolean = AxisX.Servo_On AndAlso AxisY.Servo_On AndAlso AxisZ.Servo_On AndAlso AxisC.Servo_On AndAlso AxisA.Servo_On
        Dim homeOk As Boolean = AxisX.Home_OK AndAlso AxisY.Home_OK AndAlso AxisZ.Home_OK AndAlso AxisC.Home_OK AndAlso AxisA.Home_OK
        Dim noError As Boolean = Not AxisX.Err或硬限位触发 AndAlso Not AxisY.Err或硬限位触发 AndAlso Not AxisZ.Err或硬限位触发 AndAlso Not AxisC.Err或硬限位触发 AndAlso Not AxisA.Err或硬限位触发
        If servoOn Then
            If homeOk Then
                Return noError
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Called through Invoke from RobotCaliJob.Run after the last point, so the label is written on
    ''' the UI thread.
    ''' </summary>
    Private Sub ShowRobotCaliDone()
        Photo_Process.Text = ""
    End Sub

    ''' <summary>
    ''' The camera counterpart, called through Invoke at the end of CameraCaliJob.Run.
    ''' </summary>
    Private Sub ShowCameraCaliDone()
        Photo_Process.Text = ""
    End Sub


    ''' <summary>
    ''' Moves Z by Distance under a controller event that stops Z when the altimeter input bit
    ''' trips, then reports whether the move ended before covering the full distance. CaliForm must
    ''' be set before Run, and Distance comes from the caller.
    ''' </summary>
    Friend NotInheritable Class ZTouchJob

        Public Rslt As Integer

        Public Distance As Double

        Public CaliForm As CalibrationForm

        ''' <summary>
        ''' Copies Rslt and Distance but not CaliForm, which the caller must assign.
        ''' </summary>
        Public Sub New(other As ZTouchJob)
            If other IsNot Nothing Then
                Rslt = other.Rslt
                Distance = other.Distance
            End If
        End Sub

        Public Function Run() As Boolean
            Dim EventObj As New WMX3ApiCLR.EventControl.Event

            If CaliForm.AxesReady() = False Then
                Return False
            End If

            ' Clears every event on the event controller, not only one made by this job, so the
            ' event set below starts from an empty table.
            Rslt = CaliForm.MEC.ClearAllEvent()

            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.Event, "", Rslt, False, "", "")

            ' If the sensor is already active, Z moves to absolute 0 at velocity 1, and the loop
            ' waits with no timeout until the input drops. Otherwise the event would fire as soon
            ' as the probe move starts.
            If CaliForm.AltimeterInput.Input Then
                CaliForm.PMove(CaliForm.AxisZ, 1, 0, CaliForm.AxisZ.Acc)
                While (CaliForm.AltimeterInput.Input)
                    Thread.Sleep(100)
                End While
                ' Clears the flag the retract may have set, so the in-position wait below does not
                ' spin on a stale error.
                CaliForm.AxisZ.Err或硬限位触发 = False
                Thread.Sleep(100)
            End If

            ' The event watches the sensor's own bit, at the address taken from
            ' AltimeterInput.Actual_Addr, with Invert set, and its output stops only the Z axis.
            EventObj.InputFunction = WMX3ApiCLR.EventControl.EventInputFunction.IOBit
            EventObj.Input_IOBit.IOSourceType = WMX3ApiCLR.IOSourceType.Input
            EventObj.Input_IOBit.Invert = 1
            EventObj.Input_IOBit.ByteAddress = CaliForm.AltimeterInput.Actual_Addr.CH
            EventObj.Input_IOBit.BitAddress = CaliForm.AltimeterInput.Actual_Addr.No

            EventObj.OutputFunction = WMX3ApiCLR.EventControl.EventOutputFunction.StopSingleAxis
            EventObj.Output_StopSingleAxis.Axis = CaliForm.AxisZ.Num
            ' SingleShot together with DisableAfterActivate makes the event stop Z once and then
            ' switch itself off, so the sensor dropping back later cannot stop Z again.
            EventObj.Output_StopSingleAxis.SingleShot = 1
            EventObj.Output_StopSingleAxis.DisableAfterActivate = 1

            EventObj.Enabled = 1

            Dim EventOkNum As Integer = 0

            ' EventOkNum starts at 0 and is passed to SetEvent; its value is not read again in
            ' this method.
            Rslt = CaliForm.MEC.SetEvent(EventOkNum, EventObj)
            '--------WMX3错误处理-------
            Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.Event, "", Rslt, False, "", "")


            ' This is a relative move of Distance at velocity 1. It starts only after SetEvent, so
            ' the stop is armed for the whole probe stroke. Trig_Pos is read after any retract to 0,
            ' so the travel measured at the end counts from where the probe stroke starts.
            Dim Trig_Pos As Double = CaliForm.AxisZ.Position
            CaliForm.PMove(CaliForm.AxisZ, 1, Distance, CaliForm.AxisZ.Acc, Module1.Posi_Mode.相对)

            ' The loop exits only when Z reports in position and its error/limit flag is clear,
            ' whether the move ended at the event stop or at full travel.
            While (CaliForm.AxisZ.INP = False OrElse CaliForm.AxisZ.Err或硬限位触发)
                Thread.Sleep(100)
            End While


            ' Rounding to 6 decimals removes float noise. With Trig_Pos 10 and Distance 5, a stop
            ' at 12.5 gives 2.5 < 5 = True, and a full move to 15 gives 5 < 5 = False. With a
            ' negative Distance both cases compare as False (−2.5 < −5, −5 < −5).
            Dim moveDistance As Double = Math.Round(CaliForm.AxisZ.Position - Trig_Pos, 6)

            Return moveDistance < Distance
        End Function

    End Class

    ''' <summary>
    ''' Holds the generated points and the current Index for RobotCaliJob and supplies the UI-thread
    ''' methods the job invokes. Index is written by the job's loop on the worker thread; because
    ''' Invoke is synchronous, each invoked method sees the point being processed.
    ''' </summary>
    Friend NotInheritable Class RobotCaliView
        Public Index As Integer
        Public Positions As PositionArray()

        Public Job As RobotCaliJob

        Public HighlightInvoker As MethodInvoker
        Public ProgressInvoker As MethodInvoker

        ''' <summary>
        ''' Positions is an array, so the new view shares the same array object as the one copied,
        ''' not a copy of it.
        ''' </summary>
        Public Sub New(other As RobotCaliView)
            If other IsNot Nothing Then
                Index = other.Index
                Positions = other.Positions
            End If
        End Sub

        ''' <summary>
        ''' Rebuilds TreeView3 as one root with one child per position, showing X, Y, Z, C and A to
        ''' 6 decimals, so child i matches Positions(i). It uses the Index field as its loop
        ''' variable and leaves it equal to Positions.Count; RobotCaliJob.Run resets it in its own
        ''' For loop.
        ''' </summary>
        Public Sub FillTree()
            Job.CaliForm.TreeView3.Nodes.Clear()
            Dim tempRoot As TreeNode = New TreeNode("", 0, 0)
            Job.CaliForm.TreeView3.Nodes.Add(tempRoot)

            For Index = 0 To Positions.Count - 1
                Job.CaliForm.TreeView3.Nodes(0).Nodes.Add("",
                                                   "" &
                                                                    Module1.Format(Positions(Index).X, 6) & "" &
                                                                    Module1.Format(Positions(Index).Y, 6) & "" &
                                                                    Module1.Format(Positions(Index).Z, 6) & "" &
                                                                    Module1.Format(Positions(Index).C, 6) & "" &
                                                                    Module1.Format(Positions(Index).A, 6),
                                                   1, 1)

            Next
            Job.CaliForm.Photo_Process.Text = ""
        End Sub

        ''' <summary>
        ''' Requires the tree built by FillTree; it marks child Index green, resets the others and
        ''' writes a colour only when it differs.
        ''' </summary>
        Public Sub HighlightCurrent()
            For i As Integer = 0 To Job.CaliForm.TreeView3.Nodes(0).Nodes.Count - 1
                If i = Index Then
                    If Job.CaliForm.TreeView3.Nodes(0).Nodes(i).BackColor <> Color.Green Then
                        Job.CaliForm.TreeView3.Nodes(0).Nodes(i).BackColor = Color.Green
                    End If
                Else
                    If Job.CaliForm.TreeView3.Nodes(0).Nodes(i).BackColor <> SystemColors.Control Then
                        Job.CaliForm.TreeView3.Nodes(0).Nodes(i).BackColor = SystemColors.Control
                    End If
                End If
            Next
        End Sub

        Public Sub ShowProgress()
            ' Shows points done and points left; for example, with 12 positions and Index 3 it
            ' shows 4 and 8.
            Job.CaliForm.Photo_Process.Text = "" & Index + 1 & "" & Positions.Length - Index - 1 & ""
        End Sub
    End Class

    ''' <summary>
    ''' Generates photo positions around the current pose, collects one image and pose per point and
    ''' then runs the robot calculation, which fills PointX and PointY. CaliForm, PointX and PointY
    ''' (12 elements each) must be set before Run.
    ''' </summary>
    Friend NotInheritable Class RobotCaliJob
        Public PointX As Double()
        Public PointY As Double()

        Public ResultText As String

        Public CaliForm As CalibrationForm

        ''' <summary>
        ''' Copies the array references and ResultText but not CaliForm.
        ''' </summary>
        Public Sub New(other As RobotCaliJob)
            If other IsNot Nothing Then
                PointX = other.PointX
                PointY = other.PointY
                ResultText = other.ResultText
            End If
        End Sub

        Public Function Run() As Boolean
            Dim view As New RobotCaliView(Nothing)
            view.Job = Me
            'X、Y、Z、U、V
            Dim Range_A() As Double = {Convert.ToInt32(CaliForm.AxisA_Min.Value), Convert.ToInt32(CaliForm.AxisA_Max.Value)}
            Dim Range_B() As Double = {-180, 180}

            Dim FilePositionArray As New PositionArray

            ' DotCount gives the number of points: DotCount 20 means upper bound 19, that is 20
            ' elements.
            ReDim view.Positions(Convert.ToInt32(CaliForm.DotCount.Value - 1))
            If CaliForm.AxesReady() = False Then
                '无法回原点直接返回
                Return False
            End If
            ' The pose before any motion is the base pose handed to the point generator.
            FilePositionArray.X = CaliForm.AxisX.Position
            FilePositionArray.Y = CaliForm.AxisY.Position
            FilePositionArray.Z = CaliForm.AxisZ.Position
            FilePositionArray.C = CaliForm.AxisC.Position
            FilePositionArray.A = CaliForm.AxisA.Position
            'Read Cali File
            If CaliFunction.ReadCameraData("D:\CalFile2.ini") = 0 Then

                '生成标定拍照点位，同时检查JNI是否正常
                Call CaliFunction.Generate_PhotoPositonDot(view.Positions.Length, 5, FilePositionArray, 30, Range_A, Range_B, view.Positions.Length, view.Positions)

                ' Invoke blocks until FillTree has run on the UI thread, so the tree exists before
                ' the first highlight.
                CaliForm.Invoke(New MethodInvoker(AddressOf view.FillTree))


                CaliForm.StopRequested = False
                ' view.Index is the loop variable, which is how HighlightCurrent and ShowProgress
                ' know the current point.
                For view.Index = 0 To view.Positions.Count - 1

                    If CaliForm.StopRequested = True Then
                        Return False
                    End If
                    '更新任务栏
                    If view.HighlightInvoker Is Nothing Then
                        view.HighlightInvoker = New MethodInvoker(AddressOf view.HighlightCurrent)
                    End If
                    ' The invoker is created once and reused for every point.
                    CaliForm.Invoke(view.HighlightInvoker)
                    ' Waits, polling every 1 ms, until all five axes are in position and none has
                    ' its error/limit flag set, so Line5 is not issued while a previous motion is
                    ' still settling.
                    While CaliForm.AxisX.INP = False OrElse CaliForm.AxisY.INP = False OrElse CaliForm.AxisZ.INP = False OrElse CaliForm.AxisC.INP = False OrElse CaliForm.AxisA.INP = False OrElse
                                      CaliForm.AxisX.Err或硬限位触发 OrElse CaliForm.AxisY.Err或硬限位触发 OrElse CaliForm.AxisZ.Err或硬限位触发 OrElse
                                      CaliForm.AxisC.Err或硬限位触发 OrElse CaliForm.AxisA.Err或硬限位触发

                        Thread.Sleep(1)
                    End While

                    ' A refused move ends the whole run with False; points already collected are
                    ' not followed by the calculation.
                    If Not CaliForm.Line5(CaliForm.AxisX,
                                     CaliForm.AxisY,
                                     CaliForm.AxisZ,
                                     CaliForm.AxisC,
                                     CaliForm.AxisA,
                                     view.Positions(view.Index).X, view.Positions(view.Index).Y, view.Positions(view.Index).Z, view.Positions(view.Index).C, view.Positions(view.Index).A,
                                     Convert.ToDouble(CaliForm.Vel.Value), Convert.ToDouble(CaliForm.Acc.Value)) Then
                        Return False
                    End If


                    ' The same wait after the move, so the image is taken only once the axes have
                    ' stopped.
                    While CaliForm.AxisX.INP = False OrElse CaliForm.AxisY.INP = False OrElse CaliForm.AxisZ.INP = False OrElse CaliForm.AxisC.INP = False OrElse CaliForm.AxisA.INP = False OrElse
                                      CaliForm.AxisX.Err或硬限位触发 OrElse CaliForm.AxisY.Err或硬限位触发 OrElse CaliForm.AxisZ.Err或硬限位触发 OrElse
                                      CaliForm.AxisC.Err或硬限位触发 OrElse CaliForm.AxisA.Err或硬限位触发
                        Thread.Sleep(1)
                    End While
                    '相机拍照
                    Thread.Sleep(Convert.ToInt32(CaliForm.Delay.Value))
                    ' CaptureImage fills bmp through its argument; if it stays Nothing,
                    ' BitmapToBytes throws.
                    Dim bmp As Bitmap = Nothing
                    PLC.Cam.cloneobject.visionOperates(CaliForm.CamID).CaptureImage(bmp)

                    '获取图像数据
                    Dim ImageBytes() As Byte = CaliForm.BitmapToBytes(bmp)

                    ' Positions are read after the settle delay, so the pose recorded with the
                    ' image is the measured one rather than the commanded target.
                    FilePositionArray.X = CaliForm.AxisX.Position
                    FilePositionArray.Y = CaliForm.AxisY.Position
                    FilePositionArray.Z = CaliForm.AxisZ.Position
                    FilePositionArray.C = CaliForm.AxisC.Position
                    FilePositionArray.A = CaliForm.AxisA.Position

                    '机械标定数据采集
                    CaliFunction.GetRobotCaliDataDot(FilePositionArray, ImageBytes, bmp.Height, bmp.Width)
                    ' Height and Width are read before Dispose; the image data is already copied
                    ' into ImageBytes.
                    bmp.Dispose()

                    '更新任务栏
                    If view.ProgressInvoker Is Nothing Then
                        view.ProgressInvoker = New MethodInvoker(AddressOf view.ShowProgress)
                    End If
                    CaliForm.Invoke(view.ProgressInvoker)


                Next

                '更新任务栏
                CaliForm.Invoke(New MethodInvoker(AddressOf CaliForm.ShowRobotCaliDone))


                ''标定过程
                CaliFunction.RobotCaliFun(CaliForm.ObjectId, "D:\CalFile2Param.ini", PointX, PointY)
                ''输出UVW及计算精度值
                For view.Index = 0 To 11
                    ResultText &= "" & Module1.Format(PointX(view.Index), 8) & "" & Module1.Format(PointY(view.Index), 8) & ""
                Next

                Return True
            Else
                '标定文件D:\CalFile2.ini不存在
                MessageBox.Show("标定文件不存在或损坏！请复制文件到相应目录下！")
                Return False
            End If
        End Function

    End Class

    Partial Friend NotInheritable Class CameraCaliJob
        ''' <summary>
        ''' Run uses this field as its For variable, so it holds the index of the point being
        ''' processed.
        ''' </summary>
        Public Index As Integer

        Public CaliForm As CalibrationForm

        Public HighlightInvoker As MethodInvoker

        ''' <summary>
        ''' Copies only Index; CaliForm must be assigned separately.
        ''' </summary>
        Public Sub New(other As CameraCaliJob)
            If other IsNot Nothing Then
                Index = other.Index
            End If
        End Sub

        ''' <summary>
        ''' Loads the point list into view.Positions through ReadPoints on the UI thread, then for
        ''' each point it moves, settles, captures, and passes the image and measured pose to
        ''' GetCameraCaliDataDot. It returns True and sets CameraCalibrated only after every point
        ''' has been collected; a stop, an axis that is not ready or a refused move returns False.
        ''' </summary>
        Public Function Run() As Boolean
            Dim view As New CameraCaliView(Nothing)
            view.Job = Me
            ' The list starts empty and is filled by view.ReadPoints; if it stays empty, the loop
            ' does not run and the job still sets CameraCalibrated.
            view.Positions = New List(Of PositionArray)

            ' One PositionArray object is reused: its five fields are overwritten with the
            ' measured pose before each data call.
            Dim FilePositionArray As New PositionArray

            If CaliForm.AxesReady() = False Then
                Return False
            End If

            ' CameraCalibrated is cleared before any motion and set again only after every point
            ' is captured. A stop or a failed Line5 leaves it False, which blocks CollectionData.
            CaliForm.CameraCalibrated = False
            CaliForm.StopRequested = False
            ''更新任务栏
            CaliForm.Invoke(New MethodInvoker(AddressOf view.ReadPoints))
            ' Invoke is synchronous, so view.ReadPoints has finished on the UI thread before
            ' view.Positions.Count is read. VB evaluates the For bound once, so items added to
            ' Positions later are not visited.
            For Index = 0 To view.Positions.Count - 1
                If CaliForm.StopRequested = True Then
                    Return False
                End If
                ''更新任务栏
                If HighlightInvoker Is Nothing Then
                    ' Created on the first point and reused for the rest of the run.
                    HighlightInvoker = New MethodInvoker(AddressOf HighlightCurrent)
                End If
                CaliForm.Invoke(HighlightInvoker)


                ' Waits until all five axes are in position and none has its error/limit flag set
                ' before the next Line5.
                While CaliForm.AxisX.INP = False OrElse CaliForm.AxisY.INP = False OrElse CaliForm.AxisZ.INP = False OrElse CaliForm.AxisC.INP = False OrElse CaliForm.AxisA.INP = False OrElse
                                 CaliForm.AxisX.Err或硬限位触发 OrElse CaliForm.AxisY.Err或硬限位触发 OrElse CaliForm.AxisZ.Err或硬限位触发 OrElse
                                CaliForm.AxisC.Err或硬限位触发 OrElse CaliForm.AxisA.Err或硬限位触发
                    Thread.Sleep(1)
                End While

                If Not CaliForm.Line5(CaliForm.AxisX,
                            CaliForm.AxisY,
                            CaliForm.AxisZ,
                            CaliForm.AxisC,
                            CaliForm.AxisA,
                            view.Positions(Index).X, view.Positions(Index).Y, view.Positions(Index).Z, view.Positions(Index).C, view.Positions(Index).A,
                            Convert.ToDouble(CaliForm.Vel.Value), Convert.ToDouble(CaliForm.Acc.Value)) Then
                    Return False
                End If
                ' Waits for the move to finish before the settle delay and the capture.
                While CaliForm.AxisX.INP = False OrElse CaliForm.AxisY.INP = False OrElse CaliForm.AxisZ.INP = False OrElse CaliForm.AxisC.INP = False OrElse CaliForm.AxisA.INP = False OrElse
                              CaliForm.AxisX.Err或硬限位触发 OrElse CaliForm.AxisY.Err或硬限位触发 OrElse CaliForm.AxisZ.Err或硬限位触发 OrElse
                             CaliForm.AxisC.Err或硬限位触发 OrElse CaliForm.AxisA.Err或硬限位触发
                    Thread.Sleep(1)
                End While


                ' Delay is in milliseconds and is applied after the axes report in position.
                Thread.Sleep(Convert.ToInt32(CaliForm.Delay.Value))
                Dim bmp As Bitmap = Nothing
                PLC.Cam.cloneobject.visionOperates(CaliForm.CamID).CaptureImage(bmp)

                '获取图像数据
                Dim ImageBytes() As Byte = CaliForm.BitmapToBytes(bmp)

                FilePositionArray.X = CaliForm.AxisX.Position
                FilePositionArray.Y = CaliForm.AxisY.Position
                FilePositionArray.Z = CaliForm.AxisZ.Position
                FilePositionArray.C = CaliForm.AxisC.Position
                FilePositionArray.A = CaliForm.AxisA.Position


                '相机标定数据采集
                CaliFunction.GetCameraCaliDataDot(FilePositionArray, ImageBytes, bmp.Height, bmp.Width)
                ' Height and Width are passed before Dispose; the pixels are already in
                ' ImageBytes.
                bmp.Dispose()

                ''更新任务栏
                CaliForm.Invoke(New MethodInvoker(AddressOf view.ShowProgress))
            Next


            ''更新任务栏
            CaliForm.Invoke(New MethodInvoker(AddressOf CaliForm.ShowCameraCaliDone))

            ' Reached only after the loop has completed, so an early Return leaves the flag False.
            CaliForm.CameraCalibrated = True
            Return True
        End Function
    End Class
End Class
End Namespace
