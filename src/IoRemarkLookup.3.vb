' Stores a remark and an explanation for one address of a given data type, in either the English
' or the Chinese column pair, depending on the current system language. Update turns the Data_Type
' into a Type string from ResourceStringTable.IdLookup and looks for a matching Io_row through
' _repository. It then either edits the first match or calls Add to create a row tagged with a
' Bit_Type name. Every repository call is blocked on with Result or Wait, so the work is finished
' before Update returns. Errors are never passed back to the caller; they are shown in a message
' box instead.
Imports Kintai.Repositories

Namespace PLCAP
Partial Public Class IoRemarkLookup
    Inherits Base_db(Of Io_row)

    ''' <summary>
    ''' Only the two columns of the current language are written. Calling Update once with
    ''' SysLanguage set to English and once with another setting therefore fills both pairs on the
    ''' same row. On an existing row, the other language's remark and explanation keep their values.
    ''' Nothing here trims Remarks or Explain or checks them for Nothing or empty; they are stored
    ''' as given.
    ''' </summary>
    Public Sub Update(Type As Data_Type, Addr As Integer, Remarks As String, Explain As String)

        Try

            ' Each branch pairs two values: a resource id, whose string filters on Io_row.Type,
            ' and the Bit_Type name handed to Add when no row matches. A Data_Type value not
            ' listed below falls through every case, so nothing is read or written and no message
            ' is shown.
            Select Case Type
                Case Data_Type.InputWord
                    ' The filter fixes both Addr and Type, so every returned row has the same
                    ' address. Because LINQ OrderBy is stable, sorting by Addr leaves the rows in
                    ' the order the repository returned them. If duplicates exist, only rows(0) is
                    ' changed. Result blocks the calling thread until the query finishes, and
                    ' Item1 of the returned tuple is taken as the list of matches.
                    Dim rows As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(ss) ss.Addr = Addr AndAlso ss.Type = ResourceStringTable.IdLookup.GetString(5266), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList

                    ' Language.SysLanguage is read on every call, so a language switch takes
                    ' effect on the next Update; only the 英文 value selects the English columns.
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If rows.Count > 0 Then
                                rows(0).R_EN = Remarks
                                rows(0).E_EN = Explain
                                ' Wait blocks until the repository has saved the edited row; a
                                ' failure inside the task surfaces here as an exception and goes
                                ' to the Catch at the end.
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                ' When no row exists, the English text goes into Add's R_EN and
                                ' E_EN arguments, and the Chinese ones get empty strings. Any
                                ' change to Add's parameter order must be matched here and in
                                ' every branch below.
                                Add(Addr, Bit_Type.X.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If rows.Count > 0 Then
                                rows(0).R_CN = Remarks
                                rows(0).E_CN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                ' For Chinese, or any other non-English setting, the text goes
                                ' into Add's R_CN and E_CN arguments, and the English ones get
                                ' empty strings.
                                Add(Addr, Bit_Type.X.ToString, Remarks, "", Explain, "")
                            End If
                    End Select

                ' OutputWord follows the same query, language choice and update-or-add steps as
                ' InputWord, with its own resource id and Bit_Type.Y for a new row.
                Case Data_Type.OutputWord

                    Dim rows As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(ss) ss.Addr = Addr AndAlso ss.Type = ResourceStringTable.IdLookup.GetString(5272), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList

                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If rows.Count > 0 Then
                                rows(0).R_EN = Remarks
                                rows(0).E_EN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                ' Example: Update(Data_Type.OutputWord, 12, "Pump", "Starts the
                                ' pump") with SysLanguage 英文 and no matching row reaches this call
                                ' as Add(12, "Y", "", "Pump", "", "Starts the pump"). The "Y"
                                ' comes from Enum ToString, which gives the member name.
                                Add(Addr, Bit_Type.Y.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If rows.Count > 0 Then
                                rows(0).R_CN = Remarks
                                rows(0).E_CN = Explain
                                ' Example: a row for address 12 already holds English text and the
                                ' language is not English. This call saves the new text to R_CN
                                ' and E_CN, while R_EN and E_EN keep the English text.
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.Y.ToString, Remarks, "", Explain, "")
                            End If
                    End Select

                ' InternalRelayWord has its own resource id and passes Bit_Type.R to Add; the
                ' steps match the branches above.
                Case Data_Type.InternalRelayWord

                    Dim rows As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(ss) ss.Addr = Addr AndAlso ss.Type = ResourceStringTable.IdLookup.GetString(5278), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList

                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If rows.Count > 0 Then
                                rows(0).R_EN = Remarks
                                rows(0).E_EN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.R.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If rows.Count > 0 Then
                                rows(0).R_CN = Remarks
                                rows(0).E_CN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.R.ToString, Remarks, "", Explain, "")
                            End If
                    End Select

                ' HoldingRegisterWord has its own resource id and passes Bit_Type.HR to Add when
                ' the address has no row yet.
                Case Data_Type.HoldingRegisterWord

                    Dim rows As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(ss) ss.Addr = Addr AndAlso ss.Type = ResourceStringTable.IdLookup.GetString(5284), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList

                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If rows.Count > 0 Then
                                rows(0).R_EN = Remarks
                                rows(0).E_EN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.HR.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If rows.Count > 0 Then
                                rows(0).R_CN = Remarks
                                rows(0).E_CN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.HR.ToString, Remarks, "", Explain, "")
                            End If
                    End Select

                ' SystemWord has its own resource id and passes Bit_Type.S to Add; existing rows
                ' are edited exactly as above.
                Case Data_Type.SystemWord

                    Dim rows As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(ss) ss.Addr = Addr AndAlso ss.Type = ResourceStringTable.IdLookup.GetString(5292), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList

                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If rows.Count > 0 Then
                                rows(0).R_EN = Remarks
                                rows(0).E_EN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.S.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If rows.Count > 0 Then
                                rows(0).R_CN = Remarks
                                rows(0).E_CN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.S.ToString, Remarks, "", Explain, "")
                            End If
                    End Select

                ' LinkRelayWord has its own resource id and passes Bit_Type.L to Add when nothing
                ' matches.
                Case Data_Type.LinkRelayWord

                    Dim rows As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(ss) ss.Addr = Addr AndAlso ss.Type = ResourceStringTable.IdLookup.GetString(5298), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList

                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If rows.Count > 0 Then
                                rows(0).R_EN = Remarks
                                rows(0).E_EN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.L.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If rows.Count > 0 Then
                                rows(0).R_CN = Remarks
                                rows(0).E_CN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.L.ToString, Remarks, "", Explain, "")
                            End If
                    End Select

                ' DataRegister has its own resource id and passes Bit_Type.DT to Add; the English
                ' and other-language paths are the same as the other branches.
                Case Data_Type.DataRegister

                    Dim rows As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(ss) ss.Addr = Addr AndAlso ss.Type = ResourceStringTable.IdLookup.GetString(5304), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList

                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If rows.Count > 0 Then
                                rows(0).R_EN = Remarks
                                rows(0).E_EN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.DT.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If rows.Count > 0 Then
                                rows(0).R_CN = Remarks
                                rows(0).E_CN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.DT.ToString, Remarks, "", Explain, "")
                            End If
                    End Select

                ' LinkRegisterWord has its own resource id and passes Bit_Type.LW to Add when no
                ' row matches.
                Case Data_Type.LinkRegisterWord

                    Dim rows As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(ss) ss.Addr = Addr AndAlso ss.Type = ResourceStringTable.IdLookup.GetString(5312), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList

                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If rows.Count > 0 Then
                                rows(0).R_EN = Remarks
                                rows(0).E_EN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.LW.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If rows.Count > 0 Then
                                rows(0).R_CN = Remarks
                                rows(0).E_CN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.LW.ToString, Remarks, "", Explain, "")
                            End If
                    End Select

                ' The three timer values share one resource id and Bit_Type.T, so for a given
                ' address they all read and write the same row. A remark saved through
                ' TimerSetValue overwrites one saved through TimerElapsedValue at that address.
                Case Data_Type.TimerSetValue, Data_Type.T_SV1, Data_Type.TimerElapsedValue

                    Dim rows As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(ss) ss.Addr = Addr AndAlso ss.Type = ResourceStringTable.IdLookup.GetString(5320), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList

                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If rows.Count > 0 Then
                                rows(0).R_EN = Remarks
                                rows(0).E_EN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.T.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If rows.Count > 0 Then
                                rows(0).R_CN = Remarks
                                rows(0).E_CN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.T.ToString, Remarks, "", Explain, "")
                            End If
                    End Select

                ' Both counter values share one resource id and Bit_Type.CT, so set and elapsed
                ' entries for the same address edit one row.
                Case Data_Type.CounterSetValue, Data_Type.CounterElapsedValue

                    Dim rows As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(ss) ss.Addr = Addr AndAlso ss.Type = ResourceStringTable.IdLookup.GetString(5326), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList

                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If rows.Count > 0 Then
                                rows(0).R_EN = Remarks
                                rows(0).E_EN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.CT.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If rows.Count > 0 Then
                                rows(0).R_CN = Remarks
                                rows(0).E_CN = Explain
                                _repository.UpdateAsync(rows.Item(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.CT.ToString, Remarks, "", Explain, "")
                            End If
                    End Select

            End Select

        Catch ex As Exception
            ' ex.ToString includes the exception type, message and stack trace. When Result or
            ' Wait fails, the exception shown is an AggregateException wrapping the repository's
            ' error. After the box closes, Update returns normally, so a caller cannot tell a
            ' failed save from a successful one.
            MsgBox(ex.ToString())
        End Try

    End Sub

End Class
End Namespace
