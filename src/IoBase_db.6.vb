' Looks up the descriptive remark for a PLC address of a given data type, in English or Chinese.
' Register-style types query the repository for rows with matching address and type and take the
' one with the lowest Point. Timer and counter types are resolved through their set-value rows.
' Axis types read from an INI source instead. Every path, including failures, returns a string,
' with an empty string meaning no remark.
Imports Garretor.Repository.FreeSql
Imports FreeSql
Namespace PLCAP
Partial Public Class IoBase_db
    Inherits Base_db(Of Io_row)
#Region "方法；根据地址和数据类型(即PLCAP.Module1.Data_Type)查找端子说明"
    ''' <summary>
    ''' Returns the remark text for Addr under the given data type, or an empty string when no row
    ''' matches, the type is not handled, or an error occurs.
    ''' </summary>
    Public Function Remarks(Type As Module1.Data_Type, Addr As Integer) As String
        Try

            ' Each register-type branch below builds the same query and differs only in the type
            ' it filters on, so a change to the lookup must be repeated in every branch.
            Select Case Type
                Case PLCAP.Module1.Data_Type.WX
                    ' The async repository call is blocked on through Result, and Item1 of the
                    ' returned tuple holds the row list. Sorting by Point makes the first element
                    ' the lowest point at that address. For example, rows with Points 3 and 1 at
                    ' the same WX address yield the row with Point 1.
                    Dim tmp = Me._repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = PLCAP.Module1.Data_Type.WX, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Point).ToList
                    ' With no matching rows, control falls through to the empty-string return, so
                    ' a missing remark is never an error.
                    If tmp.Count > 0 Then
                        ' The global PLC.SysLanguage picks the column: English uses R_EN, and any
                        ' other language value falls back to the Chinese R_CN.
                        Select Case PLC.SysLanguage
                            Case Module1.LanguageEnum.英文
                                Return tmp(0).R_EN
                            Case Else
                                Return tmp(0).R_CN
                        End Select
                    End If
                    ' Reached only when the query matched nothing.
                    Return ""
                Case PLCAP.Module1.Data_Type.WY
                    Dim tmp = Me._repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = PLCAP.Module1.Data_Type.WY, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Point).ToList
                    If tmp.Count > 0 Then
                        Select Case PLC.SysLanguage
                            Case Module1.LanguageEnum.英文
                                Return tmp(0).R_EN
                            Case Else
                                Return tmp(0).R_CN
                        End Select
                    End If
                    Return ""
                Case PLCAP.Module1.Data_Type.WR
                    Dim tmp = Me._repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = PLCAP.Module1.Data_Type.WR, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Point).ToList
                    If tmp.Count > 0 Then
                        Select Case PLC.SysLanguage
                            Case Module1.LanguageEnum.英文
                                Return tmp(0).R_EN
                            Case Else
                                Return tmp(0).R_CN
                        End Select
                    End If
                    Return ""
                Case PLCAP.Module1.Data_Type.WHR
                    Dim tmp = Me._repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = PLCAP.Module1.Data_Type.WHR, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Point).ToList
                    If tmp.Count > 0 Then
                        Select Case PLC.SysLanguage
                            Case Module1.LanguageEnum.英文
                                Return tmp(0).R_EN
                            Case Else
                                Return tmp(0).R_CN
                        End Select
                    End If
                    Return ""
                Case PLCAP.Module1.Data_Type.WS
                    Dim tmp = Me._repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = PLCAP.Module1.Data_Type.WS, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Point).ToList
                    If tmp.Count > 0 Then
                        Select Case PLC.SysLanguage
                            Case Module1.LanguageEnum.英文
                                Return tmp(0).R_EN
                            Case Else
                                Return tmp(0).R_CN
                        End Select
                    End If
                    Return ""
                Case PLCAP.Module1.Data_Type.WL
                    Dim tmp = Me._repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = PLCAP.Module1.Data_Type.WL, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Point).ToList
                    If tmp.Count > 0 Then
                        Select Case PLC.SysLanguage
                            Case Module1.LanguageEnum.英文
                                Return tmp(0).R_EN
                            Case Else
                                Return tmp(0).R_CN
                        End Select
                    End If
                    Return ""
                Case PLCAP.Module1.Data_Type.DT
                    Dim tmp = Me._repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = PLCAP.Module1.Data_Type.DT, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Point).ToList
                    If tmp.Count > 0 Then
                        Select Case PLC.SysLanguage
                            Case Module1.LanguageEnum.英文
                                Return tmp(0).R_EN
                            Case Else
                                Return tmp(0).R_CN
                        End Select
                    End If
                    Return ""
                Case PLCAP.Module1.Data_Type.LW
                    Dim tmp = Me._repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = PLCAP.Module1.Data_Type.LW, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Point).ToList
                    If tmp.Count > 0 Then
                        Select Case PLC.SysLanguage
                            Case Module1.LanguageEnum.英文
                                Return tmp(0).R_EN
                            Case Else
                                Return tmp(0).R_CN
                        End Select
                    End If
                    Return ""
                Case PLCAP.Module1.Data_Type.T_EV, PLCAP.Module1.Data_Type.T_SV
                    ' Elapsed-value and set-value timer requests share one lookup that filters on
                    ' T_SV, so both return the remark stored on the set-value row for that
                    ' address.
                    Dim tmp = Me._repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = PLCAP.Module1.Data_Type.T_SV, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Point).ToList
                    If tmp.Count > 0 Then
                        Select Case PLC.SysLanguage
                            Case Module1.LanguageEnum.英文
                                Return tmp(0).R_EN
                            Case Else
                                Return tmp(0).R_CN
                        End Select
                    End If
                    Return ""
                Case PLCAP.Module1.Data_Type.C_EV, PLCAP.Module1.Data_Type.C_SV
                    ' Counters follow the timer rule: C_EV and C_SV both read the C_SV row at the
                    ' address.
                    Dim tmp = Me._repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = PLCAP.Module1.Data_Type.C_SV, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Point).ToList
                    If tmp.Count > 0 Then
                        Select Case PLC.SysLanguage
                            Case Module1.LanguageEnum.英文
                                Return tmp(0).R_EN
                            Case Else
                                Return tmp(0).R_CN
                        End Select
                    End If
                    Return ""
                Case PLCAP.Module1.Data_Type.Axis_Position, PLCAP.Module1.Data_Type.Axis_Encoder, PLCAP.Module1.Data_Type.Axis_Current_Speed
                    ' The three axis types do not touch the repository. They fetch the remark from
                    ' the INI source keyed by the module name of Cls_ZDDH_db and the address, and
                    ' Int leaves the integer address unchanged.
                    Return GetINI(PLCAP.Base.Cls_ZDDH_db.ModuleName, Int(Addr))
                Case Else
                    ' Any data type not listed above has no remark source and yields an empty
                    ' string.
                    Return ""
            End Select
        Catch ex As Exception
            ' A failing query, including the AggregateException that Result raises when the async
            ' call faults, shows a modal message box with the full exception text. Callers still
            ' receive an empty string rather than an exception.
            MsgBox(ex.ToString, MsgBoxStyle.ApplicationModal)
            Return ""
        End Try

    End Function
#End Region
End Class

End Namespace
