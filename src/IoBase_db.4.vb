' Looks up the display remark for one device address, chosen by device type and shown in the
' current language. Remarks maps each Bit_Type either to a repository query over Io_row rows,
' filtered by address and a type code from OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw, or,
' for the two axis jog types, to a GetINI read. Queried rows hold both R_EN and R_CN text, and the
' module-level SysLanguage picks which one is returned. A missing row, an unlisted type and a
' caught exception all end in an empty string.
Imports PLCAP.SysDb
Imports PLCAP.Module1
Imports PLCAP.SysDb.BLL
Imports Kintai.Repositories
Imports System.Linq.Expressions
Namespace PLCAP
Partial Public Class IoBase_db : Inherits Base_db(Of Io_row)
    ''' <summary>
    ''' Returns the remark text for one address of the given type and does not let exceptions
    ''' escape, because the whole body sits in a Try. Addr is a Double checked for equality against
    ''' Io_row.Addr, so Addr 100 matches only rows whose stored Addr equals 100 exactly.
    ''' </summary>
    Public Function Remarks(ByVal Type As Bit_Type, ByVal Addr As Double) As String
        Try
            Dim list As New List(Of Io_row)
            Select Case Type
                Case Bit_Type.X
                    ' The call blocks on the task through .Result and uses Item1 of the returned
                    ' tuple as the rows. The type value to match is aaMlYFu9Gw(5964); each later
                    ' branch differs only in that index. A failing query surfaces through .Result
                    ' and is handled by the Catch at the end.
                    list = _repository.GetListAsync(Of Io_row)(Function(t As Io_row) t.Addr = Addr AndAlso t.Type = OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(5964), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(t) t.Addr).ToList
                    ' Only the first row after sorting is used; any further rows with the same
                    ' address and type are ignored.
                    If list.Count > 0 Then
                        ' English selects R_EN; every other SysLanguage value falls back to R_CN.
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return list(0).R_EN
                            Case Else
                                Return list(0).R_CN
                        End Select
                    Else
                        ' An address with no row of this type yields an empty string rather than
                        ' Nothing.
                        Return ""
                    End If
                Case Bit_Type.Y
                    list = _repository.GetListAsync(Of Io_row)(Function(t As Io_row) t.Addr = Addr AndAlso t.Type = OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(5970), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(t) t.Addr).ToList
                    If list.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return list(0).R_EN
                            Case Else
                                Return list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.R
                    list = _repository.GetListAsync(Of Io_row)(Function(t As Io_row) t.Addr = Addr AndAlso t.Type = OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(5976), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(t) t.Addr).ToList
                    If list.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return list(0).R_EN
                            Case Else
                                Return list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.HR
                    list = _repository.GetListAsync(Of Io_row)(Function(t As Io_row) t.Addr = Addr AndAlso t.Type = OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(5982), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(t) t.Addr).ToList
                    If list.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return list(0).R_EN
                            Case Else
                                Return list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.S
                    list = _repository.GetListAsync(Of Io_row)(Function(t As Io_row) t.Addr = Addr AndAlso t.Type = OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(5990), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(t) t.Addr).ToList
                    If list.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return list(0).R_EN
                            Case Else
                                Return list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.L
                    list = _repository.GetListAsync(Of Io_row)(Function(t As Io_row) t.Addr = Addr AndAlso t.Type = OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(5996), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(t) t.Addr).ToList
                    If list.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return list(0).R_EN
                            Case Else
                                Return list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.DT
                    list = _repository.GetListAsync(Of Io_row)(Function(t As Io_row) t.Addr = Addr AndAlso t.Type = OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(6002), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(t) t.Addr).ToList
                    If list.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return list(0).R_EN
                            Case Else
                                Return list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                Case Bit_Type.LW
                    list = _repository.GetListAsync(Of Io_row)(Function(t As Io_row) t.Addr = Addr AndAlso t.Type = OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(6010), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(t) t.Addr).ToList
                    If list.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return list(0).R_EN
                            Case Else
                                Return list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                ' T, TS and TE all query with the code at index 6018, so any of the three types
                ' asked for the same address returns the same remark.
                Case Bit_Type.T, Bit_Type.TS, Bit_Type.TE
                    list = _repository.GetListAsync(Of Io_row)(Function(t As Io_row) t.Addr = Addr AndAlso t.Type = OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(6018), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(t) t.Addr).ToList
                    If list.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return list(0).R_EN
                            Case Else
                                Return list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If
                ' In the same way CT, CE and CS all use the code at index 6024 and share one
                ' remark per address.
                Case Bit_Type.CT, Bit_Type.CE, Bit_Type.CS
                    list = _repository.GetListAsync(Of Io_row)(Function(t As Io_row) t.Addr = Addr AndAlso t.Type = OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(6024), 0, 50, False, Nothing).Result.Item1.OrderBy(Function(t) t.Addr).ToList
                    If list.Count > 0 Then
                        Select Case SysLanguage
                            Case LanguageEnum.英文
                                Return list(0).R_EN
                            Case Else
                                Return list(0).R_CN
                        End Select
                    Else
                        Return ""
                    End If


                Case Bit_Type.Axis_JOG_P

                    ' Jog remarks come from GetINI instead of the repository, and SysLanguage is
                    ' not consulted. The first argument is the string at 6032 followed by
                    ' Int(Addr), which floors the value, so Addr 2.9 gives 2 and Addr -0.5 gives
                    ' -1. An empty string is passed as the third argument.
                    Return GetINI(OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(6032) & Int(Addr), OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(6044), "", OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(6062))

                Case Bit_Type.Axis_JOG_N

                    ' Negative jog passes exactly the same GetINI arguments as positive jog, so
                    ' both directions for one address return the same text.
                    Return GetINI(OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(6032) & Int(Addr), OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(6044), "", OFOlbM0Magt8jRhFyn.PJBGAsnlDD61rgjHEk.aaMlYFu9Gw(6062))


                ' Any Bit_Type not listed above has no remark source and returns an empty string.
                Case Else
                    Return ""
            End Select

        Catch ex As Exception
            ' The full exception text is shown in a message box and then swallowed. The caller
            ' only sees an empty remark, the same result as a missing row.
            MsgBox(ex.ToString)
            Return ""

        End Try

    End Function

End Class
End Namespace
