Imports System.IO

Namespace PLCAP
''' <summary>
''' A store of rows of type T, reached through its repository. ID picks the database file
''' (Sys_Dir\Db&lt;ID&gt;.db); the rows of T lie in one table there, whatever Name the caller gives.
''' </summary>
Public Class Base_db(Of T As Kintai.Entities.Entity)
    ''' <summary>The name the caller opened the store with.</summary>
    Public ReadOnly Name As String
    ''' <summary>Number of the database file.</summary>
    Public ReadOnly ID As Integer
    ''' <summary>The repository that holds the rows.</summary>
    Public _repository As Kintai.Repositories.IRepository

    Public Sub New(Name As String, ID As Integer)
        Me.Name = Name
        Me.ID = ID
        _repository = New Kintai.Repositories.LiteDbRepository(Path.Combine(Sys_Dir, "Db" & ID & ".db"))
    End Sub

    ''' <summary>Stores a new row.</summary>
    Public Sub Add(Row As T)
        _repository.InsertAsync(Row, Nothing).Wait()
    End Sub
End Class
End Namespace
