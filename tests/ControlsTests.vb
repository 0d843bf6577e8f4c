''' <summary>The PLC controls the screens are made of, on a PLCForm as the screens hold them.</summary>
Public Class ControlsTests

    Private Shared Function ScreenWith(Ctrl As Control) As PLCForm
        ' Only the start-up's side effects are kept; the main window it returns is disposed at
        ' once.
        Program.Start().Dispose()
        PlcController.User = _User.操作员
        Dim F As New PLCForm
        ' A second box to move focus to, since leaving the number box is what commits an entry.
        Dim Other As New TextBox With {.Dock = DockStyle.Bottom}
        F.Controls.Add(Ctrl)
        F.Controls.Add(Other)
        F.Show()
        Other.Focus()
        ' Lets the controls' refresh read their values before the test checks them.
        Pump(250)
        Return F
    End Function

    Private Shared Function LogText() As String
        ' Today's log is named by the date as yyyyMMdd; a missing file reads as "" so the
        ' Substring in the tests still works.
        Dim LogFile As String = IO.Path.Combine(Sys_Dir, "Log", Now.ToString("yyyyMMdd") & ".log")
        Return If(IO.File.Exists(LogFile), IO.File.ReadAllText(LogFile), "")
    End Function

    ''' <summary>The operator types Text into the box and leaves it.</summary>
    Private Shared Sub Type(Box As PLCNumInput1, Text As String)
        Box.Focus()
        Box.Text = Text
        ' Focus moves to the parent's first TextBox, leaving the number box.
        Box.Parent.Controls.OfType(Of TextBox).First.Focus()
        Pump(150)
    End Sub

    <Fact>
    Public Sub NumberBox_ShowsTheStoredValue_AndWritesAnEntryWithALogLine()
        ' With two decimal places the stored 1234 shows as 12.34, and an entry of 15.5 is stored
        ' as 1550.
        PlcController.DT(3000).U = 1234
        Dim Box As New PLCNumInput1 With {.Addr = 3000, .Type = Data_Type.DataRegister, .DTType = DT_Type.U, .DecimalPlaces = 2, .MinNum = 0, .MaxNum = 655.35, .ShowText = "Glue time"}
        Using F As PLCForm = ScreenWith(Box)
            Assert.Equal(12.34D, Box.Value)
            Assert.Equal("12.34", Box.Text)

            Dim LogBefore As String = LogText()
            Type(Box, "15.5")
            Assert.Equal(CUShort(1550), PlcController.DT(3000).U)
            ' Only the text logged by this entry is checked.
            Dim Added As String = LogText().Substring(LogBefore.Length)
            Assert.Contains("Glue time", Added)
            Assert.Contains("15.50", Added)
        End Using
    End Sub

    <Fact>
    Public Sub NumberBox_RefusesAStepPastTheLimit_AndShowsTheStoredValueAgain()
        PlcController.WR(300).S = 100
        Dim Box As New PLCNumInput1 With {.Addr = 300, .Type = Data_Type.InternalRelayWord, .DTType = DT_Type.S, .DecimalPlaces = 1, .MinNum = -3276.8, .MaxNum = 3276.7}
        ' A step from 10.0 to 15.1 (5.1) is refused and the box shows 10.0 again, while 10.0 to 15
        ' (5.0) is written as 150.
        Box.MyMaxDifferent = 5
        Using F As PLCForm = ScreenWith(Box)
            Type(Box, "15.1")
            Assert.Equal(CShort(100), PlcController.WR(300).S)
            Assert.Equal(10D, Box.Value)
            Assert.Equal("10.0", Box.Text)

            Type(Box, "15")
            Assert.Equal(CShort(150), PlcController.WR(300).S)
        End Using
    End Sub

    <Fact>
    Public Sub MaxMinBox_KeepsTheEntryAsADoubleInTheRetentiveStore()
        Dim Box As New PLCNumInput1 With {.Addr = 5, .Type = Data_Type.MaxMin, .DecimalPlaces = 2, .MinNum = -1000, .MaxNum = 1000}
        Using F As PLCForm = ScreenWith(Box)
            ' The store in Sys_Dir, as a start there opens it (a test that moved Sys_Dir may have opened it elsewhere).
            PlcController.SaveBase = New SaveBase
            Type(Box, "2.75")
            ' Each MaxMin entry takes 8 bytes, one Double, so entry 5 starts 40 bytes past
            ' MaxMin_No.
            Assert.Equal(2.75, PlcController.SaveBase.ReadDouble(SaveBase.MaxMin_No + 5 * 8))
            ' A second SaveBase reads the same value, so the entry reached the store and not just
            ' this instance.
            Assert.Equal(2.75, New SaveBase().ReadDouble(SaveBase.MaxMin_No + 5 * 8))
        End Using
    End Sub

    <Fact>
    Public Sub ValueDisplays_ShowTheWordInTheirBase()
        PlcController.DT(3100).U = 300
        ' 300 is 12C in hex and 0000000100101100 in 16 binary digits (256 + 32 + 8 + 4).
        Dim Show As New PLCNumShow With {.Addr = 3100, .Type = Data_Type.DataRegister, .DTType = DT_Type.U, .ShowMode = ShowModeEnum.十六进制}
        Dim Box As New PLCNumInput1 With {.Addr = 3100, .Type = Data_Type.DataRegister, .DTType = DT_Type.U, .MinNum = 0, .MaxNum = 65535, .ShowMode = ShowModeEnum.二进制}
        Using F As PLCForm = ScreenWith(Show)
            F.Controls.Add(Box)
            Pump(250)
            Assert.Equal("12C", Show.Text)
            Assert.Equal("0000000100101100", Box.Text)

            PlcController.DT(3100).U = 1
            Pump(250)
            Assert.Equal("1", Show.Text)
            Assert.Equal("0000000000000001", Box.Text)
            ' Showing the word in binary does not write it back.
            Assert.Equal(CUShort(1), PlcController.DT(3100).U)
        End Using
    End Sub

    <Fact>
    Public Sub Button_PressSetsItsBit_AndItsLookFollows()
        PlcController.Bit(Bit_Type.Y, 5.07) = False
        Dim Btn As New PLCButton With {.RType = Bit_Type.Y, .RAddr = 5.07, .WType = Bit_Type.Y, .WAddr = 5.07, .SetType = _SetType.切换开关,
                                       .OnColor = Color.Lime, .OffColor = Color.Gray, .OnShowText = "ON", .OffShowText = "OFF", .UserNum = _User.操作员}
        Using F As PLCForm = ScreenWith(Btn)
            Assert.Equal("OFF", Btn.Text)
            ' The click sets the bit at once; colour and text change only on the next refresh.
            Btn.PerformClick()
            Assert.True(PlcController.Bit(Bit_Type.Y, 5.07))
            Pump(150)
            Assert.Equal(Color.Lime, Btn.BackColor)
            Assert.Equal("ON", Btn.Text)

            ' The look follows the bit, not the last click.
            PlcController.Bit(Bit_Type.Y, 5.07) = False
            Pump(150)
            Assert.Equal(Color.Gray, Btn.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub JogButton_HoldsTheJogBitOnlyWhilePressed()
        Dim Btn As New PLCButton With {.RType = Bit_Type.Axis_JOG_P, .RAddr = 2, .WType = Bit_Type.Axis_JOG_P, .WAddr = 2, .SetType = _SetType.复归型}
        Using F As PLCForm = ScreenWith(Btn)
            Dim Mouse = GetType(PLCButton).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Mouse.Invoke(Btn, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            ' The jog bit is set on mouse down and cleared on mouse up.
            Assert.True(PlcController.JogP(2))
            GetType(PLCButton).GetMethod("OnMouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Btn, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            Assert.False(PlcController.JogP(2))
            ' A jog the scan started in between stops at its next pass (20 ms), before another test moves axis 2.
            Pump(100)
        End Using
    End Sub

    <Fact>
    Public Sub Button_BelowTheFormsUserLevel_WritesNothing()
        PlcController.Bit(Bit_Type.R, 7.01) = False
        Dim Btn As New PLCButton With {.RType = Bit_Type.R, .RAddr = 7.01, .WType = Bit_Type.R, .WAddr = 7.01, .SetType = _SetType.设为ON, .UserNum = _User.操作员}
        Using F As PLCForm = ScreenWith(Btn)
            ' With the form at 工程师 while the controller's User is 操作员, the button is disabled and
            ' a click writes nothing.
            F.SetUser(_User.工程师)
            Pump(150)
            Assert.False(Btn.Enabled)
            Btn.PerformClick()
            Assert.False(PlcController.Bit(Bit_Type.R, 7.01))

            ' Once the controller's User matches, the next refresh enables the button; User is set
            ' back to 操作员 afterwards, as later tests share it.
            PlcController.User = _User.工程师
            Pump(150)
            Btn.PerformClick()
            Assert.True(PlcController.Bit(Bit_Type.R, 7.01))
            PlcController.User = _User.操作员
        End Using
    End Sub

End Class
