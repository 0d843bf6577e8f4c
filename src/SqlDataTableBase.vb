' Base DataTable that reloads its rows from, or deletes every row in, the database table named by
' its TableName, opening a new connection on each call. Fill and DelAll both hold the shared Lock,
' so they never overlap on one instance, and each returns False on any exception instead of
' throwing.
Imports System.Data.SqlClient

Namespace PLCAP
''' <summary>
''' 用于处理数据库自动加载、卸载逻辑抽象类
''' </summary>
Public MustInherit Class SqlDataTableBase
    Inherits Data.DataTable

    Public Lock As New Object
    ''' <summary>
    ''' 表初始化 从数据库查询本表的所有数据 并且添加到 dataset的 table 中
    ''' </summary>
    Public Function Fill() As Boolean
        SyncLock Lock

            Dim ExecStr As String = "select "
            Dim Conn As New SqlConnection(PLC.ConnectionString)
            ' Builds a column list from this table's columns in order, so columns Id and Name give
            ' "select Id,Name from T"; columns must be defined before Fill.
            For i = 0 To Me.Columns.Count - 1
                Dim Col As Data.DataColumn = Me.Columns(i)
                If i = Me.Columns.Count - 1 Then
                    ExecStr = ExecStr & Col.ColumnName
                Else
                    ExecStr = ExecStr & Col.ColumnName & ","
                End If
            Next

            ExecStr = ExecStr & " from " & TableName & ""
            Dim Adapter As New SqlDataAdapter(ExecStr, Conn)
            Try


                Conn.Open()
                ' Rows are cleared only after the connection opens, so a failed open keeps the
                ' existing rows.
                Me.Rows.Clear()
                Adapter.Fill(Me)
                Return True
            Catch ex As Exception
                Return False
            Finally
                ' Finally runs after either return, releasing the connection and adapter whether
                ' or not Fill succeeded.
                Conn.Close()
                Conn.Dispose()
                Adapter.Dispose()
            End Try
        End SyncLock
    End Function
    ''' <summary>
    ''' 清除所有数据
    ''' </summary>
    Public Function DelAll() As Boolean
        SyncLock Lock
            Dim Conn As New SqlConnection(PLC.ConnectionString)
            ' Only the database rows are deleted; the rows held in this DataTable stay until the
            ' next Fill.
            Dim ExecStr As String = "delete from " & TableName
            Dim Command As New SqlCommand(ExecStr, Conn)

            Try
                Conn.Open()
                Command.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                Return False
            Finally
                Conn.Close()
                Conn.Dispose()


                Command.Dispose()
            End Try
        End SyncLock
    End Function
End Class
End Namespace
