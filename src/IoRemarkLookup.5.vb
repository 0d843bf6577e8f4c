' Looks up the stored description for a PLC address, either from `Io_row` records held in the
' inherited repository or, for jog axis types, from an INI file. Each table-backed case filters
' rows by exact address and a type code string. Each of those cases waits synchronously on the
' repository call and takes the first matching row. It then picks that row's English or Chinese
' text according to the `SysLanguage` setting.
Namespace PLCAP
Partial Public Class IoRemarkLookup
    Inherits Base_db(Of Io_row)

    ''' <summary>
    ''' Returns the description for `Type` and `Addr`, or an empty string when no row matches, the
    ''' type is unhandled, or anything throws. `Addr` is compared to the row address with exact
    ''' Double equality, so a value such as 10.5 matches only a row stored as 10.5.
    ''' </summary>
    Public Function Explain(Type As Bit_Type, Addr As Double) As String
        Try
            Dim listt As List(Of Io_row)
            Select Case Type
                Case Bit_Type.X
                    ' `.Result` blocks the caller until the query task finishes, and a faulted
                    ' task throws into the `Catch` below. `Item1` of the returned tuple is the row
                    ' list. Every row kept here already has the same `Addr`, so the stable
                    ' `OrderBy` keeps the repository's order and `listt(0)` is the first row it
                    ' returned. The trailing arguments 0, 50, False and Nothing are the same in
                    ' every branch.
                    listt = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = "X", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(b) b.Addr).ToList
                    If listt.Count > 0 Then
                        ' Only the `英文` language value selects `E_EN`. Every other language value
                        ' falls through to `E_CN`, so adding a language needs a new `Case` in each
                        ' branch.
                        Select Case SysLanguage
                            Case LanguageEnum.英文 : Return listt(0).E_EN
                            Case Else : Return listt(0).E_CN
                        End Select
                    Else : Return ""
                    End If
                Case Bit_Type.Y
                    ' Same lookup as the X branch, with only the type code string changed. The
                    ' branches down to the counter case differ in that code alone.
                    listt = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = "Y", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(b) b.Addr).ToList
                    If listt.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文 : Return listt(0).E_EN
                            Case Else : Return listt(0).E_CN
                        End Select
                    Else : Return ""
                    End If
                Case Bit_Type.R
                    listt = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = "R", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(b) b.Addr).ToList
                    If listt.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文 : Return listt(0).E_EN
                            Case Else : Return listt(0).E_CN
                        End Select
                    Else : Return ""
                    End If
                Case Bit_Type.HR
                    listt = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = "HR", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(b) b.Addr).ToList
                    If listt.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文 : Return listt(0).E_EN
                            Case Else : Return listt(0).E_CN
                        End Select
                    Else : Return ""
                    End If
                Case Bit_Type.S
                    listt = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = "S", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(b) b.Addr).ToList
                    If listt.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文 : Return listt(0).E_EN
                            Case Else : Return listt(0).E_CN
                        End Select
                    Else : Return ""
                    End If
                Case Bit_Type.L
                    listt = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = "L", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(b) b.Addr).ToList
                    If listt.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文 : Return listt(0).E_EN
                            Case Else : Return listt(0).E_CN
                        End Select
                    Else : Return ""
                    End If
                Case Bit_Type.DT
                    listt = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = "DT", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(b) b.Addr).ToList
                    If listt.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文 : Return listt(0).E_EN
                            Case Else : Return listt(0).E_CN
                        End Select
                    Else : Return ""
                    End If
                Case Bit_Type.LW
                    listt = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = "LW", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(b) b.Addr).ToList
                    If listt.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文 : Return listt(0).E_EN
                            Case Else : Return listt(0).E_CN
                        End Select
                    Else : Return ""
                    End If
                ' The three timer variants share the rows stored under type "T". For example, a
                ' `TS` request at address 5 returns the description of the `T` row at 5.
                Case Bit_Type.T, Bit_Type.TS, Bit_Type.TE
                    listt = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = "T", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(b) b.Addr).ToList
                    If listt.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文 : Return listt(0).E_EN
                            Case Else : Return listt(0).E_CN
                        End Select
                    Else : Return ""
                    End If
                ' Counter variants likewise share the rows stored under type "CT".
                Case Bit_Type.CT, Bit_Type.CS, Bit_Type.CE
                    listt = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = Addr AndAlso a.Type = "CT", 0, 50, False, Nothing).Result.Item1.OrderBy(Function(b) b.Addr).ToList
                    If listt.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文 : Return listt(0).E_EN
                            Case Else : Return listt(0).E_CN
                        End Select
                    Else : Return ""
                    End If
                ' Jog types bypass the repository and read key "名称" from the section built from
                ' the integer part of `Addr`. `Int` floors the value, so 3.7 reads section "电机3"
                ' and -1.5 reads "电机-2". The default is an empty string when the key is absent.
                Case Bit_Type.Axis_JOG_P, Bit_Type.Axis_JOG_N
                    Return GetINI("电机" & CStr(Int(Addr)), "名称", "", Addressconfig)
                ' Any bit type not listed here, including any added to `Bit_Type` later, yields an
                ' empty string.
                Case Else : Return ""
            End Select
        Catch ex As Exception
            ' The full exception text is shown in a modal box, which halts the calling thread
            ' until it is dismissed. The caller then gets an empty string, the same as when no row
            ' matches.
            MsgBox(ex.ToString)
            Return ""
        End Try
    End Function
End Class
End Namespace
