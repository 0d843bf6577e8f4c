Imports System.IO

Namespace PLCAP
''' <summary>
''' The part of Module1 that the other files use and nothing else declares: the format and INI
''' helpers, the bit types, the position structures and the path and setting globals.
''' </summary>
Public Partial Module Module1

    ''' <summary>Folder of the program's data files (INI, databases, logs).</summary>
    Public Sys_Dir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sys")
    ''' <summary>The program's INI file.</summary>
    Public IniFilePath As String = Path.Combine(Sys_Dir, "Sys.ini")
    ''' <summary>Name of the standby/yield log table.</summary>
    Public LogTableName As String = "StandbyLog"
    ''' <summary>Hour (may carry a fraction) at which a log day begins.</summary>
    Public log_StartHour As Double = 8

    ''' <summary>Bit and jog types that the PLC controls read and write.</summary>
    Enum Bit_Type As Short
        X
        Y
        R
        HR
        S
        L
        DT
        LW
        T
        CT
        TS
        TE
        CS
        CE
        Axis_JOG_P
        Axis_JOG_N
        Axis_JOG_Fast
    End Enum

    Structure XYPosition
        Public X As Double
        Public Y As Double
    End Structure

    Structure XYCPosition
        Public X As Double
        Public Y As Double
        Public C As Double
    End Structure

    ''' <summary>Fixed-point text of a number with the given count of decimals.</summary>
    Public Function Format(Expression As Object, Decimals As Integer) As String
        Return CDbl(Expression).ToString("F" & Math.Max(0, Decimals))
    End Function

    ''' <summary>Visual Basic's Format, which the overload above hides across the namespace.</summary>
    Public Function Format(Expression As Object, Optional Style As String = "") As String
        Return Strings.Format(Expression, Style)
    End Function

    ''' <summary>Reads Key of Section from an INI file; DefaultValue when either is missing.</summary>
    Public Function GetINI(Section As String, Key As String, DefaultValue As String, FileName As String) As String
        If Not File.Exists(FileName) Then Return DefaultValue
        Dim InSection As Boolean = False
        For Each Line As String In File.ReadAllLines(FileName)
            Dim T As String = Line.Trim
            If T.StartsWith("[") AndAlso T.EndsWith("]") Then
                InSection = String.Equals(T.Substring(1, T.Length - 2).Trim, Section, StringComparison.OrdinalIgnoreCase)
            ElseIf InSection AndAlso T.Contains("=") Then
                Dim i As Integer = T.IndexOf("="c)
                If String.Equals(T.Substring(0, i).Trim, Key, StringComparison.OrdinalIgnoreCase) Then Return T.Substring(i + 1).Trim
            End If
        Next
        Return DefaultValue
    End Function

    ''' <summary>Writes Key=Value into Section of an INI file, creating what is missing.</summary>
    Public Sub SetINI(Section As String, Key As String, Value As String, FileName As String)
        Dim Lines As New List(Of String)
        If File.Exists(FileName) Then Lines.AddRange(File.ReadAllLines(FileName))
        Dim SectionAt As Integer = -1, EndAt As Integer = Lines.Count
        For i As Integer = 0 To Lines.Count - 1
            Dim T As String = Lines(i).Trim
            If T.StartsWith("[") AndAlso T.EndsWith("]") Then
                If SectionAt >= 0 Then EndAt = i : Exit For
                If String.Equals(T.Substring(1, T.Length - 2).Trim, Section, StringComparison.OrdinalIgnoreCase) Then SectionAt = i
            ElseIf SectionAt >= 0 AndAlso T.Contains("=") AndAlso
                   String.Equals(T.Substring(0, T.IndexOf("="c)).Trim, Key, StringComparison.OrdinalIgnoreCase) Then
                Lines(i) = Key & "=" & Value
                File.WriteAllLines(FileName, Lines)
                Return
            End If
        Next
        If SectionAt < 0 Then
            Lines.Add("[" & Section & "]")
            EndAt = Lines.Count
        End If
        Lines.Insert(EndAt, Key & "=" & Value)
        Dim Folder As String = Path.GetDirectoryName(Path.GetFullPath(FileName))
        If Not Directory.Exists(Folder) Then Directory.CreateDirectory(Folder)
        File.WriteAllLines(FileName, Lines)
    End Sub

End Module
End Namespace
