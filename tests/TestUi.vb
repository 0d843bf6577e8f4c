''' <summary>What the UI tests share.</summary>
Public Module TestUi
    ''' <summary>Runs the message loop for about Milliseconds (at least once), as a waiting user would.</summary>
    Public Sub Pump(Milliseconds As Integer)
        Dim Until As Date = Now.AddMilliseconds(Milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < Until
    End Sub
End Module
