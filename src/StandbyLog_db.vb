' Adds a count to one of 48 comma-separated integer slots kept in a per-day row, then writes the
' row back. The shared Update method picks the log day by comparing the current time with
' log_StartHour, using the previous day's row before that time and inserting an empty row if the
' day has none. Slots 0–23 take counts when UP_EQ is True and slots 24–47 otherwise, indexed by
' hour. The whole read-modify-write runs under the shared lock, blocks on each repository call,
' and swallows any exception.
Imports Kintai.Repositories
Imports Kintai.Entities
Namespace PLCAP
Partial Public Class StandbyLog_db
    ''' <summary>
    ''' Shared across all calls, so concurrent Update calls cannot interleave their read and write
    ''' of the same row.
    ''' </summary>
    Friend Shared lock As Object = New Object()
    Friend _repo As IRepository

    Public Sub New()
        InitRepository()
    End Sub

    Protected Friend Shared Sub Update(Num As Integer, UP_EQ As Boolean)
        Dim db As StandbyLog_db = New StandbyLog_db
        SyncLock lock
            Try
                Dim Lists As List(Of StandbyLog_row)
                ' True once the time reaches log_StartHour, whose fraction counts as part of an
                ' hour; with 8.5, 8:30 and 9:00 pass, while 8:15 falls back to yesterday's row.
                If (DateAndTime.Now.Hour = Int(log_StartHour) And DateAndTime.Now.Minute / 60 >= log_StartHour - Int(log_StartHour)) Or (DateAndTime.Now.Hour > Int(log_StartHour)) Then
                    Lists = db._repo.GetListAsync(Of StandbyLog_row)(Function(s) s.Date.Date = Date.Now.Date, 0, 50, False, Nothing).Result.Item1
                    Lists = Lists.OrderBy(Function(s) s.Date).ToList
                    If Lists.Count = 0 Then
                        Dim FR As New StandbyLog_row
                        FR.Date = DateTime.Now.Date
                        FR.Data = ""
                        db._repo.InsertAsync(Of StandbyLog_row)(FR, Nothing).Wait()
                        Lists = db._repo.GetListAsync(Of StandbyLog_row)(Function(s) s.Date.Date = Date.Now.Date, 0, 50, False, Nothing).Result.Item1
                        Lists = Lists.OrderBy(Function(s) s.Date).ToList
                    End If
                Else
                    Lists = db._repo.GetListAsync(Of StandbyLog_row)(Function(s) s.Date.Date = Date.Now.Date.AddDays(-1).Date, 0, 50, False, Nothing).Result.Item1
                    Lists = Lists.OrderBy(Function(s) s.Date).ToList
                    If Lists.Count = 0 Then
                        Dim FR As New StandbyLog_row
                        FR.Date = DateTime.Now.Date.AddDays(-1)
                        FR.Data = ""
                        db._repo.InsertAsync(Of StandbyLog_row)(FR, Nothing).Wait()
                        Lists = db._repo.GetListAsync(Of StandbyLog_row)(Function(s) s.Date.Date = Date.Now.Date.AddDays(-1).Date, 0, 50, False, Nothing).Result.Item1
                        Lists = Lists.OrderBy(Function(s) s.Date).ToList
                    End If
                End If
                ' An empty Data splits into one blank element, which Val turns into 0; slots not
                ' present stay 0.
                Dim VV As String() = Split(Lists(0).Data, ",")
                Dim VV2(47) As Integer
                For i As Integer = 0 To VV.Length - 1
                    VV2(i) = CInt(Val(VV(i)))
                Next
                ' Only the minute fraction is tested, so a count made before it goes to the
                ' previous hour's slot; with 8.5, 10:15 lands in slot 9, and hour 0 wraps to slot
                ' 23 or 47.
                If (DateAndTime.Now.Minute / 60 >= log_StartHour - Int(log_StartHour)) Then
                    If UP_EQ = True Then
                        VV2(DateAndTime.Now.Hour) = VV2(DateAndTime.Now.Hour) + Num
                    Else
                        VV2(DateAndTime.Now.Hour + 24) = VV2(DateAndTime.Now.Hour + 24) + Num
                    End If
                Else
                    If DateAndTime.Now.Hour = 0 Then
                        If UP_EQ = True Then
                            VV2(23) = VV2(23) + Num
                        Else
                            VV2(47) = VV2(47) + Num
                        End If
                    Else
                        If UP_EQ = True Then
                            VV2(DateAndTime.Now.Hour - 1) = VV2(DateAndTime.Now.Hour - 1) + Num
                        Else
                            VV2(DateAndTime.Now.Hour - 1 + 24) = VV2(DateAndTime.Now.Hour - 1 + 24) + Num
                        End If
                    End If
                End If
                Dim Str As String
                ' All 48 slots are written back, so a short or empty Data grows to full length.
                Str = CStr(VV2(0))
                For i As Integer = 1 To VV2.Length - 1
                    Str = Str & "," & CStr(VV2(i))
                Next
                Lists(0).Data = Str
                db._repo.UpdateAsync(Of StandbyLog_row)(Lists(0), Nothing).Wait()
                ' Set only after the update succeeds.
                PLC.AppState.StandbyLogUpdata = True
            Catch ex As Exception

            End Try
        End SyncLock
    End Sub
End Class
''' <summary>
''' Data holds the 48 slot values as comma-separated text.
''' </summary>
Public Class StandbyLog_row
    Inherits Entity
    Public Property [Date] As DateTime
    Public Property Data As String
End Class
End Namespace
