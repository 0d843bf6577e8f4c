' Turns a device memory area and word address into the readable remark shown on the Log page. For
' register and relay areas, Remarks filters the repository's Io_row entries by address and a short
' area code. It orders the hits by Bit and returns the lowest-bit row's remark in English or
' Chinese, following Language.SysLanguage. Axis position, encoder and speed remarks come from an
' INI file picked by the current language instead. Unlisted areas, addresses with no rows and
' caught exceptions all return an empty string.
Imports System.Linq.Expressions
Imports Garretor.Repositories
''' <summary>
''' 这个用于肉眼识别，跟io 的 db分开
''' </summary>
Namespace PLCAP
Partial Public Class IoRemarkLookup
    Inherits Base_db(Of Io_row)

#Region "Log 页面 查询设备内存的值"

    ''' <summary>
    ''' 1003内存存取(Log页面)
    ''' </summary>
    Public Function Remarks(Type As Data_Type, Addr As Integer) As String
        ' Any exception, including one raised through the blocking .Result on the async query, is
        ' shown in a message box. It then becomes an empty remark instead of reaching the caller.
        Try
            ' Each area maps to a fixed Type code on Io_row: input X, output Y, internal relay R,
            ' holding register HR, system S, link relay L, data register DT, link register LW,
            ' timer T and counter CT.
            Select Case Type
                Case Data_Type.InputWord
                    ' .Result waits synchronously for the repository query, and Item1 of the
                    ' returned tuple is the row list. Example: Addr 10 with X rows at bits 3 and 0
                    ' sorts to bits 0, 3, so the bit-0 remark stands for the whole word.
                    Dim rows = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = Addr AndAlso c.Type = "X", 0, 50).Result.Item1.OrderBy(Function(c) c.Bit).ToList
                    ' An address with no configured rows gives an empty remark rather than an
                    ' index error on rows(0).
                    If rows.Count > 0 Then
                        ' Only English selects R_EN; Chinese and every other language fall through
                        ' to R_CN.
                        Select Case Language.SysLanguage

                            Case Language.LanguageEnum.英文
                                Return rows(0).R_EN
                            Case Else
                                Return rows(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.OutputWord
                    Dim rows = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = Addr AndAlso c.Type = "Y", 0, 50).Result.Item1.OrderBy(Function(c) c.Bit).ToList
                    If rows.Count > 0 Then
                        Select Case Language.SysLanguage

                            Case Language.LanguageEnum.英文
                                Return rows(0).R_EN
                            Case Else
                                Return rows(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.InternalRelayWord
                    ' Internal relays use the same rule as inputs, with only the code changed to
                    ' R.
                    Dim rows = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = Addr AndAlso c.Type = "R", 0, 50).Result.Item1.OrderBy(Function(c) c.Bit).ToList
                    If rows.Count > 0 Then
                        Select Case Language.SysLanguage

                            Case Language.LanguageEnum.英文
                                Return rows(0).R_EN
                            Case Else
                                Return rows(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.HoldingRegisterWord
                    ' The two-letter codes HR, DT and LW are compared with =, so a row typed H or
                    ' D never matches these areas.
                    Dim rows = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = Addr AndAlso c.Type = "HR", 0, 50).Result.Item1.OrderBy(Function(c) c.Bit).ToList
                    If rows.Count > 0 Then
                        Select Case Language.SysLanguage

                            Case Language.LanguageEnum.英文
                                Return rows(0).R_EN
                            Case Else
                                Return rows(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.SystemWord
                    Dim rows = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = Addr AndAlso c.Type = "S", 0, 50).Result.Item1.OrderBy(Function(c) c.Bit).ToList
                    If rows.Count > 0 Then
                        Select Case Language.SysLanguage

                            Case Language.LanguageEnum.英文
                                Return rows(0).R_EN
                            Case Else
                                Return rows(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.LinkRelayWord
                    Dim rows = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = Addr AndAlso c.Type = "L", 0, 50).Result.Item1.OrderBy(Function(c) c.Bit).ToList
                    If rows.Count > 0 Then
                        Select Case Language.SysLanguage

                            Case Language.LanguageEnum.英文
                                Return rows(0).R_EN
                            Case Else
                                Return rows(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.DataRegister
                    ' Data registers are looked up by exact address and code DT, then reduced to
                    ' the lowest-bit row like the other areas.
                    Dim rows = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = Addr AndAlso c.Type = "DT", 0, 50).Result.Item1.OrderBy(Function(c) c.Bit).ToList
                    If rows.Count > 0 Then
                        Select Case Language.SysLanguage

                            Case Language.LanguageEnum.英文
                                Return rows(0).R_EN
                            Case Else
                                Return rows(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.LinkRegisterWord

                    ' Link registers follow the same first-row-by-Bit rule under code LW.
                    Dim rows = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = Addr AndAlso c.Type = "LW", 0, 50).Result.Item1.OrderBy(Function(c) c.Bit).ToList
                    If rows.Count > 0 Then
                        Select Case Language.SysLanguage

                            Case Language.LanguageEnum.英文
                                Return rows(0).R_EN
                            Case Else
                                Return rows(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If

                ' Set value and elapsed value share the T entries, so both give the same remark
                ' for one timer number.
                Case Data_Type.TimerSetValue, Data_Type.TimerElapsedValue
                    ' One query serves both timer value kinds, so changing the T rows changes both
                    ' remarks at once.
                    Dim rows = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = Addr AndAlso c.Type = "T", 0, 50).Result.Item1.OrderBy(Function(c) c.Bit).ToList
                    If rows.Count > 0 Then
                        Select Case Language.SysLanguage

                            Case Language.LanguageEnum.英文
                                Return rows(0).R_EN
                            Case Else
                                Return rows(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If

                ' Counters likewise share the CT entries for set and elapsed values.
                Case Data_Type.CounterSetValue, Data_Type.CounterElapsedValue
                    Dim rows = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = Addr AndAlso c.Type = "CT", 0, 50).Result.Item1.OrderBy(Function(c) c.Bit).ToList
                    If rows.Count > 0 Then
                        Select Case Language.SysLanguage

                            Case Language.LanguageEnum.英文
                                Return rows(0).R_EN
                            Case Else
                                Return rows(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If

                ' Axis values have no Io_row entries, and here Addr is used as the axis number
                ' rather than a memory address.
                Case Data_Type.Axis_Position, Data_Type.Axis_Encoder,
                    Data_Type.Axis_Current_Speed

                    ' Example: Addr 2 reads key Remark in section 轴信息2 of the file at
                    ' Language_path & Language_sys. Switching language switches the file rather
                    ' than the field.
                    Return GetINI("轴信息" & Int(Addr), "Remark", "", Language_path & Language_sys)


                ' Any other Data_Type value yields an empty remark without touching the
                ' repository.
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            ' MsgBox blocks until the user closes it, so a failing lookup pauses the caller on the
            ' UI thread before the empty string is returned.
            MsgBox(ex.ToString)
            Return ""
        End Try
    End Function

#End Region

End Class
End Namespace
