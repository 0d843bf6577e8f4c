Imports System.Data.SqlClient

Namespace PLCAP
Partial Public Class kintaiDataSetTableAdapters

    '''<summary>
    '''TableAdapterManager is used to coordinate TableAdapters in the dataset to enable Hierarchical Update scenarios
    '''</summary>
    Partial Public Class TableAdapterManager
        Inherits Global.System.ComponentModel.Component

        Private _AlarmTableAdapter As AlarmTableAdapter

        Private _AlarmLogTableAdapter As AlarmLogTableAdapter

        Private _DJTableAdapter As DJTableAdapter

        Private _IOTableAdapter As IOTableAdapter

        Private _LogTableAdapter As LogTableAdapter

        Private _ProductTableAdapter As ProductTableAdapter

        Private _ProductLogTableAdapter As ProductLogTableAdapter

        Private _StandbylogTableAdapter As StandbylogTableAdapter

        Private _YieldLogTableAdapter As YieldLogTableAdapter

        Private _longinTableAdapter As longinTableAdapter

        Private _UserTableAdapter As UserTableAdapter

        Private _LogClientTableAdapter As LogClientTableAdapter

        Private _connection As IDbConnection

        '''<summary>
        '''Update rows in top-down order.
        '''</summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overridable Function UpdateAll(dataSet As kintaiDataSet) As Integer
            Dim result As Integer

            If (dataSet Is Nothing) Then
                Throw New System.ArgumentNullException("dataSet")
            End If

            If Not dataSet.HasChanges() Then
                result = 0
            Else

                ' Validate existing connection references before update.
                If (Not (Me._AlarmTableAdapter) Is Nothing) AndAlso Not Me.MatchTableAdapterConnection(Me._AlarmTableAdapter.Connection) Then
                    Throw New System.ArgumentException("TableAdapterManager's AlarmTableAdapter should be set to the same connection as " &
                            "the TableAdapterManager")
                End If

                If (Not (Me._AlarmLogTableAdapter) Is Nothing) AndAlso Not Me.MatchTableAdapterConnection(Me._AlarmLogTableAdapter.Connection) Then
                    Throw New System.ArgumentException("TableAdapterManager's AlarmLogTableAdapter should be set to the same connection as " &
                            "the TableAdapterManager")
                End If

                If (Not (Me._DJTableAdapter) Is Nothing) AndAlso Not Me.MatchTableAdapterConnection(Me._DJTableAdapter.Connection) Then
                    Throw New System.ArgumentException("TableAdapterManager's DJ1TableAdapter should be set to the same connection as " &
                            "the TableAdapterManager")
                End If

                If (Not (Me._IOTableAdapter) Is Nothing) AndAlso Not Me.MatchTableAdapterConnection(Me._IOTableAdapter.Connection) Then
                    Throw New System.ArgumentException("TableAdapterManager's IOTableAdapter should be set to the same connection as " &
                            "the TableAdapterManager")
                End If

                If (Not (Me._LogTableAdapter) Is Nothing) AndAlso Not Me.MatchTableAdapterConnection(Me._LogTableAdapter.Connection) Then
                    Throw New System.ArgumentException("TableAdapterManager's LogTableAdapter should be set to the same connection as " &
                            "the TableAdapterManager")
                End If

                If (Not (Me._ProductTableAdapter) Is Nothing) AndAlso Not Me.MatchTableAdapterConnection(Me._ProductTableAdapter.Connection) Then
                    Throw New System.ArgumentException("TableAdapterManager's ProductTableAdapter should be set to the same connection as " &
                            "the TableAdapterManager")
                End If

                If (Not (Me._ProductLogTableAdapter) Is Nothing) AndAlso Not Me.MatchTableAdapterConnection(Me._ProductLogTableAdapter.Connection) Then
                    Throw New System.ArgumentException("TableAdapterManager's ProductLogTableAdapter should be set to the same connection" &
                            " as the TableAdapterManager")
                End If

                If (Not (Me._StandbylogTableAdapter) Is Nothing) AndAlso Not Me.MatchTableAdapterConnection(Me._StandbylogTableAdapter.Connection) Then
                    Throw New System.ArgumentException("TableAdapterManager's StandbylogTableAdapter should be set to the same connection " &
                            "as the TableAdapterManager")
                End If

                If (Not (Me._YieldLogTableAdapter) Is Nothing) AndAlso Not Me.MatchTableAdapterConnection(Me._YieldLogTableAdapter.Connection) Then
                    Throw New System.ArgumentException("TableAdapterManager's YieldLogTableAdapter should be set to the same connection as " &
                            "the TableAdapterManager")
                End If

                If (Not (Me._longinTableAdapter) Is Nothing) AndAlso Not Me.MatchTableAdapterConnection(Me._longinTableAdapter.Connection) Then
                    Throw New System.ArgumentException("TableAdapterManager's longinTableAdapter should be set to the same connection as " &
                            "the TableAdapterManager")
                End If

                If (Not (Me._UserTableAdapter) Is Nothing) AndAlso Not Me.MatchTableAdapterConnection(Me._UserTableAdapter.Connection) Then
                    Throw New System.ArgumentException("TableAdapterManager's UserTableAdapter should be set to the same connection as the" &
                            " TableAdapterManager")
                End If

                If (Not (Me._LogClientTableAdapter) Is Nothing) AndAlso Not Me.MatchTableAdapterConnection(Me._LogClientTableAdapter.Connection) Then
                    Throw New System.ArgumentException("TableAdapterManager's LogClientTableAdapter should be set to the same connection as" &
                            " the TableAdapterManager")
                End If

                ' Get the Connection object.
                Dim workConnection As IDbConnection = Me.Connection

                If (workConnection Is Nothing) Then
                    Throw New System.ApplicationException("TableAdapterManager contains no connection information. Set each TableAdapterManager Tab" &
                            "leAdapterís connection property to a valid value.")
                End If

                ' The transaction-based approach ensures that all of the updates occur
                ' to the database as an atomic operation. Open exactly one connection.
                Dim workConnOpened As Boolean = False
                If ((workConnection.State And ConnectionState.Broken) = ConnectionState.Broken) Then
                    workConnection.Close()
                End If

                If (CType(workConnection.State, ConnectionState) = ConnectionState.Closed) Then
                    workConnection.Open()
                    workConnOpened = True
                End If

                ' Start a transaction.
                Dim workTransaction As IDbTransaction = workConnection.BeginTransaction

                If (workTransaction Is Nothing) Then
                    Throw New System.ApplicationException("The transaction cannot begin. The current data connection does not support transactions" &
                            " or the current state is not allowing the transaction to begin.")
                End If

                ' Initialize a list of changed DataRows.
                Dim workUpdatedRows As List(Of System.Data.DataRow) = New List(Of System.Data.DataRow)()

                ' Initialize a list of added DataRows.
                Dim workRemainingRows As List(Of System.Data.DataRow) = New List(Of System.Data.DataRow)()

                ' Initialize a list of DataAdapters whose AcceptChangesDuringUpdate is restored after the update.
                Dim workAdaptersWithChanges As List(Of System.Data.Common.DataAdapter) = New List(Of System.Data.Common.DataAdapter)()
                Dim workAdapterReset As Dictionary(Of Object, IDbConnection) = New Dictionary(Of Object, IDbConnection)()

                Dim workResult As Integer = 0
                Dim backupDataSet As DataSet = Nothing
                If (Me.BackupDataSetBeforeUpdate = True) Then
                    backupDataSet = New DataSet()
                    backupDataSet.Merge(dataSet)
                End If

                Try

                    '---- Prepare for update -----------
                    '
                    If (Not (Me._AlarmTableAdapter) Is Nothing) Then

                        workAdapterReset.Add(Me._AlarmTableAdapter, Me._AlarmTableAdapter.Connection)
                        Me._AlarmTableAdapter.Connection = CType(workConnection, SqlClient.SqlConnection)
                        Me._AlarmTableAdapter.Transaction = CType(workTransaction, SqlClient.SqlTransaction)

                        If (Me._AlarmTableAdapter.Adapter.AcceptChangesDuringUpdate = True) Then

                            Me._AlarmTableAdapter.Adapter.AcceptChangesDuringUpdate = False
                            workAdaptersWithChanges.Add(Me._AlarmTableAdapter.Adapter)

                        End If
                    End If

                    If (Not (Me._AlarmLogTableAdapter) Is Nothing) Then

                        workAdapterReset.Add(Me._AlarmLogTableAdapter, Me._AlarmLogTableAdapter.Connection)
                        Me._AlarmLogTableAdapter.Connection = CType(workConnection, SqlClient.SqlConnection)
                        Me._AlarmLogTableAdapter.Transaction = CType(workTransaction, SqlClient.SqlTransaction)

                        If (Me._AlarmLogTableAdapter.Adapter.AcceptChangesDuringUpdate = True) Then

                            Me._AlarmLogTableAdapter.Adapter.AcceptChangesDuringUpdate = False
                            workAdaptersWithChanges.Add(Me._AlarmLogTableAdapter.Adapter)

                        End If
                    End If

                    If (Not (Me._DJTableAdapter) Is Nothing) Then

                        workAdapterReset.Add(Me._DJTableAdapter, Me._DJTableAdapter.Connection)
                        Me._DJTableAdapter.Connection = CType(workConnection, SqlClient.SqlConnection)
                        Me._DJTableAdapter.Transaction = CType(workTransaction, SqlClient.SqlTransaction)

                        If (Me._DJTableAdapter.Adapter.AcceptChangesDuringUpdate = True) Then

                            Me._DJTableAdapter.Adapter.AcceptChangesDuringUpdate = False
                            workAdaptersWithChanges.Add(Me._DJTableAdapter.Adapter)

                        End If
                    End If

                    If (Not (Me._IOTableAdapter) Is Nothing) Then

                        workAdapterReset.Add(Me._IOTableAdapter, Me._IOTableAdapter.Connection)
                        Me._IOTableAdapter.Connection = CType(workConnection, SqlClient.SqlConnection)
                        Me._IOTableAdapter.Transaction = CType(workTransaction, SqlClient.SqlTransaction)

                        If (Me._IOTableAdapter.Adapter.AcceptChangesDuringUpdate = True) Then

                            Me._IOTableAdapter.Adapter.AcceptChangesDuringUpdate = False
                            workAdaptersWithChanges.Add(Me._IOTableAdapter.Adapter)

                        End If
                    End If

                    If (Not (Me._LogTableAdapter) Is Nothing) Then

                        workAdapterReset.Add(Me._LogTableAdapter, Me._LogTableAdapter.Connection)
                        Me._LogTableAdapter.Connection = CType(workConnection, SqlClient.SqlConnection)
                        Me._LogTableAdapter.Transaction = CType(workTransaction, SqlClient.SqlTransaction)

                        If (Me._LogTableAdapter.Adapter.AcceptChangesDuringUpdate = True) Then

                            Me._LogTableAdapter.Adapter.AcceptChangesDuringUpdate = False
                            workAdaptersWithChanges.Add(Me._LogTableAdapter.Adapter)

                        End If
                    End If

                    If (Not (Me._ProductTableAdapter) Is Nothing) Then

                        workAdapterReset.Add(Me._ProductTableAdapter, Me._ProductTableAdapter.Connection)
                        Me._ProductTableAdapter.Connection = CType(workConnection, SqlClient.SqlConnection)
                        Me._ProductTableAdapter.Transaction = CType(workTransaction, SqlClient.SqlTransaction)

                        If (Me._ProductTableAdapter.Adapter.AcceptChangesDuringUpdate = True) Then

                            Me._ProductTableAdapter.Adapter.AcceptChangesDuringUpdate = False
                            workAdaptersWithChanges.Add(Me._ProductTableAdapter.Adapter)

                        End If
                    End If

                    If (Not (Me._ProductLogTableAdapter) Is Nothing) Then

                        workAdapterReset.Add(Me._ProductLogTableAdapter, Me._ProductLogTableAdapter.Connection)
                        Me._ProductLogTableAdapter.Connection = CType(workConnection, SqlClient.SqlConnection)
                        Me._ProductLogTableAdapter.Transaction = CType(workTransaction, SqlClient.SqlTransaction)

                        If (Me._ProductLogTableAdapter.Adapter.AcceptChangesDuringUpdate = True) Then

                            Me._ProductLogTableAdapter.Adapter.AcceptChangesDuringUpdate = False
                            workAdaptersWithChanges.Add(Me._ProductLogTableAdapter.Adapter)

                        End If
                    End If

                    If (Not (Me._StandbylogTableAdapter) Is Nothing) Then

                        workAdapterReset.Add(Me._StandbylogTableAdapter, Me._StandbylogTableAdapter.Connection)
                        Me._StandbylogTableAdapter.Connection = CType(workConnection, SqlClient.SqlConnection)
                        Me._StandbylogTableAdapter.Transaction = CType(workTransaction, SqlClient.SqlTransaction)

                        If (Me._StandbylogTableAdapter.Adapter.AcceptChangesDuringUpdate = True) Then

                            Me._StandbylogTableAdapter.Adapter.AcceptChangesDuringUpdate = False
                            workAdaptersWithChanges.Add(Me._StandbylogTableAdapter.Adapter)

                        End If
                    End If

                    If (Not (Me._YieldLogTableAdapter) Is Nothing) Then

                        workAdapterReset.Add(Me._YieldLogTableAdapter, Me._YieldLogTableAdapter.Connection)
                        Me._YieldLogTableAdapter.Connection = CType(workConnection, SqlClient.SqlConnection)
                        Me._YieldLogTableAdapter.Transaction = CType(workTransaction, SqlClient.SqlTransaction)

                        If (Me._YieldLogTableAdapter.Adapter.AcceptChangesDuringUpdate = True) Then

                            Me._YieldLogTableAdapter.Adapter.AcceptChangesDuringUpdate = False
                            workAdaptersWithChanges.Add(Me._YieldLogTableAdapter.Adapter)

                        End If
                    End If

                    If (Not (Me._longinTableAdapter) Is Nothing) Then

                        workAdapterReset.Add(Me._longinTableAdapter, Me._longinTableAdapter.Connection)
                        Me._longinTableAdapter.Connection = CType(workConnection, SqlClient.SqlConnection)
                        Me._longinTableAdapter.Transaction = CType(workTransaction, SqlClient.SqlTransaction)

                        If (Me._longinTableAdapter.Adapter.AcceptChangesDuringUpdate = True) Then

                            Me._longinTableAdapter.Adapter.AcceptChangesDuringUpdate = False
                            workAdaptersWithChanges.Add(Me._longinTableAdapter.Adapter)

                        End If
                    End If

                    If (Not (Me._UserTableAdapter) Is Nothing) Then

                        workAdapterReset.Add(Me._UserTableAdapter, Me._UserTableAdapter.Connection)
                        Me._UserTableAdapter.Connection = CType(workConnection, SqlClient.SqlConnection)
                        Me._UserTableAdapter.Transaction = CType(workTransaction, SqlClient.SqlTransaction)

                        If (Me._UserTableAdapter.Adapter.AcceptChangesDuringUpdate = True) Then

                            Me._UserTableAdapter.Adapter.AcceptChangesDuringUpdate = False
                            workAdaptersWithChanges.Add(Me._UserTableAdapter.Adapter)

                        End If
                    End If

                    If (Not (Me._LogClientTableAdapter) Is Nothing) Then

                        workAdapterReset.Add(Me._LogClientTableAdapter, Me._LogClientTableAdapter.Connection)
                        Me._LogClientTableAdapter.Connection = CType(workConnection, SqlClient.SqlConnection)
                        Me._LogClientTableAdapter.Transaction = CType(workTransaction, SqlClient.SqlTransaction)

                        If (Me._LogClientTableAdapter.Adapter.AcceptChangesDuringUpdate = True) Then

                            Me._LogClientTableAdapter.Adapter.AcceptChangesDuringUpdate = False
                            workAdaptersWithChanges.Add(Me._LogClientTableAdapter.Adapter)

                        End If
                    End If

                    '--- Perform updates ----------------------
                    '
                    If (Me.UpdateOrder = UpdateOrderOption.UpdateInsertDelete) Then

                        workResult = (workResult + Me.UpdateUpdatedRows(dataSet, workUpdatedRows, workRemainingRows))
                        workResult = (workResult + Me.UpdateInsertedRows(dataSet, workRemainingRows))

                    Else

                        workResult = (workResult + Me.UpdateInsertedRows(dataSet, workRemainingRows))
                        workResult = (workResult + Me.UpdateUpdatedRows(dataSet, workUpdatedRows, workRemainingRows))

                    End If

                    workResult = (workResult + Me.UpdateDeletedRows(dataSet, workUpdatedRows))

                    '--- Commit updates -----------------
                    '
                    workTransaction.Commit()

                    '--- Housekeeping (DataSet manipulation)
                    '
                    If (0 < workRemainingRows.Count) Then

                        Dim remainingRows((workRemainingRows.Count) - 1) As System.Data.DataRow
                        workRemainingRows.CopyTo(remainingRows)

                        Dim i As Integer
                        For i = 0 To (remainingRows.Length - 1)
                            remainingRows(i).AcceptChanges()
                        Next
                    End If

                    If (0 < workUpdatedRows.Count) Then

                        Dim updatedRows((workUpdatedRows.Count) - 1) As System.Data.DataRow
                        workUpdatedRows.CopyTo(updatedRows)

                        Dim i As Integer
                        For i = 0 To (updatedRows.Length - 1)
                            updatedRows(i).AcceptChanges()
                        Next
                    End If
                Catch ex As Exception

                    workTransaction.Rollback()

                    If (Me.BackupDataSetBeforeUpdate = True) Then
                        dataSet.Clear()
                        dataSet.Merge(backupDataSet)
                    Else

                        '---- Restore the dataset -----------
                        If (0 < workRemainingRows.Count) Then

                            Dim addedRows((workRemainingRows.Count) - 1) As System.Data.DataRow
                            workRemainingRows.CopyTo(addedRows)

                            Dim i As Integer
                            For i = 0 To (addedRows.Length - 1)

                                Dim dataRow As System.Data.DataRow = addedRows(i)
                                dataRow.AcceptChanges()
                                dataRow.SetAdded()

                            Next
                        End If

                    End If

                    Throw ex
                Finally

                    If workConnOpened Then
                        workConnection.Close()
                    End If

                    If (Not (Me._AlarmTableAdapter) Is Nothing) Then
                        Me._AlarmTableAdapter.Connection = CType(workAdapterReset(Me._AlarmTableAdapter), SqlClient.SqlConnection)
                        Me._AlarmTableAdapter.Transaction = Nothing
                    End If

                    If (Not (Me._AlarmLogTableAdapter) Is Nothing) Then
                        Me._AlarmLogTableAdapter.Connection = CType(workAdapterReset(Me._AlarmLogTableAdapter), SqlClient.SqlConnection)
                        Me._AlarmLogTableAdapter.Transaction = Nothing
                    End If

                    If (Not (Me._DJTableAdapter) Is Nothing) Then
                        Me._DJTableAdapter.Connection = CType(workAdapterReset(Me._DJTableAdapter), SqlClient.SqlConnection)
                        Me._DJTableAdapter.Transaction = Nothing
                    End If

                    If (Not (Me._IOTableAdapter) Is Nothing) Then
                        Me._IOTableAdapter.Connection = CType(workAdapterReset(Me._IOTableAdapter), SqlClient.SqlConnection)
                        Me._IOTableAdapter.Transaction = Nothing
                    End If

                    If (Not (Me._LogTableAdapter) Is Nothing) Then
                        Me._LogTableAdapter.Connection = CType(workAdapterReset(Me._LogTableAdapter), SqlClient.SqlConnection)
                        Me._LogTableAdapter.Transaction = Nothing
                    End If

                    If (Not (Me._ProductTableAdapter) Is Nothing) Then
                        Me._ProductTableAdapter.Connection = CType(workAdapterReset(Me._ProductTableAdapter), SqlClient.SqlConnection)
                        Me._ProductTableAdapter.Transaction = Nothing
                    End If

                    If (Not (Me._ProductLogTableAdapter) Is Nothing) Then
                        Me._ProductLogTableAdapter.Connection = CType(workAdapterReset(Me._ProductLogTableAdapter), SqlClient.SqlConnection)
                        Me._ProductLogTableAdapter.Transaction = Nothing
                    End If

                    If (Not (Me._StandbylogTableAdapter) Is Nothing) Then
                        Me._StandbylogTableAdapter.Connection = CType(workAdapterReset(Me._StandbylogTableAdapter), SqlClient.SqlConnection)
                        Me._StandbylogTableAdapter.Transaction = Nothing
                    End If

                    If (Not (Me._YieldLogTableAdapter) Is Nothing) Then
                        Me._YieldLogTableAdapter.Connection = CType(workAdapterReset(Me._YieldLogTableAdapter), SqlClient.SqlConnection)
                        Me._YieldLogTableAdapter.Transaction = Nothing
                    End If

                    If (Not (Me._longinTableAdapter) Is Nothing) Then
                        Me._longinTableAdapter.Connection = CType(workAdapterReset(Me._longinTableAdapter), SqlClient.SqlConnection)
                        Me._longinTableAdapter.Transaction = Nothing
                    End If

                    If (Not (Me._UserTableAdapter) Is Nothing) Then
                        Me._UserTableAdapter.Connection = CType(workAdapterReset(Me._UserTableAdapter), SqlClient.SqlConnection)
                        Me._UserTableAdapter.Transaction = Nothing
                    End If

                    If (Not (Me._LogClientTableAdapter) Is Nothing) Then
                        Me._LogClientTableAdapter.Connection = CType(workAdapterReset(Me._LogClientTableAdapter), SqlClient.SqlConnection)
                        Me._LogClientTableAdapter.Transaction = Nothing
                    End If

                    If (0 < workAdaptersWithChanges.Count) Then

                        Dim adaptersWithAccepChanges((workAdaptersWithChanges.Count) - 1) As System.Data.Common.DataAdapter
                        workAdaptersWithChanges.CopyTo(adaptersWithAccepChanges)

                        Dim adapter As System.Data.Common.DataAdapter
                        For Each adapter In adaptersWithAccepChanges
                            adapter.AcceptChangesDuringUpdate = True
                        Next
                    End If
                End Try

                result = workResult
            End If

            Return result
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overridable Sub SortSelfReferenceRows(rows() As DataRow, relation As System.Data.DataRelation, childFirst As Boolean)
            Global.System.Array.Sort(Of DataRow)(rows, New SelfReferenceComparer(relation, childFirst))
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overridable Function MatchTableAdapterConnection(inputConnection As IDbConnection) As Boolean
            If (Not (Me._connection) Is Nothing) Then
                Return True
            End If

            If (Me.Connection Is Nothing OrElse inputConnection Is Nothing) Then
                Return True
            End If

            If String.Equals(Me.Connection.ConnectionString, inputConnection.ConnectionString, StringComparison.Ordinal) Then
                Return True
            Else
                Return False
            End If
        End Function

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Enum UpdateOrderOption

            InsertUpdateDelete = 0

            UpdateInsertDelete = 1
        End Enum

        '''<summary>
        '''Used to sort self-referenced table's rows
        '''</summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Class SelfReferenceComparer
            Inherits Object
            Implements Global.System.Collections.Generic.IComparer(Of Global.System.Data.DataRow)

            Private _relation As DataRelation

            Private _childFirst As Integer

            <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
             Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
            Friend Sub New(relation As DataRelation, childFirst As Boolean)
                MyBase.New
                Me._relation = relation

                If childFirst Then
                    Me._childFirst = -1
                Else
                    Me._childFirst = 1
                End If
            End Sub

            <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
             Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
            Private Function GetRoot(row As DataRow, ByRef distance As Integer) As DataRow
                Dim root As DataRow = row
                distance = 0

                Dim traversedRows As Global.System.Collections.Generic.IDictionary(Of DataRow, DataRow) = New Dictionary(Of DataRow, DataRow)()
                traversedRows(row) = row

                Dim parent As DataRow = row.GetParentRow(Me._relation, DataRowVersion.[Default])

                Do While ((Not (parent) Is Nothing)  _
                            AndAlso (traversedRows.ContainsKey(parent) = False))
                    distance = (distance + 1)
                    root = parent
                    traversedRows(parent) = parent
                    parent = parent.GetParentRow(Me._relation, DataRowVersion.[Default])

                Loop

                If (distance = 0) Then
                    traversedRows.Clear()
                    traversedRows(row) = row
                    parent = row.GetParentRow(Me._relation, DataRowVersion.Original)

                    Do While ((Not (parent) Is Nothing)  _
                                AndAlso (traversedRows.ContainsKey(parent) = False))
                        distance = (distance + 1)
                        root = parent
                        traversedRows(parent) = parent
                        parent = parent.GetParentRow(Me._relation, DataRowVersion.Original)

                    Loop
                End If

                Return root
            End Function

            <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
             Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
            Public Function Compare(row1 As DataRow, row2 As DataRow) As Integer _
                    Implements Global.System.Collections.Generic.IComparer(Of Global.System.Data.DataRow).Compare
                If Object.ReferenceEquals(row1, row2) Then
                    Return 0
                End If

                If (row1 Is Nothing) Then
                    Return -1
                End If

                If (row2 Is Nothing) Then
                    Return 1
                End If


                Dim distance1 As Integer = 0
                Dim root1 As DataRow = Me.GetRoot(row1, distance1)

                Dim distance2 As Integer = 0
                Dim root2 As DataRow = Me.GetRoot(row2, distance2)

                If Object.ReferenceEquals(root1, root2) Then
                    Return (Me._childFirst * distance1.CompareTo(distance2))
                Else
                    If (root1.Table.Rows.IndexOf(root1) < root2.Table.Rows.IndexOf(root2)) Then
                        Return -1
                    Else
                        Return 1
                    End If
                End If
            End Function
        End Class
    End Class

End Class
End Namespace
