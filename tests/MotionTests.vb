Imports PLCAP
Imports WMX3ApiCLR

''' <summary>The motion controller as the start sets it up: axes, jog bits, outputs, encoders, paths.</summary>
Public Class MotionTests

    Private Shared Function Card() As Wmx_ControlerBase.CardInfo
        ' The program is started and its main window disposed at once; Card stays available
        ' afterwards, and each call starts the program again.
        Program.Start().Dispose()
        Return Wmx_ControlerBase.Card
    End Function

    Private Shared Function WaitFor(Condition As Func(Of Boolean)) As Boolean
        Dim Watch = Stopwatch.StartNew
        Do Until Condition()
            ' Polls every 5 ms and gives up after 5 s, returning False so the Assert.True around
            ' it fails instead of hanging.
            If Watch.ElapsedMilliseconds > 5000 Then Return False
            Threading.Thread.Sleep(5)
        Loop
        Return True
    End Function

    <Fact>
    Public Sub AxisSentToAPosition_ReportsItAndInPosition()
        Dim Z = Card().Axis(2)
        Assert.True(PlcController.PLCRun)
        Assert.True(Z.Move(12.5, 200))
        ' Checked straight after Move: the axis is not yet in position while the move runs.
        Assert.False(Z.INP)
        Assert.True(WaitFor(Function() Z.INP))
        Assert.Equal(12.5, Z.Position)
        Assert.Equal(Format(12.5, 3), PlcController.DataShowText(Module1.Data_Type.Axis_Position, Module1.ShowModeEnum.十进制, Module1.DT_Type.U, 3, 2))
    End Sub

    <Fact>
    Public Sub JogBit_MovesTheAxisItNamesUntilItClears()
        Dim Y = Card().Axis(1)
        Dim Start As Double = Y.Position
        PlcController.Bit(Bit_Type.Axis_JOG_N, 1) = True
        ' Jog bit 1 drives axis 1 towards lower positions; the test waits for more than 1 mm of
        ' travel.
        Assert.True(WaitFor(Function() Y.Position < Start - 1))
        PlcController.Bit(Bit_Type.Axis_JOG_N, 1) = False
        Assert.True(WaitFor(Function() Not Y.CmdRun))
        ' Once the command stops, the position must not change over the next 100 ms.
        Dim Stopped As Double = Y.Position
        Threading.Thread.Sleep(100)
        Assert.Equal(Stopped, Y.Position)
    End Sub

    <Fact>
    Public Sub OutputSetThroughWmxY_ReadsBackInTheIoImage()
        Dim Out = Card().Y(13)
        Out.Output = True
        Dim Data As Byte() = Nothing
        Wmx_ControlerBase.IoLib.GetOutBytes(Out.Actual_Addr.CH, 1, Data)
        ' Output 13 maps to channel 1, bit 5: 13 = 8 x 1 + 5, hence the mask 1 << 5 = 32.
        Assert.Equal(1, Out.Actual_Addr.CH)
        Assert.Equal(1 << 5, Data(0) And (1 << 5))
        Out.Output = False
        Wmx_ControlerBase.IoLib.GetOutBytes(Out.Actual_Addr.CH, 1, Data)
        Assert.Equal(0, Data(0) And (1 << 5))
    End Sub

    <Fact>
    Public Sub EncoderShowsItsCount_AndAPresetMovesItsZero()
        Dim X = Card().Axis(0)
        Assert.True(X.Move(2.5, 100))
        Assert.True(WaitFor(Function() X.INP))
        Dim Encoder = Card().Encoder(0)
        ' At 2.5 the encoder count shows 2500, and Encoder(1000, 1.0) reads 2500 / 1000 = 2.5.
        Assert.Equal("2500", PlcController.DataShowText(Module1.Data_Type.EncoderPos, Module1.ShowModeEnum.十进制, Module1.DT_Type.U, 0, 0))
        Assert.Equal(2.5, Encoder(1000, 1.0), 6)
        Encoder(1000, 1.0) = 0
        Assert.Equal(0.0, Encoder(1000, 1.0), 6)
        ' Set back to 2.5 so the encoder agrees with the axis again after the test.
        Encoder(1000, 1.0) = 2.5
    End Sub

    <Fact>
    Public Sub XYPath_RunsItsLinesAndSwitchesItsOutputOnTheWay()
        Dim C = Card()
        Dim Path As New DispensingXY(C.Axis(3), C.Axis(4), 0)
        Assert.True(Path.Curve_Param())
        C.Y(20).Output = False
        Path.Output_Out(C.Y(20), 0, 1.0, 1)
        Path.Conti_Lines(New XYPosition With {.X = 4, .Y = 3}, 200, 100)
        Path.Conti_Lines(New XYPosition With {.X = 4, .Y = 6}, 200, 0)
        ' A line back to (0, 0) with speed 0 must be refused with ArgumentException before
        ' Execute.
        Assert.Throws(Of ArgumentException)(Sub() Path.Conti_Lines(New XYPosition With {.X = 0, .Y = 0}, 0, 0))
        Path.Execute()
        Assert.True(WaitFor(Function() Path.CheckBufferOK))
        Assert.Equal(4.0, C.Axis(3).Position, 6)
        Assert.Equal(6.0, C.Axis(4).Position, 6)
        ' Y(20) was off before and is on after the path, so the output set by Output_Out switched
        ' during the run.
        Assert.True(C.Y(20).Output)
        Path.Close()
    End Sub

End Class
