''' <summary>The I/O monitor (IOForm) and the I/O remarks (IoRemarkLookup over the remark store).</summary>
Public Class IOMonitorTests
    Implements IDisposable

    Private ReadOnly OldSysDir As String = Module1.Sys_Dir

    Public Sub New()
        Module1.Sys_Dir = IO.Path.Combine(IO.Path.GetTempPath(), "iomon-" & Guid.NewGuid.ToString("N"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Module1.Sys_Dir = OldSysDir
    End Sub

    <Fact>
    Public Sub BitRemark_SavedForX0_01_IsFoundAgainAfterARestart()
        Dim Db As New IoRemarkLookup("ＩＯ备注", 1)
        Db.Update(Bit_Type.X, 0.01, "Door closed", "Safety door switch")
        Db._repository.Dispose()

        Dim Again As New IoRemarkLookup("ＩＯ备注", 1)
        Assert.Equal("Door closed", Again.Remarks(Bit_Type.X, 0.01))
        Assert.Equal("", Again.Remarks(Bit_Type.X, 0.02))
        Again._repository.Dispose()
    End Sub
End Class
