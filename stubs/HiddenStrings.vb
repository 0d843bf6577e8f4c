' Stand-in for the program's hidden-string tables, which are not part of these sources. The
' strings are not decoded here: each call returns a placeholder made from its id ("#27822").
Namespace ResourceStringTable
    Public NotInheritable Class IdLookup
        Public Shared Function GetString(Id As Integer) As String
            Return "#" & Id
        End Function

        Public Shared Function L3hoFlcqP6(Id As Integer) As String
            Return GetString(Id)
        End Function
    End Class
End Namespace

Namespace Resources2
    Public NotInheritable Class ResourceStrings
        Public Shared Function GetString(Id As Integer) As String
            Return "#" & Id
        End Function

        Public Shared Function L3hoFlcqP6(Id As Integer) As String
            Return GetString(Id)
        End Function
    End Class
End Namespace
