' Lets a user with enough privilege edit the remark and explanation attached to the PLC address
' shown by a NumericUpDown-derived input. A middle click reads the current texts for the control's
' Type and Addr from an IoRemarkLookup and loads them into a RemarksEditForm. The form is then
' shown modally, titled with an area prefix and the zero-padded address. Confirming the dialog
' passes the edited texts to RemarksUpdate and raises the shared IOForm.DataUpdate flag, while
' cancelling stores nothing.
Namespace PLCAP
Partial Public Class PLCNumInput1
    Inherits System.Windows.Forms.NumericUpDown


    ''' <summary>
    ''' Reacts to a mouse press only when PlcController.User is at least 3 and the middle button was
    ''' used; any other click or lower user level returns without touching the lookup or opening a
    ''' form.
    ''' </summary>
    Private Sub PLCNumInput1_MouseDown(sender As Object, e As MouseEventArgs)
        If PlcController.User >= 3 Then
            If e.Button = Windows.Forms.MouseButtons.Middle Then
                ' The lookup is built from a resource string and the value 1, and both remark and
                ' explanation are then read with the control's own Type and Addr as keys.
                Dim Db As New IoRemarkLookup(ResourceStringTable.IdLookup.GetString(27822), 1)
                Dim F As New RemarksEditForm
                F.Remarks = Db.Remarks(Type, Addr)
                F.Explain = Db.Explain(Type, Addr)
                ' The repository is disposed right after both texts have been copied into the form
                ' and before the dialog opens, so it is not held while the user edits.
                Db._repository.Dispose()
                ' The cases differ only in the title prefix (X, Y, R, HR, S, T_SV, T_EV, C_SV,
                ' C_EV, D, L, W); a Type matching none of them shows no dialog and saves nothing,
                ' although the lookup has already been read and released.
                Select Case Type
                    Case Data_Type.InputWord
                        ' Format pads Addr to six digits: Addr 12 gives "Remarks X000012" followed
                        ' by the resource string, while an address of seven or more digits is
                        ' printed in full.
                        F.Text = "Remarks " + "X" + Format(Addr, "000000") + ResourceStringTable.IdLookup.GetString(44968)
                        If F.ShowDialog() = DialogResult.OK Then
                            ' Only an OK result saves; cancelling or closing the dialog leaves the
                            ' stored texts unchanged and the DataUpdate flag untouched.
                            RemarksUpdate(F.Remarks, F.Explain)
                            IOForm.DataUpdate = True
                        End If
                    Case Data_Type.OutputWord
                        F.Text = "Remarks " + "Y" + Format(Addr, "000000") + ResourceStringTable.IdLookup.GetString(44968)
                        If F.ShowDialog() = DialogResult.OK Then
                            RemarksUpdate(F.Remarks, F.Explain)
                            IOForm.DataUpdate = True
                        End If
                    Case Data_Type.InternalRelayWord
                        F.Text = "Remarks " + "R" + Format(Addr, "000000") + ResourceStringTable.IdLookup.GetString(44968)
                        If F.ShowDialog() = DialogResult.OK Then
                            RemarksUpdate(F.Remarks, F.Explain)
                            IOForm.DataUpdate = True
                        End If
                    Case Data_Type.HoldingRegisterWord
                        F.Text = "Remarks " + "HR" + Format(Addr, "000000") + ResourceStringTable.IdLookup.GetString(44968)
                        If F.ShowDialog() = DialogResult.OK Then
                            RemarksUpdate(F.Remarks, F.Explain)
                            IOForm.DataUpdate = True
                        End If
                    Case Data_Type.SystemWord
                        F.Text = "Remarks " + "S" + Format(Addr, "000000") + ResourceStringTable.IdLookup.GetString(44968)
                        If F.ShowDialog() = DialogResult.OK Then
                            RemarksUpdate(F.Remarks, F.Explain)
                            IOForm.DataUpdate = True
                        End If
                    Case Data_Type.TimerSetValue
                        ' Timer and counter areas use separate prefixes for set and elapsed
                        ' values, so the same Addr yields distinct titles, for example T_SV000005
                        ' against T_EV000005.
                        F.Text = "Remarks " + "T_SV" + Format(Addr, "000000") + ResourceStringTable.IdLookup.GetString(44968)
                        If F.ShowDialog() = DialogResult.OK Then
                            RemarksUpdate(F.Remarks, F.Explain)
                            IOForm.DataUpdate = True
                        End If
                    Case Data_Type.TimerElapsedValue
                        F.Text = "Remarks " + "T_EV" + Format(Addr, "000000") + ResourceStringTable.IdLookup.GetString(44968)
                        If F.ShowDialog() = DialogResult.OK Then
                            RemarksUpdate(F.Remarks, F.Explain)
                            IOForm.DataUpdate = True
                        End If
                    Case Data_Type.CounterSetValue
                        F.Text = "Remarks " + "C_SV" + Format(Addr, "000000") + ResourceStringTable.IdLookup.GetString(44968)
                        If F.ShowDialog() = DialogResult.OK Then
                            RemarksUpdate(F.Remarks, F.Explain)
                            IOForm.DataUpdate = True
                        End If
                    Case Data_Type.CounterElapsedValue
                        F.Text = "Remarks " + "C_EV" + Format(Addr, "000000") + ResourceStringTable.IdLookup.GetString(44968)
                        If F.ShowDialog() = DialogResult.OK Then
                            RemarksUpdate(F.Remarks, F.Explain)
                            IOForm.DataUpdate = True
                        End If
                    Case Data_Type.DataRegister
                        F.Text = "Remarks " + "D" + Format(Addr, "000000") + ResourceStringTable.IdLookup.GetString(44968)
                        If F.ShowDialog() = DialogResult.OK Then
                            RemarksUpdate(F.Remarks, F.Explain)
                            IOForm.DataUpdate = True
                        End If
                    Case Data_Type.LinkRelayWord
                        F.Text = "Remarks " + "L" + Format(Addr, "000000") + ResourceStringTable.IdLookup.GetString(44968)
                        If F.ShowDialog() = DialogResult.OK Then
                            RemarksUpdate(F.Remarks, F.Explain)
                            IOForm.DataUpdate = True
                        End If
                    Case Data_Type.LinkRegisterWord
                        F.Text = "Remarks " + "W" + Format(Addr, "000000") + ResourceStringTable.IdLookup.GetString(44968)
                        If F.ShowDialog() = DialogResult.OK Then
                            RemarksUpdate(F.Remarks, F.Explain)
                            IOForm.DataUpdate = True
                        End If
                End Select
                ' The form is released once the selected branch finishes, whether or not any case
                ' matched.
                F.Dispose()
            End If
        End If
    End Sub
End Class
End Namespace
