Namespace PLCAP
Partial Public Class StandbyLog_db
    ''' <summary>Opens the store of the StandbyLog_row rows (the log table, database 1).</summary>
    Private Sub InitRepository()
        _repo = New Base_db(Of StandbyLog_row)(LogTableName, 1)._repository
    End Sub
End Class
End Namespace
