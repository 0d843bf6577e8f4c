' Builds a monitoring form with three tables of sixteen rows each: bit lamps, numeric inputs for
' data words, and timer lamps with set and elapsed values. Each row has a remark label read from
' an IoRemarkLookup. Load closes the form when PLCRun is false. Otherwise it sizes the numeric
' selectors and scroll bars from array lengths, builds the rows, selects the first entry of each
' combo box and starts Timer1 last. Each combo box handler acts only once Timer1 is enabled. It
' then resets its selector's range for the chosen array, restores the start value kept in NumSave
' and calls its refresh routine.
Imports Garretor.Core
Imports Garretor.Repository
Namespace PLCAP
Partial Public Class IOForm
    Inherits PLCForm

    ''' <summary>
    ''' Control fields declared WithEvents so that Handles clauses in this class can attach to their
    ''' events.
    ''' </summary>
    Friend WithEvents Note12 As Label
    Friend WithEvents Note13 As Label
    Friend WithEvents Note14 As Label
    Friend WithEvents Note15 As Label
    Friend WithEvents MyButton1 As MyButton
    Friend WithEvents TableLayoutPanel17 As TableLayoutPanel
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Label4 As Label
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents NumericUpDown2 As NumericUpDown
    Friend WithEvents NumericUpDown4 As NumericUpDown
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents Label7 As Label
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents NumericUpDown3 As NumericUpDown
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents PlcNumShow1 As PLCNumShow
    Friend WithEvents R_EL_N As RadioButton
    Friend WithEvents R_EL_P As RadioButton
    Friend WithEvents ActualPos As MyLabel
    Friend WithEvents Label18 As Label
    Friend WithEvents TurnDistance As MyTextBox_
    Friend WithEvents TurnDistance_pls As Label


    Private Sub IOForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not DesignMode Then
            ' Close does not return early, so Return follows it to skip the rest of this block.
            If Not PLCRun Then Close() : Return

            ' db supplies the text of every remark label through Remarks(type, address), and its
            ' repository is released in the Finally block below.
            Dim db As New IoRemarkLookup("D", 1)
            Try
                ' Selector 1 picks a single element, so its range runs to the last index.
                ' Selectors 2 and 3 stop 16 short of the end so that a window of 16 rows starting
                ' at their value stays inside the array. For example, a length of 100 gives a
                ' maximum start of 84, which shows rows 84 to 99.
                NumericUpDown1.Maximum = WX.Length - 1
                NumericUpDown2.Maximum = WX.Length - 16
                NumericUpDown3.Maximum = T.Length - 16

                VScrollBar1.Maximum = WX.Length - 1
                VScrollBar2.Maximum = WX.Length - 16
                VScrollBar3.Maximum = T.Length - 16

                ' PlcNumShow1 is fixed at address 0 here and is not changed by the combo box
                ' handlers.
                PlcNumShow1.Addr = 0
                PlcNumShow1.Type = Data_Type.InputWord
                PlcNumShow1.DecimalPlaces = 0
                PlcNumShow1.DTType = DT_Type.S
                PlcNumShow1.ShowMode = ShowModeEnum.十进制

                ' Each pass adds row i+1 to three tables, so row 0 of each table is not filled by
                ' this loop.
                For i = 0 To 15
                    ' Integer division and floating division are mixed in the address. For i = 5
                    ' it is 0 + 5/100 = 0.05, and the caption is "DX000.5". Because i never
                    ' reaches 16, i \ 16 is always 0 here.
                    BitLamp(i) = New PLCLamp1() With {.AutoSize = True, .Manual = False, .UserNum = _User.景泰, .Addr = i \ 16 + (i Mod 16) / 100, .Type = Bit_Type.X, .OffShowText = "DX" & Format(i \ 16, "000") & "." & Format(i Mod 16, "0"), .OnShowText = "DX" & Format(i \ 16, "000") & "." & Format(i Mod 16, "0"), .Dock = DockStyle.Fill}
                    TableLayoutPanel1.Controls.Add(BitLamp(i), 0, (i + 1))
                    Bit_Remarks(i) = New Label() With {
                     .AutoSize = True,
                     .Anchor = AnchorStyles.Left,
                     .TextAlign = ContentAlignment.MiddleLeft,
                     .BackColor = Color.Black,
                     .ForeColor = Color.White,
                     .BorderStyle = BorderStyle.Fixed3D,
                     .Dock = DockStyle.Fill,
                    .Text = db.Remarks(BitLamp(i).Type, BitLamp(i).Addr)}
                    TableLayoutPanel1.Controls.Add(Bit_Remarks(i), 2, (i + 1))

                    ' The caption is built from the row index, e.g. i = 7 gives "D8007".
                    DT_(i) = New Label() With {.AutoSize = True, .Text = "D8" & Format(i, "000"), .BackColor = Color.Black, .ForeColor = Color.White, .TextAlign = ContentAlignment.MiddleLeft, .BorderStyle = BorderStyle.Fixed3D, .Dock = DockStyle.Fill}
                    TableLayoutPanel9.Controls.Add(DT_(i), 0, (i + 1))
                    ' The input limits are the range of a signed 16-bit integer.
                    DT_Lamp(i) = New PLCNumInput1() With {.Addr = i, .Type = Data_Type.InputWord, .DecimalPlaces = 0, .DTType = DT_Type.S, .ShowMode = ShowModeEnum.十进制, .Manual = False, .MaxNum = 32767, .MinNum = -32768, .UserNum = _User.景泰, .Dock = DockStyle.Fill, .Size = New Size(70, 23)}
                    TableLayoutPanel9.Controls.Add(DT_Lamp(i), 1, (i + 1))
                    DT_Remarks(i) = New Label() With {
                     .AutoSize = True,
                     .Anchor = AnchorStyles.Left,
                     .TextAlign = ContentAlignment.MiddleLeft,
                     .BackColor = Color.Black,
                     .ForeColor = Color.White,
                     .BorderStyle = BorderStyle.Fixed3D,
                     .Dock = DockStyle.Fill,
                    .Text = db.Remarks(DT_Lamp(i).Type, DT_Lamp(i).Addr)}
                    TableLayoutPanel9.Controls.Add(DT_Remarks(i), 3, (i + 1))

                    TC_(i) = New PLCLamp1() With {.AutoSize = True, .Anchor = AnchorStyles.Right, .OffShowText = "DT" & Format(i, "000.F"), .OnShowText = "DT" & Format(i, "000.F"), .Addr = i, .Type = Bit_Type.T, .TextAlign = ContentAlignment.MiddleLeft, .Dock = DockStyle.Fill}
                    TableLayoutPanel7.Controls.Add(TC_(i), 0, (i + 1))
                    ' Both timer inputs allow 0 up to 4294967295, the largest unsigned 32-bit
                    ' value.
                    TCS_Lamp(i) = New PLCNumInput1() With {.Addr = i, .Type = Data_Type.TimerSetValue, .DecimalPlaces = 0, .Manual = False, .MaxNum = 4294967295, .MinNum = 0, .UserNum = _User.景泰, .Dock = DockStyle.Fill, .Size = New Size(60, 23)}
                    TableLayoutPanel7.Controls.Add(TCS_Lamp(i), 1, (i + 1))
                    TCE_Lamp(i) = New PLCNumInput1() With {.Addr = i, .Type = Data_Type.TimerElapsedValue, .DecimalPlaces = 0, .Manual = False, .MaxNum = 4294967295, .MinNum = 0, .UserNum = _User.景泰, .Dock = DockStyle.Fill, .Size = New Size(60, 23)}
                    TableLayoutPanel7.Controls.Add(TCE_Lamp(i), 2, (i + 1))

                    TC_Remarks(i) = New Label() With {
                     .AutoSize = True,
                     .Anchor = AnchorStyles.Left,
                     .TextAlign = ContentAlignment.MiddleLeft,
                     .BackColor = Color.Black,
                     .ForeColor = Color.White,
                     .BorderStyle = BorderStyle.Fixed3D,
                     .Dock = DockStyle.Fill,
                    .Text = db.Remarks(TC_(i).Type, TC_(i).Addr)}
                    TableLayoutPanel7.Controls.Add(TC_Remarks(i), 4, (i + 1))

                Next
            Catch ex As Exception
            Finally
                ' Disposing in Finally releases the repository whether or not building the rows
                ' throws. The Catch keeps the form loading with any rows already added.
                db._repository.Dispose()
            End Try

            ' Timer1 is not yet running, so the SelectedIndexChanged handlers raised here return
            ' without acting. The maxima set above therefore stand for the first view.
            ComboBox1.SelectedIndex = 0
            ComboBox2.SelectedIndex = 0
            ComboBox3.SelectedIndex = 0
            VScrollBar1.Value = 0
            VScrollBar2.Value = 0
            VScrollBar3.Value = 0

            PlcController.IOFormCheck3(Me)
            DT_S.Checked = True
            NumericUpDown4.Value = 0
            RadioButton2.Checked = True

            TabControl1.SelectedIndex = 0

            ' Starting the timer last is what enables the combo box handlers for user changes.
            Timer1.Start()
        End If


    End Sub


    ''' <summary>
    ''' Each case sets both the scroll bar and the numeric selector from the chosen array's length
    ''' minus 1, so that any single index can be chosen. An index outside 0 to 7 leaves both maxima
    ''' as they were.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If Timer1.Enabled Then
            Select Case ComboBox1.SelectedIndex
                Case 0
                    VScrollBar1.Maximum = WX.Length - 1
                    NumericUpDown1.Maximum = WX.Length - 1
                Case 1
                    VScrollBar1.Maximum = WY.Length - 1
                    NumericUpDown1.Maximum = WY.Length - 1
                Case 2
                    VScrollBar1.Maximum = WR.Length - 1
                    NumericUpDown1.Maximum = WR.Length - 1
                Case 3
                    VScrollBar1.Maximum = WHR.Length - 1
                    NumericUpDown1.Maximum = WHR.Length - 1
                Case 4
                    VScrollBar1.Maximum = WS.Length - 1
                    NumericUpDown1.Maximum = WS.Length - 1
                Case 5
                    VScrollBar1.Maximum = WL.Length - 1
                    NumericUpDown1.Maximum = WL.Length - 1
                Case 6
                    VScrollBar1.Maximum = DT.Length - 1
                    NumericUpDown1.Maximum = DT.Length - 1
                Case 7
                    VScrollBar1.Maximum = LW.Length - 1
                    NumericUpDown1.Maximum = LW.Length - 1
            End Select
            ' The saved start value is applied after the new maximum. WinForms lowers a
            ' NumericUpDown value that is above a newly reduced Maximum, and it throws if a Value
            ' above Maximum is assigned. The first index of NumSave selects which of the three
            ' views the value belongs to.
            NumericUpDown1.Value = NumSave(0, ComboBox1.SelectedIndex)
            BitUpdata()
        End If
    End Sub
    ''' <summary>
    ''' Same mapping as ComboBox1, but each maximum is the length minus 16 so that the 16-row
    ''' register window never runs past the chosen array. A length of 512, for example, allows
    ''' starts from 0 to 496.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        If Timer1.Enabled Then
            Select Case ComboBox2.SelectedIndex
                Case 0
                    VScrollBar2.Maximum = WX.Length - 16
                    NumericUpDown2.Maximum = WX.Length - 16
                Case 1
                    VScrollBar2.Maximum = WY.Length - 16
                    NumericUpDown2.Maximum = WY.Length - 16
                Case 2
                    VScrollBar2.Maximum = WR.Length - 16
                    NumericUpDown2.Maximum = WR.Length - 16
                Case 3
                    VScrollBar2.Maximum = WHR.Length - 16
                    NumericUpDown2.Maximum = WHR.Length - 16
                Case 4
                    VScrollBar2.Maximum = WS.Length - 16
                    NumericUpDown2.Maximum = WS.Length - 16
                Case 5
                    VScrollBar2.Maximum = WL.Length - 16
                    NumericUpDown2.Maximum = WL.Length - 16
                Case 6
                    VScrollBar2.Maximum = DT.Length - 16
                    NumericUpDown2.Maximum = DT.Length - 16
                Case 7
                    VScrollBar2.Maximum = LW.Length - 16
                    NumericUpDown2.Maximum = LW.Length - 16
            End Select
            NumericUpDown2.Value = NumSave(1, ComboBox2.SelectedIndex)
            RegUpdata()
        End If
    End Sub
    ''' <summary>
    ''' The timer view's range stays at T.Length - 16 as set in Load. Only the saved start value is
    ''' restored before TC_Updata refreshes the rows.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        If Timer1.Enabled Then
            NumericUpDown3.Value = NumSave(2, ComboBox3.SelectedIndex)
            TC_Updata()
        End If
    End Sub

End Class
End Namespace
