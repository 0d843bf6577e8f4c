' Edits one dispensing command in two clicks, with Button1's caption serving as the step marker.
' On the first click, Data_update picks a command module from ComboBox1's text and calls its
' Data_Update with this form. The form then hides TableLayoutPanel1, shows TableLayoutPanel2
' filling the form, and relabels the button as a confirm caption. On the second click, the same
' combo text selects that module's EX, after which the form closes with DialogResult.OK.
' Exceptions from either step are caught in the click handler and shown in a message box, so the
' form stays open.
Namespace PLCAP
Partial Public Class DJ_Edit_Form
    Inherits PLCForm

    ''' <summary>
    ''' Panel revealed and docked to fill the form after the first click, in place of
    ''' TableLayoutPanel1.
    ''' </summary>
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    ''' <summary>
    ''' ApplyCommand compares this button's Text against exact literal captions in both languages,
    ''' so any caption set elsewhere must match one of those strings or the click does nothing.
    ''' </summary>
    Friend WithEvents Button1 As MyButton
    ''' <summary>
    ''' The selected text is matched against CmdStr(i) or CmdStrE(i) for i from 0 to 31, and both
    ''' dispatchers map each index to the same command module.
    ''' </summary>
    Friend WithEvents ComboBox1 As ComboBox

    ''' <summary>
    ''' Any exception thrown by Data_Update, EX or the vision cast lands here, and the form stays
    ''' open. The message box title is English only when SysLanguage is 英文; every other language
    ''' value gets the Chinese title.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ApplyCommand()
        Catch ex As Exception
            If SysLanguage = LanguageEnum.英文 Then
                MsgBox(ex.Message, vbOKOnly, "ERROR")
            Else
                MsgBox(ex.Message, vbOKOnly, "錯誤")
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Read here only in the vision branch, after DJ_Vision.EX returns, where it is cast to
    ''' Dispensing.DJ_Vision. If it holds another type, the cast throws and the click handler
    ''' reports the error.
    ''' </summary>
    Friend Obj As Object
    ''' <summary>
    ''' Runs one step of the two-click flow, chosen by the current button caption.
    ''' </summary>
    Private Sub ApplyCommand()
        Select Case Button1.Text
            ' First click: the command's fields are prepared for editing before the panels swap,
            ' so the module's Data_Update sees the form in its original layout.
            Case "修改點位", "Modify point"
                Data_update()
                TableLayoutPanel1.Visible = False
                TableLayoutPanel2.Visible = True
                TableLayoutPanel2.Dock = DockStyle.Fill
                If SysLanguage = LanguageEnum.英文 Then
                    Button1.Text = "OK"
                Else
                    Button1.Text = "確定"
                End If

                ' Returning here keeps the dispatch below from running, so a command's EX runs
                ' only after the user confirms with the second click.
                Return
            ' Confirm caption in either language: no action in this block, so control falls
            ' through to the dispatch by command.
            Case "確定", "OK"

            ' Any other caption leaves the form unchanged.
            Case Else
                Return
        End Select

        ' Each case calls the module's EX with this form, then sets DialogResult to OK before
        ' closing so a caller using ShowDialog receives OK. For example, if the text equals
        ' CmdStrE(5), DJ_Line.EX runs and the form closes with OK.
        Select Case ComboBox1.Text
            Case CmdStr(0), CmdStrE(0)
                Call DJ_Init.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(1), CmdStrE(1)
                Call DJ_SetMoveSelect.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(2), CmdStrE(2)
                Call DJ_Move.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(3), CmdStrE(3)
                Call DJ_Start.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(4), CmdStrE(4)
                Call DJ_End.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(5), CmdStrE(5)
                Call DJ_Line.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(6), CmdStrE(6)
                Call DJ_GroupLine.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(7), CmdStrE(7)
                Call DJ_Dot.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(8), CmdStrE(8)

                Call DJ_Delay.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(9), CmdStrE(9)
                Call DJ_Actuate.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(10), CmdStrE(10)
                Call DJ_Out.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(11), CmdStrE(11)
                Call DJ_In.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(12), CmdStrE(12)
                Call DJ_AxisWait.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(13), CmdStrE(13)
                Call DJ_Arc_Pass.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(14), CmdStrE(14)
                Call DJ_Arc_Cen.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(15), CmdStrE(15)
                Call DJ_Curve.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(16), CmdStrE(16)
                Call DJ_Curve_End.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(17), CmdStrE(17)
                Call DJ_Annular.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(18), CmdStrE(18)
                Call DJ_AxisRun.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(19), CmdStrE(19)
                Call DJ_AxisStop.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(20), CmdStrE(20)
                ' Unlike the other commands, vision closes the form only after its EX has left a
                ' template number of zero or more in Obj.
                Call DJ_Vision.EX(Me)
                Dim VisObj = CType(Obj, Dispensing.DJ_Vision)
                ' A negative T_Num means no template is chosen: the form stays open with its OK
                ' caption, so the user can pick a template and click again.
                If VisObj.T_Num >= 0 Then
                    DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    If SysLanguage = LanguageEnum.英文 Then
                        MsgBox("No template specified", vbOKOnly, "ERROR")
                    Else
                        MsgBox("尚未指定模板", vbOKOnly, "錯誤")
                    End If
                End If


            Case CmdStr(21), CmdStrE(21)
                Call DJ_VisionCalculate.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(22), CmdStrE(22)
                Call DJ_AOI.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(23), CmdStrE(23)
                Call DJ_Altimetry.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(24), CmdStrE(24)
                Call DJ_Action.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(25), CmdStrE(25)
                Call DJ_Array.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(26), CmdStrE(26)
                Call DJ_ArrayEnd.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(27), CmdStrE(27)
                Call DJ_Goto.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(28), CmdStrE(28)
                Call DJ_Pause.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(29), CmdStrE(29)
                Call DJ_Counter.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(30), CmdStrE(30)
                Call DJ_Judge.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case CmdStr(31), CmdStrE(31)
                Call DJ_ProEnd.EX(Me)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            ' Text that matches no command does nothing and leaves the form open in its confirm
            ' step.
            Case Else
                Return
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors the index-to-module mapping of ApplyCommand but calls Data_Update. It has no Case
    ''' Else, so unmatched text does nothing here, yet ApplyCommand still swaps the panels and the
    ''' caption afterward.
    ''' </summary>
    Private Sub Data_update()

        ' The CmdStr and CmdStrE pairs must stay in the same order as in ApplyCommand, or a
        ' command would be prepared by one module and applied by another.
        Select Case ComboBox1.Text
            Case CmdStr(0), CmdStrE(0)
                Call DJ_Init.Data_Update(Me)
            Case CmdStr(1), CmdStrE(1)
                Call DJ_SetMoveSelect.Data_Update(Me)

            Case CmdStr(2), CmdStrE(2)
                Call DJ_Move.Data_Update(Me)
            Case CmdStr(3), CmdStrE(3)
                Call DJ_Start.Data_Update(Me)
            Case CmdStr(4), CmdStrE(4)
                Call DJ_End.Data_Update(Me)
            Case CmdStr(5), CmdStrE(5)
                Call DJ_Line.Data_Update(Me)
            Case CmdStr(6), CmdStrE(6)
                Call DJ_GroupLine.Data_Update(Me)
            Case CmdStr(7), CmdStrE(7)
                Call DJ_Dot.Data_Update(Me)
            Case CmdStr(8), CmdStrE(8)
                Call DJ_Delay.Data_Update(Me)
            Case CmdStr(9), CmdStrE(9)
                Call DJ_Actuate.Data_Update(Me)
            Case CmdStr(10), CmdStrE(10)
                Call DJ_Out.Data_Update(Me)
            Case CmdStr(11), CmdStrE(11)
                Call DJ_In.Data_Update(Me)
            Case CmdStr(12), CmdStrE(12)
                Call DJ_AxisWait.Data_Update(Me)
            Case CmdStr(13), CmdStrE(13)
                Call DJ_Arc_Pass.Data_Update(Me)
            Case CmdStr(14), CmdStrE(14)
                Call DJ_Arc_Cen.Data_Update(Me)
            Case CmdStr(15), CmdStrE(15)
                Call DJ_Curve.Data_Update(Me)
            Case CmdStr(16), CmdStrE(16)
                Call DJ_Curve_End.Data_Update(Me)
            Case CmdStr(17), CmdStrE(17)
                Call DJ_Annular.Data_Update(Me)
            Case CmdStr(18), CmdStrE(18)
                Call DJ_AxisRun.Data_Update(Me)
            Case CmdStr(19), CmdStrE(19)
                Call DJ_AxisStop.Data_Update(Me)
            Case CmdStr(20), CmdStrE(20)

                Call DJ_Vision.Data_Update(Me)
            Case CmdStr(21), CmdStrE(21)
                Call DJ_VisionCalculate.Data_Update(Me)
            Case CmdStr(22), CmdStrE(22)
                Call DJ_AOI.Data_Update(Me)
            Case CmdStr(23), CmdStrE(23)
                Call DJ_Altimetry.Data_Update(Me)
            Case CmdStr(24), CmdStrE(24)
                Call DJ_Action.Data_Update(Me)
            Case CmdStr(25), CmdStrE(25)
                Call DJ_Array.Data_Update(Me)
            Case CmdStr(26), CmdStrE(26)
                Call DJ_ArrayEnd.Data_Update(Me)
            Case CmdStr(27), CmdStrE(27)
                Call DJ_Goto.Data_Update(Me)
            Case CmdStr(28), CmdStrE(28)
                Call DJ_Pause.Data_Update(Me)
            Case CmdStr(29), CmdStrE(29)
                Call DJ_Counter.Data_Update(Me)
            Case CmdStr(30), CmdStrE(30)
                Call DJ_Judge.Data_Update(Me)
            Case CmdStr(31), CmdStrE(31)
                Call DJ_ProEnd.Data_Update(Me)
        End Select
    End Sub

End Class
End Namespace
