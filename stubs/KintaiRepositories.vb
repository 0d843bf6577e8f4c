' Stand-in for the vendor libraries Kintai.Repositories (IRepository) and Kintai.Entities (Entity),
' which can't be had. It keeps the rows in a LiteDB file (one collection per row type) and offers
' only the members the program calls: GetListAsync, InsertAsync, UpdateAsync, Dispose.
' LiteDB cannot translate Visual Basic string comparisons inside a predicate, so the compiled
' predicate is run over the collection.
Imports System.Linq.Expressions
Imports LiteDB

Namespace Kintai.Entities
    ''' <summary>Base of every stored row: its key.</summary>
    Public Class Entity
        <BsonId(True)>
        Public Property ID As Long
    End Class
End Namespace

Namespace Kintai.Repositories
    ''' <summary>A store of rows, queried with predicates.</summary>
    Public Interface IRepository
        Inherits IDisposable
        Function GetListAsync(Of T As Kintai.Entities.Entity)(Predicate As Expression(Of Func(Of T, Boolean)), Page As Integer, PageSize As Integer,
                                                              Optional Flag As Boolean = False, Optional State As Object = Nothing) As Task(Of Tuple(Of List(Of T), Integer))
        Function InsertAsync(Of T As Kintai.Entities.Entity)(Row As T, Optional State As Object = Nothing) As Task(Of T)
        Function UpdateAsync(Of T As Kintai.Entities.Entity)(Row As T, Optional State As Object = Nothing) As Task(Of Boolean)
    End Interface

    ''' <summary>IRepository over one LiteDB file. The file is opened for each call and closed after it.</summary>
    Public Class LiteDbRepository
        Implements IRepository

        Private Shared ReadOnly FileLock As New Object
        Public ReadOnly Property FileName As String
        Private Disposed As Boolean

        Public Sub New(FileName As String)
            Me.FileName = IO.Path.GetFullPath(FileName)
            Dim Folder As String = IO.Path.GetDirectoryName(Me.FileName)
            If Not IO.Directory.Exists(Folder) Then IO.Directory.CreateDirectory(Folder)
        End Sub

        Private Function Use(Of TResult)(Work As Func(Of LiteDatabase, TResult)) As TResult
            If Disposed Then Throw New ObjectDisposedException(NameOf(LiteDbRepository))
            SyncLock FileLock
                Using Db As New LiteDatabase(New ConnectionString With {.Filename = FileName, .Connection = ConnectionType.Direct})
                    Return Work(Db)
                End Using
            End SyncLock
        End Function

        ''' <summary>Rows matching Predicate, in stored order; Item1 is the page (0-based), Item2 the count of all matches.</summary>
        Public Function GetListAsync(Of T As Kintai.Entities.Entity)(Predicate As Expression(Of Func(Of T, Boolean)), Page As Integer, PageSize As Integer,
                                                                     Optional Flag As Boolean = False, Optional State As Object = Nothing) As Task(Of Tuple(Of List(Of T), Integer)) Implements IRepository.GetListAsync
            Try
                Dim Test As Func(Of T, Boolean) = Predicate.Compile()
                Dim Found As List(Of T) = Use(Function(Db) Db.GetCollection(Of T)(GetType(T).Name).FindAll().Where(Test).ToList())
                Dim Rows As List(Of T) = Found.Skip(Math.Max(0, Page) * PageSize).Take(PageSize).ToList()
                Return Task.FromResult(Tuple.Create(Rows, Found.Count))
            Catch ex As Exception
                Return Task.FromException(Of Tuple(Of List(Of T), Integer))(ex)
            End Try
        End Function

        ''' <summary>Stores a new row; its ID is set.</summary>
        Public Function InsertAsync(Of T As Kintai.Entities.Entity)(Row As T, Optional State As Object = Nothing) As Task(Of T) Implements IRepository.InsertAsync
            Try
                Use(Function(Db) Db.GetCollection(Of T)(GetType(T).Name).Insert(Row))
                Return Task.FromResult(Row)
            Catch ex As Exception
                Return Task.FromException(Of T)(ex)
            End Try
        End Function

        ''' <summary>Overwrites the stored row with Row's ID; False when there is none.</summary>
        Public Function UpdateAsync(Of T As Kintai.Entities.Entity)(Row As T, Optional State As Object = Nothing) As Task(Of Boolean) Implements IRepository.UpdateAsync
            Try
                Return Task.FromResult(Use(Function(Db) Db.GetCollection(Of T)(GetType(T).Name).Update(Row)))
            Catch ex As Exception
                Return Task.FromException(Of Boolean)(ex)
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Disposed = True
        End Sub
    End Class
End Namespace
