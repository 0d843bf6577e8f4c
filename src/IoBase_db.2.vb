' Saves a remark and an explanation for one address of a given bit type into stored Io_row
' records, either updating an existing row or creating a new one. It looks up rows whose Addr
' equals the given address and whose Type text matches the type. It then writes into the English
' columns (R_EN, E_EN) or the Chinese columns (R_CN, E_CN), depending on SysLanguage. When no row
' matches, it calls Add with blank text for the other language. The repository calls are
' asynchronous, but every one is blocked on with .Result or .Wait(), so the method finishes all
' storage work before it returns.
Imports garretor.Core
Imports garretor.Localization
Namespace PLCAP

Partial Public Class IoBase_db
    Inherits Base_db(Of Io_row)

    ''' <summary>
    ''' Type decides which Type string a row is stored and matched under. Addr is compared with "="
    ''' against the stored Double, so the match is exact: a computed address that differs in the
    ''' last bit will miss the existing row and add a second one.
    ''' </summary>
    Public Sub Update(ByVal Type As Bit_Type, ByVal Addr As Double, ByVal Remarks As String, ByVal Explain As String)

        ' Exceptions thrown through .Result or .Wait() arrive wrapped in an AggregateException.
        ' Failures from the lookup, the update or Add all end in the single Catch below.
        Try
            ' Only the Bit_Type values named in a Case do anything. Any other value falls through
            ' the Select and the method returns without reading or writing.
            Select Case Type
                Case Bit_Type.X
                    ' The filter compares p.Type with the enum member's name from ToString, here
                    ' "X". GetListAsync returns a tuple whose Item1 holds the rows. Every row in
                    ' the result has the same Addr, so OrderBy leaves the repository's order
                    ' unchanged, and list(0) is the first row returned.
                    Dim list = _repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.X.ToString()).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                    ' Only the English enum value selects the EN columns. Every other SysLanguage
                    ' value, Chinese included, falls to Case Else and writes the CN columns.
                    Select Case SysLanguage
                        Case LanguageEnum.英文

                            ' On an existing row, only the current language's two columns are
                            ' overwritten. The other language's remark and explanation stay as
                            ' they were. If duplicates match, only the first one is changed.
                            If (list.Count > 0) Then
                                list(0).R_EN = Remarks
                                list(0).E_EN = Explain
                                ' Blocking here means the row is saved before Update returns, and
                                ' a failed save surfaces in the Catch rather than being lost on an
                                ' unobserved task.
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                ' Add takes R_CN, R_EN, E_CN, E_EN in that order, so English
                                ' text goes into the second and fourth of them.
                                Add(Addr, Bit_Type.X.ToString(), "", Remarks, "", Explain)
                            End If
                        ' Chinese-side write: the same upsert as the English branch, but into R_CN
                        ' and E_CN.
                        Case Else
                            If (list.Count > 0) Then
                                list(0).R_CN = Remarks
                                list(0).E_CN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                ' A new row created from a non-English language gets empty strings
                                ' for R_EN and E_EN. They can be filled later by calling Update
                                ' while SysLanguage is English.
                                Add(Addr, Bit_Type.X.ToString(), Remarks, "", Explain, "")
                            End If
                    End Select

                ' The Y branch repeats the X logic exactly. Only the Type string "Y" used in the
                ' filter and in Add differs.
                Case Bit_Type.Y
                    Dim list = _repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.Y.ToString()).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                    Select Case SysLanguage
                        Case LanguageEnum.英文

                            If (list.Count > 0) Then
                                list(0).R_EN = Remarks
                                list(0).E_EN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.Y.ToString(), "", Remarks, "", Explain)
                            End If
                        Case Else
                            If (list.Count > 0) Then
                                list(0).R_CN = Remarks
                                list(0).E_CN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.Y.ToString(), Remarks, "", Explain, "")
                            End If
                    End Select

                ' R rows are keyed by the string "R". Changing an enum member's name would change
                ' the stored key and orphan existing rows.
                Case Bit_Type.R
                    Dim list = _repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.R.ToString()).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                    Select Case SysLanguage
                        Case LanguageEnum.英文

                            If (list.Count > 0) Then
                                list(0).R_EN = Remarks
                                list(0).E_EN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.R.ToString(), "", Remarks, "", Explain)
                            End If
                        Case Else
                            If (list.Count > 0) Then
                                list(0).R_CN = Remarks
                                list(0).E_CN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.R.ToString(), Remarks, "", Explain, "")
                            End If
                    End Select

                ' HR uses the two-letter name "HR" as its Type text. The lookup and the insert
                ' must use the same member so a later call finds the row this call adds.
                Case Bit_Type.HR
                    Dim list = _repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.HR.ToString()).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                    Select Case SysLanguage
                        Case LanguageEnum.英文

                            If (list.Count > 0) Then
                                list(0).R_EN = Remarks
                                list(0).E_EN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.HR.ToString(), "", Remarks, "", Explain)
                            End If
                        Case Else
                            If (list.Count > 0) Then
                                list(0).R_CN = Remarks
                                list(0).E_CN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.HR.ToString(), Remarks, "", Explain, "")
                            End If
                    End Select

                ' S follows the same lookup, language choice and insert-if-missing steps as the
                ' branches above.
                Case Bit_Type.S
                    Dim list = _repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.S.ToString()).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                    Select Case SysLanguage
                        Case LanguageEnum.英文

                            If (list.Count > 0) Then
                                list(0).R_EN = Remarks
                                list(0).E_EN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.S.ToString(), "", Remarks, "", Explain)
                            End If
                        Case Else
                            If (list.Count > 0) Then
                                list(0).R_CN = Remarks
                                list(0).E_CN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.S.ToString(), Remarks, "", Explain, "")
                            End If
                    End Select

                ' L branch. Each branch's filter and Add share one Bit_Type member, so rows it
                ' adds are found again by it.
                Case Bit_Type.L
                    Dim list = _repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.L.ToString()).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                    Select Case SysLanguage
                        Case LanguageEnum.英文

                            If (list.Count > 0) Then
                                list(0).R_EN = Remarks
                                list(0).E_EN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.L.ToString(), "", Remarks, "", Explain)
                            End If
                        Case Else
                            If (list.Count > 0) Then
                                list(0).R_CN = Remarks
                                list(0).E_CN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.L.ToString(), Remarks, "", Explain, "")
                            End If
                    End Select

                ' DT branch, stored under the Type text "DT".
                Case Bit_Type.DT
                    Dim list = _repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.DT.ToString()).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                    Select Case SysLanguage
                        Case LanguageEnum.英文

                            If (list.Count > 0) Then
                                list(0).R_EN = Remarks
                                list(0).E_EN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.DT.ToString(), "", Remarks, "", Explain)
                            End If
                        Case Else
                            If (list.Count > 0) Then
                                list(0).R_CN = Remarks
                                list(0).E_CN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.DT.ToString(), Remarks, "", Explain, "")
                            End If
                    End Select

                ' LW branch, stored under the Type text "LW". It is the last type that keeps its
                ' own Type string before the grouped cases below.
                Case Bit_Type.LW
                    Dim list = _repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.LW.ToString()).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                    Select Case SysLanguage
                        Case LanguageEnum.英文

                            If (list.Count > 0) Then
                                list(0).R_EN = Remarks
                                list(0).E_EN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.LW.ToString(), "", Remarks, "", Explain)
                            End If
                        Case Else
                            If (list.Count > 0) Then
                                list(0).R_CN = Remarks
                                list(0).E_CN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.LW.ToString(), Remarks, "", Explain, "")
                            End If
                    End Select

                ' T, TS and TE all read and write rows stored under T's name. For example,
                ' Update(Bit_Type.TE, 5, ...) edits or creates the row with Type "T" and Addr 5,
                ' so all three share one remark per address.
                Case Bit_Type.T, Bit_Type.TS, Bit_Type.TE

                    ' The filter uses Bit_Type.T no matter which of the three was passed. This
                    ' keeps TS and TE from creating their own separate rows.
                    Dim list = _repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.T.ToString()).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                    Select Case SysLanguage
                        Case LanguageEnum.英文

                            If (list.Count > 0) Then
                                list(0).R_EN = Remarks
                                list(0).E_EN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.T.ToString(), "", Remarks, "", Explain)
                            End If
                        Case Else
                            If (list.Count > 0) Then
                                list(0).R_CN = Remarks
                                list(0).E_CN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.T.ToString(), Remarks, "", Explain, "")
                            End If
                    End Select
                ' CT, CS and CE are grouped the same way under CT's name. A remark written through
                ' CS at address 3 is the same row later read or changed through CE at address 3.
                Case Bit_Type.CT, Bit_Type.CS, Bit_Type.CE
                    Dim list = _repository.GetListAsync(Of Io_row)(Function(p) p.Addr = Addr AndAlso p.Type = Bit_Type.CT.ToString()).Result.Item1.OrderBy(Function(p) p.Addr).ToList()
                    Select Case SysLanguage
                        Case LanguageEnum.英文

                            If (list.Count > 0) Then
                                list(0).R_EN = Remarks
                                list(0).E_EN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.CT.ToString(), "", Remarks, "", Explain)
                            End If
                        Case Else
                            If (list.Count > 0) Then
                                list(0).R_CN = Remarks
                                list(0).E_CN = Explain
                                _repository.UpdateAsync(list(0)).Wait()
                            Else
                                Add(Addr, Bit_Type.CT.ToString(), Remarks, "", Explain, "")
                            End If
                    End Select

            End Select
        Catch ex As Exception
            ' The full exception text is shown in a message box, and the method then returns
            ' normally without rethrowing. The caller cannot tell from Update itself whether
            ' anything was saved.
            MsgBox(ex.ToString)
        End Try

    End Sub
End Class
End Namespace
