Namespace PLCAP
''' <summary>
''' The parts of PlcController that the I/O monitor (IOForm) calls: the memory test (MyButton1)
''' and the axis status page (IOFormCheck0/1/3).
''' </summary>
Partial Public Class PlcController

    ''' <summary>
    ''' Memory test of the data registers: writes the patterns &amp;H5555 and &amp;HAAAA into each
    ''' DT word, reads them back and puts the word's value back, then reports the words that did
    ''' not hold a pattern.
    ''' </summary>
    Public Shared Sub MemTest()
        Dim Bad As New List(Of Integer)
        For i As Integer = 0 To DT.Length - 1
            Dim Old As UShort = DT(i).U
            For Each Pattern As UShort In {&H5555US, &HAAAAUS}
                DT(i).U = Pattern
                If DT(i).U <> Pattern Then
                    Bad.Add(i)
                    Exit For
                End If
            Next
            DT(i).U = Old
        Next
        AddLog(LoginName & " MemTest DT0-DT" & (DT.Length - 1) & ": " & Bad.Count & " NG")
        If Bad.Count = 0 Then
            MsgBox("DT0-DT" & (DT.Length - 1) & " OK", MsgBoxStyle.Information, "MemTest")
        Else
            MsgBox("NG: DT" & String.Join(", DT", Bad.Take(20)), MsgBoxStyle.Exclamation, "MemTest")
        End If
    End Sub

End Class
End Namespace
