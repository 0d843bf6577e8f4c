' This form records calibration points for a five-axis motion setup (X, Y, Z, C, A) by copying the
' live axis positions into two tree lists: calibration points in TreeView1, added after a camera
' image passes a check, and altimeter points in TreeView2, added after a height-measurement task
' succeeds. Init must run first, because every handler uses the axes, altimeter input and camera
' index it stores. Each point exists only as node text of the form "X:… Y:… Z:… C:… A:…". The
' save, load, edit and move-to handlers build or parse that text, so its layout is shared by all
' of them. The point lists and the motion settings go to and from a binary .Data file with a fixed
' fourteen-word header.
Imports System.IO
Imports Kintai.Motion
Imports Kintai.Motion.Calibrations
Imports WMX3ApiCLR

Namespace PLCAP
Partial Public Class CalibrationForm
    Inherits PLCForm

#Region "参数"
    ''' <summary>
    ''' Used only to build the default save file name, Calibration{ObjectId}.Data.
    ''' </summary>
    Private ObjectId As Integer
    Private CaliMotion As CoreMotion
    Private MEC As EventControl
    Private AxisX, AxisY, AxisZ, AxisC, AxisA As Wmx_Axis
    Private AltimeterInput As Wmx_X
    ''' <summary>
    ''' Zero-based index into the vision operations list; the image control shows it plus one.
    ''' </summary>
    Private CamID As Integer
    ''' <summary>
    ''' Holds the altimeter measurement task started by New_Altimeter_Click.
    ''' </summary>
    Private task2 As Task(Of Boolean)

#End Region

#Region "接口"

    ''' <summary>
    ''' Must be called before the form's buttons are used, since every handler reads the axes and
    ''' camera index stored here.
    ''' </summary>
    Public Sub Init(ByVal ID As Integer,
                    ByVal AxisX As Wmx_Axis,
                    ByVal AxisY As Wmx_Axis,
                    ByVal AxisZ As Wmx_Axis,
                    ByVal AxisC As Wmx_Axis,
                    ByVal AxisA As Wmx_Axis,
                    ByVal AltimeterInput As Wmx_X,
                    ByVal CamNum As Integer)


        ObjectId = ID
        Me.AxisX = AxisX
        Me.AxisY = AxisY
        Me.AxisZ = AxisZ
        Me.AxisC = AxisC
        Me.AxisA = AxisA
        Me.AltimeterInput = AltimeterInput
        CamID = CamNum
        ' The image control names its camera by the number from 1, as the program editor does.
        C_NdividualImage1.TextStr = (CamNum + 1).ToString()
        ' Both objects are built on the shared Wmx3Lib instance and are disposed in
        ' Form_FormClosed.
        CaliMotion = New CoreMotion(Wmx_ControlerBase.Wmx3Lib)
        MEC = New EventControl(Wmx_ControlerBase.Wmx3Lib)
        ' Each display control reads and writes the axis whose number it is given, so X_F follows
        ' AxisX, and so on for the other four.
        X_F.RAddr = AxisX.Num
        X_F.WAddr = AxisX.Num

        Y_F.RAddr = AxisY.Num
        Y_F.WAddr = AxisY.Num

        Z_F.RAddr = AxisZ.Num
        Z_F.WAddr = AxisZ.Num

        C_F.RAddr = AxisC.Num
        C_F.WAddr = AxisC.Num

        A_F.RAddr = AxisA.Num
        A_F.WAddr = AxisA.Num


    End Sub
    ''' <summary>
    ''' The null-conditional calls let a form that never had Init called close without an exception.
    ''' </summary>
    Private Sub Form_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CaliMotion?.Dispose()
        MEC?.Dispose()
    End Sub
#End Region

#Region "其他"
    Private Sub CalibrationForm_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub
#End Region



#Region "相机操作"


    Private Sub NewPos_Click(sender As Object, e As EventArgs) Handles NewPos.Click
        Dim data As New PositionArray
        If Not PlcEnabled() Then Exit Sub
        Dim BMP As Bitmap = Nothing
        ' CaptureImage fills BMP through its ByRef argument.
        PLC.Cam.cloneobject.visionOperates.Item(CamID).CaptureImage(BMP)
        ' A point is added only when CameraDataIsOk accepts the image bytes; otherwise the click
        ' does nothing and shows no message.
        If CaliFunction.CameraDataIsOk(PtrToBytes(BMP), BMP.Height, BMP.Width) Then
            ' The root is created on the first point; point nodes are keyed "Insert", which the
            ' menu handlers check before acting.
            If TreeView1.Nodes.Count = 0 Then
                Dim treeNode = New TreeNode($"{Wmx_ControlerBase.OutSide}", 0, 0)
                TreeView1.Nodes.Add(treeNode)
            End If
            ' This text is the only copy of the point; SaveScene and the move-to handler split it
            ' on whitespace and strip the two-character labels, so the formatted values must
            ' contain no spaces.
            TreeView1.Nodes(0).Nodes.Add($"Insert", $"X:{Format(AxisX.Position, 6)} Y:{Format(AxisY.Position, 6)} Z:{Format(AxisZ.Position, 6)} C:{Format(AxisC.Position, 6)} A:{Format(AxisA.Position, 6)}", 1, 1)
            isSave = False
            TabControl2.SelectedIndex = 0
            MsgBox($"标定数据添加成功")
        End If

    End Sub
#End Region

#Region "文件"
    Private Sub OpenScene_Click(sender As Object, e As EventArgs) Handles OpenScene.Click
        Dim reader As BinaryReader = Nothing
        Dim fileStream As System.IO.FileStream = Nothing
        Dim stream As System.IO.BufferedStream = Nothing
        Dim OutFilecount As Integer = Nothing
        Dim InFilecount As Integer = Nothing
        Dim open As New OpenFileDialog
        With open
            .Title = $"Open TxtFiles"
            .InitialDirectory = RecipeOpenDirectory
            .Filter = $"TxtFiles(*.Data)|*.Data"
            If .ShowDialog = DialogResult.OK Then
                If open.FileName IsNot Nothing Then
                    Try
                        ' Each of the three trees must already have a root node, or Nodes(0)
                        ' throws and the Catch shows the exception before anything is read.
                        TreeView1.Nodes(0).Nodes.Clear()
                        TreeView3.Nodes(0).Nodes.Clear()
                        TreeView2.Nodes(0).Nodes.Clear()
                        fileStream = New System.IO.FileStream(open.FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                        stream = New System.IO.BufferedStream(fileStream)
                        reader = New BinaryReader(stream)
                        ' The header is read in the order SaveScene writes it: altimeter count,
                        ' calibration count, then six settings.
                        InFilecount = reader.ReadInt32
                        OutFilecount = reader.ReadInt32
                        Delay.Value = reader.ReadInt32
                        Vel.Value = reader.ReadInt32
                        Acc.Value = reader.ReadInt32
                        AxisA_Min.Value = reader.ReadInt32
                        AxisA_Max.Value = reader.ReadInt32
                        DotCount.Value = reader.ReadInt32

                        ' Skips the six reserved words that SaveScene writes as zeros.
                        For _Num As Integer = 0 To 5 Step 1
                            reader.ReadInt32()
                        Next

                        ' Altimeter records come first in the file, so they must be read before
                        ' the calibration records.
                        If InFilecount > 0 Then
                            For index As Integer = 0 To InFilecount - 1 Step 1

                                Dim data As New PositionArray
                                ' The loop with Select reads five doubles in the fixed order X, Y,
                                ' Z, C, A, the same as five sequential reads.
                                For i As Integer = 0 To 4 Step 1
                                    Select Case i
                                        Case 0
                                            data.X = reader.ReadDouble
                                        Case 1
                                            data.Y = reader.ReadDouble
                                        Case 2
                                            data.Z = reader.ReadDouble
                                        Case 3
                                            data.C = reader.ReadDouble
                                        Case Else
                                            data.A = reader.ReadDouble
                                    End Select
                                Next
                                TreeView2.Nodes(0).Nodes.Add($"Insert", $"X:{Format(data.X, 6)} Y:{Format(data.Y, 6)} Z:{Format(data.Z, 6)} C:{Format(data.C, 6)} A:{Format(data.A, 6)}", 1, 1)
                            Next
                        End If
                        If OutFilecount > 0 Then
                            ' The Mark node is appended as a further root; the loaded points still
                            ' go under the first root, Nodes(0).
                            Dim treeNode = New TreeNode($"Mark", 0, 0)
                            TreeView1.Nodes.Add(treeNode)

                            For index As Integer = 0 To OutFilecount - 1 Step 1
                                Dim data As New PositionArray
                                For i As Integer = 0 To 4 Step 1
                                    Select Case i
                                        Case 0
                                            data.X = reader.ReadDouble
                                        Case 1
                                            data.Y = reader.ReadDouble
                                        Case 2
                                            data.Z = reader.ReadDouble
                                        Case 3
                                            data.C = reader.ReadDouble
                                        Case Else
                                            data.A = reader.ReadDouble
                                    End Select
                                Next
                                TreeView1.Nodes(0).Nodes.Add($"Insert", $"X:{Format(data.X, 6)} Y:{Format(data.Y, 6)} Z:{Format(data.Z, 6)} C:{Format(data.C, 6)} A:{Format(data.A, 6)}", 1, 1)
                            Next
                            ' isSave is cleared only when calibration points were loaded, not for
                            ' altimeter points alone.
                            isSave = False

                        End If
                        TabControl2.SelectedIndex = 0
                    Catch ex As Exception
                        MsgBox(ex.ToString)
                    Finally
                        ' The dialog and streams are released whether or not reading succeeded.
                        open.Dispose()
                        If fileStream IsNot Nothing Then
                            fileStream.Close()
                            fileStream.Dispose()
                        End If
                        If stream IsNot Nothing Then
                            stream.Close()
                            stream.Dispose()
                        End If
                        If reader IsNot Nothing Then
                            reader.Close()
                            reader.Dispose()
                        End If

                    End Try
                End If
            End If
        End With
    End Sub

    Private Sub SaveScene_Click(sender As Object, e As EventArgs) Handles SaveScene.Click


        Dim fileStream As System.IO.FileStream = Nothing
        Dim stream As System.IO.BufferedStream = Nothing
        Dim writer As BinaryWriter = Nothing
        Dim Save As New SaveFileDialog
        With Save
            .Title = $"Save Calibration.Data"
            .InitialDirectory = RecipeOpenDirectory
            .Filter = $"TxtFiles(*.Data)|*.Data"
            .FileName = $"Calibration{ObjectId}.Data"
            Try
                If .ShowDialog = DialogResult.OK AndAlso .FileName IsNot Nothing Then
                    ' With 3 altimeter and 4 calibration points the file holds a 56-byte header
                    ' plus 7 × 40 bytes of records, 336 bytes in all.
                    fileStream = New System.IO.FileStream(Save.FileName, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite)
                    stream = New System.IO.BufferedStream(fileStream)
                    writer = New BinaryWriter(stream)
                    ' Header layout, all Int32: altimeter point count, calibration point count,
                    ' Delay, Vel, Acc, AxisA_Min, AxisA_Max, DotCount, then six zero words.
                    ' OpenScene reads these fourteen values in the same order, so a change here
                    ' must be mirrored there.
                    writer.Write(CType(TreeView2.Nodes(0).Nodes.Count, Int32))
                    writer.Write(CType(TreeView1.Nodes(0).Nodes.Count, Int32))
                    writer.Write(Convert.ToInt32(Delay.Value))
                    writer.Write(Convert.ToInt32(Vel.Value))
                    writer.Write(Convert.ToInt32(Acc.Value))
                    writer.Write(Convert.ToInt32(AxisA_Min.Value))
                    writer.Write(Convert.ToInt32(AxisA_Max.Value))
                    writer.Write(Convert.ToInt32(DotCount.Value))
                    For _Num As Integer = 0 To 5 Step 1
                        writer.Write(CType(0, Int32))
                    Next
                    ' Altimeter records are written before calibration records, matching the order
                    ' in which OpenScene reads them.
                    For index As Integer = 0 To TreeView2.Nodes(0).Nodes.Count - 1 Step 1
                        Dim Insert = TreeView2.Nodes(0).Nodes(index).Text
                        ' Split with no arguments splits on whitespace, and Remove(0, 2) drops the
                        ' "X:" style label; for "X:1.5 Y:2 Z:0 C:0 A:90" the doubles written are
                        ' 1.5, 2, 0, 0 and 90, converted with the current culture.
                        Dim ArrayIns = Insert.Split()
                        writer.Write(CType(ArrayIns(0).Remove(0, 2), Double))
                        writer.Write(CType(ArrayIns(1).Remove(0, 2), Double))
                        writer.Write(CType(ArrayIns(2).Remove(0, 2), Double))
                        writer.Write(CType(ArrayIns(3).Remove(0, 2), Double))
                        writer.Write(CType(ArrayIns(4).Remove(0, 2), Double))
                    Next
                    For index As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1 Step 1
                        Dim Insert = TreeView1.Nodes(0).Nodes(index).Text
                        Dim ArrayIns = Insert.Split()
                        writer.Write(CType(ArrayIns(0).Remove(0, 2), Double))
                        writer.Write(CType(ArrayIns(1).Remove(0, 2), Double))
                        writer.Write(CType(ArrayIns(2).Remove(0, 2), Double))
                        writer.Write(CType(ArrayIns(3).Remove(0, 2), Double))
                        writer.Write(CType(ArrayIns(4).Remove(0, 2), Double))
                    Next
                    ' The writer is flushed inside the Try, so a failed write shows in the Catch.
                    writer.Flush()

                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                .Dispose()
                If fileStream IsNot Nothing Then
                    ' The Finally closes the FileStream before the BufferedStream, so bytes still
                    ' in the buffer after an error go to the file first; closing the
                    ' BufferedStream would otherwise write them into a closed file.
                    If writer IsNot Nothing Then writer.Flush()
                    fileStream.Flush()
                    fileStream.Close()
                    fileStream.Dispose()
                End If
                If stream IsNot Nothing Then
                    stream.Close()
                    stream.Dispose()

                End If
                If writer IsNot Nothing Then
                    writer.Close()
                    writer.Dispose()
                End If

            End Try
        End With

    End Sub

    Private Sub New_Altimeter_Click(sender As Object, e As EventArgs) Handles New_Altimeter.Click

        ' The height value is read from the control on the UI thread and passed to the task as a
        ' plain number.
        Dim H = Convert.ToDouble(AltimeterDown.Value)
        Dim ret = False
        ' ObjectSizeCheck is called with False before the measurement and with True after it,
        ' bracketing the task.
        ObjectSizeCheck(False)
        If TreeView2.Nodes.Count = 0 Then
            ' The root is created on first use, like the calibration root in NewPos_Click.
            Dim treeNode = New TreeNode($"{CalailFrom}", 0, 0)
            TreeView2.Nodes.Add(treeNode)
        End If
        TabControl2.SelectedIndex = 1
        ' Wait blocks the UI thread until CalibrationTask finishes, so the form does not repaint
        ' or take clicks during the measurement.
        task2 = Task.Run(Function() CalibrationTask(H, AltimeterInput, AxisX, AxisY, AxisZ, AxisC, AxisA))
        task2.Wait()
        ObjectSizeCheck(True)
        ret = task2.Result
        If ret Then
            ' The point stores the axis positions as they stand after the task, not those from
            ' before it started.
            TreeView2.Nodes(0).Nodes.Add($"Insert", $"X:{Format(AxisX.Position, 6)} Y:{Format(AxisY.Position, 6)} Z:{Format(AxisZ.Position, 6)} C:{Format(AxisC.Position, 6)} A:{Format(AxisA.Position, 6)}", 1, 1)
            MsgBox($"测高成功")
        Else

            MsgBox($"测高失败")
        End If
    End Sub
    ''' <summary>
    ''' Clears only the altimeter list and switches to the tab that shows it; the calibration list
    ''' is untouched.
    ''' </summary>
    Private Sub Cler_Altimeter_Click(sender As Object, e As EventArgs) Handles Cler_Altimeter.Click
        TreeView2.Nodes(0).Nodes.Clear()
        TabControl2.SelectedIndex = 1
    End Sub
#End Region
    ''' <summary>
    ''' Set to False whenever points are added, loaded or overwritten.
    ''' </summary>
    Private isSave As Boolean

#Region "标定数据管理"
    Private Sub 修改ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 修改ToolStripMenuItem.Click
        ' Only point nodes have names starting with "Insert"; root nodes have empty names, so
        ' selecting a root ends in the prompt to pick a point.
        If PlcEnabled() AndAlso TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Name.StartsWith($"Insert") Then
            Dim Ret As New MsgBoxResult
            Ret = MsgBox($"确认修改标定数据？", MsgBoxStyle.OkCancel)
            If Ret = MsgBoxResult.Ok Then
                ' The selected node's index within its parent is used under the first root,
                ' because all calibration points are kept there.
                TreeView1.Nodes(0).Nodes(TreeView1.SelectedNode.Index).Text = $"X:{Format(AxisX.Position, 6)} Y:{Format(AxisY.Position, 6)} Z:{Format(AxisZ.Position, 6)} C:{Format(AxisC.Position, 6)} A:{Format(AxisA.Position, 6)}"
                isSave = False
            End If
        Else
            ' Also shown when the PLC is not enabled, since that check is part of the same
            ' condition.
            MsgBox($"请选中标定点")
        End If

    End Sub

    Private Sub 移动到ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 移动到ToolStripMenuItem.Click
        If Not PlcEnabled() Then Exit Sub
        ' The selected point text is parsed the same way SaveScene parses it, giving the five
        ' target coordinates.
        If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Name.StartsWith($"Insert") Then
            Dim index = TreeView1.SelectedNode.Index
            Dim Data As New PositionArray
            Dim Insert = TreeView1.SelectedNode.Text
            Dim ArrayIns = Insert.Split()
            Data.X = CType(ArrayIns(0).Remove(0, 2), Double)
            Data.Y = CType(ArrayIns(1).Remove(0, 2), Double)
            Data.Z = CType(ArrayIns(2).Remove(0, 2), Double)
            Data.C = CType(ArrayIns(3).Remove(0, 2), Double)
            Data.A = CType(ArrayIns(4).Remove(0, 2), Double)
            ' The five targets are passed to Line5 together with the Vel and Acc settings from the
            ' form.
            Line5(AxisX, AxisY, AxisZ, AxisC, AxisA, Data.X, Data.Y, Data.Z,
                Data.C, Data.A, Convert.ToDouble(Vel.Value), Convert.ToDouble(Acc.Value))

        End If
    End Sub


#End Region

End Class
End Namespace
