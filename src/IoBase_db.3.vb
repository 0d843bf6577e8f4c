' Stores a remark and an explanation text for one address of a given data type, keeping Chinese
' and English copies side by side in the same row. Update turns the Data_Type into the type name
' stored in the rows and fetches the rows with that address and name through the shared
' _repository. It then either edits the first match in place or creates a new row through Add. The
' SysLanguage setting picks which pair of fields is written, so an existing row keeps its text in
' the other language. Each repository call shown here is waited on synchronously, and any
' exception is shown in a message box rather than passed to the caller.
Imports Kintai.Core
Imports Kintai.Repositories

Namespace PLCAP
Partial Public Class IoBase_db
    Inherits Base_db(Of Io_row)

    ''' <summary>
    ''' Acts as an update-or-insert for one address and type name. Remarks and Explain replace only
    ''' the fields of the current language. Type values that no case lists fall through the Select
    ''' without a match, so nothing is read or written for them.
    ''' </summary>
    Public Sub Update(ByVal Type As Data_Type, ByVal Addr As Integer, ByVal Remarks As String, ByVal Explain As String)
        ' The lookup, the save and the Add calls all run inside this Try. A failure in any of them
        ' ends the method after the message box, and the caller gets no sign that the write did
        ' not happen.
        Try

            ' Every case follows one pattern: pick the type name, query, then update or add.
            ' Several Data_Type values share one stored name, so their texts end up in the same
            ' row for a given address.
            Select Case Type
                Case Data_Type.WX
                    ' The query matches the address and the stored type name as text, and reads only
                    ' the first page of up to 50 rows. Result blocks until the query ends. A
                    ' failed query surfaces as an exception that the Catch handles.
                    Dim m_Io_row As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(s) s.Addr = Addr AndAlso s.Type = Bit_Type.X.ToString, 0, 50).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    ' Any SysLanguage other than 英文 writes the _CN fields, so Chinese is used for
                    ' every other language value.
                    If SysLanguage = LanguageEnum.英文 Then
                        ' The query filters on a single address, so all returned rows have the
                        ' same Addr and the OrderBy keeps their incoming order, since it is a
                        ' stable sort. Only the first row is edited. Further rows with the same
                        ' address and type keep their old text.
                        If m_Io_row.Count > 0 Then
                            ' Only the English pair is replaced. R_CN and E_CN in the loaded row
                            ' are saved back unchanged, as they were read.
                            m_Io_row(0).R_EN = Remarks
                            m_Io_row(0).E_EN = Explain
                            ' The returned task is waited on, so the save has finished before
                            ' this method returns.
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            ' A new row is given the Bit_Type name, the same name that
                            ' the lookup above matched on. Fields for the other language start
                            ' empty.
                            Add(Addr, Bit_Type.X.ToString, "", Remarks, "", Explain)
                        End If
                    Else
                        ' Same update-or-add as the English branch, aimed at the _CN fields.
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_CN = Remarks
                            m_Io_row(0).E_CN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            ' Here the Chinese values go in the third and fifth arguments, while
                            ' the English branch passes its values in the fourth and sixth. For
                            ' example, Remarks "Start" gives ("Start", "") in that pair here, and
                            ' ("", "Start") in the English branch.
                            Add(Addr, Bit_Type.X.ToString, Remarks, "", Explain, "")
                        End If
                    End If
                ' Follows the same pattern as WX, keyed on the Y name. A WX entry and a WY entry
                ' at the same Addr are separate rows because their type names differ.
                Case Data_Type.WY
                    Dim m_Io_row As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(s) s.Addr = Addr AndAlso s.Type = Bit_Type.Y.ToString, 0, 50).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    If SysLanguage = LanguageEnum.英文 Then
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_EN = Remarks
                            m_Io_row(0).E_EN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.Y.ToString, "", Remarks, "", Explain)
                        End If
                    Else
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_CN = Remarks
                            m_Io_row(0).E_CN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.Y.ToString, Remarks, "", Explain, "")
                        End If
                    End If
                ' Stored under the R name. The update and insert branches below mirror the WX case
                ' field for field.
                Case Data_Type.WR

                    Dim m_Io_row As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(s) s.Addr = Addr AndAlso s.Type = Bit_Type.R.ToString, 0, 50).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    If SysLanguage = LanguageEnum.英文 Then
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_EN = Remarks
                            m_Io_row(0).E_EN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.R.ToString, "", Remarks, "", Explain)
                        End If
                    Else
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_CN = Remarks
                            m_Io_row(0).E_CN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.R.ToString, Remarks, "", Explain, "")
                        End If
                    End If
                ' WHR is stored under the two-letter HR name. The lookup and the insert both use
                ' that same Bit_Type member.
                Case Data_Type.WHR
                    Dim m_Io_row As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(s) s.Addr = Addr AndAlso s.Type = Bit_Type.HR.ToString, 0, 50).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    If SysLanguage = LanguageEnum.英文 Then
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_EN = Remarks
                            m_Io_row(0).E_EN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.HR.ToString, "", Remarks, "", Explain)
                        End If
                    Else
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_CN = Remarks
                            m_Io_row(0).E_CN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.HR.ToString, Remarks, "", Explain, "")
                        End If
                    End If
                ' Stored under the S name, with the same update-or-add steps as the cases above.
                Case Data_Type.WS
                    Dim m_Io_row As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(s) s.Addr = Addr AndAlso s.Type = Bit_Type.S.ToString, 0, 50).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    If SysLanguage = LanguageEnum.英文 Then
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_EN = Remarks
                            m_Io_row(0).E_EN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.S.ToString, "", Remarks, "", Explain)
                        End If
                    Else
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_CN = Remarks
                            m_Io_row(0).E_CN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.S.ToString, Remarks, "", Explain, "")
                        End If
                    End If
                ' Stored under the L name, with the same update-or-add steps as the cases above.
                Case Data_Type.WL
                    Dim m_Io_row As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(s) s.Addr = Addr AndAlso s.Type = Bit_Type.L.ToString, 0, 50).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    If SysLanguage = LanguageEnum.英文 Then
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_EN = Remarks
                            m_Io_row(0).E_EN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.L.ToString, "", Remarks, "", Explain)
                        End If
                    Else
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_CN = Remarks
                            m_Io_row(0).E_CN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.L.ToString, Remarks, "", Explain, "")
                        End If
                    End If
                ' DT is looked up by the Data_Type member's name, while a row added when none is
                ' found takes its name from Bit_Type.DT. A later lookup finds that row only if
                ' both names produce the same text.
                Case Data_Type.DT
                    Dim m_Io_row As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(s) s.Addr = Addr AndAlso s.Type = Data_Type.DT.ToString, 0, 50).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    If SysLanguage = LanguageEnum.英文 Then
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_EN = Remarks
                            m_Io_row(0).E_EN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.DT.ToString, "", Remarks, "", Explain)
                        End If
                    Else
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_CN = Remarks
                            m_Io_row(0).E_CN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.DT.ToString, Remarks, "", Explain, "")
                        End If
                    End If
                ' Uses the same naming split as DT: the lookup uses Data_Type.LW and the insert
                ' uses Bit_Type.LW.
                Case Data_Type.LW
                    Dim m_Io_row As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(s) s.Addr = Addr AndAlso s.Type = Data_Type.LW.ToString, 0, 50).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    If SysLanguage = LanguageEnum.英文 Then
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_EN = Remarks
                            m_Io_row(0).E_EN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.LW.ToString, "", Remarks, "", Explain)
                        End If
                    Else
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_CN = Remarks
                            m_Io_row(0).E_CN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.LW.ToString, Remarks, "", Explain, "")
                        End If
                    End If
                ' These three timer value types share one row per address under the T name.
                ' Editing the remark for any of them replaces what the other two show. As with DT,
                ' the lookup uses the Data_Type name and the insert uses the Bit_Type name.
                Case Data_Type.T_SV, Data_Type.T_SV1, Data_Type.T_EV
                    Dim m_Io_row As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(s) s.Addr = Addr AndAlso s.Type = Data_Type.T.ToString, 0, 50).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    If SysLanguage = LanguageEnum.英文 Then
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_EN = Remarks
                            m_Io_row(0).E_EN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.T.ToString, "", Remarks, "", Explain)
                        End If
                    Else
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_CN = Remarks
                            m_Io_row(0).E_CN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.T.ToString, Remarks, "", Explain, "")
                        End If
                    End If
                ' Both counter value types map to one row per address under the CT name. The
                ' lookup uses Data_Type.CT and the insert uses Bit_Type.CT, as in the timer case.
                Case Data_Type.C_SV, Data_Type.C_EV
                    Dim m_Io_row As List(Of Io_row) = _repository.GetListAsync(Of Io_row)(Function(s) s.Addr = Addr AndAlso s.Type = Data_Type.CT.ToString, 0, 50).Result.Item1.OrderBy(Function(s) s.Addr).ToList
                    If SysLanguage = LanguageEnum.英文 Then
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_EN = Remarks
                            m_Io_row(0).E_EN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.CT.ToString, "", Remarks, "", Explain)
                        End If
                    Else
                        If m_Io_row.Count > 0 Then
                            m_Io_row(0).R_CN = Remarks
                            m_Io_row(0).E_CN = Explain
                            _repository.UpdateAsync(m_Io_row(0)).Wait()
                        Else
                            Add(Addr, Bit_Type.CT.ToString, Remarks, "", Explain, "")
                        End If
                    End If
            End Select

        Catch ex As Exception
            ' ex.ToString includes the stack trace. Because Result and Wait are used, a failure
            ' inside a repository task arrives here wrapped in an AggregateException, and the
            ' repository's own error is in its inner exceptions.
            MsgBox(ex.ToString)
        End Try
    End Sub


End Class
End Namespace
