' Draws one day's yield as an hourly bar chart on Panel1, with Type 2 records as blue bars and
' Type 3 records as red bars. Records for the picked date are loaded when the date changes, and on
' a timer tick when PLC.Flags.YieldLogUpdata is set. Both paths invalidate Panel1, whose Paint
' handler runs DrawUpdate and then UpdataG. QLineFH is the value drawn at full plot height; it is
' read from Sys.ini on load, changed in steps of 100 by the mouse wheel and saved back.
' PLC.log_StartHour marks where a day begins, which sets the latest selectable date and the hour
' order along the x axis.
Imports Kintai.Repositories
Imports System.Linq.Expressions
Imports Microsoft.VisualBasic
Namespace PLCAP
Public Class YieldLog
    ''' <summary>
    ''' The value that fills the whole plot height (Panel1.Height - 80). It is Shared, so every
    ''' instance uses the same scale. The wheel handler moves it in steps of 100 between 100 and
    ''' 2000, but the value read at load is used as it comes.
    ''' </summary>
    Friend Shared QLineFH As Integer = 1000
    ''' <summary>
    ''' Six totals refilled by each paint: 0 and 1 are the first 12 hours for Type 2 and Type 3, 2
    ''' and 3 are the other 12 hours, and 4 and 5 are the day sums.
    ''' </summary>
    Friend iperiod() As Integer = New Integer(5) {}
    ''' <summary>
    ''' Type 2 records for the picked date, sorted by Date; only the earliest one is drawn.
    ''' </summary>
    Dim RecordRow_db As List(Of Record_row) = New List(Of Record_row)
    ''' <summary>
    ''' Type 3 records for the picked date, sorted the same way and read the same way as
    ''' RecordRow_db.
    ''' </summary>
    Dim RecordRow_ADY_db As List(Of Record_row) = New List(Of Record_row)
    Private ReadOnly Record_db1 As Record_db = New Record_db("YieldRecord\", 2)
    Private Sub YieldLog_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' The null-conditional operators let disposal pass without throwing when either the holder
        ' or its repository is Nothing.
        Record_db1?._repository?.Dispose()
    End Sub
    Private Sub yield_Log_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DoubleBuffered = True
        Try
            ' If reading or converting the stored value throws, the catch falls back to 1000 and
            ' writes it back, so the next load reads a usable value.
            QLineFH = GetINI("Mode", "YieldLogMUnit", "", Sys_Dir & "\Sys.ini")
        Catch ex As Exception
            QLineFH = 1000
            SetINI("Mode", "YieldLogMUnit", QLineFH, Sys_Dir & "\Sys.ini")
        End Try
        ' And binds tighter than Or, so today counts once the hour has passed, or in the start
        ' hour once the minute fraction reaches the fractional part. Example with log_StartHour =
        ' 7.5: at 07:20, 20/60 = 0.33 < 0.5 gives yesterday; at 07:30, 0.5 >= 0.5 gives today.
        If Now.Hour = Int(PLC.log_StartHour) And Now.Minute / 60 >= PLC.log_StartHour - Int(PLC.log_StartHour) Or Now.Hour > Int(PLC.log_StartHour) Then
            ' MaxDate is set before Value so the new Value is inside the allowed range. A changed
            ' Value raises ValueChanged, which loads the records.
            DateTimePicker1.MaxDate = Now.Date
            DateTimePicker1.Value = Now.Date
        Else
            DateTimePicker1.MaxDate = Now.Date.AddDays(-1)
            DateTimePicker1.Value = Now.Date.AddDays(-1)
        End If
        ' Starts polling for the update flag; Timer1_Tick restarts the timer itself.
        Timer1.Start()
    End Sub
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        ' The query is blocked on with .Result, so the UI thread waits for it. Item1 of the
        ' returned tuple holds the rows, matched on the date part only and on Type 2, and sorted
        ' ascending so index 0 is the earliest record.
        RecordRow_db = Record_db1._repository.GetListAsync(Of Record_row)(Function(q) q.Date.Date = DateTimePicker1.Value.Date AndAlso q.Type = 2, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Date).ToList()
        RecordRow_ADY_db = Record_db1._repository.GetListAsync(Of Record_row)(Function(q) q.Date.Date = DateTimePicker1.Value.Date AndAlso q.Type = 3, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Date).ToList()
        ' Invalidation is the only route to a redraw, through Panel1_Paint.
        Panel1.Invalidate()
    End Sub
    ''' <summary>
    ''' Passes the Data text of each list's earliest record to UpdataG, or "0" when a list is empty,
    ''' which draws that series with no bars.
    ''' </summary>
    Public Sub DrawUpdate(g As System.Drawing.Graphics)
        Dim DateP As String = "0"
        Dim DateADY As String = "0"
        Try
            If RecordRow_db.Count > 0 Then DateP = RecordRow_db(0).Data
            If RecordRow_ADY_db.Count > 0 Then DateADY = RecordRow_ADY_db(0).Data
            UpdataG(DateP, DateADY, g)
        Catch ex As Exception
            ' A record that cannot be drawn is drawn as a day with no record.
            UpdataG("0", "0", g)
        End Try
    End Sub
    ''' <summary>
    ''' All geometry keeps a 40 px margin on each side. count is pixels per unit; for example,
    ''' Height 480 and QLineFH 1000 give 0.4, so a value of 250 draws a 100 px bar.
    ''' </summary>
    Private Sub UpdataG(DateP As String, DateADY As String, g As System.Drawing.Graphics)
        Dim count As Double = (Panel1.Height - 80) / QLineFH
        Dim pt1, pt2 As PointF
        Dim h1, h2 As Double
        Dim rect As Rectangle
        rect.X = 0
        rect.Y = 0
        rect.Width = Panel1.Width
        rect.Height = Panel1.Height
        Using myBrush As SolidBrush = New SolidBrush(Color.Black)
            g.FillRectangle(myBrush, rect)
        End Using
        Dim bb = Split(DateP, ",")
        ' The array holds at least 24 entries, so a short string still gives an index for every
        ' hour, and missing hours read 0. Val turns non-numeric text into 0. Example: "5,3" gives
        ' {5,3,0,...,0}.
        Dim DataP(Math.Max(bb.Length, 24) - 1) As Integer
        For i = 0 To bb.Length - 1
            DataP(i) = Val(bb(i))
        Next
        bb = Split(DateADY, ",")
        Dim DataADY(Math.Max(bb.Length, 24) - 1) As Integer
        For i = 0 To bb.Length - 1
            DataADY(i) = Val(bb(i))
        Next
        For I = 0 To 24
            If I > 0 Then
                pt1.X = ((Panel1.Width - 80) / 24 * I) + 40
                pt1.Y = Panel1.Height - 40
                pt2.X = ((Panel1.Width - 80) / 24 * I) + 40
                pt2.Y = Panel1.Height - 30
                Using myPen As Pen = New Pen(Color.Red)
                    g.DrawLine(myPen, pt1, pt2)
                End Using
            End If
            ' The column index, not the hour shown, picks the label's x offset: 32 px for columns
            ' above 9 and 35 px otherwise.
            If I > 9 Then
                pt1.X = ((I * (Panel1.Width - 80)) / 24) + 32
                pt1.Y = Panel1.Height - 30
            Else
                pt1.X = ((I * (Panel1.Width - 80)) / 24) + 35
                pt1.Y = Panel1.Height - 30
            End If
            Dim hR = (I + PLC.log_StartHour) Mod 24
            Using myBrush As SolidBrush = New SolidBrush(Color.DodgerBlue)
                Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 9)
                g.DrawString(Format(hR, 1), drawFont, myBrush, pt1)
                drawFont.Dispose()
            End Using
            h1 = DataP(Int(hR)) * count
            h2 = DataADY(Int(hR)) * count
            If I < 24 And h1 > 0 Then
                ' A column is (Width - 80) / 24 wide. The Type 2 bar fills its left half and the
                ' Type 3 bar its right half.
                rect.X = ((Panel1.Width - 80) / 24 * I) + 40
                rect.Y = (Panel1.Height - 40) - h1
                rect.Width = ((Panel1.Width - 80) / 24) / 2
                rect.Height = h1
                Using myBrush As SolidBrush = New SolidBrush(Color.DodgerBlue)
                    g.FillRectangle(myBrush, rect)
                End Using
                pt1.X = ((Panel1.Width - 80) / 24 * I) + 40
                pt1.Y = (Panel1.Height - 40) - h1 - 2
                Using Textdraw As SolidBrush = New SolidBrush(Color.Wheat)
                    ' The text is drawn at the origin after moving to just above the bar top and
                    ' turning -90 degrees, so it reads upward. The rotation is undone before the
                    ' translation, in reverse order, so the transform returns to identity for
                    ' later drawing.
                    g.TranslateTransform(pt1.X, pt1.Y)
                    g.RotateTransform(-90)
                    pt2.X = 0
                    pt2.Y = 0
                    Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 9)
                    g.DrawString(DataP(Int(hR)), drawFont, Textdraw, pt2)
                    drawFont.Dispose()
                    g.RotateTransform(90)
                    g.TranslateTransform(-pt1.X, -pt1.Y)
                End Using
            End If
            If I < 24 And h2 > 0 Then
                rect.X = ((Panel1.Width - 80) / 24 * I) + 40 + (((Panel1.Width - 80) / 24) / 2)
                rect.Y = (Panel1.Height - 40) - h2
                rect.Width = ((Panel1.Width - 80) / 24) / 2
                rect.Height = h2
                Using myBrush As SolidBrush = New SolidBrush(Color.Red)
                    g.FillRectangle(myBrush, rect)
                End Using
                pt1.X = ((Panel1.Width - 80) / 24 * I) + 40 + (((Panel1.Width - 80) / 24) / 2)
                pt1.Y = (Panel1.Height - 40) - h2 - 2
                Using Textdraw As SolidBrush = New SolidBrush(Color.Wheat)
                    g.TranslateTransform(pt1.X, pt1.Y)
                    g.RotateTransform(-90)
                    pt2.X = 0
                    pt2.Y = 0
                    Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 9)
                    g.DrawString(DataADY(Int(hR)), drawFont, Textdraw, pt2)
                    drawFont.Dispose()
                    g.RotateTransform(90)
                    g.TranslateTransform(-pt1.X, -pt1.Y)
                End Using
            End If
            ' This wheat line at column 12 splits the chart into the two 12-hour halves that
            ' iperiod sums.
            If I = 12 Then
                pt1.X = ((Panel1.Width - 80) / 24 * I) + 40
                pt1.Y = 40
                pt2.X = ((Panel1.Width - 80) / 24 * I) + 40
                pt2.Y = Panel1.Height - 40
                Using myPen As Pen = New Pen(Color.Wheat)
                    g.DrawLine(myPen, pt1, pt2)
                End Using
            End If
        Next
        pt1.X = 40
        pt1.Y = 40
        pt2.X = 40
        pt2.Y = Panel1.Height - 40
        Using myPen As Pen = New Pen(Color.Red)
            g.DrawLine(myPen, pt1, pt2)
        End Using
        pt1.X = 40
        pt1.Y = Panel1.Height - 40
        pt2.X = Panel1.Width - 40
        pt2.Y = Panel1.Height - 40
        Using myPen As Pen = New Pen(Color.Red)
            g.DrawLine(myPen, pt1, pt2)
        End Using
        Dim jij As Integer
        ' jij is the y-axis grid step: 10 for each 100 of QLineFH up to 900, and 100 above that.
        ' Example: QLineFH 1000 gives jij 100, which makes 10 intervals and 11 labels.
        Select Case QLineFH
            Case Is <= 100
                jij = 10
            Case 101 To 200
                jij = 20
            Case 201 To 300
                jij = 30
            Case 301 To 400
                jij = 40
            Case 401 To 500
                jij = 50
            Case 501 To 600
                jij = 60
            Case 601 To 700
                jij = 70
            Case 701 To 800
                jij = 80
            Case 801 To 900
                jij = 90
            Case Else
                jij = 100
        End Select
        ' Ticks are counted down from the top, and the label for value i*jij is placed QLineFH\jij
        ' - i steps from the top, so label 0 sits on the x axis. The last pass draws a label but
        ' no tick, because that tick would fall on the axis.
        For i = 0 To QLineFH \ jij
            If i < QLineFH \ jij Then
                pt1.X = 30
                pt1.Y = ((Panel1.Height - 80) * jij) / QLineFH * i + 40
                pt2.X = 40
                pt2.Y = ((Panel1.Height - 80) * jij) / QLineFH * i + 40
                Using myPen As Pen = New Pen(Color.Red)
                    g.DrawLine(myPen, pt1, pt2)
                End Using
            End If
            pt1.X = 2
            pt1.Y = ((Panel1.Height - 80) * jij) / QLineFH * (QLineFH \ jij - i) + 35
            Using myBrush As SolidBrush = New SolidBrush(Color.DodgerBlue)
                Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 9)
                ' Because * binds before \, these tests read i*jij >= 1000, then 1 to 999, then 0,
                ' so exactly one form is drawn. With jij 100: 1000 is drawn as "1000", 500 as
                ' ",500", and 0 as "   0".
                If (i * jij) \ 1000 > 0 Then
                    g.DrawString(i * jij, drawFont, myBrush, pt1)
                End If
                If i * jij \ jij > 0 And i * jij \ 1000 = 0 Then
                    g.DrawString("," & i * jij, drawFont, myBrush, pt1)
                End If
                If i * jij \ 1000 = 0 And i * jij \ jij = 0 Then
                    g.DrawString("   " & i * jij, drawFont, myBrush, pt1)
                End If
                drawFont.Dispose()
            End Using
        Next
        ' PLC.SysLanguage picks the English text or the other text for the title and axis
        ' captions.
        pt1.X = Panel1.Width \ 10
        pt1.Y = 0
        Using myBrush As SolidBrush = New SolidBrush(Color.DodgerBlue)
            Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 16)
            Select Case PLC.SysLanguage
                Case LanguageEnum.英文
                    g.DrawString("Number of the day", drawFont, myBrush, pt1)
                Case Else
                    g.DrawString("當日產量統計", drawFont, myBrush, pt1)
            End Select
            drawFont.Dispose()
        End Using
        pt1.X = 4
        pt1.Y = 20
        Using Textdraw As SolidBrush = New SolidBrush(Color.Wheat)
            Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 12)
            Select Case PLC.SysLanguage
                Case LanguageEnum.英文
                    g.DrawString("P", drawFont, Textdraw, pt1)
                Case Else
                    g.DrawString("量數值", drawFont, Textdraw, pt1)
            End Select
            drawFont.Dispose()
        End Using
        pt1.X = Panel1.Width - 40
        pt1.Y = Panel1.Height - 40
        Using Textdraw As SolidBrush = New SolidBrush(Color.Wheat)
            Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 12)
            Select Case PLC.SysLanguage
                Case LanguageEnum.英文
                    g.DrawString("H", drawFont, Textdraw, pt1)
                Case Else
                    g.DrawString("小時", drawFont, Textdraw, pt1)
            End Select
            drawFont.Dispose()
        End Using
        Dim Quint_i As Integer = 0
        ' The first half reads array slots Int(start) to Int(start)+11 directly. With a start of
        ' 8, that is hours 8 through 19.
        For i = Int(PLC.log_StartHour) To Int(PLC.log_StartHour) + 11
            Quint_i += DataP(i)
        Next
        iperiod(0) = Quint_i
        Quint_i = 0
        For i = Int(PLC.log_StartHour) To Int(PLC.log_StartHour) + 11
            Quint_i += DataADY(i)
        Next
        iperiod(1) = Quint_i
        Quint_i = 0
        ' The second half wraps around midnight. With a start of 8, it sums slots 20 to 23 and
        ' then 0 to 7.
        For i = Int(PLC.log_StartHour) + 12 To 23
            Quint_i += DataP(i)
        Next
        For i = 0 To Int(PLC.log_StartHour) - 1
            Quint_i += DataP(i)
        Next
        iperiod(2) = Quint_i
        Quint_i = 0
        For i = Int(PLC.log_StartHour) + 12 To 23
            Quint_i += DataADY(i)
        Next
        For i = 0 To Int(PLC.log_StartHour) - 1
            Quint_i += DataADY(i)
        Next
        iperiod(3) = Quint_i
        iperiod(4) = iperiod(0) + iperiod(2)
        iperiod(5) = iperiod(1) + iperiod(3)
        ' The totals are laid out to the right of the midline at offsets +40, +140 and +240, with
        ' Type 2 values on the y = 2 row and Type 3 values on the y = 18 row.
        pt1.X = ((Panel1.Width - 80) / 24 * 12) + 140
        pt1.Y = 2
        Using myBrush As SolidBrush = New SolidBrush(Color.DodgerBlue)
            Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 9)
            Select Case PLC.SysLanguage
                Case LanguageEnum.英文
                    g.DrawString("アM:" & iperiod(0), drawFont, myBrush, pt1)
                Case Else
                    g.DrawString("早班:" & iperiod(0), drawFont, myBrush, pt1)
            End Select
            drawFont.Dispose()
        End Using
        pt1.X = ((Panel1.Width - 80) / 24 * 12) + 140
        pt1.Y = 18
        Using Textdraw As SolidBrush = New SolidBrush(Color.Red)
            Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 9)
            Select Case PLC.SysLanguage
                Case LanguageEnum.英文
                    g.DrawString("PLC-ADY:" & iperiod(1), drawFont, Textdraw, pt1)
                Case Else
                    g.DrawString("PLC-ADY:" & iperiod(1), drawFont, Textdraw, pt1)
            End Select
            drawFont.Dispose()
        End Using
        pt1.X = ((Panel1.Width - 80) / 24 * 12) + 240
        pt1.Y = 2
        Using myBrush As SolidBrush = New SolidBrush(Color.DodgerBlue)
            Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 9)
            Select Case PLC.SysLanguage
                Case LanguageEnum.英文
                    g.DrawString("晩:" & iperiod(2), drawFont, myBrush, pt1)
                Case Else
                    g.DrawString("晩班:" & iperiod(2), drawFont, myBrush, pt1)
            End Select
            drawFont.Dispose()
        End Using
        pt1.X = ((Panel1.Width - 80) / 24 * 12) + 240
        pt1.Y = 18
        Using Textdraw As SolidBrush = New SolidBrush(Color.Red)
            Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 9)
            Select Case PLC.SysLanguage
                Case LanguageEnum.英文
                    g.DrawString("PLC-晩:" & iperiod(3), drawFont, Textdraw, pt1)
                Case Else
                    g.DrawString("PLC-晩:" & iperiod(3), drawFont, Textdraw, pt1)
            End Select
            drawFont.Dispose()
        End Using
        pt1.X = ((Panel1.Width - 80) / 24 * 12) + 40
        pt1.Y = 2
        Using myBrush As SolidBrush = New SolidBrush(Color.DodgerBlue)
            Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 9)
            Select Case PLC.SysLanguage
                Case LanguageEnum.英文
                    g.DrawString("Total:" & iperiod(4), drawFont, myBrush, pt1)
                Case Else
                    g.DrawString("全部量:" & iperiod(4), drawFont, myBrush, pt1)
            End Select
            drawFont.Dispose()
        End Using
        pt1.X = ((Panel1.Width - 80) / 24 * 12) + 40
        pt1.Y = 18
        Using Textdraw As SolidBrush = New SolidBrush(Color.Red)
            Dim drawFont As System.Drawing.Font = New System.Drawing.Font("Arial", 9)
            Select Case PLC.SysLanguage
                Case LanguageEnum.英文
                    g.DrawString("PLC-ADY-Total:" & iperiod(5), drawFont, Textdraw, pt1)
                Case Else
                    g.DrawString("PLC-ADY-全部:" & iperiod(5), drawFont, Textdraw, pt1)
            End Select
            drawFont.Dispose()
        End Using
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer is stopped while the tick works so the blocking queries cannot overlap another
        ' tick, and it is restarted at the end.
        Timer1.Stop()
        ' Same day-start test as on load. Only MaxDate moves here, so the next date becomes
        ' selectable after the start hour without changing the date being viewed.
        If Now.Hour = Int(PLC.log_StartHour) And Now.Minute / 60 >= PLC.log_StartHour - Int(PLC.log_StartHour) Or Now.Hour > Int(PLC.log_StartHour) Then
            DateTimePicker1.MaxDate = Now.Date
        Else
            DateTimePicker1.MaxDate = Now.Date.AddDays(-1)
        End If
        If PLC.Flags.YieldLogUpdata Then
            ' The flag is cleared before the reload, so a reload runs once for each time the flag
            ' is set.
            PLC.Flags.YieldLogUpdata = False
            RecordRow_db = Record_db1._repository.GetListAsync(Of Record_row)(Function(q) q.Date.Date = DateTimePicker1.Value.Date AndAlso q.Type = 2, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Date).ToList()
            RecordRow_ADY_db = Record_db1._repository.GetListAsync(Of Record_row)(Function(q) q.Date.Date = DateTimePicker1.Value.Date AndAlso q.Type = 3, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Date).ToList()
            Panel1.Invalidate()
        End If
        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Handles the form's own wheel event. Wheel up raises QLineFH, making bars shorter, and wheel
    ''' down lowers it; each change is redrawn and saved to Sys.ini at once.
    ''' </summary>
    Private Sub Panel1_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        If e.Delta > 0 Then
            If QLineFH < 2000 Then
                QLineFH += 100
                Panel1.Invalidate()
                SetINI("Mode", "YieldLogMUnit", QLineFH, Sys_Dir & "\Sys.ini")
            End If
        Else
            If QLineFH > 100 Then
                QLineFH -= 100
                Panel1.Invalidate()
                SetINI("Mode", "YieldLogMUnit", QLineFH, Sys_Dir & "\Sys.ini")
            End If
        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Steps back one day only while Value is above MinDate. The .Date call drops any time
        ' part, and the change reloads through ValueChanged.
        If DateTimePicker1.Value > DateTimePicker1.MinDate Then DateTimePicker1.Value = DateTimePicker1.Value.Date.AddDays(-1)
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Steps forward one day, but never past MaxDate, which tracks the current day.
        If DateTimePicker1.Value < DateTimePicker1.MaxDate Then DateTimePicker1.Value = DateTimePicker1.Value.Date.AddDays(1)
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Jumps to the current day using the same start-hour test as the load handler.
        If Now.Hour = Int(PLC.log_StartHour) And Now.Minute / 60 >= PLC.log_StartHour - Int(PLC.log_StartHour) Or Now.Hour > Int(PLC.log_StartHour) Then
            DateTimePicker1.Value = Now.Date
        Else
            DateTimePicker1.Value = Now.Date.AddDays(-1)
        End If
    End Sub
    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint
        ' Drawing is skipped while the panel is hidden.
        If Panel1.Visible Then DrawUpdate(e.Graphics)
    End Sub
    Private Sub Panel1_Resize(sender As Object, e As EventArgs) Handles Panel1.Resize
        ' Every coordinate is computed from Panel1's size, so any resize needs a full redraw.
        Panel1.Invalidate()
    End Sub
End Class
End Namespace
