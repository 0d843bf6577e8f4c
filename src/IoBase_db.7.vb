' Looks up the human-readable description attached to a PLC data address. Explain maps the
' requested data type to the type string stored in Io_row records. It queries the repository for
' rows with that type and the given address, then returns the English or Chinese text of the first
' match, depending on SysLanguage. Axis types bypass the repository and read a name from an INI
' file instead. Any exception is shown in a message box and turns into an empty result.
Namespace PLCAP
Partial Public Class IoBase_db
    Inherits Base_db(Of Io_row)

    ''' <summary>
    ''' Returns the description for one address of one data type, or an empty string when no row
    ''' matches, the type is unhandled, or an error occurs.
    ''' </summary>
    Public Function Explain(ByVal Type As Module1.Data_Type, ByVal Addr As Integer) As String
        Try
            Dim mn As Integer
            ' The lambdas below capture mn rather than the parameter, so every branch filters on
            ' the same integer address.
            mn = Addr

            ' This initial empty list is replaced by the query result in each repository branch
            ' and is never read on its own.
            Dim temp = New List(Of Io_row)
            Select Case Type
                Case Data_Type.WX
                    ' The filter needs both Addr = mn and Type "WX". The 0 and 50 arguments cap
                    ' the page, so at most 50 rows come back. .Result blocks until the async query
                    ' finishes, and Item1 of the returned tuple holds the rows. All rows share
                    ' Addr mn, so OrderBy leaves their relative order as the repository returned
                    ' it.
                    temp = _repository.GetListAsync(Of Io_row)(Function(f) f.Addr = mn AndAlso f.Type = "WX", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(o As Io_row) o.Addr).ToList
                    ' No matching row means the address has no description, so the method returns
                    ' "" rather than indexing an empty list.
                    If temp.Count > 0 Then
                        ' Only the English setting selects E_EN; every other language value falls
                        ' back to the Chinese column E_CN.
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return temp(0).E_EN
                            Case Else
                                Return temp(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.WY
                    ' Same lookup as WX, but the filter uses the stored type string "WY".
                    temp = _repository.GetListAsync(Of Io_row)(Function(f) f.Addr = mn AndAlso f.Type = "WY", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(o As Io_row) o.Addr).ToList
                    If temp.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return temp(0).E_EN
                            Case Else
                                Return temp(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.WR
                    ' The WR lookup follows the identical pattern with type "WR".
                    temp = _repository.GetListAsync(Of Io_row)(Function(f) f.Addr = mn AndAlso f.Type = "WR", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(o As Io_row) o.Addr).ToList
                    If temp.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return temp(0).E_EN
                            Case Else
                                Return temp(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.WHR
                    ' The WHR branch uses "WHR" as the stored type string.
                    temp = _repository.GetListAsync(Of Io_row)(Function(f) f.Addr = mn AndAlso f.Type = "WHR", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(o As Io_row) o.Addr).ToList
                    If temp.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return temp(0).E_EN
                            Case Else
                                Return temp(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.WS
                    temp = _repository.GetListAsync(Of Io_row)(Function(f) f.Addr = mn AndAlso f.Type = "WS", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(o As Io_row) o.Addr).ToList
                    If temp.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return temp(0).E_EN
                            Case Else
                                Return temp(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.WL
                    ' The WL branch filters on type "WL" and shares the same language choice.
                    temp = _repository.GetListAsync(Of Io_row)(Function(f) f.Addr = mn AndAlso f.Type = "WL", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(o As Io_row) o.Addr).ToList
                    If temp.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return temp(0).E_EN
                            Case Else
                                Return temp(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.DT
                    ' DT addresses are matched against rows typed "DT".
                    temp = _repository.GetListAsync(Of Io_row)(Function(f) f.Addr = mn AndAlso f.Type = "DT", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(o As Io_row) o.Addr).ToList
                    If temp.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return temp(0).E_EN
                            Case Else
                                Return temp(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.LW
                    temp = _repository.GetListAsync(Of Io_row)(Function(f) f.Addr = mn AndAlso f.Type = "LW", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(o As Io_row) o.Addr).ToList
                    If temp.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return temp(0).E_EN
                            Case Else
                                Return temp(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                ' Timer set values and elapsed values both read rows typed "TimerV", so T_SV 5 and
                ' T_EV 5 return the same description.
                Case Data_Type.T_SV, Data_Type.T_EV
                    temp = _repository.GetListAsync(Of Io_row)(Function(f) f.Addr = mn AndAlso f.Type = "TimerV", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(o As Io_row) o.Addr).ToList
                    If temp.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return temp(0).E_EN
                            Case Else
                                Return temp(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                ' Counter set and elapsed values likewise share rows typed "CounterV" at the same
                ' address.
                Case Data_Type.C_SV, Data_Type.C_EV
                    temp = _repository.GetListAsync(Of Io_row)(Function(f) f.Addr = mn AndAlso f.Type = "CounterV", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(o As Io_row) o.Addr).ToList
                    If temp.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return temp(0).E_EN
                            Case Else
                                Return temp(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Data_Type.Axis_Position, Data_Type.Axis_Encoder, Data_Type.Axis_Current_Speed
                    ' Axis descriptions come from the INI file at g_viewPath. For example, Addr 3
                    ' reads key "Name" in section "Axis3", with "" as the default. Int on an
                    ' Integer leaves the value unchanged.
                    Return GetINI("Axis" & Int(mn), "Name", "", g_viewPath)
                ' Any data type without a branch above has no stored description.
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            ' The message box is modal, so a failing query interrupts the user before the empty
            ' string reaches the caller.
            MsgBox(ex.ToString)
            Return ""
        End Try
    End Function

End Class
End Namespace
