' Looks up the description of a PLC I/O point from its bit type and address, in the current system
' language. For most types it queries the Io_row table through _repository and waits for the
' result. It returns the first matching row's English text when SysLanguage is English, and its
' Chinese text otherwise. Timer and counter variants share the rows stored under T and CT, while
' jog types read an axis name from a settings file. An unknown type, a missing row or a thrown
' exception all give an empty string, and the exception is shown in a message box first.
Imports Kintai.Repositories
Imports System.Collections.Generic
Imports PLCAP.Module1
Imports Microsoft.VisualBasic.Strings
Imports Kintai.core

Namespace PLCAP
Partial Public Class IoBase_db
    Inherits Base_db(Of Io_row)

#Region "Function 按类型与地址查询I/O表"
    ''' <summary>
    ''' 按类型与地址查询I/O表
    ''' </summary>
    Public Function Explain(ByVal Type As Bit_Type, ByVal Addr As Double) As String
        ' Any failure in the lookups below lands in the Catch, so callers get an empty string
        ' instead of an exception.
        Try
            ' The predicates compare this Double with =, so only an exact match counts: 3.5 finds
            ' a row stored as 3.5 but not one stored as 3.49.
            Dim adrs As Double = Addr '地址

            Dim rows As List(Of Io_row)
            ' Every branch filters on both address and type, so X 3 and Y 3 are looked up as
            ' separate rows.
            Select Case Type
                Case Bit_Type.X
                    ' Result blocks the calling thread until the repository task finishes, and
                    ' Item1 is the row list from the returned tuple. Every kept row has the same
                    ' Addr, so the ordering leaves the rows as returned and rows(0) is simply the
                    ' first match.
                    rows = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = adrs AndAlso a.Type = Bit_Type.X, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Addr).ToList()
                    If rows.Count > 0 Then
                        ' SysLanguage is read on each call, so changing it affects the next lookup
                        ' without reloading anything. Any language other than English falls back
                        ' to the Chinese column.
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return rows(0).E_EN
                            Case Else
                                Return rows(0).E_CN
                        End Select
                    Else
                        ' A type and address with no row give an empty string, the same result as
                        ' an unknown type or an error.
                        Return ""
                    End If
                ' The branches from Y through LW repeat the X branch and differ only in the type
                ' inside the filter. A change to how lookups work has to be made in every branch.
                Case Bit_Type.Y
                    rows = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = adrs AndAlso a.Type = Bit_Type.Y, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Addr).ToList()
                    If rows.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return rows(0).E_EN
                            Case Else
                                Return rows(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.R
                    rows = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = adrs AndAlso a.Type = Bit_Type.R, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Addr).ToList()
                    If rows.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return rows(0).E_EN
                            Case Else
                                Return rows(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.HR
                    rows = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = adrs AndAlso a.Type = Bit_Type.HR, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Addr).ToList()
                    If rows.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return rows(0).E_EN
                            Case Else
                                Return rows(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.S
                    rows = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = adrs AndAlso a.Type = Bit_Type.S, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Addr).ToList()
                    If rows.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return rows(0).E_EN
                            Case Else
                                Return rows(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.L
                    rows = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = adrs AndAlso a.Type = Bit_Type.L, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Addr).ToList()
                    If rows.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return rows(0).E_EN
                            Case Else
                                Return rows(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.DT
                    rows = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = adrs AndAlso a.Type = Bit_Type.DT, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Addr).ToList()
                    If rows.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return rows(0).E_EN
                            Case Else
                                Return rows(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.LW
                    rows = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = adrs AndAlso a.Type = Bit_Type.LW, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Addr).ToList()
                    If rows.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return rows(0).E_EN
                            Case Else
                                Return rows(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                ' TS and TE are queried as T, so all three read the description stored on the
                ' timer's T row. For example, TS 5 returns the text of T 5.
                Case Bit_Type.T, Bit_Type.TS, Bit_Type.TE
                    rows = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = adrs AndAlso a.Type = Bit_Type.T, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Addr).ToList()
                    If rows.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return rows(0).E_EN
                            Case Else
                                Return rows(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                ' CS and CE are queried as CT in the same way, so CE 12 returns the description
                ' stored for CT 12.
                Case Bit_Type.CT, Bit_Type.CS, Bit_Type.CE
                    rows = _repository.GetListAsync(Of Io_row)(Function(a) a.Addr = adrs AndAlso a.Type = Bit_Type.CT, 0, 50, False, Nothing).Result.Item1.OrderBy(Function(a) a.Addr).ToList()
                    If rows.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return rows(0).E_EN
                            Case Else
                                Return rows(0).E_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.Axis_JOG_P, Bit_Type.Axis_JOG_N
                    ' Jog names come from a settings file, not the table: section "Axis" plus the
                    ' address, as the word lookup reads an axis name. Int drops the fraction, so
                    ' address 2.7 reads the same section as 2.
                    Return GetINI("Axis" & Int(adrs), "name", "", jog_ini_url)
                ' Any other Bit_Type value returns an empty string without querying the table.
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            ' The full exception text, including the stack trace, appears in a modal box that
            ' holds the calling thread until it is closed. The method then returns an empty
            ' string, as it does when no row is found.
            MsgBox(ex.ToString())
            Return ""
        End Try
    End Function

#End Region
End Class
End Namespace
