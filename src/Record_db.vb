Namespace PLCAP
''' <summary>
''' The store of the log records that the Standby and YieldLog charts show, one row per log day
''' and Type, reached through its repository.
''' </summary>
Public Class Record_db
    Inherits Base_db(Of Record_row)

    Public Sub New(Name As String, ID As Integer)
        MyBase.New(Name, ID)
    End Sub
End Class

''' <summary>
''' One log day's record of one Type: 0 and 1 are the Standby chart's run and standby seconds,
''' 2 and 3 the YieldLog chart's counts. Data holds the 24 hourly values, comma-separated, indexed
''' by clock hour.
''' </summary>
Public Class Record_row
    Inherits Kintai.Entities.Entity
    Public Property [Date] As DateTime
    Public Property Type As Integer
    Public Property Data As String
End Class
End Namespace
