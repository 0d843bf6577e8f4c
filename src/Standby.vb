' Draws a daily chart of two hourly series, type 0 records in blue and type 1 records in red, read
' from the log table for the date chosen in DateTimePicker1. Changing the date, the timer (when
' MainForm raises StandbyLogUpdata) and the load step refill RecordList0 and RecordList1, then
' invalidate Panel1. Painting runs Panel1_Paint, then DrawUpdate, then Draw_line, which redraws
' the whole chart from those lists and the panel's current size. Draw_line also fills uptime_H
' with half-day and whole-day totals. DrawLineMaxValue sets the vertical scale in minutes; the INI
' file keeps it and the mouse wheel changes it.
Option Explicit On

Imports System.Drawing.Drawing2D
Imports Kintai.Repositories
Imports Kintai.Repositories.Entities.CSV

Namespace PLCAP
Public Class Standby

    ''' <summary>
    ''' Minutes shown by the full plot height. It is shared by every instance, read from the INI
    ''' file at load, and kept between 10 and 60 in steps of 10 by the mouse wheel.
    ''' </summary>
    Friend Shared DrawLineMaxValue As Integer = 60
    ''' <summary>
    ''' Six totals in seconds, rewritten on every paint: first half-day up and down, second half-day
    ''' up and down, then whole-day up and down. They are only current after Panel1 has been
    ''' painted.
    ''' </summary>
    Friend uptime_H(5) As Integer
    ''' <summary>
    ''' Rows of type 0 for the selected date, sorted by Date. Only the first row is drawn;
    ''' RecordList1 holds the type 1 rows the same way.
    ''' </summary>
    Dim RecordList0 As New List(Of Record_row)
    Dim RecordList1 As New List(Of Record_row)

    Private ReadOnly myDb As Record_db

    Public Sub New()
        ' myDb is set before the designer controls are built, so the date and timer handlers that
        ' query it never meet a null repository.
        myDb = New Record_db(LogTableName, 1)
        InitializeComponent()
    End Sub

    Private Sub Standby_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' Releases the repository when the form goes away; the null check covers a form disposed
        ' before myDb was assigned.
        myDb?._repository.Dispose()
    End Sub


    Private Sub Standby_Load(sender As Object, e As EventArgs) Handles Me.Load


        Me.Text = ShowStr
        Me.DoubleBuffered = True '設置本窗體

        Try
            ' An empty or non-numeric INI value makes CInt throw, so the catch falls back to 60
            ' and writes that value back.
            DrawLineMaxValue = CInt(GetINI("Standby", "DrawLineMaxValue", "", IniFilePath))
        Catch ex As Exception
            DrawLineMaxValue = 60
            SetINI("Standby", "DrawLineMaxValue", CStr(DrawLineMaxValue), IniFilePath)
        End Try


        ' The log day starts at log_StartHour, which may hold a fraction of an hour. And binds
        ' tighter than Or, so the test is true once that hour and its minute fraction have passed.
        ' With 7.5, the time 07:20 gives 20/60 < 0.5, so the day is still yesterday; 07:30 or any
        ' hour from 08 gives today.
        If Now.Hour = Int(log_StartHour) And (Now.Minute / 60 >= (log_StartHour) - Int(log_StartHour)) Or Now.Hour > Int(log_StartHour) Then
            ' MaxDate is set before Value, so the assigned date is always inside the allowed
            ' range.
            DateTimePicker1.MaxDate = Now.Date
            DateTimePicker1.Value = Now.Date
        Else
            DateTimePicker1.MaxDate = Now.Date.AddDays(-1).Date
            DateTimePicker1.Value = Now.Date.AddDays(-1).Date
        End If


        Timer1.Start()
    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged

        ' Each list is queried by calendar date and type, with Item1 of the result holding the
        ' rows, and ordered by Date so index 0 is the earliest row. Reading .Result waits on the
        ' UI thread until the query finishes.
        RecordList0 = myDb._repository.GetListAsync(Of Record_row)(Function(row) row.Date.Date = DateTimePicker1.Value.Date AndAlso row.Type = 0, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Date).ToList
        RecordList1 = myDb._repository.GetListAsync(Of Record_row)(Function(row) row.Date.Date = DateTimePicker1.Value.Date AndAlso row.Type = 1, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Date).ToList

        ' Only marks the panel for repainting; the drawing happens in Panel1_Paint.
        Panel1.Invalidate()

    End Sub


    ''' <summary>
    ''' Picks the earliest record of each type as the day's data, or "0,0" when there is none, and
    ''' passes both strings to Draw_line.
    ''' </summary>
    Sub DrawUpdate(g As Graphics)

        Dim Up As String = "0,0"
        Dim down As String = "0,0"

        Try

            If RecordList0.Count > 0 Then
                Up = RecordList0(0).Data
            End If

            If RecordList1.Count > 0 Then
                down = RecordList1(0).Data
            End If

            Draw_line(Up, down, g)

        Catch ex As Exception
            ' A record that cannot be drawn is drawn as a day with no record.
            Draw_line("0,0", "0,0", g)
        End Try


    End Sub

    Private Sub Draw_line(Up As String, down As String, g1 As Graphics)
        Dim loc As PointF, loc2 As PointF

        Dim rect1 As Rectangle
        Dim mUpState, mDownState, VScale As Double
        Dim j, buf As Integer

        ' Pixels per minute inside the plot area, which leaves 40 px of margin above and below. A
        ' 680 px panel with a maximum of 60 gives 600/60 = 10.
        VScale = (Panel1.Height - 80) / DrawLineMaxValue

        rect1.X = 0
        rect1.Y = 0
        rect1.Width = Panel1.Width
        rect1.Height = Panel1.Height

        'Chart區底色
        Using br12 As New SolidBrush(Color.Black)
            g1.FillRectangle(br12, rect1)
        End Using

        Dim aa() As String

        aa = Split(Up, ",")
        ' The array has at least 24 slots, so hours missing from Data stay zero, and any extra
        ' values are kept. Val turns a non-numeric item into 0; "3600,1800" sets slot 0 to 3600,
        ' slot 1 to 1800 and the rest to 0.
        Dim UpState(Math.Max(aa.Length, 24) - 1) As Integer

        For j = 0 To aa.Length - 1 Step 1
            UpState(j) = CInt(Val(aa(j)))
        Next

        aa = Split(down, ",")
        Dim DownState(Math.Max(aa.Length, 24) - 1) As Integer

        For j = 0 To aa.Length - 1 Step 1
            DownState(j) = CInt(Val(aa(j)))
        Next

        ' Runs 25 times, because the positions are hour boundaries. Position 24 is the right edge
        ' and gets a tick and a label but no bars.
        For I1 = 0 To 24 Step 1

            If I1 > 0 Then
                ' Each hour slot is (Width-80)/24 wide, starting 40 px from the left. At a width
                ' of 1040 the slots are 40 px wide and boundary 3 sits at x = 160.
                loc.X = CSng((Panel1.Width - 80) / 24 * I1 + 40)
                loc.Y = CSng(Panel1.Height - 40)
                loc2.X = CSng((Panel1.Width - 80) / 24 * I1 + 40)
                loc2.Y = CSng(Panel1.Height - 30)

                Using p12 = New Pen(Color.Red)
                    g1.DrawLine(p12, loc, loc2)
                End Using
            End If

            If I1 > 9 Then
                ' Positions above 9 move their label 3 px further left than the others.
                loc.X = CSng((I1 * (Panel1.Width - 80)) / 24 + 32)
                loc.Y = CSng(Panel1.Height - 30)
            Else
                loc.X = CSng((I1 * (Panel1.Width - 80)) / 24 + 35)
                loc.Y = CSng(Panel1.Height - 30)
            End If
            Dim i11 As Double
            ' Maps the slot position to a clock hour, so the chart starts at the log-day start.
            ' With log_StartHour 8, positions 0, 16 and 24 show hours 8, 0 and 8.
            i11 = (I1 + log_StartHour) Mod 24

            Using br11 As New SolidBrush(Color.DodgerBlue)
                Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 9)
                g1.DrawString(Module1.Format(i11, 1), font9, br11, loc)
                font9.Dispose()
            End Using


            ' Data holds one comma-separated value per clock hour, in seconds, indexed 0 to 23;
            ' hours it lacks read as zero. Dividing by 60 gives minutes: 1830 s is 30.5 min,
            ' which at a VScale of 10 is a 305-pixel bar.
            mUpState = UpState(CInt(Int(i11))) / 60 * VScale
            mDownState = DownState(CInt(Int(i11))) / 60 * VScale

            ' The up bar fills the left half of its slot and rises from the axis at Height-40;
            ' nothing is drawn for a zero value.
            If I1 < 24 And mUpState > 0 Then
                rect1.X = CInt((Panel1.Width - 80) / 24 * I1 + 40)
                rect1.Y = CInt(Panel1.Height - 40 - mUpState)
                rect1.Width = CInt((Panel1.Width - 80) / 24 / 2)
                rect1.Height = CInt(mUpState)

                Using br12 As New SolidBrush(Color.DodgerBlue)
                    g1.FillRectangle(br12, rect1)
                End Using

                loc.X = CSng((Panel1.Width - 80) / 24 * I1 + 40)
                loc.Y = CSng(Panel1.Height - 40 - mUpState - 2)

                Using br11 As New SolidBrush(Color.Wheat)
                    ' The origin moves to just above the bar and rotates -90 degrees so the label
                    ' reads upward. The two reverse steps afterwards restore the untransformed
                    ' state, and every later coordinate relies on that.
                    g1.TranslateTransform(loc.X, loc.Y)
                    g1.RotateTransform(-90)
                    loc2.X = 0
                    loc2.Y = 0

                    Dim aaa As String
                    ' Shows seconds as minutes:seconds, without wrapping into hours. 1830 becomes
                    ' "30:30" and 3725 becomes "62:05".
                    aaa = Strings.Format(UpState(CInt(Int(i11))) \ 60, "00")
                    aaa = aaa & ":" & Strings.Format(UpState(CInt(Int(i11))) Mod 60, "00")

                    Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 9)
                    g1.DrawString(aaa, font9, br11, loc2)
                    font9.Dispose()

                    g1.RotateTransform(90)
                    g1.TranslateTransform(-loc.X, -loc.Y)

                End Using
            End If

            If I1 < 24 And mDownState > 0 Then
                ' The down bar takes the right half of the same slot, shifted by half a slot
                ' width: at 40 px slots that is x + 20, width 20.
                rect1.X = CInt((Panel1.Width - 80) / 24 * I1 + 40 + (Panel1.Width - 80) / 24 / 2)
                rect1.Y = CInt(Panel1.Height - 40 - mDownState)
                rect1.Width = CInt((Panel1.Width - 80) / 24 / 2)
                rect1.Height = CInt(mDownState)

                Using br12 As New SolidBrush(Color.Red)
                    g1.FillRectangle(br12, rect1)
                End Using

                loc.X = CSng((Panel1.Width - 80) / 24 * I1 + 40 + (Panel1.Width - 80) / 24 / 2)
                loc.Y = CSng(Panel1.Height - 40 - mDownState - 2)

                Using br11 As New SolidBrush(Color.Wheat)
                    g1.TranslateTransform(loc.X, loc.Y)
                    g1.RotateTransform(-90)
                    loc2.X = 0
                    loc2.Y = 0

                    Dim aaa As String
                    aaa = Strings.Format(DownState(CInt(Int(i11))) \ 60, "00")
                    aaa = aaa & ":" & Strings.Format(DownState(CInt(Int(i11))) Mod 60, "00")

                    Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 9)
                    g1.DrawString(aaa, font9, br11, loc2)
                    font9.Dispose()
                    g1.RotateTransform(90)
                    g1.TranslateTransform(-loc.X, -loc.Y)

                End Using
            End If


            ' A vertical line at position 12 splits the chart into the two half-days that the
            ' uptime_H totals below keep apart.
            If I1 = 12 Then
                loc.X = CSng((Panel1.Width - 80) / 24 * I1 + 40)
                loc.Y = 40
                loc2.X = CSng((Panel1.Width - 80) / 24 * I1 + 40)
                loc2.Y = CSng(Panel1.Height - 40)

                Using p12 = New Pen(Color.Wheat)
                    g1.DrawLine(p12, loc, loc2)
                End Using
            End If

        Next


        'Draw Line.
        loc.X = 40
        loc.Y = 40
        loc2.X = 40
        loc2.Y = CSng(Panel1.Height - 40)
        Using p11 = New Pen(Color.Red)
            g1.DrawLine(p11, loc, loc2)
        End Using


        loc.X = 40
        loc.Y = CSng(Panel1.Height - 40)
        loc2.X = CSng(Panel1.Width - 40)
        loc2.Y = CSng(Panel1.Height - 40)
        Using p11 = New Pen(Color.Red)
            g1.DrawLine(p11, loc, loc2)
        End Using


        ' Step between the y-axis labels. A maximum of 60 gives 0, 6, … 60. CInt rounds half to
        ' even, so an INI value of 25 gives 2.5, rounded to 2.
        buf = CInt(DrawLineMaxValue / 10)

        For I = 0 To 10

            ' The tick at I = 10 would lie on the x-axis line, so it is skipped.
            If I < 10 Then
                loc.X = 30
                loc.Y = CSng((Panel1.Height - 80) / 10 * I + 40)
                loc2.X = 40
                loc2.Y = CSng((Panel1.Height - 80) / 10 * I + 40)

                Using p11 = New Pen(Color.Red)
                    g1.DrawLine(p11, loc, loc2)
                End Using

            End If

            loc.X = 14
            ' Labels count from the bottom, (10-I), while the ticks count from the top, so 0 sits
            ' at the axis and the maximum at the top.
            loc.Y = CSng((Panel1.Height - 80) / 10 * (10 - I) + 35)

            Using br11 As New SolidBrush(Color.DodgerBlue)
                Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 9)
                g1.DrawString(CStr(I * buf), font9, br11, loc)
                font9.Dispose()
            End Using

        Next

        loc.X = CSng(Panel1.Width \ 10)
        loc.Y = 0
        Using br11 As New SolidBrush(Color.DodgerBlue)
            Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 16)
            g1.DrawString(ShowStr, font9, br11, loc)
            font9.Dispose()
        End Using

        loc.X = 4
        loc.Y = 20
        Using br11 As New SolidBrush(Color.Wheat)
            Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 12)
            Select Case SysLanguage
                Case LanguageEnum.英文
                    g1.DrawString("RunState：", font9, br11, loc)
                Case Else
                    g1.DrawString("狀態：", font9, br11, loc)
            End Select
            font9.Dispose()
        End Using

        loc.X = CSng(Panel1.Width - 40)
        loc.Y = CSng(Panel1.Height - 40)
        Using br11 As New SolidBrush(Color.Wheat)
            Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 12)
            Select Case SysLanguage
                Case LanguageEnum.英文
                    g1.DrawString("Time：", font9, br11, loc)
                Case Else
                    g1.DrawString("時間：", font9, br11, loc)
            End Select
            font9.Dispose()
        End Using


        ' The first half-day is the 12 clock hours from Int(log_StartHour). The second half-day
        ' wraps past 23 back to 0. With a start of 8, hours 8–19 go into slots 0 and 1, and hours
        ' 20–23 plus 0–7 go into slots 2 and 3.
        buf = 0
        For I = Int(log_StartHour) To Int(log_StartHour) + 11
            buf += UpState(I)
        Next

        uptime_H(0) = buf

        buf = 0
        For I = Int(log_StartHour) To Int(log_StartHour) + 11
            buf += DownState(I)
        Next

        uptime_H(1) = buf

        buf = 0
        For I = Int(log_StartHour) + 12 To 23
            buf += UpState(I)
        Next

        For I = 0 To Int(log_StartHour) - 1
            buf += UpState(I)
        Next

        uptime_H(2) = buf

        buf = 0
        For I = Int(log_StartHour) + 12 To 23
            buf += DownState(I)
        Next

        For I = 0 To Int(log_StartHour) - 1
            buf += DownState(I)
        Next

        uptime_H(3) = buf
        ' Whole-day totals are the sums of the two half-day totals for each series.
        uptime_H(4) = uptime_H(0) + uptime_H(2)
        uptime_H(5) = uptime_H(1) + uptime_H(3)


        loc.X = CSng((Panel1.Width - 80) / 24 * 12 + 130)
        loc.Y = 2
        Using br11 As New SolidBrush(Color.DodgerBlue)
            Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 9)
            Select Case SysLanguage
                Case LanguageEnum.英文
                    ' TimeSpan.ToString shows hh:mm:ss, with a day part once the total passes 24
                    ' hours. 45000 seconds prints as "12:30:00".
                    g1.DrawString("Up" & UPStr & " " & System.TimeSpan.FromSeconds(uptime_H(0)).ToString, font9, br11, loc)
                Case Else
                    g1.DrawString("設備" & UPStr & " " & System.TimeSpan.FromSeconds(uptime_H(0)).ToString, font9, br11, loc)
            End Select
            font9.Dispose()
        End Using

        loc.X = CSng((Panel1.Width - 80) / 24 * 12 + 130)
        loc.Y = 18
        Using br11 As New SolidBrush(Color.Red)
            Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 9)
            Select Case SysLanguage
                Case LanguageEnum.英文
                    g1.DrawString("Up" & DownStr & " " & System.TimeSpan.FromSeconds(uptime_H(1)).ToString, font9, br11, loc)
                Case Else
                    g1.DrawString("設備" & DownStr & " " & System.TimeSpan.FromSeconds(uptime_H(1)).ToString, font9, br11, loc)
            End Select
            font9.Dispose()
        End Using


        loc.X = CSng((Panel1.Width - 80) / 24 * 12 + 250)
        loc.Y = 2
        Using br11 As New SolidBrush(Color.DodgerBlue)
            Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 9)
            Select Case SysLanguage
                Case LanguageEnum.英文
                    g1.DrawString("Standby" & UPStr & " " & System.TimeSpan.FromSeconds(uptime_H(2)).ToString, font9, br11, loc)
                Case Else
                    g1.DrawString("待機" & UPStr & " " & System.TimeSpan.FromSeconds(uptime_H(2)).ToString, font9, br11, loc)
            End Select
            font9.Dispose()
        End Using

        loc.X = CSng((Panel1.Width - 80) / 24 * 12 + 250)
        loc.Y = 18
        Using br11 As New SolidBrush(Color.Red)
            Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 9)
            Select Case SysLanguage
                Case LanguageEnum.英文
                    g1.DrawString("Standby" & DownStr & " " & System.TimeSpan.FromSeconds(uptime_H(3)).ToString, font9, br11, loc)
                Case Else
                    g1.DrawString("待機" & DownStr & " " & System.TimeSpan.FromSeconds(uptime_H(3)).ToString, font9, br11, loc)
            End Select
            font9.Dispose()
        End Using


        loc.X = CSng((Panel1.Width - 80) / 24 * 12 + 10)
        loc.Y = 2

        Using br11 As New SolidBrush(Color.DodgerBlue)
            Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 9)
            Select Case SysLanguage
                Case LanguageEnum.英文
                    g1.DrawString(UPStr & "-Total：" & System.TimeSpan.FromSeconds(uptime_H(4)).ToString, font9, br11, loc)
                Case Else
                    g1.DrawString(UPStr & "-Total：" & System.TimeSpan.FromSeconds(uptime_H(4)).ToString, font9, br11, loc)
            End Select
            font9.Dispose()
        End Using


        loc.X = CSng((Panel1.Width - 80) / 24 * 12 + 10)
        loc.Y = 18
        Using br11 As New SolidBrush(Color.Red)
            Dim font9 As System.Drawing.Font = New Font("微軟正黑體", 9)
            Select Case SysLanguage
                Case LanguageEnum.英文
                    g1.DrawString(DownStr & "-Total：" & System.TimeSpan.FromSeconds(uptime_H(5)).ToString, font9, br11, loc)
                Case Else
                    g1.DrawString(DownStr & "-Total：" & System.TimeSpan.FromSeconds(uptime_H(5)).ToString, font9, br11, loc)
            End Select
            font9.Dispose()
        End Using

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' The timer stays stopped while the handler runs, including the blocking queries, and
        ' restarts at the end, so ticks never overlap.
        Timer1.Stop()

        ' This is the same log-day test as at load. It lets the newest date become selectable once
        ' a new log day begins, without changing the current selection.
        If Now.Hour = Int(log_StartHour) And (Now.Minute / 60 >= (log_StartHour) - Int(log_StartHour)) Or Now.Hour > Int(log_StartHour) Then
            DateTimePicker1.MaxDate = Now.Date
        Else
            DateTimePicker1.MaxDate = Now.Date.AddDays(-1).Date
        End If

        ' MainForm raises this flag when it writes new standby data. Clearing it first means each
        ' raise triggers only one reload.
        If MainForm.StandbyLogUpdata = True Then
            MainForm.StandbyLogUpdata = False

            RecordList0 = myDb._repository.GetListAsync(Of Record_row)(Function(row) row.Date.Date = DateTimePicker1.Value.Date AndAlso row.Type = 0, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Date).ToList
            RecordList1 = myDb._repository.GetListAsync(Of Record_row)(Function(row) row.Date.Date = DateTimePicker1.Value.Date AndAlso row.Type = 1, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Date).ToList


            Panel1.Invalidate()
        End If

        Timer1.Start()

    End Sub

    Private Sub Standby_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        If e.Delta > 0 Then '滑鼠滾輪值
            ' Scrolling up raises the maximum and flattens the bars. Scrolling down lowers it,
            ' never below 10. Each change repaints and is saved to the INI file.
            If DrawLineMaxValue < 60 Then

                DrawLineMaxValue += 10
                Panel1.Invalidate()
                SetINI("Standby", "DrawLineMaxValue", CStr(DrawLineMaxValue), IniFilePath)

            End If
        Else
            If DrawLineMaxValue > 10 Then

                DrawLineMaxValue -= 10
                Panel1.Invalidate()
                SetINI("Standby", "DrawLineMaxValue", CStr(DrawLineMaxValue), IniFilePath)

            End If
        End If
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' The bound check keeps the picker inside its range. Setting Value raises ValueChanged,
        ' which reloads the lists for the new day.
        If DateTimePicker1.Value > DateTimePicker1.MinDate Then
            DateTimePicker1.Value = DateTimePicker1.Value.Date.AddDays(-1).Date
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' MaxDate is the current log day, so the next-day step stops there.
        If DateTimePicker1.Value < DateTimePicker1.MaxDate Then
            DateTimePicker1.Value = DateTimePicker1.Value.Date.AddDays(1).Date
        End If

    End Sub


    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' Jumps to the current log day, using the same start-hour test as the load step.
        If Now.Hour = Int(log_StartHour) And (Now.Minute / 60 >= (log_StartHour) - Int(log_StartHour)) Or Now.Hour > Int(log_StartHour) Then
            DateTimePicker1.Value = Now.Date
        Else
            DateTimePicker1.Value = Now.Date.AddDays(-1).Date
        End If

    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint
        ' A hidden panel is not drawn, so no work is spent rebuilding a chart nobody can see.
        If Panel1.Visible = False Then Return
        DrawUpdate(e.Graphics)
    End Sub

    Private Sub Panel1_Resize(sender As Object, e As EventArgs) Handles Panel1.Resize
        ' Every coordinate comes from the panel size, so each resize needs a full redraw.
        Panel1.Invalidate() 'Chart資訊
    End Sub


End Class
End Namespace
