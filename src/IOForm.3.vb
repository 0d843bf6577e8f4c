' Keeps the I/O form's numeric settings in step with their scroll bars, stores them per combo
' entry and refreshes the affected view. Scroll bars 2 and 3 push their value into the matching
' up-down. Each up-down's ValueChanged then writes NumSave, copies the value back to its scroll
' bar and, only while Timer1 is enabled, calls that view's update routine. With Timer1 stopped,
' values are stored but nothing is redrawn.
Namespace PLCAP
Partial Public Class IOForm
    Inherits PLCForm

#Region "参数设置"
    Private Sub VScrollBar2_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar2.Scroll
        ' This raises NumericUpDown2.ValueChanged, which writes the value back to VScrollBar2;
        ' Scroll fires only on user action, so the round trip ends there.
        NumericUpDown2.Value = VScrollBar2.Value
    End Sub

    Private Sub VScrollBar3_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar3.Scroll
        NumericUpDown3.Value = VScrollBar3.Value
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' Row 0 keeps the bit address for each ComboBox1 entry. SelectedIndex must not be -1, or
        ' the array index throws.
        NumSave(0, ComboBox1.SelectedIndex) = CInt(NumericUpDown1.Value)
        ' A value outside the scroll bar's Minimum to Maximum range throws here, so the up-down
        ' range must fit inside it.
        VScrollBar1.Value = CInt(NumericUpDown1.Value)
        If Timer1.Enabled Then Call BitUpdata()
    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        NumSave(1, ComboBox2.SelectedIndex) = CInt(NumericUpDown2.Value)
        VScrollBar2.Value = CInt(NumericUpDown2.Value)
        If Timer1.Enabled Then Call RegUpdata()
    End Sub

    Private Sub NumericUpDown3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown3.ValueChanged
        ' Each row is keyed by its own view's combo box: ComboBox1, ComboBox2, ComboBox3.
        NumSave(2, ComboBox3.SelectedIndex) = CInt(NumericUpDown3.Value)
        VScrollBar3.Value = CInt(NumericUpDown3.Value)
        If Timer1.Enabled Then Call TC_Updata()
    End Sub

    Private Sub NumericUpDown4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown4.ValueChanged
        If Timer1.Enabled Then
            ' The display and all 16 DT_Lamp entries (0 to 15) get the new decimal places only
            ' while Timer1 is enabled.
            PlcNumShow1.DecimalPlaces = CUShort(NumericUpDown4.Value)
            For i As Integer = 0 To 15
                DT_Lamp(i).DecimalPlaces = CUShort(NumericUpDown4.Value)
            Next
        End If
    End Sub


    Private Sub RemarksCheck()
        If Timer1.Enabled = False Then Exit Sub

        ' Tabs 0, 1 and 2 select the bit, register and TC refreshes; any other tab refreshes
        ' nothing.
        Select Case TabControl1.SelectedIndex
            Case 0
                BitUpdata()
            Case 1
                RegUpdata()
            Case 2
                TC_Updata()
        End Select
    End Sub


    Private Sub MyComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyComboBox2.SelectedIndexChanged
        ' IOFormCheck0 runs before IOFormCheck1 on each selection change.
        PlcController.IOFormCheck0(Me)
        PlcController.IOFormCheck1(Me)
    End Sub

    Private Sub MyButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyButton1.Click
        PlcController.MemTest()
    End Sub
#End Region

End Class
End Namespace
