Namespace PLCAP
''' <summary>
''' Keeps the records that the Standby chart shows while the machine runs: every second the time
''' gone by is added to today's log record of Type 0 (the soft-PLC runs) or Type 1 (standby), in
''' the hour it falls in, and StandbyLogUpdata is set. Nothing in the program marks a produced
''' piece, so no yield record (Types 2 and 3) is written here.
''' </summary>
Partial Class MainForm

    Private ReadOnly Records As New Record_db(LogTableName, 1)
    Private WithEvents RecordTimer As New System.Windows.Forms.Timer With {.Interval = 1000}
    Private RecordedUntil As Date

    Private Sub Records_Load(sender As Object, e As EventArgs) Handles Me.Load
        RecordedUntil = Now
        RecordTimer.Start()
    End Sub

    Private Sub Records_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RecordTimer.Stop()
        Records._repository.Dispose()
    End Sub

    Private Sub RecordTimer_Tick(sender As Object, e As EventArgs) Handles RecordTimer.Tick
        Dim Seconds As Integer = CInt(Int((Now - RecordedUntil).TotalSeconds))
        If Seconds <= 0 Then Return
        RecordedUntil = RecordedUntil.AddSeconds(Seconds)
        AddToRecord(Records, If(PLCRun, 0, 1), Seconds)
        StandbyLogUpdata = True
    End Sub

    ''' <summary>
    ''' Adds Num to the current hour of the current log day's record of Type, as
    ''' StandbyLog_db.Update does for its rows: the log day begins at log_StartHour (before it,
    ''' yesterday's record is kept) and each hour slot begins at the start minute.
    ''' </summary>
    Friend Shared Sub AddToRecord(Db As Record_db, Type As Integer, Num As Integer)
        Dim Day As Date = Now.Date
        If Not (Now.Hour = Int(log_StartHour) And Now.Minute / 60 >= log_StartHour - Int(log_StartHour) Or Now.Hour > Int(log_StartHour)) Then Day = Day.AddDays(-1)
        Dim Rows As List(Of Record_row) = Db._repository.GetListAsync(Of Record_row)(Function(r) r.Date.Date = Day AndAlso r.Type = Type, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(s) s.Date).ToList
        Dim Row As Record_row
        If Rows.Count = 0 Then
            Row = New Record_row With {.Date = Day, .Type = Type, .Data = ""}
            Db._repository.InsertAsync(Row, Nothing).Wait()
        Else
            Row = Rows(0)
        End If
        Dim Values(23) As Integer
        Dim Stored As String() = Split(Row.Data, ",")
        For i As Integer = 0 To Math.Min(Stored.Length, 24) - 1
            Values(i) = CInt(Val(Stored(i)))
        Next
        Dim Hour As Integer = Now.Hour
        If Now.Minute / 60 < log_StartHour - Int(log_StartHour) Then Hour = (Hour + 23) Mod 24
        Values(Hour) += Num
        Row.Data = String.Join(",", Values)
        Db._repository.UpdateAsync(Row, Nothing).Wait()
    End Sub

End Class
End Namespace
