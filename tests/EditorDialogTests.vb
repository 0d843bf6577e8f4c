''' <summary>The program editor's step dialog (DJ_Edit_Form) as the editor opens it.</summary>
Partial Public Class EditorTests

    <Fact>
    Public Sub ANewProgramGetsStartLineAndEndThroughTheStepDialog()
        Store()
        Using main = Open()
            ' Each tuple gives the step type, used directly as the ComboBox index, and the one
            ' number typed for it; steps are added in tuple order, so grid rows 0 to 2 follow it.
            For Each s In {(Dispensing.DJ_Type.起始点, 10D), (Dispensing.DJ_Type.直线, 60D), (Dispensing.DJ_Type.结束点, 5D)}
                WithDialogs(Sub() main.Editor.新建.PerformClick(),
                            Sub(f)
                                Dim d = DirectCast(f, DJ_Edit_Form)
                                d.ComboBox1.SelectedIndex = s.Item1
                                ' Button1 is pressed twice, once after choosing the type and again
                                ' after the value is set, with the value entered between the two
                                ' presses.
                                d.Button1.PerformClick()
                                d.MyNumericUpDown1.Value = s.Item2
                                d.Button1.PerformClick()
                            End Sub)
            Next
            Dim l = Lines(main)
            Assert.Equal(3, l.Length)
            Assert.Equal(10.0, CType(Dispensing.DJ_SetStr(l(0), Dis()), Dispensing.DJ_Start).X, 3)
            Assert.Equal(60.0, CType(Dispensing.DJ_SetStr(l(1), Dis()), Dispensing.DJ_Line).X, 3)
            Assert.Equal(5.0, CType(Dispensing.DJ_SetStr(l(2), Dis()), Dispensing.DJ_End).WaitPos, 3)
        End Using
    End Sub

End Class
