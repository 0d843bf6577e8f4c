Imports System.Reflection
Imports Kintai.Motion.Calibrations

''' <summary>The calibration screen, opened from the main window as the user opens it.</summary>
Public Class CalibrationTests

    ''' <summary>Answers the screen's dialogs as the user would: a message box is read and closed
    ''' with its first button, a file dialog gets FileName and is confirmed.</summary>
    Private Class Dialogs
        Implements IDisposable
        ''' <summary>
        ''' Instance, non-public binding, used to read the private fields of the dialog windows
        ''' handled below.
        ''' </summary>
        Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        ''' <summary>
        ''' Text of each message box in the order it was answered; tests count these to know how far
        ''' a run has got.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)
        ''' <summary>
        ''' Typed into every file dialog that appears, whether it opens or saves.
        ''' </summary>
        Public FileName As String
        ''' <summary>
        ''' HashSet.Add returns False for a form seen before, so a window still listed in OpenForms
        ''' on a later tick is not answered twice.
        ''' </summary>
        Private ReadOnly Seen As New HashSet(Of Form)
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread whenever messages are processed, including
        ''' inside the modal loop of a dialog the screen shows, so the handler answers dialogs while
        ''' the screen's code waits on them; Enabled starts it at construction.
        ''' </summary>
        Private WithEvents Tick As New Timer With {.Interval = 50, .Enabled = True}

        Private Sub Tick_Tick(sender As Object, e As EventArgs) Handles Tick.Tick
            ' ToList takes a snapshot first because clicking a dialog's button closes it and
            ' changes OpenForms during the loop.
            For Each F In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso Seen.Add(x)).ToList()
                Dim T = F.GetType()
                If T.Name = "MessageBoxForm" Then
                    ' The text is read before the button closes the box.
                    Messages.Add(CStr(T.GetField("msgbox_text", Hidden).GetValue(F)))
                    CType(T.GetField("buttons", Hidden).GetValue(F), Button())(0).PerformClick()
                ElseIf T.Name = "DialogForm" Then
                    ' The dialog window's owner field holds the FileDialog itself, whose private
                    ' combo box and confirm button are used next.
                    Dim D = T.GetField("owner", Hidden).GetValue(F)
                    CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(D), ComboBox).Text = FileName
                    CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(D), Button).PerformClick()
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Tick.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Find searches all child levels; a missing name throws on (0), and a control that is not a
    ''' Button throws in CType.
    ''' </summary>
    Private Shared Sub Click(F As Form, Name As String)
        CType(F.Controls.Find(Name, True)(0), Button).PerformClick()
    End Sub

    Private Shared Function Axis(Num As Integer) As Wmx_Axis
        Return Wmx_ControlerBase.Card.Axis(Num)
    End Function

    ''' <summary>
    ''' Axis 0 serves as X and axis 1 as Y; both moves start before the wait, so they run together.
    ''' </summary>
    Private Shared Sub MoveTo(X As Double, Y As Double)
        Axis(0).Move(X, 50)
        Axis(1).Move(Y, 50)
        ' A timeout is not reported here, so an axis that never reaches INP shows up as a failed
        ' assertion later.
        Dim Until As Date = Now.AddSeconds(10)
        Do
            Pump(20)
        Loop Until (Axis(0).INP AndAlso Axis(1).INP) OrElse Now > Until
    End Sub

    ''' <summary>The main window, and the calibration screen opened from its menu.</summary>
    Private Shared Function OpenScreen(ByRef Main As MainForm) As CalibrationForm
        Main = Program.Start()
        Main.Show()
        ' Set before the menu click, so the screen opens with this user level.
        PlcController.User = _User.厂商
        ' Only top-level menu items are searched; First throws if none has this name.
        Main.MainMenuStrip.Items.OfType(Of ToolStripMenuItem).First(Function(i) i.Name = "CalibrationMenu").PerformClick()
        Pump(200)
        Return Application.OpenForms.OfType(Of CalibrationForm).Last()
    End Function

    ''' <summary>The calibration points listed in TreeView1.</summary>
    Private Shared Function Points(F As Form) As String()
        Dim Tree = CType(F.Controls.Find("TreeView1", True)(0), TreeView)
        ' Points are the children of the tree's first root node; a tree with no root throws here.
        Return Tree.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
    End Function

    Private Shared Function TempFile(Ext As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), "cal" & Guid.NewGuid.ToString("N") & Ext)
    End Function

    <Fact>
    Public Sub JogX_MovesTheAxis_AndItsPositionShows()
        Dim Main As MainForm = Nothing
        Using F = OpenScreen(Main)
            ' Starting at the origin makes a positive jog visible as a position above 0.5.
            MoveTo(0, 0)
            Dim Jog As PLCButton = CType(F.Controls.Find("X_F", True)(0), PLCButton)
            ' OnMouseDown and OnMouseUp are protected, so reflection calls them to hold the button
            ' for 400 ms.
            Dim Press = Sub(Name As String) GetType(PLCButton).GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic).
                Invoke(Jog, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            Press("OnMouseDown")
            Pump(400)
            Press("OnMouseUp")
            Pump(400)
            Assert.True(Axis(0).Position > 0.5)
            ' Single picks whichever of the two displays shows axis 0's position and throws if
            ' neither or both do.
            Dim Shown = F.Controls.Find("PlcNumShow2", True).Concat(F.Controls.Find("PlcNumShow7", True)).Cast(Of PLCNumShow).
                Single(Function(s) s.Type = Data_Type.Axis_Position AndAlso s.Addr = 0)
            ' The last argument rounds both values to 3 decimal places before comparing.
            Assert.Equal(Axis(0).Position, CDbl(Shown.Text), 3)
        End Using
        Main.Dispose()
    End Sub

    <Fact>
    Public Sub Scene_ThreePointsSavedComeBackInOrder()
        Dim Main As MainForm = Nothing
        ' Using disposes D before F, so dialogs are answered until the screen closes.
        Using F = OpenScreen(Main), D As New Dialogs With {.FileName = TempFile(".Data")}
            For Each X In {0.5, -1.25, 2.0}
                MoveTo(X, 0)
                Click(F, "NewPos")
            Next
            Dim Recorded = Points(F)
            Assert.Equal(3, Recorded.Length)
            ' Points list with six decimals, e.g. X 0.5 as "X:0.500000", followed by more text.
            Assert.StartsWith("X:0.500000 Y:0.000000 ", Recorded(0))
            Click(F, "SaveScene")
            ' With the list cleared, only the reopened file can restore the three points in order.
            CType(F.Controls.Find("TreeView1", True)(0), TreeView).Nodes(0).Nodes.Clear()
            Click(F, "OpenScene")
            Assert.Equal(Recorded, Points(F))
        End Using
        Main.Dispose()
    End Sub

    <Fact>
    Public Sub CameraCalibration_MovesThroughThePoints_AndStoresThePixelMap()
        Dim Main As MainForm = Nothing
        ' The program names the map file D:\CalFile2.ini; the calibration library keeps it beside the program.
        Dim MapFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "D", "CalFile2.ini")
        ' Deleted first so the map read below must come from this run.
        IO.File.Delete(MapFile)
        Using F = OpenScreen(Main), D As New Dialogs
            For Each P In {New PointF(0, 0), New PointF(1, 0), New PointF(0, 1), New PointF(-1, -0.5F)}
                MoveTo(P.X, P.Y)
                Click(F, "NewPos")
            Next
            ' Starting at (2, 2), away from every point, lets the end position show that the run
            ' went through the points.
            MoveTo(2, 2)
            Click(F, "CameraCalibration")
            Dim Until = Now.AddSeconds(30)
            Do While D.Messages.Count < 5 AndAlso Now < Until
                Pump(50)
            Loop
            Assert.Equal(5, D.Messages.Count)
            ' The run ends on the last point, and the map stored turns the image centre into the
            ' machine position at which the mark (the table origin) sits under the centre.
            Assert.Equal(-1.0, Axis(0).Position, 3)
            Assert.Equal(-0.5, Axis(1).Position, 3)
            ' Only lines starting with "M" are kept; each value is parsed from the fourth
            ' character on, in the invariant culture so the decimal point does not depend on
            ' machine settings.
            Dim M = IO.File.ReadAllLines(MapFile).Where(Function(l) l.StartsWith("M")).
                Select(Function(l) Double.Parse(l.Substring(3), Globalization.CultureInfo.InvariantCulture)).ToArray()
            ' Each map row applies as a*x + b*y + c to pixel (320, 240); rounding to one decimal
            ' means the result must lie within about 0.05 of 0.
            Assert.Equal(0, M(0) * 320 + M(1) * 240 + M(2), 1)
            Assert.Equal(0, M(3) * 320 + M(4) * 240 + M(5), 1)
            ' The robot calibration reads the map back and runs its poses (the fewest, no pause).
            CType(F.Controls.Find("DotCount", True)(0), NumericUpDown).Value = 150
            CType(F.Controls.Find("Delay", True)(0), NumericUpDown).Value = 0
            ' The buttons take their enabled state on the screen's next refresh (100 ms).
            Pump(300)
            Click(F, "CollectionData")
            Until = Now.AddSeconds(120)
            ' The sixth message ends the robot calibration, allowed up to 120 seconds.
            Do While D.Messages.Count < 6 AndAlso Now < Until
                Pump(50)
            Loop
            Assert.Equal("标定完成", D.Messages.Last)
        End Using
        Main.Dispose()
    End Sub

    <Fact>
    Public Sub OpenScene_OfAFileThatIsNoScene_ShowsTheReadError()
        Dim Main As MainForm = Nothing
        Dim File As String = TempFile(".Data")
        ' Two bytes are too short for a scene, so reading runs past the end of the stream.
        IO.File.WriteAllText(File, "no")
        Using F = OpenScreen(Main), D As New Dialogs With {.FileName = File}
            Click(F, "OpenScene")
            ' Single demands exactly one message box.
            Assert.Contains("EndOfStreamException", D.Messages.Single())
            Assert.Empty(Points(F))
        End Using
        Main.Dispose()
    End Sub
End Class
