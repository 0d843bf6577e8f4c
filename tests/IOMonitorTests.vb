''' <summary>The I/O monitor (IOForm), opened from the main window, and the I/O remarks behind it.</summary>
Public Class IOMonitorTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so these fields capture the state before that
    ''' test and Dispose puts it back.
    ''' </summary>
    Private ReadOnly OldSysDir As String = Module1.Sys_Dir
    Private ReadOnly OldUser As _User = PlcController.User
    ''' <summary>
    ''' Kept across OpenMonitor calls in one test so each monitor opens from the same main window.
    ''' </summary>
    Private Main As MainForm

    ''' <summary>
    ''' Guid format "N" gives 32 hex digits without hyphens, so no two tests share a folder.
    ''' </summary>
    Public Sub New()
        ' A fresh remark store for each test.
        Module1.Sys_Dir = IO.Path.Combine(IO.Path.GetTempPath(), "iomon-" & Guid.NewGuid.ToString("N"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMain()
        Language.SysLanguage = Language.LanguageEnum.中文
        PlcController.User = OldUser
        Try
            ' Only IOException is swallowed, so a folder that cannot be removed does not fail the
            ' test; Sys_Dir is restored afterwards either way.
            IO.Directory.Delete(Module1.Sys_Dir, True)
        Catch ex As IO.IOException
        End Try
        Module1.Sys_Dir = OldSysDir
    End Sub

    ''' <summary>Closes the monitors and the main window (an open monitor would take IOForm.DataUpdate).</summary>
    Private Sub CloseMain()
        If Main Is Nothing Then Return
        For Each Owned As Form In Main.OwnedForms
            Owned.Close()
            Owned.Dispose()
        Next
        Main.Dispose()
        ' Cleared so the next OpenMonitor starts the program again, which the restart test relies
        ' on.
        Main = Nothing
    End Sub

    ''' <summary>Starts the program and opens the I/O monitor from the main window's menu.</summary>
    Private Function OpenMonitor() As IOForm
        If Main Is Nothing Then
            Main = Program.Start()
            Main.Show()
        End If
        Main.MainMenuStrip.Items.OfType(Of ToolStripMenuItem).First(Function(m) m.Text = "I/O").PerformClick()
        Pump(300)
        ' The last owned IOForm is returned, so a second call in the same test gets the newest
        ' monitor.
        Return Main.OwnedForms.OfType(Of IOForm).Last
    End Function

    Private Shared Function Find(Of T As Control)(F As Form, Name As String) As T
        ' Searches all nested controls; Single throws unless exactly one control has the name.
        Return DirectCast(F.Controls.Find(Name, True).Single, T)
    End Function

    ''' <summary>Row i (1-16) of column c of one of the monitor's tables.</summary>
    Private Shared Function Cell(F As Form, Table As String, c As Integer, i As Integer) As Control
        ' GetControlFromPosition takes column then row and returns Nothing for an empty cell.
        Return Find(Of TableLayoutPanel)(F, Table).GetControlFromPosition(c, i)
    End Function

    <Fact>
    Public Sub Monitor_OpensFromTheMainWindow_WithSixteenLampsAndTheirRemarks()
        Dim F As IOForm = OpenMonitor()
        Assert.True(F.Visible)
        Assert.Same(Main, F.Owner)
        For i As Integer = 1 To 16
            ' On each of the 16 rows column 0 holds the lamp and column 2 its remark label.
            Assert.IsType(Of PLCLamp1)(Cell(F, "TableLayoutPanel1", 0, i))
            Assert.IsType(Of Label)(Cell(F, "TableLayoutPanel1", 2, i))
        Next
    End Sub

    <Fact>
    Public Sub SettingY0_03_LightsItsLamp()
        Dim F As IOForm = OpenMonitor()
        Find(Of ComboBox)(F, "ComboBox1").SelectedIndex = 1
        ' Row i shows bit i - 1 of the chosen group: Y0.03 is in row 4, and row 3 next to it must
        ' stay gray.
        PlcController.Bit(Bit_Type.Y, 0.03) = True
        Pump(300)
        Dim Lamp = DirectCast(Cell(F, "TableLayoutPanel1", 0, 4), PLCLamp1)
        Assert.Equal(Color.Lime, Lamp.BackColor)
        Assert.Equal("Y0.03", Lamp.Text)
        Assert.Equal(Color.DarkGray, Cell(F, "TableLayoutPanel1", 0, 3).BackColor)
        PlcController.Bit(Bit_Type.Y, 0.03) = False
    End Sub

    <Fact>
    Public Sub DtWordTypedIntoANumberBox_ShowsInEachDataTypeAndBase()
        Dim F As IOForm = OpenMonitor()
        PlcController.User = _User.景泰
        Find(Of TabControl)(F, "TabControl1").SelectedIndex = 1
        ' NumericUpDown2 sets the first register shown, so row 1 of TableLayoutPanel9 is DT100.
        Find(Of ComboBox)(F, "ComboBox2").SelectedIndex = 6
        Find(Of NumericUpDown)(F, "NumericUpDown2").Value = 100
        Pump(200)
        Dim Box = DirectCast(Cell(F, "TableLayoutPanel9", 1, 1), PLCNumInput1)
        Box.Focus()
        Box.Text = "-2"
        ' Moving focus to another control is what commits the typed text to DT100.
        Find(Of ComboBox)(F, "ComboBox2").Focus()
        Pump(200)
        Assert.Equal(-2S, PlcController.DT(100).S)

        Dim Show = Find(Of PLCNumShow)(F, "PlcNumShow1")
        Find(Of RadioButton)(F, "DT_U").Checked = True
        Pump(250)
        ' -2 as a 16-bit signed word reads unsigned as 65536 - 2 = 65534.
        Assert.Equal("65534", Show.Text)
        Assert.Equal(65534D, Box.Value)
        Dim Types As New Dictionary(Of String, DT_Type) From {
            {"DT_U", DT_Type.U}, {"DT_S", DT_Type.S}, {"DT_D", DT_Type.D}, {"DT_L", DT_Type.L},
            {"DT_F", DT_Type.F}, {"DT_DF", DT_Type.DF}, {"DT_Lng", DT_Type.Lng}, {"DT_ULng", DT_Type.ULng}}
        Dim Bases As New Dictionary(Of String, ShowModeEnum) From {
            {"RadioButton1", ShowModeEnum.二进制}, {"RadioButton2", ShowModeEnum.十进制},
            {"RadioButton3", ShowModeEnum.十六进制}, {"RadioButton4", ShowModeEnum.字符}}
        ' Every base and data type pair, 4 x 8 = 32, must match PlcController.DataShowText for
        ' DT100.
        For Each B In Bases
            Find(Of RadioButton)(F, B.Key).Checked = True
            For Each T In Types
                Find(Of RadioButton)(F, T.Key).Checked = True
                Pump(150)
                Assert.Equal(PlcController.DataShowText(Data_Type.DataRegister, B.Value, T.Value, 0, 100), Show.Text)
            Next
        Next
        Find(Of RadioButton)(F, "RadioButton3").Checked = True
        Find(Of RadioButton)(F, "DT_U").Checked = True
        Pump(150)
        ' Case and leading zeros are ignored; 65534 in hex is FFFE.
        Assert.Equal("FFFE", Show.Text.ToUpper.TrimStart("0"c))
    End Sub

    <Fact>
    Public Sub TimerSetValue_ShowsInTheTimerView()
        Dim F As IOForm = OpenMonitor()
        Find(Of TabControl)(F, "TabControl1").SelectedIndex = 2
        PlcController.T(5).SV = 1500
        Pump(300)
        ' Row i of the timer view holds timer i - 1, so T(5)'s set value is in row 6, column 1.
        Assert.Equal(1500D, DirectCast(Cell(F, "TableLayoutPanel7", 1, 6), PLCNumInput1).Value)
        PlcController.T(5).SV = 0
    End Sub

    <Fact>
    Public Sub AxisPage_ShowsTheAxisPositionAndStatus()
        Dim F As IOForm = OpenMonitor()
        Find(Of TabControl)(F, "TabControl1").SelectedIndex = 3
        ' Index 2 of the axis selector is the same axis as Card.Axis(2) that is moved next.
        Find(Of ComboBox)(F, "MyComboBox2").SelectedIndex = 2
        Dim Axis As Wmx_Axis = Wmx_ControlerBase.Card.Axis(2)
        Assert.True(Axis.Move(7.5, 200))
        Dim Watch = Stopwatch.StartNew
        ' Waits at most 5 s for in-position, then one more Pump so the page shows the final
        ' values.
        Do Until Axis.INP OrElse Watch.ElapsedMilliseconds > 5000
            Pump(20)
        Loop
        Pump(100)
        Assert.Equal("位置：" & Format(7.5, 3), Find(Of Label)(F, "Position").Text)
        Assert.Equal("目标位置：" & Format(7.5, 3), Find(Of Label)(F, "TargetEndPos").Text)
        Assert.True(Find(Of RadioButton)(F, "Servo_On").Checked)
        Assert.True(Find(Of RadioButton)(F, "INP").Checked)
        Assert.False(Find(Of RadioButton)(F, "Busy").Checked)
    End Sub

    <Fact>
    Public Sub RemarkForX0_01_ShowsBesideItsLamp_AfterTheEditAndAfterARestart()
        Dim F As IOForm = OpenMonitor()
        PlcController.User = _User.管理员
        ' Row 2 holds X0.01; row 3 staying empty shows the remark went to that row only.
        MiddleClickAndType(Cell(F, "TableLayoutPanel1", 0, 2), "Door closed", "Safety door switch")
        Assert.Equal("Door closed", Cell(F, "TableLayoutPanel1", 2, 2).Text)
        Assert.Equal("", Cell(F, "TableLayoutPanel1", 2, 3).Text)
        ' Reopening starts the program again with the same Sys_Dir, so the remark must have been
        ' stored, not just shown.
        CloseMain()

        Dim Again As IOForm = OpenMonitor()
        Assert.Equal("Door closed", Cell(Again, "TableLayoutPanel1", 2, 2).Text)
        Dim Reader As New IoRemarkLookup("D", 1)
        Assert.Equal("Safety door switch", Reader.Explain(Bit_Type.X, 0.01))
        Reader._repository.Dispose()
    End Sub

    <Fact>
    Public Sub EmptyRemark_ClearsThisLanguagesRemark_AndLeavesTheOtherLanguages()
        Dim Db As New IoRemarkLookup("ＩＯ备注", 1)
        ' The same address is written in Chinese, then in English, then cleared with an empty
        ' remark in Chinese.
        Db.Update(Bit_Type.X, 0.01, "门关", "")
        Language.SysLanguage = Language.LanguageEnum.英文
        Db.Update(Bit_Type.X, 0.01, "Door closed", "")
        Language.SysLanguage = Language.LanguageEnum.中文
        Db.Update(Bit_Type.X, 0.01, "", "")
        Assert.Equal("", Db.Remarks(Bit_Type.X, 0.01))
        Language.SysLanguage = Language.LanguageEnum.英文
        Assert.Equal("Door closed", Db.Remarks(Bit_Type.X, 0.01))
        ' After three updates of one address the query's second item is still 1.
        Assert.Equal(1, Db._repository.GetListAsync(Of Io_row)(Function(r) True, 0, 50).Result.Item2)
        Db._repository.Dispose()
    End Sub

    <Fact>
    Public Sub WordRemarkForANewAddress_IsStoredAsRemarkAndExplanation_InEitherLanguage()
        Dim Db As New IoRemarkLookup("ＩＯ备注", 1)
        ' A word written as Data_Type.InputWord is read back under Bit_Type.X with the same
        ' number, and each language reads only its own texts.
        Db.Update(Data_Type.InputWord, 5, "送料就绪", "料到位")
        Language.SysLanguage = Language.LanguageEnum.英文
        Db.Update(Data_Type.InputWord, 6, "Feeder ready", "Part at the stop")
        Assert.Equal("Feeder ready", Db.Remarks(Bit_Type.X, 6))
        Assert.Equal("Part at the stop", Db.Explain(Bit_Type.X, 6))
        Language.SysLanguage = Language.LanguageEnum.中文
        Assert.Equal("送料就绪", Db.Remarks(Bit_Type.X, 5))
        Assert.Equal("料到位", Db.Explain(Bit_Type.X, 5))
        Db._repository.Dispose()
    End Sub

    <Fact>
    Public Sub RemarkEditedByMiddleClickOnAWord_ShowsInTheRegisterView()
        Dim F As IOForm = OpenMonitor()
        PlcController.User = _User.管理员
        Find(Of TabControl)(F, "TabControl1").SelectedIndex = 1
        ' Row 1 of the register view then shows word 5; the middle click goes to its number box in
        ' column 1 and the remark appears in column 3.
        Find(Of NumericUpDown)(F, "NumericUpDown2").Value = 5
        Pump(100)
        MiddleClickAndType(Cell(F, "TableLayoutPanel9", 1, 1), "Feeder ready", "")
        Assert.Equal("Feeder ready", Cell(F, "TableLayoutPanel9", 3, 1).Text)
        Assert.Equal("", Cell(F, "TableLayoutPanel9", 3, 2).Text)
    End Sub

    ''' <summary>A middle click on a lamp or number box; the operator types into the dialog it opens and presses OK.</summary>
    Private Shared Sub MiddleClickAndType(Target As Control, Remarks As String, Explain As String)
        ' Polls every 50 ms for the remarks dialog and stops itself at the first one found, so it
        ' types only once.
        Dim Typist As New Timer With {.Interval = 50}
        AddHandler Typist.Tick, Sub()
                                    Dim Dialog = Application.OpenForms.OfType(Of RemarksEditForm).FirstOrDefault
                                    If Dialog Is Nothing Then Return
                                    Typist.Stop()
                                    Dialog.Remarks = Remarks
                                    Dialog.Explain = Explain
                                    Dialog.AcceptButton.PerformClick()
                                End Sub
        ' Started before the press so it is already running if the press waits on a modal dialog.
        Typist.Start()
        Dim Press = GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' OnMouseDown is called by reflection with the middle button at (5, 5) inside the target.
        Press.Invoke(Target, {New MouseEventArgs(MouseButtons.Middle, 1, 5, 5, 0)})
        Pump(200)
    End Sub
End Class
