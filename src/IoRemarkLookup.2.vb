' Sets the remark and explanation text for one address of a given Bit_Type, in the language the
' system is running in, by editing the stored Io_row or creating one. For each handled Bit_Type,
' Update asks _repository for rows whose Addr and Type string match, takes the first, and writes
' the two texts into either the English fields (R_EN, E_EN) or the Chinese fields (R_CN, E_CN), as
' chosen by Language.SysLanguage. When no row matches, the work goes to Add in the same class,
' with the texts placed in the argument slots for that language. Every repository call is blocked
' on synchronously, so Update returns only after the write has finished or failed.
Imports Kintai
Imports Kintai.Repositories

Namespace PLCAP
Partial Public Class IoRemarkLookup
    Inherits Base_db(Of Io_row)
#Region "Update"
    ''' <summary>
    ''' Addr is compared with the stored i.Addr by equality, so only an exactly equal value finds an
    ''' existing row. Remarks and Explain are written as given, so an empty string clears the stored
    ''' text for the current language rather than leaving it as it was.
    ''' </summary>
    Public Sub Update(Type As Bit_Type, Addr As Double, Remarks As String, Explain As String)
        ' Any exception from the lookup, the update or Add, including those raised through .Result
        ' or .Wait, is caught below and shown in a message box. Callers never see a failure and
        ' get no signal whether the text was saved.
        Try
            ' Each branch maps the enum value to the Type string stored in the table. A Bit_Type
            ' not listed here matches no Case, so the call returns without reading or writing
            ' anything.
            Select Case Type
                Case bit_Type.X
                    ' Fetches at most 50 matching rows from offset 0 and blocks on .Result until
                    ' they arrive; Item1 of the returned tuple is the row list. All these rows
                    ' share the same Addr, so the stable OrderBy keeps the repository's order.
                    ' Only add8(0) is ever edited, and any further rows for the same address stay
                    ' untouched.
                    Dim add8 = _repository.GetListAsync(Of Io_row)(Function(i) i.Addr = Addr AndAlso i.Type = "X", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList()
                    ' Only the English setting writes the _EN fields. Every other language value,
                    ' not just Chinese, falls to Case Else and writes the _CN fields. The other
                    ' language's texts on an existing row are left as they were.
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            ' A match means editing in place, while no match creates a row, so
                            ' repeated calls for the same address update one record instead of
                            ' adding duplicates.
                            If add8.Count > 0 Then
                                add8(0).R_EN = Remarks
                                add8(0).E_EN = Explain
                                ' .Wait blocks until the update completes, so a failure surfaces
                                ' inside this Try, wrapped in an AggregateException.
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                ' Remarks and Explain go into the R_EN and E_EN positions of
                                ' Add's parameter list; the other positions get empty strings.
                                Add(Addr, Bit_Type.X.ToString, "", Remarks, "", Explain)
                            End If
                        ' Chinese path: the same lookup result is used, but the texts go to R_CN
                        ' and E_CN.
                        Case Else
                            If add8.Count > 0 Then
                                add8(0).R_CN = Remarks
                                add8(0).E_CN = Explain
                                ' Same synchronous update as the English path, and only the _CN
                                ' fields of this row have changed.
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                ' Here the texts take the third and fifth arguments of Add, the
                                ' slots left empty in the English call, and the English slots get
                                ' empty strings.
                                Add(Addr, Bit_Type.X.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' Y, R, HR, S, L, DT and LW repeat the X steps exactly; they differ only in the
                ' Type string matched in the lookup and passed to Add.
                Case bit_Type.Y
                    ' Matches rows stored with Type "Y".
                    Dim add8 = _repository.GetListAsync(Of Io_row)(Function(i) i.Addr = Addr AndAlso i.Type = "Y", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList()
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If add8.Count > 0 Then
                                add8(0).R_EN = Remarks
                                add8(0).E_EN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.Y.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If add8.Count > 0 Then
                                add8(0).R_CN = Remarks
                                add8(0).E_CN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.Y.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' R rows: same lookup, edit and add steps as X, with Type "R".
                Case Bit_Type.R
                    Dim add8 = _repository.GetListAsync(Of Io_row)(Function(i) i.Addr = Addr AndAlso i.Type = "R", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList()
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If add8.Count > 0 Then
                                add8(0).R_EN = Remarks
                                add8(0).E_EN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.R.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If add8.Count > 0 Then
                                add8(0).R_CN = Remarks
                                add8(0).E_CN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.R.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' HR is matched as the two-letter string "HR", so rows stored as "H" or "R" are
                ' not found here.
                Case bit_Type.HR
                    Dim add8 = _repository.GetListAsync(Of Io_row)(Function(i) i.Addr = Addr AndAlso i.Type = "HR", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList()
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If add8.Count > 0 Then
                                add8(0).R_EN = Remarks
                                add8(0).E_EN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.HR.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If add8.Count > 0 Then
                                add8(0).R_CN = Remarks
                                add8(0).E_CN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.HR.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' S rows follow the same pattern.
                Case bit_Type.S
                    Dim add8 = _repository.GetListAsync(Of Io_row)(Function(i) i.Addr = Addr AndAlso i.Type = "S", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList()
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If add8.Count > 0 Then
                                add8(0).R_EN = Remarks
                                add8(0).E_EN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.S.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If add8.Count > 0 Then
                                add8(0).R_CN = Remarks
                                add8(0).E_CN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.S.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' L rows follow the same pattern.
                Case bit_Type.L
                    Dim add8 = _repository.GetListAsync(Of Io_row)(Function(i) i.Addr = Addr AndAlso i.Type = "L", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList()
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If add8.Count > 0 Then
                                add8(0).R_EN = Remarks
                                add8(0).E_EN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.L.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If add8.Count > 0 Then
                                add8(0).R_CN = Remarks
                                add8(0).E_CN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.L.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' DT rows follow the same pattern, matched as the string "DT".
                Case bit_Type.DT
                    Dim add8 = _repository.GetListAsync(Of Io_row)(Function(i) i.Addr = Addr AndAlso i.Type = "DT", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList()
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If add8.Count > 0 Then
                                add8(0).R_EN = Remarks
                                add8(0).E_EN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.DT.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If add8.Count > 0 Then
                                add8(0).R_CN = Remarks
                                add8(0).E_CN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.DT.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' LW rows follow the same pattern, matched as the string "LW".
                Case bit_Type.LW
                    Dim add8 = _repository.GetListAsync(Of Io_row)(Function(i) i.Addr = Addr AndAlso i.Type = "LW", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList()
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If add8.Count > 0 Then
                                add8(0).R_EN = Remarks
                                add8(0).E_EN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.LW.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If add8.Count > 0 Then
                                add8(0).R_CN = Remarks
                                add8(0).E_CN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.LW.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' TS and TE share the rows of T: the lookup matches Type "T" and a new row is
                ' added as T, so a remark set through any of the three lands on the same record.
                Case bit_Type.T, bit_Type.TS, bit_Type.TE
                    Dim add8 = _repository.GetListAsync(Of Io_row)(Function(i) i.Addr = Addr AndAlso i.Type = "T", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList()
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If add8.Count > 0 Then
                                add8(0).R_EN = Remarks
                                add8(0).E_EN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                ' Bit_Type.T.ToString, not Type.ToString, keeps new rows under "T"
                                ' even when TS or TE was passed, which matches the lookup above.
                                Add(Addr, Bit_Type.T.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If add8.Count > 0 Then
                                add8(0).R_CN = Remarks
                                add8(0).E_CN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.T.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
                ' CS and CE likewise fold into CT rows, both for the lookup and for the row that
                ' Add creates.
                Case bit_Type.CT, bit_Type.CS, bit_Type.CE
                    Dim add8 = _repository.GetListAsync(Of Io_row)(Function(i) i.Addr = Addr AndAlso i.Type = "CT", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(x) x.Addr).ToList()
                    Select Case Language.SysLanguage
                        Case Language.LanguageEnum.英文
                            If add8.Count > 0 Then
                                add8(0).R_EN = Remarks
                                add8(0).E_EN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                ' Bit_Type.CT.ToString yields "CT", the same string the lookup
                                ' filters on, so a later call for CS or CE finds this row.
                                Add(Addr, Bit_Type.CT.ToString, "", Remarks, "", Explain)
                            End If
                        Case Else
                            If add8.Count > 0 Then
                                add8(0).R_CN = Remarks
                                add8(0).E_CN = Explain
                                _repository.UpdateAsync(add8(0), Nothing).Wait()
                            Else
                                Add(Addr, Bit_Type.CT.ToString, Remarks, "", Explain, "")
                            End If
                    End Select
            End Select
        Catch ex As Exception
            ' ex.ToString includes the exception type, message and stack trace. After the box is
            ' closed the method ends normally, and any step after the failure is left undone.
            MsgBox(ex.ToString())
        End Try
    End Sub
#End Region
End Class
End Namespace
