''' <summary>The program's start, as Sub Main runs it.</summary>
Public Class StartTests
    <Fact>
    Public Sub Start_OpensTheMainWindowWithTheSoftPlcInPlace()
        Using Main As MainForm = Program.Start()
            Main.Show()
            ' DoEvents runs the form's queued messages before Visible is checked.
            Application.DoEvents()
            Assert.True(Main.Visible)
            Assert.Equal(65536, PlcController.DT.Length)
            Assert.NotNull(PlcController.SaveBase)
        End Using
    End Sub

    <Fact>
    Public Sub LanguageBox_SwitchesTheUiLanguage_AndKeepsIt()
        Using Main As MainForm = Program.Start()
            Main.Show()
            Try
                ' Index 1 switches the thread's UI culture to en-US and stores the choice in
                ' SaveBase.
                Main.LanguageBox.SelectedIndex = 1
                Assert.Equal("en-US", Threading.Thread.CurrentThread.CurrentUICulture.Name)
                Assert.Equal(CByte(Language.LanguageEnum.英文), PlcController.SaveBase.ReadByte(SaveBase.Language_No))
            Finally
                ' Restoring index 0 in Finally resets both the culture and the stored language
                ' even when an assertion fails.
                Main.LanguageBox.SelectedIndex = 0
            End Try
            Assert.Equal("zh-CN", Threading.Thread.CurrentThread.CurrentUICulture.Name)
        End Using
    End Sub
End Class
