Imports System.Reflection

''' <summary>The Standby and YieldLog charts (pages of the main window) and the records they show.</summary>
Public Class ChartsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so these hold the values from before the test and
    ''' Dispose puts them back.
    ''' </summary>
    Private ReadOnly OldSysDir As String = Module1.Sys_Dir
    Private ReadOnly OldIni As String = Module1.IniFilePath

    Public Sub New()
        ' A fresh folder per test, so records and settings written by earlier tests are not seen.
        Module1.Sys_Dir = IO.Path.Combine(IO.Path.GetTempPath(), "charts-" & Guid.NewGuid.ToString("N"))
        Module1.IniFilePath = IO.Path.Combine(Module1.Sys_Dir, "Sys.ini")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Module1.Sys_Dir = OldSysDir
        Module1.IniFilePath = OldIni
    End Sub

    ''' <summary>The log day the charts open on (log_StartHour is 8).</summary>
    Private Shared Function LogDay() As Date
        ' The log day starts at 8:00: at 7:30 the charts still open on yesterday, from 8:00 on
        ' today.
        Return If(Now.Hour >= 8, Today, Today.AddDays(-1))
    End Function

    Private Shared Function StartAndShow(Page As String) As MainForm
        Dim Main As MainForm = Program.Start()
        Main.Show()
        ' TabPages(Page) looks the page up by its Name.
        Pages(Main).SelectedTab = Pages(Main).TabPages(Page)
        Pump(300)
        Return Main
    End Function

    ''' <summary>The main window's pages.</summary>
    Private Shared Function Pages(Main As Form) As TabControl
        ' Single throws unless the main window holds exactly one TabControl directly.
        Return Main.Controls.OfType(Of TabControl).Single
    End Function

    Private Shared Function Find(Of T As Control)(Parent As Control, Name As String) As T
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>The chart panel as drawn.</summary>
    Private Shared Function Drawn(Chart As Control) As Bitmap
        Dim Panel As Control = Find(Of Control)(Chart, "Panel1")
        Dim Image As New Bitmap(Panel.Width, Panel.Height)
        Panel.DrawToBitmap(Image, New Rectangle(0, 0, Panel.Width, Panel.Height))
        Return Image
    End Function

    ''' <summary>True where the left (first series) bar of hour slot Slot reaches Fraction of the chart's height.</summary>
    Private Shared Function BarAt(Image As Bitmap, Slot As Integer, Fraction As Double) As Boolean
        ' The plot is inset 40 pixels on each side and split into 24 hour slots; Slot + 0.25 lands
        ' in the left quarter of a slot, where the first series' bar stands. Example: width 1040,
        ' slot 2 gives 960 / 24 * 2.25 + 40 = 130; height 480, fraction 0.5 gives 480 - 40 - 400 *
        ' 0.5 = 240.
        Dim X As Integer = CInt((Image.Width - 80) / 24 * (Slot + 0.25) + 40)
        Dim Y As Integer = CInt(Image.Height - 40 - (Image.Height - 80) * Fraction)
        ' Only an exact DodgerBlue pixel counts as bar.
        Return Image.GetPixel(X, Y).ToArgb = Color.DodgerBlue.ToArgb
    End Function

    Private Shared Sub AddRecord(Type As Integer, Day As Date, Hour As Integer, Value As Integer, ID As Integer)
        ' Values(23) holds 24 hours, all zero but Hour; hour 10 with 1800 stores 1800 at index 10
        ' of the comma-joined list.
        Dim Values(23) As Integer
        Values(Hour) = Value
        Dim Db As New Record_db(LogTableName, ID)
        Db.Add(New Record_row With {.Date = Day, .Type = Type, .Data = String.Join(",", Values)})
        ' The repository is released before the program opens the same table.
        Db._repository.Dispose()
    End Sub

    <Fact>
    Public Sub StandbyThenRun_TodaysRecordHoldsTheSecondsInThisHour()
        Using Main = StartAndShow("Standby")
            ' About 2.5 s in each run state, so each record type should have counted 1 to 5
            ' seconds in this hour.
            PlcController.PLCRun = False
            Pump(2500)
            PlcController.PLCRun = True
            Pump(2500)

            Dim Db As New Record_db(LogTableName, 1)
            For Each Type In {0, 1}
                ' Exactly one row of each type must exist for the log day; .Result waits for the
                ' query.
                Dim Rows = Db._repository.GetListAsync(Of Record_row)(Function(r) r.Date.Date = LogDay() AndAlso r.Type = Type, 0, 50, False, Nothing).Result.Item1
                Dim Values = Rows.Single.Data.Split(","c).Select(Function(v) CInt(v)).ToArray
                Assert.Equal(24, Values.Length)
                Assert.InRange(Values(Now.Hour), 1, 5)
                ' The sum equalling this hour's value means no other hour got any seconds.
                Assert.Equal(Values(Now.Hour), Values.Sum)
            Next
            Db._repository.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub DayWithoutRecord_DrawsAnEmptyChart()
        Using Main = StartAndShow("Standby")
            For Each Page In {"Standby", "YieldLog"}
                Pages(Main).SelectedTab = Pages(Main).TabPages(Page)
                Pump(300)
                Dim Chart As Control = Pages(Main).TabPages(Page).Controls(0)
                ' Button1 steps back one day, which has no records because Sys_Dir is new.
                Find(Of Button)(Chart, "Button1").PerformClick()
                Assert.Equal(LogDay.AddDays(-1), Find(Of DateTimePicker)(Chart, "DateTimePicker1").Value.Date)
                Dim Image = Drawn(Chart)
                For Slot = 0 To 23
                    ' No slot may have a bar reaching even 1% of the height.
                    Assert.False(BarAt(Image, Slot, 0.01))
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PreviousAndNextDay_PageThroughTheRecords()
        ' 1800 seconds at hour 10 of the previous log day; the charts first open on the log day,
        ' which has no record.
        AddRecord(0, LogDay.AddDays(-1), 10, 1800, 1)
        Using Main = StartAndShow("Standby")
            Dim Chart As Control = Pages(Main).TabPages("Standby").Controls(0)
            Dim Picker = Find(Of DateTimePicker)(Chart, "DateTimePicker1")
            Assert.False(BarAt(Drawn(Chart), 2, 0.1))

            Find(Of Button)(Chart, "Button1").PerformClick()
            Assert.Equal(LogDay.AddDays(-1), Picker.Value.Date)
            ' 30 minutes at 10:00 on a 60-minute scale: hour slot 2 from 8:00, half the height.
            Assert.True(BarAt(Drawn(Chart), 2, 0.45))
            Assert.False(BarAt(Drawn(Chart), 2, 0.55))

            ' After two clicks the picker is back on the log day, where the chart is empty again.
            Find(Of Button)(Chart, "Button2").PerformClick()
            Find(Of Button)(Chart, "Button2").PerformClick()
            Assert.Equal(LogDay, Picker.Value.Date)
            Assert.False(BarAt(Drawn(Chart), 2, 0.1))
        End Using
    End Sub

    <Fact>
    Public Sub WheelChangeOfScale_IsKeptAfterARestart()
        ' Standby gets 1500 seconds (25 minutes) at hour 8, slot 0; type 2 gets the 500 pieces
        ' YieldLog shows at the same hour.
        AddRecord(0, LogDay, 8, 1500, 1)
        AddRecord(2, LogDay, 8, 500, 2)
        Using Main = StartAndShow("Standby")
            ' OnMouseWheel is protected, so reflection calls it; one notch down (-120) takes
            ' Standby's scale from 60 to 50 and one notch up (+120) takes YieldLog's from 1000 to
            ' 1100.
            Dim Wheel = GetType(Control).GetMethod("OnMouseWheel", BindingFlags.Instance Or BindingFlags.NonPublic)
            Wheel.Invoke(Pages(Main).TabPages("Standby").Controls(0), {New MouseEventArgs(MouseButtons.None, 0, 10, 10, -120)})
            Pages(Main).SelectedTab = Pages(Main).TabPages("YieldLog")
            Pump(300)
            Wheel.Invoke(Pages(Main).TabPages("YieldLog").Controls(0), {New MouseEventArgs(MouseButtons.None, 0, 10, 10, 120)})
        End Using
        ' A new process starts with the scales' initial values.
        GetType(Standby).GetField("DrawLineMaxValue", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, 60)
        GetType(YieldLog).GetField("QLineFH", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, 1000)

        Using Main = StartAndShow("Standby")
            ' 25 minutes on a 50-minute scale reach half the height (on 60 they would not).
            Dim Image = Drawn(Pages(Main).TabPages("Standby").Controls(0))
            Assert.True(BarAt(Image, 0, 0.48))
            Assert.False(BarAt(Image, 0, 0.52))
            ' 500 pieces on a 1100 scale stay below half the height.
            Pages(Main).SelectedTab = Pages(Main).TabPages("YieldLog")
            Pump(300)
            Image = Drawn(Pages(Main).TabPages("YieldLog").Controls(0))
            ' 500 / 1100 is about 0.455, so the bar top falls between 0.44 and 0.47.
            Assert.True(BarAt(Image, 0, 0.44))
            Assert.False(BarAt(Image, 0, 0.47))
        End Using
        ' The Standby scale is read back from the ini file in the test's Sys_Dir.
        Assert.Equal("50", GetINI("Standby", "DrawLineMaxValue", "", IniFilePath))
    End Sub
End Class
