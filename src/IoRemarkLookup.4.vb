' Looks up the stored remark text for an address of a given bit type and returns it in the current
' system language. Remarks picks a branch by the type, queries the inherited _repository for
' Io_row records matching both the address and the type's name, and returns the English or Chinese
' remark of the lowest-ID match. Timer variants share the T records and counter variants share the
' CT records. Jog axis types read their remark from an INI file instead. Any other type, a missing
' match or an error yields an empty string.
Imports PLCAP.Module1
Imports Garretor.Repositories

Namespace PLCAP
Partial Public Class IoRemarkLookup
    Inherits Base_db(Of Io_row)

    ''' <summary>
    ''' 取一個地址的IO備註
    ''' <param name="Type">BIT類型</param>
    ''' <param name="Addr">輸入地址</param>
    ''' </summary>
    Public Function Remarks(ByVal Type As Module1.Bit_Type, ByVal Addr As Double) As String
        ' Any failure in a branch, including the repository or INI read, is caught below, so
        ' callers never see an exception and get an empty string instead.
        Try
            ' Holds only the rows fetched by the one branch that runs; each branch returns before
            ' the Select ends.
            Dim row_list As List(Of Io_row)
            ' Most branches below run the same query and differ only in the type name they match
            ' against the stored Type column.
            Select Case Type
                Case Bit_Type.X
                    ' The stored Type is compared with the enum member's name, so Bit_Type.X
                    ' matches rows whose Type is "X". Addr is compared as a Double, so 10 and 10.0
                    ' match the same rows. Result blocks until the asynchronous query completes,
                    ' and Item1 is the row list from the returned tuple. Rows are then sorted by
                    ' ID so the lowest ID wins when an address has several records.
                    row_list = _repository.GetListAsync(Of Io_row)(Function(m) m.Addr = Addr AndAlso m.Type = Module1.Bit_Type.X.ToString, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(m) m.ID).ToList
                    ' An address with no stored record returns an empty string rather than
                    ' Nothing.
                    If row_list.Count > 0 Then
                        ' Only the English setting selects R_EN; every other language value falls
                        ' through to R_CN.
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return row_list(0).R_EN
                            Case Else
                                Return row_list(0).R_CN
                        End Select
                    Else
                        ' An empty string means the same thing here as in the catch block, so
                        ' callers cannot tell "no remark" from "lookup failed".
                        Return ""
                    End If
                Case Bit_Type.Y
                    row_list = _repository.GetListAsync(Of Io_row)(Function(m) m.Addr = Addr AndAlso m.Type = Module1.Bit_Type.Y.ToString, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(m) m.ID).ToList
                    If row_list.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return row_list(0).R_EN
                            Case Else
                                Return row_list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.R
                    row_list = _repository.GetListAsync(Of Io_row)(Function(m) m.Addr = Addr AndAlso m.Type = Module1.Bit_Type.R.ToString, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(m) m.ID).ToList
                    If row_list.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return row_list(0).R_EN
                            Case Else
                                Return row_list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.HR
                    row_list = _repository.GetListAsync(Of Io_row)(Function(m) m.Addr = Addr AndAlso m.Type = Module1.Bit_Type.HR.ToString, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(m) m.ID).ToList
                    If row_list.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return row_list(0).R_EN
                            Case Else
                                Return row_list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.S
                    row_list = _repository.GetListAsync(Of Io_row)(Function(m) m.Addr = Addr AndAlso m.Type = Module1.Bit_Type.S.ToString, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(m) m.ID).ToList
                    If row_list.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return row_list(0).R_EN
                            Case Else
                                Return row_list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.L
                    row_list = _repository.GetListAsync(Of Io_row)(Function(m) m.Addr = Addr AndAlso m.Type = Module1.Bit_Type.L.ToString, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(m) m.ID).ToList
                    If row_list.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return row_list(0).R_EN
                            Case Else
                                Return row_list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.DT
                    row_list = _repository.GetListAsync(Of Io_row)(Function(m) m.Addr = Addr AndAlso m.Type = Module1.Bit_Type.DT.ToString, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(m) m.ID).ToList
                    If row_list.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return row_list(0).R_EN
                            Case Else
                                Return row_list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.LW
                    row_list = _repository.GetListAsync(Of Io_row)(Function(m) m.Addr = Addr AndAlso m.Type = Module1.Bit_Type.LW.ToString, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(m) m.ID).ToList
                    If row_list.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return row_list(0).R_EN
                            Case Else
                                Return row_list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                ' TE and TS are looked up as T, so all three share one remark per address. For
                ' example, TS at address 5 returns the remark stored for T 5.
                Case Bit_Type.T, Bit_Type.TE, Bit_Type.TS
                    ' The filter uses T.ToString rather than the incoming Type, which is how TE
                    ' and TS reach the T records.
                    row_list = _repository.GetListAsync(Of Io_row)(Function(m) m.Addr = Addr AndAlso m.Type = Module1.Bit_Type.T.ToString, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(m) m.ID).ToList
                    If row_list.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return row_list(0).R_EN
                            Case Else
                                Return row_list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                ' CE and CS are treated like the timer group above and share the CT remark for the
                ' same address.
                Case Bit_Type.CT, Bit_Type.CE, Bit_Type.CS
                    row_list = _repository.GetListAsync(Of Io_row)(Function(m) m.Addr = Addr AndAlso m.Type = Module1.Bit_Type.CT.ToString, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(m) m.ID).ToList
                    If row_list.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return row_list(0).R_EN
                            Case Else
                                Return row_list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                ' Both jog directions share one remark per axis, and it comes from the INI file
                ' rather than the repository.
                Case Bit_Type.Axis_JOG_P, Bit_Type.Axis_JOG_N
                    ' Int truncates the address toward negative infinity before it becomes part of
                    ' the section name. For example, 3.7 reads section Io_by_Axis3 and -3.2 reads
                    ' Io_by_Axis-4. The key is "Remark", the default is an empty string, and the
                    ' file is JOG_Key_file.
                    Return GetINI("Io_by_Axis" & Int(Addr), "Remark", "", JOG_Key_file)
                ' Types not listed above have no remark source and always return an empty string.
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            ' Because Result is used above, a failed query typically surfaces as an
            ' AggregateException, and its full text, including the inner error, is what the
            ' message box shows.
            MsgBox(ex.ToString)
            Return ""
        End Try
    End Function


End Class
End Namespace
