' Looks up the descriptive remark attached to a PLC address and returns it in the current system
' language. Most word and register areas are resolved by querying the inherited repository for
' Io_row records whose address and IO_Data category match, then taking the English or Chinese text
' of the first hit. Axis position, encoder and speed types take their name from an INI file
' instead. Every failure path ends in an empty string, so callers cannot tell "no remark" from
' "error" by the result alone.
Imports FreeSql.DataAnnotations
Imports Garretor.Repositories.Attributes
Imports PLCAP
Imports System.Data.OleDb

Namespace PLCAP
Partial Public Class IoRemarkLookup
    Inherits Base_db(Of Io_row)

    ''' <summary>
    ''' Maps the Data_Type to one IO_Data category, fetches matching rows, and returns E_EN when the
    ''' system language is English or E_CN otherwise. The repository call is asynchronous, but
    ''' .Result makes this method wait synchronously for it.
    ''' </summary>
    Public Function Explain(ByVal Type As Data_Type, ByVal Addr As Integer) As String

        ' The address is copied into a local that the query lambdas below capture.
        Dim mw = Addr
        Dim L As List(Of Io_row)

        ' The whole dispatch sits inside this Try, so a failed query, a missing Item1 or an INI
        ' read error all fall through to the same handler.
        Try

            ' Each word area has its own branch, but the branches differ only in the IO_Data
            ' constant passed to the filter.
            Select Case Type
                Case Data_Type.InputWord
                    ' Every row that passes the filter has Addr equal to mw. OrderBy is stable, so
                    ' it keeps the repository's order and L(0) is simply the first row returned.
                    ' Item1 is the list part of the tuple that the repository call produces.
                    L = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = mw AndAlso c.Type = FsqlDB_Static.IO_Data.WX, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(c) c.Addr).ToList
                    ' With no matching row, an empty string is returned rather than Nothing.
                    If L.Count > 0 Then
                        ' Any language value other than English falls to the Chinese text.
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return L(0).E_EN
                            Case Else '默认以中文
                                Return L(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.OutputWord
                    L = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = mw AndAlso c.Type = FsqlDB_Static.IO_Data.WY, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(c) c.Addr).ToList
                    If L.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return L(0).E_EN
                            Case Else '默认以中文
                                Return L(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.InternalRelayWord
                    L = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = mw AndAlso c.Type = FsqlDB_Static.IO_Data.WR, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(c) c.Addr).ToList
                    If L.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return L(0).E_EN
                            Case Else '默认以中文
                                Return L(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If

                Case Data_Type.HoldingRegisterWord
                    L = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = mw AndAlso c.Type = FsqlDB_Static.IO_Data.WHR, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(c) c.Addr).ToList
                    If L.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return L(0).E_EN
                            Case Else '默认以中文
                                Return L(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.SystemWord
                    L = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = mw AndAlso c.Type = FsqlDB_Static.IO_Data.WS, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(c) c.Addr).ToList
                    If L.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return L(0).E_EN
                            Case Else '默认以中文
                                Return L(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.LinkRelayWord
                    L = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = mw AndAlso c.Type = FsqlDB_Static.IO_Data.WL, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(c) c.Addr).ToList
                    If L.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return L(0).E_EN
                            Case Else '默认以中文
                                Return L(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.DataRegister
                    L = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = mw AndAlso c.Type = FsqlDB_Static.IO_Data.DT, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(c) c.Addr).ToList
                    If L.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return L(0).E_EN
                            Case Else '默认以中文
                                Return L(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.LinkRegisterWord
                    L = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = mw AndAlso c.Type = FsqlDB_Static.IO_Data.LW, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(c) c.Addr).ToList
                    If L.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return L(0).E_EN
                            Case Else '默认以中文
                                Return L(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                ' Set value and elapsed value of a timer share the single T_SV_EV category. For
                ' example, TimerSetValue at address 5 and TimerElapsedValue at address 5 return
                ' the same remark.
                Case Data_Type.TimerSetValue, Data_Type.TimerElapsedValue
                    L = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = mw AndAlso c.Type = FsqlDB_Static.IO_Data.T_SV_EV, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(c) c.Addr).ToList
                    If L.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return L(0).E_EN
                            Case Else '默认以中文
                                Return L(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                ' Counter set and elapsed values likewise share C_SV_EV, so both return the same
                ' text for a given address.
                Case Data_Type.CounterSetValue, Data_Type.CounterElapsedValue
                    L = _repository.GetListAsync(Of Io_row)(Function(c) c.Addr = mw AndAlso c.Type = FsqlDB_Static.IO_Data.C_SV_EV, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(c) c.Addr).ToList
                    If L.Count > 0 Then
                        Select Case Language.SysLanguage
                            Case Language.LanguageEnum.英文
                                Return L(0).E_EN
                            Case Else '默认以中文
                                Return L(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.Axis_Position, Data_Type.Axis_Encoder, Data_Type.Axis_Current_Speed
                    ' The section name is the fixed prefix joined with the address. For address 3
                    ' this gives "里程及速度界面3", read with key Name from C:\TA.ini, with an empty
                    ' default.
                    Return GetINI("里程及速度界面" & Int(mw), "Name", "", "C:\TA.ini")
                ' Any Data_Type without a branch has no remark source and yields an empty string.
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            ' The full exception text, including the stack trace, is shown to the user before the
            ' empty result is returned.
            MsgBox(ex.ToString)
            Return ""
        End Try
    End Function

End Class
End Namespace
