''' <summary>The program's start, as Sub Main runs it.</summary>
Public Class StartTests
    <Fact>
    Public Sub Start_OpensTheMainWindowWithTheSoftPlcInPlace()
        Using Main As MainForm = Program.Start()
            Main.Show()
            Application.DoEvents()
            Assert.True(Main.Visible)
            Assert.Equal(65536, PlcController.DT.Length)
            Assert.NotNull(PlcController.SaveBase)
        End Using
    End Sub
End Class
