' Saves the remark and explanation text for one PLC device word into the I/O remark store,
' choosing the row by device type code and address. RemarksUpdate maps the control's Type to a
' type code and looks up rows matching that code and Addr. If a row exists, it overwrites only the
' fields for the current system language; otherwise it adds a new row with the text in that
' language's slots and empty strings in the other's. The lookup and update are waited on
' synchronously, so the write finishes before the Finally block disposes the repository. Errors
' raised inside the Try are shown in a message box and are not passed to the caller.
Namespace PLCAP
Partial Public Class PLCNumInput1
    Inherits System.Windows.Forms.NumericUpDown

    '刷新软元件数据
    Friend Sub RemarksUpdate(Remarks As String, Explain As String)
        ' A new lookup is created on each call, and its repository is disposed in Finally, so the
        ' instance must not be reused after this method returns. Because this line sits outside
        ' the Try, a failure while constructing it is not caught by the message box below and goes
        ' to the caller.
        Dim io_db As New IoRemarkLookup("49174", 1)
        Try
            ' Only the word types listed below are handled. Any other Type falls through with no
            ' lookup or write, and the repository is still disposed.
            Select Case Type
                Case Data_Type.InputWord
                    ' The system language picks the column pair. The 英文 case writes R_EN and E_EN,
                    ' and every other language falls to Case Else and writes R_CN and E_CN.
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            ' Fetches rows whose Addr equals this control's Addr and whose Type is
                            ' the text of Bit_Type.X; 0 and 50 are passed to GetListAsync with the
                            ' filter, and Item1 of its result holds the rows. Reading .Result
                            ' blocks until the query finishes, and a failure surfaces here as an
                            ' exception caught below.
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.X.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            ' An existing row is edited in place. If several rows match, only the
                            ' first is changed, and its R_CN and E_CN are left as they were, so
                            ' each language keeps its own text.
                            If Result.Count > 0 Then
                                Result.Item(0).R_EN = Remarks
                                Result.Item(0).E_EN = Explain
                                ' Waiting here makes the write complete before Finally disposes
                                ' the repository. Without the Wait, the dispose could run while
                                ' the update is still pending.
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                ' When no row exists yet, a new one is inserted with the text in
                                ' the fourth and sixth arguments and empty strings in the third
                                ' and fifth, the reverse of the Case Else insert below.
                                io_db.Add(Addr, Bit_Type.X.ToString, "", Remarks, "", Explain)
                            End If

                        Case Else
                            ' This is the same query as the 英文 branch; only the fields written
                            ' differ.
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.X.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_CN = Remarks
                                Result.Item(0).E_CN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                ' Here the remark and explanation take the third and fifth
                                ' arguments, and the other two slots stay empty. A later save
                                ' under the 英文 setting for this address finds this row through the
                                ' update branch and fills R_EN and E_EN.
                                io_db.Add(Addr, Bit_Type.X.ToString, Remarks, "", Explain, "")
                            End If
                    End Select

                ' Output words use the Y type code. X and Y rows are looked up separately, so an
                ' input and an output at the same address keep separate remarks.
                Case Data_Type.OutputWord
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            ' Filters on Y instead of X; the remaining steps match the input-word
                            ' branch.
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.Y.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_EN = Remarks
                                Result.Item(0).E_EN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Addr, Bit_Type.Y.ToString, "", Remarks, "", Explain)
                            End If

                        Case Else
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.Y.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_CN = Remarks
                                Result.Item(0).E_CN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Addr, Bit_Type.Y.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' Internal relay words are stored under the R type code.
                Case Data_Type.InternalRelayWord
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.R.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_EN = Remarks
                                Result.Item(0).E_EN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Addr, Bit_Type.R.ToString, "", Remarks, "", Explain)
                            End If

                        Case Else
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.R.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_CN = Remarks
                                Result.Item(0).E_CN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Addr, Bit_Type.R.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' Holding register words are stored under the HR type code.
                Case Data_Type.HoldingRegisterWord
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.HR.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_EN = Remarks
                                Result.Item(0).E_EN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Addr, Bit_Type.HR.ToString, "", Remarks, "", Explain)
                            End If

                        Case Else
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.HR.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_CN = Remarks
                                Result.Item(0).E_CN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Addr, Bit_Type.HR.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' System words use the S type code.
                Case Data_Type.SystemWord
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.S.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_EN = Remarks
                                Result.Item(0).E_EN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Addr, Bit_Type.S.ToString, "", Remarks, "", Explain)
                            End If

                        Case Else
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.S.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_CN = Remarks
                                Result.Item(0).E_CN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Addr, Bit_Type.S.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' Link relay words use the L type code. Like the cases above, they compare Addr
                ' directly rather than through Int.
                Case Data_Type.LinkRelayWord
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.L.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_EN = Remarks
                                Result.Item(0).E_EN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Addr, Bit_Type.L.ToString, "", Remarks, "", Explain)
                            End If

                        Case Else
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.L.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_CN = Remarks
                                Result.Item(0).E_CN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Addr, Bit_Type.L.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' From this case on, the address passes through Int before both the compare and
                ' the insert. Int returns the largest whole number not above its argument, so an
                ' Addr of 12.7 would be keyed 12, and -1.5 would become -2.
                Case Data_Type.DataRegister
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            ' Lookup and insert both use Int(Addr), so a later save for the same
                            ' word finds the row that an earlier insert created.
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Int(Addr) AndAlso p.Type = Bit_Type.DT.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_EN = Remarks
                                Result.Item(0).E_EN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                ' The inserted row is keyed by the whole-number address, matching
                                ' the filter above.
                                io_db.Add(Int(Addr), Bit_Type.DT.ToString, "", Remarks, "", Explain)
                            End If

                        Case Else
                            ' This matches the 英文 query on Int(Addr) and DT; only the R_CN and
                            ' E_CN fields are written.
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Int(Addr) AndAlso p.Type = Bit_Type.DT.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_CN = Remarks
                                Result.Item(0).E_CN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Int(Addr), Bit_Type.DT.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' Link register words use the LW type code; the pattern is otherwise
                ' the same as for data registers.
                Case Data_Type.LinkRegisterWord
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            ' LW rows are matched on the same Int(Addr) key as data registers.
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Int(Addr) AndAlso p.Type = Bit_Type.LW.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_EN = Remarks
                                Result.Item(0).E_EN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Int(Addr), Bit_Type.LW.ToString, "", Remarks, "", Explain)
                            End If

                        Case Else
                            ' The same LW lookup as the 英文 branch, feeding the R_CN and E_CN
                            ' update.
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Int(Addr) AndAlso p.Type = Bit_Type.LW.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_CN = Remarks
                                Result.Item(0).E_CN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Int(Addr), Bit_Type.LW.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' Timer elapsed value, set value and T_SV1 share the T type
                ' code. One row per address therefore serves all three, and a save from any of
                ' them overwrites the same remark.
                Case Data_Type.TimerElapsedValue, Data_Type.TimerSetValue, Data_Type.T_SV1
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            ' Whichever of the three timer types is active, the lookup uses type T
                            ' and Int(Addr).
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Int(Addr) AndAlso p.Type = Bit_Type.T.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_EN = Remarks
                                Result.Item(0).E_EN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Int(Addr), Bit_Type.T.ToString, "", Remarks, "", Explain)
                            End If

                        Case Else
                            ' The non-英文 timer path runs the identical T lookup and writes only
                            ' R_CN and E_CN.
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Int(Addr) AndAlso p.Type = Bit_Type.T.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_CN = Remarks
                                Result.Item(0).E_CN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                ' A new T row gets the text in the third and fifth slots, so a
                                ' remark entered from a set-value control is also what an
                                ' elapsed-value control for the same address will find.
                                io_db.Add(Int(Addr), Bit_Type.T.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' Counter elapsed and set values share the CT type code, so
                ' both edit the same row per address.
                Case Data_Type.CounterElapsedValue, Data_Type.CounterSetValue
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            ' CT rows are matched on Int(Addr) in the same way as timers.
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Int(Addr) AndAlso p.Type = Bit_Type.CT.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_EN = Remarks
                                Result.Item(0).E_EN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                io_db.Add(Int(Addr), Bit_Type.CT.ToString, "", Remarks, "", Explain)
                            End If

                        Case Else
                            ' The same CT query as the 英文 branch; only the written fields differ.
                            Dim Result = io_db._repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Int(Addr) AndAlso p.Type = Bit_Type.CT.ToString, 0, 50).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                            If Result.Count > 0 Then
                                Result.Item(0).R_CN = Remarks
                                Result.Item(0).E_CN = Explain
                                io_db._repository.UpdateAsync(Result.Item(0)).Wait()
                            Else
                                ' Inserts a CT row with the text in the third and fifth slots and
                                ' the 英文 slots empty.
                                io_db.Add(Int(Addr), Bit_Type.CT.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
            End Select
        Catch ex As Exception
            ' Any failure in a lookup, update or insert is reported with its full text and not
            ' rethrown, so the caller cannot tell the save failed. This includes an
            ' AggregateException wrapping a task error from .Result or .Wait().
            MsgBox(ex.ToString)
        Finally
            ' Runs on success and failure alike. The repository is released through its
            ' IDisposable interface, so io_db is finished with after this call.
            CType(io_db._repository, IDisposable).Dispose()
        End Try
    End Sub

End Class
End Namespace
