' Drives an I/O monitor form for a PLC, which shows three panels of 16 entries: bit lamps, word
' registers, and timers or counters. Each panel is filled from a start address and a device-type
' combo box. Each refresh opens an IoRemarkLookup, writes a remark beside every entry, and
' disposes the lookup's repository when it finishes. A timer tick sets the button's visibility
' from the user level, runs RemarksCheck once each time DataUpdate is raised, and calls
' IOFormCheck0 on every tick. Radio-button handlers push the data width, sign, decimal places and
' number base to PlcNumShow1 and the 16 word displays, with value limits derived from the width
' and the decimal places.
Imports PLCAP.PlcController
Namespace PLCAP
Partial Public Class IOForm
    Inherits PLCForm

#Region "软元件状态-Bit"

    ''' <summary>
    ''' Points the 16 bit lamps at bits 0 to 15 of one word of the chosen device type, sets their
    ''' captions, and fills the remark beside each lamp.
    ''' </summary>
    Private Sub BitUpdata()
        ' The word number is taken from NumericUpDown1; every lamp in the panel shares this word
        ' and differs only by bit index.
        Dim BitAddr = Convert.ToInt32(NumericUpDown1.Value)

        ' A new lookup is opened on each refresh, and its repository is released in the Finally
        ' block below, so it never outlives this call.
        Dim db As New IoRemarkLookup("ＩＯ备注", 1) '建立数据库链接
        Try
            For i = 0 To 15
                ' The combo index picks the device, in the order X, Y, R, H, S, L, DT, LW. Any
                ' other index, including -1 when nothing is selected, matches no case and leaves
                ' the lamps as they were.
                Select Case ComboBox1.SelectedIndex
                    Case 0 'X
                        Bit_Label.Text = "变址：" & BitAddr
                        BitLamp(i).Type = Module1.Bit_Type.X
                        ' The bit index is carried as hundredths of the address, because / is
                        ' floating division. For example, word 3 with i = 12 gives 3 + 12/100 =
                        ' 3.12.
                        BitLamp(i).Addr = (BitAddr + (i / 100))
                        ' Format "0#" pads the bit index to two digits, so word 3 with bit 5 is
                        ' captioned X3.05, which matches the 3.05 address above.
                        BitLamp(i).OffShowText = "X" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        BitLamp(i).OnShowText = "X" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        ' The remark is looked up with the lamp's own type and fractional address,
                        ' so it must be read after both of them are set.
                        Bit_Remarks(i).Text = db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 1 'Y
                        Bit_Label.Text = "变址：" & BitAddr
                        BitLamp(i).Type = Module1.Bit_Type.Y
                        BitLamp(i).Addr = (BitAddr + (i / 100))
                        BitLamp(i).OffShowText = "Y" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        BitLamp(i).OnShowText = "Y" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        Bit_Remarks(i).Text = db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 2 'R
                        Bit_Label.Text = "变址：" & BitAddr
                        BitLamp(i).Type = Module1.Bit_Type.R
                        BitLamp(i).Addr = (BitAddr + (i / 100))
                        BitLamp(i).OffShowText = "R" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        BitLamp(i).OnShowText = "R" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        Bit_Remarks(i).Text = db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 3 'H
                        Bit_Label.Text = "变址：" & BitAddr
                        BitLamp(i).Type = Module1.Bit_Type.HR
                        BitLamp(i).Addr = (BitAddr + (i / 100))
                        BitLamp(i).OffShowText = "H" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        BitLamp(i).OnShowText = "H" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        Bit_Remarks(i).Text = db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 4 'S
                        Bit_Label.Text = "变址：" & BitAddr
                        BitLamp(i).Type = Module1.Bit_Type.S
                        BitLamp(i).Addr = (BitAddr + (i / 100))
                        BitLamp(i).OffShowText = "S" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        BitLamp(i).OnShowText = "S" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        Bit_Remarks(i).Text = db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 5 'L
                        Bit_Label.Text = "变址：" & BitAddr
                        BitLamp(i).Type = Module1.Bit_Type.L
                        BitLamp(i).Addr = (BitAddr + (i / 100))
                        BitLamp(i).OffShowText = "L" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        BitLamp(i).OnShowText = "L" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        Bit_Remarks(i).Text = db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 6 'DT
                        ' For DT and LW, the label shows the device prefix and word number instead
                        ' of the 变址 caption that the other device types use.
                        Bit_Label.Text = "DT" & BitAddr
                        BitLamp(i).Type = Module1.Bit_Type.DT
                        BitLamp(i).Addr = (BitAddr + (i / 100))
                        BitLamp(i).OffShowText = "DT" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        BitLamp(i).OnShowText = "DT" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        Bit_Remarks(i).Text = db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                    Case 7 'LW
                        Bit_Label.Text = "LW" & BitAddr
                        BitLamp(i).Type = Module1.Bit_Type.LW
                        BitLamp(i).Addr = (BitAddr + (i / 100))
                        BitLamp(i).OffShowText = "LW" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        BitLamp(i).OnShowText = "LW" & Format(BitAddr, "0") & "." & Format(i, "0#")
                        Bit_Remarks(i).Text = db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)
                End Select
            Next
        Catch ex As Exception

        Finally
            ' Disposal runs even when a lookup throws. Because the Catch above is empty, a failure
            ' partway through leaves the earlier lamps updated and the later ones unchanged.
            CType(db._repository, IDisposable).Dispose()
        End Try
    End Sub
#End Region

#Region "软元件状态-Reg"

    ''' <summary>
    ''' Points PlcNumShow1 and the 16 word displays at consecutive words of the device chosen in
    ''' ComboBox2, and fills the remark for each word.
    ''' </summary>
    Private Sub RegUpdata()

        Dim RegAddr = Convert.ToInt32(NumericUpDown2.Value)

        Dim db As New IoRemarkLookup("ＩＯ备注", 1) '建立数据库链接
        Try
            ' PlcNumShow1 shows only the starting word. Its type comes from the same combo index
            ' as the rows below, so it always matches row 0.
            PlcNumShow1.Addr = RegAddr
            Select Case ComboBox2.SelectedIndex
                Case 0 'WX
                    PlcNumShow1.Type = Module1.Data_Type.InputWord
                Case 1 'WY
                    PlcNumShow1.Type = Module1.Data_Type.OutputWord
                Case 2 'WR
                    PlcNumShow1.Type = Module1.Data_Type.InternalRelayWord
                Case 3 'WHR
                    PlcNumShow1.Type = Module1.Data_Type.HoldingRegisterWord
                Case 4 'WS
                    PlcNumShow1.Type = Module1.Data_Type.SystemWord
                Case 5 'WL
                    PlcNumShow1.Type = Module1.Data_Type.LinkRelayWord
                Case 6 'DT
                    PlcNumShow1.Type = Module1.Data_Type.DataRegister
                Case 7 'LW
                    PlcNumShow1.Type = Module1.Data_Type.LinkRegisterWord
            End Select
            ' Each row i shows word RegAddr + i. For example, a start of 100 with WX selected
            ' gives rows WX100 to WX115.
            For i = 0 To 15
                Select Case ComboBox2.SelectedIndex
                    Case 0 'WX
                        DT_(i).Text = "WX" & Format(RegAddr + i, "0")
                        DT_Lamp(i).Addr = (RegAddr + i)
                        DT_Lamp(i).Type = Module1.Data_Type.InputWord
                        ' The remark is keyed on the display's data type and whole-word address,
                        ' unlike the fractional bit addresses used in BitUpdata.
                        DT_Remarks(i).Text = db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 1 'WY
                        DT_(i).Text = "WY" & Format(RegAddr + i, "0")
                        DT_Lamp(i).Addr = (RegAddr + i)
                        DT_Lamp(i).Type = Module1.Data_Type.OutputWord
                        DT_Remarks(i).Text = db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 2 'WR
                        DT_(i).Text = "WR" & Format(RegAddr + i, "0")
                        DT_Lamp(i).Addr = (RegAddr + i)
                        DT_Lamp(i).Type = Module1.Data_Type.InternalRelayWord
                        DT_Remarks(i).Text = db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 3 'WHR
                        DT_(i).Text = "WHR" & Format(RegAddr + i, "0")
                        DT_Lamp(i).Addr = (RegAddr + i)
                        DT_Lamp(i).Type = Module1.Data_Type.HoldingRegisterWord
                        DT_Remarks(i).Text = db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 4 'WS
                        DT_(i).Text = "WS" & Format(RegAddr + i, "0")
                        DT_Lamp(i).Addr = (RegAddr + i)
                        DT_Lamp(i).Type = Module1.Data_Type.SystemWord
                        DT_Remarks(i).Text = db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 5 'WL
                        DT_(i).Text = "WL" & Format(RegAddr + i, "0")
                        DT_Lamp(i).Addr = (RegAddr + i)
                        DT_Lamp(i).Type = Module1.Data_Type.LinkRelayWord
                        DT_Remarks(i).Text = db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 6 'DT
                        DT_(i).Text = "DT" & Format(RegAddr + i, "0")
                        DT_Lamp(i).Addr = (RegAddr + i)
                        DT_Lamp(i).Type = Module1.Data_Type.DataRegister
                        DT_Remarks(i).Text = db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                    Case 7 'LW
                        DT_(i).Text = "LW" & Format(RegAddr + i, "0")
                        DT_Lamp(i).Addr = (RegAddr + i)
                        DT_Lamp(i).Type = Module1.Data_Type.LinkRegisterWord
                        DT_Remarks(i).Text = db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)
                End Select
            Next
        Catch ex As Exception

        Finally
            ' Disposal runs here as well, whether or not a remark lookup failed.
            CType(db._repository, IDisposable).Dispose()
        End Try
    End Sub
#End Region

#Region "软元件-T、C"
    ''' <summary>
    ''' For 16 consecutive timer or counter numbers, sets up three displays per row: the contact
    ''' bit, the set value and the elapsed value. All three share one address.
    ''' </summary>
    Private Sub TC_Updata()

        Dim TC_Addr = Convert.ToInt32(NumericUpDown3.Value)

        Dim db As New IoRemarkLookup("ＩＯ备注", 1) '建立数据库链接

        Try
            ' Index 0 selects timers and index 1 selects counters; any other index changes
            ' nothing.
            Select Case ComboBox3.SelectedIndex
                Case 0
                    For i = 0 To 15
                        TC_(i).Type = Module1.Bit_Type.T
                        TC_(i).OffShowText = "T" & Format(TC_Addr + i, "0")
                        TC_(i).OnShowText = "T" & Format(TC_Addr + i, "0")
                        TC_(i).Addr = TC_Addr + i
                        TCS_Lamp(i).Addr = TC_Addr + i
                        TCS_Lamp(i).Type = Module1.Data_Type.TimerSetValue
                        TCE_Lamp(i).Addr = TC_Addr + i
                        TCE_Lamp(i).Type = Module1.Data_Type.TimerElapsedValue
                        ' The remark is keyed on the set-value type and address, not on the
                        ' contact bit.
                        TC_Remarks(i).Text = db.Remarks(TCS_Lamp(i).Type, TCS_Lamp(i).Addr)
                    Next
                Case 1
                    For i = 0 To 15
                        TC_(i).Type = Module1.Bit_Type.CT
                        TC_(i).OffShowText = "C" & Format(TC_Addr + i, "0")
                        TC_(i).OnShowText = "C" & Format(TC_Addr + i, "0")
                        TC_(i).Addr = TC_Addr + i
                        TCS_Lamp(i).Addr = TC_Addr + i
                        TCS_Lamp(i).Type = Module1.Data_Type.CounterSetValue
                        TCE_Lamp(i).Addr = TC_Addr + i
                        TCE_Lamp(i).Type = Module1.Data_Type.CounterElapsedValue
                        ' Counters take their remark from the counter set-value type, so timer and
                        ' counter remarks for the same number stay separate.
                        TC_Remarks(i).Text = db.Remarks(TCS_Lamp(i).Type, TCS_Lamp(i).Addr)
                    Next
            End Select
        Catch ex As Exception

        Finally
            ' Disposal runs here too, even when the loop stopped early.
            CType(db._repository, IDisposable).Dispose()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs on each timer tick, and its work depends on the shared DataUpdate flag and the User
    ''' level.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Try
            ' The button is shown only when User is at or above the 操作 level, and this is checked
            ' again on every tick so a change of user takes effect without reopening the form.
            MyButton1.Visible = User >= PlcController.UserType.操作
            If DataUpdate Then
                ' The flag is cleared before RemarksCheck runs, so each time it is raised
                ' RemarksCheck runs once rather than on every tick.
                DataUpdate = False
                RemarksCheck()
            End If
            ' The Catch below is empty, so an exception here or in RemarksCheck is dropped and the
            ' next tick runs normally.
            IOFormCheck0(Me)
        Catch ex As Exception

        End Try
    End Sub


#Region "数据显示-有符号/无符号、B/D/F/L"
    ''' <summary>
    ''' Applies the selected data width and sign to PlcNumShow1 and all 16 word displays, and sets
    ''' each display's input limits. WinForms raises CheckedChanged for both the radio button that
    ''' was cleared and the one that was checked; the outcome is the same because only the current
    ''' Checked state is read.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DT_U.CheckedChanged, DT_S.CheckedChanged, DT_DF.CheckedChanged, DT_D.CheckedChanged, DT_F.CheckedChanged, DT_L.CheckedChanged, DT_Lng.CheckedChanged, DT_ULng.CheckedChanged

        ' While Timer1 is stopped, data-type changes are ignored and the displays keep their
        ' previous settings.
        If Timer1.Enabled = False Then Exit Sub
        ' Decimal places apply only in decimal mode (RadioButton2). In any other base they are
        ' forced to 0 before being copied out.
        If RadioButton2.Checked = False Then
            NumericUpDown4.Value = 0
        End If
        ' Decimal places are set before the Select because the limits below divide by 10 ^
        ' DecimalPlaces, taken from each display.
        PlcNumShow1.DecimalPlaces = NumericUpDown4.Value
        For i = 0 To 15
            DT_Lamp(i).DecimalPlaces = NumericUpDown4.Value
        Next
        ' Select Case True takes the first radio button that is checked, in the order written. If
        ' none is checked, the types and limits stay as they were.
        Select Case (True)
            Case DT_U.Checked
                PlcNumShow1.DTType = Module1.DT_Type.U
                For i = 0 To 15
                    DT_Lamp(i).DTType = Module1.DT_Type.U
                    ' With 2 decimal places, the unsigned 16-bit range becomes 65535 / 10^2 =
                    ' 655.35 at most and 0 at least.
                    DT_Lamp(i).MaxNum = 65535 / 10 ^ (DT_Lamp(i).DecimalPlaces)
                    DT_Lamp(i).MinNum = 0 / 10 ^ (DT_Lamp(i).DecimalPlaces)
                Next
            Case DT_S.Checked
                PlcNumShow1.DTType = Module1.DT_Type.S
                For i = 0 To 15
                    DT_Lamp(i).DTType = Module1.DT_Type.S
                    ' With 1 decimal place, the signed 16-bit range becomes -3276.8 to 3276.7.
                    DT_Lamp(i).MaxNum = 32767 / 10 ^ (DT_Lamp(i).DecimalPlaces)
                    DT_Lamp(i).MinNum = -32768 / 10 ^ (DT_Lamp(i).DecimalPlaces)
                Next
            Case DT_D.Checked
                PlcNumShow1.DTType = Module1.DT_Type.D
                For i = 0 To 15
                    DT_Lamp(i).DTType = Module1.DT_Type.D
                    ' The unsigned 32-bit maximum is scaled the same way; for example, 3 decimal
                    ' places give 4294967.295.
                    DT_Lamp(i).MaxNum = 4294967295 / 10 ^ (DT_Lamp(i).DecimalPlaces)
                    DT_Lamp(i).MinNum = 0 / 10 ^ (DT_Lamp(i).DecimalPlaces)
                Next
            Case DT_L.Checked
                PlcNumShow1.DTType = Module1.DT_Type.L
                For i = 0 To 15
                    DT_Lamp(i).DTType = Module1.DT_Type.L
                    DT_Lamp(i).MaxNum = 2147483647 / 10 ^ (DT_Lamp(i).DecimalPlaces)
                    DT_Lamp(i).MinNum = -2147483648 / 10 ^ (DT_Lamp(i).DecimalPlaces)
                Next
            Case DT_ULng.Checked
                PlcNumShow1.DTType = Module1.DT_Type.ULng
                For i = 0 To 15
                    DT_Lamp(i).DTType = Module1.DT_Type.ULng
                    ' The division by 10 ^ n yields a Double, so both 64-bit limits are held as
                    ' Double values.
                    DT_Lamp(i).MaxNum = 18446744073709551615UL / 10 ^ (DT_Lamp(i).DecimalPlaces)
                    DT_Lamp(i).MinNum = 0 / 10 ^ (DT_Lamp(i).DecimalPlaces)
                Next
            Case DT_Lng.Checked
                PlcNumShow1.DTType = Module1.DT_Type.Lng
                For i = 0 To 15
                    DT_Lamp(i).DTType = Module1.DT_Type.Lng
                    DT_Lamp(i).MaxNum = 9223372036854775807 / 10 ^ (DT_Lamp(i).DecimalPlaces)
                    DT_Lamp(i).MinNum = Long.MinValue / 10 ^ (DT_Lamp(i).DecimalPlaces)
                Next
            Case DT_F.Checked
                PlcNumShow1.DTType = Module1.DT_Type.F
                For i = 0 To 15
                    DT_Lamp(i).DTType = Module1.DT_Type.F
                    ' Float limits are the single-precision extremes and are not scaled by decimal
                    ' places.
                    DT_Lamp(i).MaxNum = 3.4028234663852886E+38
                    DT_Lamp(i).MinNum = -3.4028234663852886E+38
                Next
            Case DT_DF.Checked
                PlcNumShow1.DTType = Module1.DT_Type.DF
                For i = 0 To 15
                    DT_Lamp(i).DTType = Module1.DT_Type.DF
                    ' Double limits use the full Double range and are not scaled either.
                    DT_Lamp(i).MaxNum = Double.MaxValue
                    DT_Lamp(i).MinNum = Double.MinValue
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Sets the number base (binary, decimal, hexadecimal or character) on PlcNumShow1 and all 16
    ''' word displays. Unlike the data-type handler, it leaves decimal places and limits as they
    ''' are, and it is not gated on Timer1.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged_1(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged
        ' As in the data-type handler, the first checked button in the order written wins, and if
        ' none is checked nothing changes.
        Select Case (True)
            Case RadioButton1.Checked
                PlcNumShow1.ShowMode = Module1.ShowModeEnum.二进制
                For i = 0 To 15
                    DT_Lamp(i).ShowMode = Module1.ShowModeEnum.二进制
                Next
            Case RadioButton2.Checked
                PlcNumShow1.ShowMode = Module1.ShowModeEnum.十进制
                For i = 0 To 15
                    DT_Lamp(i).ShowMode = Module1.ShowModeEnum.十进制
                Next
            Case RadioButton3.Checked
                PlcNumShow1.ShowMode = Module1.ShowModeEnum.十六进制
                For i = 0 To 15
                    DT_Lamp(i).ShowMode = Module1.ShowModeEnum.十六进制
                Next
            Case RadioButton4.Checked
                PlcNumShow1.ShowMode = Module1.ShowModeEnum.字符
                For i = 0 To 15
                    DT_Lamp(i).ShowMode = Module1.ShowModeEnum.字符
                Next
        End Select
    End Sub


#End Region

    ''' <summary>
    ''' Copies the scroll bar position into the bit start address.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles VScrollBar1.Scroll
        ' The NumericUpDown.Value setter throws if the value falls outside its Minimum to Maximum,
        ' so the scroll bar's range must stay within NumericUpDown1's range.
        NumericUpDown1.Value = VScrollBar1.Value
    End Sub
End Class
End Namespace
