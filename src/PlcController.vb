Imports Kintai.Repository
Imports Kintai.Core
Imports System.Runtime.CompilerServices
Imports Kintai.VisionCore
Imports Kintai.Devices
Imports Kintai.Logging
Imports Kintai.App.WMX3
Imports System.Text

Namespace PLCAP
Partial Public Class PlcController
    ''' <summary>
    ''' Builds the display text for one value. Type picks the source, ShowMode picks the rendering
    ''' and DtType picks which view of the word is read. DecimalPlaces and Addr are passed through
    ''' as given, and the result always passes through the '#'-to-space step at the end.
    ''' </summary>
    Public Shared Function DataShowText(Type As PLCAP.Module1.Data_Type, ShowMode As PLCAP.Module1.ShowModeEnum,
                                        DtType As Module1.DT_Type, DecimalPlaces As Integer, Addr As Integer) As String
        ' Any combination not handled below returns "0", because nothing overwrites this default.
        ' That covers a ShowMode or DtType with no matching Case, and the empty 字符 cases for
        ' timers and counters.
        Dim ZFCR As String = "0"
        ' Result is set on both arms of the final '#' test, so it always holds a value by the time
        ' it is copied into DataShowText. Nothing between here and that test reads it.
        Dim Result As String
        ' Used only when the text contains '#'. In that case the copy with spaces is built here.
        Dim S As String = ""

        ' Every word-type branch below has the same four ShowMode blocks, each with the same eight
        ' DtType cases. A change to one branch has to be repeated in the other seven to keep the
        ' word types consistent.
        Select Case Type
            ' InputWord values are read from WX. Addr indexes WX directly, so Addr is a word index
            ' into that array.
            Case Module1.Data_Type.InputWord
                ' The nesting runs Type, then ShowMode, then DtType, so one DtType can read a
                ' different member in each mode. An F request reads L in binary and hex, F in
                ' decimal, and Char pairs from two words in 字符. Changing which member a DtType
                ' uses therefore means checking all four modes, not just one.
                Select Case ShowMode
                    ' 二进制 renders the chosen member through DEC_to_BIN. No scaling is applied, so
                    ' DecimalPlaces has no effect in this mode.
                    Case Module1.ShowModeEnum.二进制
                        ' Binary mode reads only the single element WX(Addr), even for DF, ULng or
                        ' Lng, and relies on that element's wider members. Only the 字符 branch
                        ' steps to WX(Addr + 1) and beyond, so neighbouring words never affect
                        ' binary text.
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' Each DtType line passes a different member of the same element.
                                ' Switching DtType changes which view DEC_to_BIN formats without
                                ' changing the address read. DecimalPlaces is not passed in, so
                                ' DEC_to_BIN has nothing to scale by.
                                ZFCR = DEC_to_BIN(WX(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = DEC_to_BIN(WX(Addr).S)
                            Case Module1.DT_Type.D
                                ' D and L are separate members of WX(Addr), so a two-word value
                                ' here still comes from one element. The 字符 rendering of the same
                                ' DtType instead joins WX(Addr + 1) and WX(Addr).
                                ZFCR = DEC_to_BIN(WX(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = DEC_to_BIN(WX(Addr).L)
                            ' F is rendered from the L member, not from F. Binary output for F is
                            ' the digits of the L view of the word, not of the floating value.
                            Case Module1.DT_Type.F
                                ZFCR = DEC_to_BIN(WX(Addr).L)
                            ' DF is rendered from the Lng member in the same way, so the DF
                            ' floating value never reaches DEC_to_BIN.
                            Case Module1.DT_Type.DF
                                ZFCR = DEC_to_BIN(WX(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ' ULng reads its own member, while DF and Lng both read Lng. Of
                                ' the three four-word types, only ULng can show binary digits that
                                ' differ from Lng for the same Addr.
                                ZFCR = DEC_to_BIN(WX(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = DEC_to_BIN(WX(Addr).Lng)
                        End Select
                    ' 十进制 divides the integer views by 10 ^ DecimalPlaces before formatting. The ^
                    ' operator yields a Double, so this is floating division and integer
                    ' truncation never applies.
                    Case Module1.ShowModeEnum.十进制
                        ' Within the word types this is the only mode where DecimalPlaces alters
                        ' the number. Binary and hex never use it, and in 字符 the stored data never
                        ' passes through arithmetic at all.
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' Worked example: a stored 1234 with DecimalPlaces = 2 becomes
                                ' 1234 / 100 = 12.34 before Format sees it. DecimalPlaces = 0
                                ' divides by 1 and leaves the value unchanged. A negative
                                ' DecimalPlaces multiplies, so -1 turns 123 into 1230.
                                ZFCR = Format(WX(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.S
                                ' A signed value keeps its sign through the division. S = -250
                                ' with DecimalPlaces = 1 gives -25 before Format sees it, and -5
                                ' with DecimalPlaces = 2 gives -0.05.
                                ZFCR = Format(WX(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.D
                                ' D follows the same rule as U, with the member divided by 10 ^
                                ' DecimalPlaces. D = 42 with DecimalPlaces = 1 gives 4.2.
                                ZFCR = Format(WX(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.L
                                ' Even an exact division returns a Double. L = 100000 with
                                ' DecimalPlaces = 3 passes 100 as a Double, so in this block
                                ' Format always receives a floating value, never the original
                                ' integer member.
                                ZFCR = Format(WX(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces)
                            ' F is passed to Format unscaled. Its stored value is already
                            ' fractional, so DecimalPlaces only affects the formatting here.
                            Case Module1.DT_Type.F
                                ZFCR = Format(WX(Addr).F, DecimalPlaces)
                            ' DF is unscaled for the same reason. Dividing it would shift a real
                            ' value by the decimal setting.
                            Case Module1.DT_Type.DF
                                ZFCR = Format(WX(Addr).DF, DecimalPlaces)
                            Case Module1.DT_Type.ULng
                                ' Because the quotient is a Double, an integer view wider than 53
                                ' bits can lose its lowest digits here. This happens even at
                                ' DecimalPlaces = 0, where the divisor is 1 but the conversion to
                                ' Double still takes place.
                                ZFCR = Format(WX(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.Lng
                                ' For a very large DecimalPlaces, 10 ^ DecimalPlaces overflows to
                                ' positive infinity, and any finite value divided by it becomes
                                ' zero. Format then receives zero rather than an error being
                                ' raised.
                                ZFCR = Format(WX(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces)
                        End Select
                    ' 十六进制 uses Hex, which adds no prefix and no leading zeros. A value of 10
                    ' shows as "A", not "000A". Hex of a negative integer gives its
                    ' two's-complement digits rather than a minus sign.
                    Case Module1.ShowModeEnum.十六进制
                        ' Hex ignores DecimalPlaces just as binary does, so a stored 1234 with
                        ' DecimalPlaces = 2 shows "4D2", not anything derived from 12.34. The
                        ' letters come out upper case, as VB's Hex returns them.
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = Hex(WX(Addr).U)
                            Case Module1.DT_Type.S
                                ' S and U read separate members of WX(Addr), so the hex text of
                                ' one word can differ between those two DtType values.
                                ZFCR = Hex(WX(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = Hex(WX(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = Hex(WX(Addr).L)
                            ' F again reads L, so the hex text is the digits of that integer view.
                            ' It is never the hex of a float value.
                            Case Module1.DT_Type.F
                                ZFCR = Hex(WX(Addr).L)
                            ' DF reads Lng here, which matches the binary branch, so both views of
                            ' a DF address show the same member.
                            Case Module1.DT_Type.DF
                                ZFCR = Hex(WX(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ' ULng keeps its own member in hex as it does in binary. A ULng
                                ' request and a Lng request on the same Addr can therefore print
                                ' different digits, even though both name the same element.
                                ZFCR = Hex(WX(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = Hex(WX(Addr).Lng)
                        End Select
                    ' 字符 builds text from the word's Char members. Within each word Char(1) is
                    ' placed before Char(0). Across several words the highest address comes first
                    ' and Addr itself comes last.
                    Case Module1.ShowModeEnum.字符
                        ' Nothing in 字符 mode is numeric. The & operator converts both operands to
                        ' String before joining, so the members are concatenated as text whatever
                        ' their type, and DecimalPlaces plays no part.
                        Select Case DtType
                            ' U and S occupy one word, so only WX(Addr) is read and Addr + 1 is
                            ' never touched.
                            Case Module1.DT_Type.U
                                ' Example: if WX(Addr).Char(0) holds "B" and Char(1) holds "A",
                                ' the text is "AB". Reversing the two indices here would reverse
                                ' this pair only, so every other 字符 line in the method would need
                                ' the same change to stay consistent.
                                ZFCR = WX(Addr).Char(1) & WX(Addr).Char(0)
                            Case Module1.DT_Type.S
                                ' S gives exactly the same two characters as U, since both lines
                                ' read the same Char pair of WX(Addr).
                                ZFCR = WX(Addr).Char(1) & WX(Addr).Char(0)
                            ' D, L and F take two words, Addr and Addr + 1. When Addr is the last
                            ' index, WX(Addr + 1) does not exist, so only the single word is
                            ' shown. Example: with WX.Length = 10 and Addr = 9, the text holds
                            ' only the two characters of WX(9).
                            Case Module1.DT_Type.D
                                ' The comparison is strict, so Addr = WX.Length - 2 still takes
                                ' the two-word form and reads the last element as its upper word.
                                ' Both branches read WX(Addr), so Addr itself must be a valid
                                ' index, and no test here guards it.
                                If Addr < WX.Length - 1 Then
                                    ' Order is WX(Addr + 1) then WX(Addr). The word at the higher
                                    ' address supplies the leading characters.
                                    ZFCR = WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                Else
                                    ' At the last index this fallback yields two characters
                                    ' instead of four. A caller expecting fixed-width D text sees
                                    ' a shorter string only at this one address.
                                    ZFCR = WX(Addr).Char(1) & WX(Addr).Char(0)
                                End If
                            ' Same two-word rule as D.
                            Case Module1.DT_Type.L
                                ' L repeats D's strict test, so for the same Addr the two DtType
                                ' values read the same words and produce identical text in this
                                ' mode. Only the numeric modes tell them apart.
                                If Addr < WX.Length - 1 Then
                                    ZFCR = WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                Else
                                    ZFCR = WX(Addr).Char(1) & WX(Addr).Char(0)
                                End If
                            ' Same two-word rule as D. In this mode F is shown as characters, not
                            ' as its floating value.
                            Case Module1.DT_Type.F
                                If Addr < WX.Length - 1 Then
                                    ZFCR = WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                Else
                                    ZFCR = WX(Addr).Char(1) & WX(Addr).Char(0)
                                End If
                            ' DF, ULng and Lng take four words, Addr through Addr + 3. Near the
                            ' end of WX the text shrinks to the words that exist. Example: with
                            ' WX.Length = 10, Addr = 9 gives one word, 8 gives words 9 and 8, and
                            ' 7 gives words 9, 8 and 7. Any lower Addr reads four words.
                            Case Module1.DT_Type.DF

                                ' These tests are exact equalities against Length - 1, - 2 and -
                                ' 3. Only those three positions take the shortened forms; every
                                ' other Addr falls to the four-word Else.
                                If Addr = WX.Length - 1 Then
                                    ZFCR = WX(Addr).Char(1) & WX(Addr).Char(0)
                                ElseIf Addr = WX.Length - 2 Then
                                    ZFCR = WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                ElseIf Addr = WX.Length - 3 Then
                                    ZFCR = WX(Addr + 2).Char(1) & WX(Addr + 2).Char(0) & WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                Else
                                    ' Full four-word order: Addr + 3, Addr + 2, Addr + 1, Addr,
                                    ' each contributing Char(1) then Char(0). That gives eight
                                    ' characters in total.
                                    ZFCR = WX(Addr + 3).Char(1) & WX(Addr + 3).Char(0) & WX(Addr + 2).Char(1) & WX(Addr + 2).Char(0) & WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                End If
                            ' Same four-word layout and end-of-array shortening as DF.
                            Case Module1.DT_Type.ULng
                                ' In 字符 mode ULng, DF and Lng share one layout, so for a given
                                ' Addr all three produce the same text. Switching between them
                                ' changes the output only in the numeric modes.
                                If Addr = WX.Length - 1 Then
                                    ZFCR = WX(Addr).Char(1) & WX(Addr).Char(0)
                                ElseIf Addr = WX.Length - 2 Then
                                    ZFCR = WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                ElseIf Addr = WX.Length - 3 Then
                                    ZFCR = WX(Addr + 2).Char(1) & WX(Addr + 2).Char(0) & WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                Else
                                    ZFCR = WX(Addr + 3).Char(1) & WX(Addr + 3).Char(0) & WX(Addr + 2).Char(1) & WX(Addr + 2).Char(0) & WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                End If
                            ' Same four-word layout and end-of-array shortening as DF.
                            Case Module1.DT_Type.Lng
                                ' An Addr beyond the end matches none of the three equalities and
                                ' falls to the four-word Else, which reads Addr through Addr + 3.
                                ' The shortened forms cover only the last three valid indices, so
                                ' Addr has to lie inside WX.
                                If Addr = WX.Length - 1 Then
                                    ZFCR = WX(Addr).Char(1) & WX(Addr).Char(0)
                                ElseIf Addr = WX.Length - 2 Then
                                    ZFCR = WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                ElseIf Addr = WX.Length - 3 Then
                                    ZFCR = WX(Addr + 2).Char(1) & WX(Addr + 2).Char(0) & WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                Else
                                    ZFCR = WX(Addr + 3).Char(1) & WX(Addr + 3).Char(0) & WX(Addr + 2).Char(1) & WX(Addr + 2).Char(0) & WX(Addr + 1).Char(1) & WX(Addr + 1).Char(0) & WX(Addr).Char(1) & WX(Addr).Char(0)
                                End If
                        End Select
                End Select
            ' OutputWord repeats the InputWord layout against WY. F still reads L and DF still
            ' reads Lng in the binary and hex blocks.
            Case Module1.Data_Type.OutputWord
                ' The same Addr value reads from a different array here. InputWord and OutputWord
                ' displays with equal Addr therefore show independent data, and WY's length, not
                ' WX's, bounds the valid Addr values for this type.
                Select Case ShowMode
                    Case Module1.ShowModeEnum.二进制
                        ' Binary for WY reads one element per call, as for WX. D and L name two
                        ' members of WY(Addr), not WY(Addr) and WY(Addr + 1).
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = DEC_to_BIN(WY(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = DEC_to_BIN(WY(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = DEC_to_BIN(WY(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = DEC_to_BIN(WY(Addr).L)
                            Case Module1.DT_Type.F
                                ' Because F shares L's member here, an OutputWord shown as F and
                                ' one shown as L give identical binary text for the same Addr.
                                ZFCR = DEC_to_BIN(WY(Addr).L)
                            Case Module1.DT_Type.DF
                                ' DF and Lng both read Lng, so those two DtType values also give
                                ' identical binary text for one Addr. Only decimal mode separates
                                ' DF from Lng.
                                ZFCR = DEC_to_BIN(WY(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = DEC_to_BIN(WY(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = DEC_to_BIN(WY(Addr).Lng)
                        End Select
                    Case Module1.ShowModeEnum.十进制
                        ' Worked example for WY: U = 5 with DecimalPlaces = 2 gives 5 / 100 =
                        ' 0.05, while the same 5 with DecimalPlaces = 0 stays 5. Format receives
                        ' the quotient, not the stored word.
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = Format(WY(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.S
                                ZFCR = Format(WY(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.D
                                ZFCR = Format(WY(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.L
                                ZFCR = Format(WY(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.F
                                ' F is not divided, so WY(Addr).F = 1.5 reaches Format as 1.5
                                ' whether DecimalPlaces is 0 or 3. Only the second argument passed
                                ' to Format changes.
                                ZFCR = Format(WY(Addr).F, DecimalPlaces)
                            Case Module1.DT_Type.DF
                                ZFCR = Format(WY(Addr).DF, DecimalPlaces)
                            Case Module1.DT_Type.ULng
                                ' Worked example: a stored ULng of 1000000 with DecimalPlaces = 3
                                ' reaches Format as the Double 1000.
                                ZFCR = Format(WY(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.Lng
                                ZFCR = Format(WY(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces)
                        End Select
                    Case Module1.ShowModeEnum.十六进制
                        ' Hex on WY: a U value of 171 shows "AB" and 4095 shows "FFF". There is no
                        ' padding, so the text width grows with the value, and the letters are
                        ' always upper case.
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = Hex(WY(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = Hex(WY(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = Hex(WY(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = Hex(WY(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = Hex(WY(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = Hex(WY(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = Hex(WY(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = Hex(WY(Addr).Lng)
                        End Select
                    ' The two- and four-word fallbacks here are bounded by WY.Length, not
                    ' WX.Length. Each array's own length decides how many words appear.
                    Case Module1.ShowModeEnum.字符
                        ' U and S both read only WY(Addr) and emit the same Char pair, so in this
                        ' mode the two DtType values cannot be told apart.
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = WY(Addr).Char(1) & WY(Addr).Char(0)
                            Case Module1.DT_Type.S
                                ZFCR = WY(Addr).Char(1) & WY(Addr).Char(0)
                            Case Module1.DT_Type.D
                                ' Example: with WY.Length = 4, Addr = 2 passes the test and reads
                                ' WY(3) then WY(2). Addr = 3 fails it and shows WY(3) alone.
                                If Addr < WY.Length - 1 Then
                                    ZFCR = WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                Else
                                    ZFCR = WY(Addr).Char(1) & WY(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.L
                                If Addr < WY.Length - 1 Then
                                    ZFCR = WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                Else
                                    ZFCR = WY(Addr).Char(1) & WY(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.F
                                If Addr < WY.Length - 1 Then
                                    ZFCR = WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                Else
                                    ZFCR = WY(Addr).Char(1) & WY(Addr).Char(0)
                                End If
                            ' The four-word shortening counts back from WY.Length. Addr =
                            ' WY.Length - 2 shows two words.
                            Case Module1.DT_Type.DF

                                ' Example with WY.Length = 4: Addr = 3 gives WY(3) only, and Addr
                                ' = 2 gives WY(3) then WY(2). Addr = 1 gives WY(3), WY(2), WY(1),
                                ' and Addr = 0 reads all four with WY(3) first.
                                If Addr = WY.Length - 1 Then
                                    ZFCR = WY(Addr).Char(1) & WY(Addr).Char(0)
                                ElseIf Addr = WY.Length - 2 Then
                                    ZFCR = WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                ElseIf Addr = WY.Length - 3 Then
                                    ZFCR = WY(Addr + 2).Char(1) & WY(Addr + 2).Char(0) & WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                Else
                                    ZFCR = WY(Addr + 3).Char(1) & WY(Addr + 3).Char(0) & WY(Addr + 2).Char(1) & WY(Addr + 2).Char(0) & WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                End If
                            ' The shortened tests also cover short arrays. If WY.Length is 3, Addr
                            ' = 0 equals Length - 3 and shows three words; if it is 2, Addr = 0
                            ' equals Length - 2 and shows two. For an in-range Addr, the full read
                            ' happens only when at least four words remain from Addr onward.
                            Case Module1.DT_Type.ULng
                                If Addr = WY.Length - 1 Then
                                    ZFCR = WY(Addr).Char(1) & WY(Addr).Char(0)
                                ElseIf Addr = WY.Length - 2 Then
                                    ZFCR = WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                ElseIf Addr = WY.Length - 3 Then
                                    ZFCR = WY(Addr + 2).Char(1) & WY(Addr + 2).Char(0) & WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                Else
                                    ZFCR = WY(Addr + 3).Char(1) & WY(Addr + 3).Char(0) & WY(Addr + 2).Char(1) & WY(Addr + 2).Char(0) & WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                End If
                            ' Each step from one form to the next adds one more word's pair at the
                            ' front, Char(1) then Char(0). As a result, the word at Addr always
                            ' supplies the final characters of the text.
                            Case Module1.DT_Type.Lng
                                If Addr = WY.Length - 1 Then
                                    ZFCR = WY(Addr).Char(1) & WY(Addr).Char(0)
                                ElseIf Addr = WY.Length - 2 Then
                                    ZFCR = WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                ElseIf Addr = WY.Length - 3 Then
                                    ZFCR = WY(Addr + 2).Char(1) & WY(Addr + 2).Char(0) & WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                Else
                                    ZFCR = WY(Addr + 3).Char(1) & WY(Addr + 3).Char(0) & WY(Addr + 2).Char(1) & WY(Addr + 2).Char(0) & WY(Addr + 1).Char(1) & WY(Addr + 1).Char(0) & WY(Addr).Char(1) & WY(Addr).Char(0)
                                End If
                        End Select
                End Select
            ' InternalRelayWord repeats the same layout against WR, including the F-reads-L and
            ' DF-reads-Lng mapping.
            Case Module1.Data_Type.InternalRelayWord
                ' WR reads follow the same Addr-as-word-index rule. A relay word and a data
                ' register word at equal Addr come from different arrays, and this method never
                ' links them.
                Select Case ShowMode
                    Case Module1.ShowModeEnum.二进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' WR(Addr).U goes to DEC_to_BIN as stored, so DecimalPlaces = 5
                                ' and DecimalPlaces = 0 give the same binary text for the same
                                ' word.
                                ZFCR = DEC_to_BIN(WR(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = DEC_to_BIN(WR(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = DEC_to_BIN(WR(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = DEC_to_BIN(WR(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = DEC_to_BIN(WR(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = DEC_to_BIN(WR(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = DEC_to_BIN(WR(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = DEC_to_BIN(WR(Addr).Lng)
                        End Select
                    Case Module1.ShowModeEnum.十进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' Worked example for WR: U = 7 with DecimalPlaces = 1 gives 0.7,
                                ' and U = 70 with DecimalPlaces = 1 gives 7. Format receives the
                                ' Double quotient either way.
                                ZFCR = Format(WR(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.S
                                ' A negative S with DecimalPlaces = 3, such as -1500, becomes
                                ' -1.5. The sign survives because the division is floating, not
                                ' integer.
                                ZFCR = Format(WR(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.D
                                ZFCR = Format(WR(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.L
                                ZFCR = Format(WR(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.F
                                ZFCR = Format(WR(Addr).F, DecimalPlaces)
                            Case Module1.DT_Type.DF
                                ZFCR = Format(WR(Addr).DF, DecimalPlaces)
                            Case Module1.DT_Type.ULng
                                ZFCR = Format(WR(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.Lng
                                ZFCR = Format(WR(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces)
                        End Select
                    Case Module1.ShowModeEnum.十六进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' WR(Addr).U = 4096 shows "1000" in hex, the same text a decimal
                                ' display would give for one thousand. Since no prefix is added,
                                ' only the ShowMode tells the two apart.
                                ZFCR = Hex(WR(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = Hex(WR(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = Hex(WR(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = Hex(WR(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = Hex(WR(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = Hex(WR(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = Hex(WR(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = Hex(WR(Addr).Lng)
                        End Select
                    ' Word counts in this block are limited by WR.Length.
                    Case Module1.ShowModeEnum.字符
                        ' Character text for WR is joined from WR elements only. The length tests
                        ' in this block compare against WR.Length, so shortening depends on where
                        ' Addr falls in WR alone.
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = WR(Addr).Char(1) & WR(Addr).Char(0)
                            Case Module1.DT_Type.S
                                ZFCR = WR(Addr).Char(1) & WR(Addr).Char(0)
                            Case Module1.DT_Type.D
                                ' Example: with WR.Length = 100, Addr = 98 passes and reads WR(99)
                                ' then WR(98). Addr = 99 fails and shows WR(99) alone.
                                If Addr < WR.Length - 1 Then
                                    ZFCR = WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                Else
                                    ZFCR = WR(Addr).Char(1) & WR(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.L
                                If Addr < WR.Length - 1 Then
                                    ZFCR = WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                Else
                                    ZFCR = WR(Addr).Char(1) & WR(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.F
                                If Addr < WR.Length - 1 Then
                                    ZFCR = WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                Else
                                    ZFCR = WR(Addr).Char(1) & WR(Addr).Char(0)
                                End If
                            ' The four-word shortening here counts back from WR.Length.
                            Case Module1.DT_Type.DF

                                ' With WR.Length = 100, DF at Addr = 97 equals Length - 3 and
                                ' shows WR(99), WR(98), WR(97). Addr = 96 matches none of the
                                ' tests and reads WR(99) down to WR(96).
                                If Addr = WR.Length - 1 Then
                                    ZFCR = WR(Addr).Char(1) & WR(Addr).Char(0)
                                ElseIf Addr = WR.Length - 2 Then
                                    ZFCR = WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                ElseIf Addr = WR.Length - 3 Then
                                    ZFCR = WR(Addr + 2).Char(1) & WR(Addr + 2).Char(0) & WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                Else
                                    ZFCR = WR(Addr + 3).Char(1) & WR(Addr + 3).Char(0) & WR(Addr + 2).Char(1) & WR(Addr + 2).Char(0) & WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.ULng
                                If Addr = WR.Length - 1 Then
                                    ZFCR = WR(Addr).Char(1) & WR(Addr).Char(0)
                                ElseIf Addr = WR.Length - 2 Then
                                    ZFCR = WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                ElseIf Addr = WR.Length - 3 Then
                                    ZFCR = WR(Addr + 2).Char(1) & WR(Addr + 2).Char(0) & WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                Else
                                    ZFCR = WR(Addr + 3).Char(1) & WR(Addr + 3).Char(0) & WR(Addr + 2).Char(1) & WR(Addr + 2).Char(0) & WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.Lng
                                If Addr = WR.Length - 1 Then
                                    ZFCR = WR(Addr).Char(1) & WR(Addr).Char(0)
                                ElseIf Addr = WR.Length - 2 Then
                                    ZFCR = WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                ElseIf Addr = WR.Length - 3 Then
                                    ZFCR = WR(Addr + 2).Char(1) & WR(Addr + 2).Char(0) & WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                Else
                                    ZFCR = WR(Addr + 3).Char(1) & WR(Addr + 3).Char(0) & WR(Addr + 2).Char(1) & WR(Addr + 2).Char(0) & WR(Addr + 1).Char(1) & WR(Addr + 1).Char(0) & WR(Addr).Char(1) & WR(Addr).Char(0)
                                End If
                        End Select
                End Select
            ' HoldingRegisterWord repeats the same layout against WHR.
            Case Module1.Data_Type.HoldingRegisterWord
                ' For WHR the decimal scale comes only from the caller's DecimalPlaces, and
                ' nothing in the element sets it. The same stored 1234 can therefore show as 1234,
                ' 123.4 or 12.34, depending on the call.
                Select Case ShowMode
                    Case Module1.ShowModeEnum.二进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = DEC_to_BIN(WHR(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = DEC_to_BIN(WHR(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = DEC_to_BIN(WHR(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = DEC_to_BIN(WHR(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = DEC_to_BIN(WHR(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = DEC_to_BIN(WHR(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = DEC_to_BIN(WHR(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = DEC_to_BIN(WHR(Addr).Lng)
                        End Select
                    Case Module1.ShowModeEnum.十进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = Format(WHR(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.S
                                ZFCR = Format(WHR(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.D
                                ' L = 123456 with DecimalPlaces = 4 gives 12.3456, and with
                                ' DecimalPlaces = 6 it gives 0.123456. Both reach Format as
                                ' Doubles.
                                ZFCR = Format(WHR(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.L
                                ZFCR = Format(WHR(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.F
                                ZFCR = Format(WHR(Addr).F, DecimalPlaces)
                            Case Module1.DT_Type.DF
                                ZFCR = Format(WHR(Addr).DF, DecimalPlaces)
                            Case Module1.DT_Type.ULng
                                ZFCR = Format(WHR(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.Lng
                                ZFCR = Format(WHR(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces)
                        End Select
                    Case Module1.ShowModeEnum.十六进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' WHR(Addr).U = 16 shows "10" and 15 shows "F", so values below
                                ' sixteen stay one character wide.
                                ZFCR = Hex(WHR(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = Hex(WHR(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = Hex(WHR(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = Hex(WHR(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = Hex(WHR(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = Hex(WHR(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = Hex(WHR(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = Hex(WHR(Addr).Lng)
                        End Select
                    ' Word counts in this block are limited by WHR.Length.
                    Case Module1.ShowModeEnum.字符
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                            Case Module1.DT_Type.S
                                ZFCR = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                            Case Module1.DT_Type.D
                                ' Example with WHR.Length = 50: Addr = 48 gives the Char pairs of
                                ' WHR(49) and WHR(48), while Addr = 49 gives only the pair of
                                ' WHR(49).
                                If Addr < WHR.Length - 1 Then
                                    ZFCR = WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                Else
                                    ZFCR = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.L
                                If Addr < WHR.Length - 1 Then
                                    ZFCR = WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                Else
                                    ZFCR = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.F
                                If Addr < WHR.Length - 1 Then
                                    ZFCR = WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                Else
                                    ZFCR = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                End If
                            ' The four-word shortening here counts back from WHR.Length.
                            Case Module1.DT_Type.DF

                                ' With WHR.Length = 50, DF at Addr = 48 equals Length - 2 and
                                ' shows WHR(49) then WHR(48). That is two pairs rather than the
                                ' four of a full read.
                                If Addr = WHR.Length - 1 Then
                                    ZFCR = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                ElseIf Addr = WHR.Length - 2 Then
                                    ZFCR = WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                ElseIf Addr = WHR.Length - 3 Then
                                    ZFCR = WHR(Addr + 2).Char(1) & WHR(Addr + 2).Char(0) & WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                Else
                                    ZFCR = WHR(Addr + 3).Char(1) & WHR(Addr + 3).Char(0) & WHR(Addr + 2).Char(1) & WHR(Addr + 2).Char(0) & WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.ULng
                                If Addr = WHR.Length - 1 Then
                                    ZFCR = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                ElseIf Addr = WHR.Length - 2 Then
                                    ZFCR = WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                ElseIf Addr = WHR.Length - 3 Then
                                    ZFCR = WHR(Addr + 2).Char(1) & WHR(Addr + 2).Char(0) & WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                Else
                                    ZFCR = WHR(Addr + 3).Char(1) & WHR(Addr + 3).Char(0) & WHR(Addr + 2).Char(1) & WHR(Addr + 2).Char(0) & WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.Lng
                                If Addr = WHR.Length - 1 Then
                                    ZFCR = WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                ElseIf Addr = WHR.Length - 2 Then
                                    ZFCR = WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                ElseIf Addr = WHR.Length - 3 Then
                                    ZFCR = WHR(Addr + 2).Char(1) & WHR(Addr + 2).Char(0) & WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                Else
                                    ZFCR = WHR(Addr + 3).Char(1) & WHR(Addr + 3).Char(0) & WHR(Addr + 2).Char(1) & WHR(Addr + 2).Char(0) & WHR(Addr + 1).Char(1) & WHR(Addr + 1).Char(0) & WHR(Addr).Char(1) & WHR(Addr).Char(0)
                                End If
                        End Select
                End Select
            ' SystemWord repeats the same layout against WS.
            Case Module1.Data_Type.SystemWord
                ' WS values go through the same four modes, and the decimal divisor applies here
                ' too. A system word therefore appears unchanged in 十进制 only when DecimalPlaces is
                ' 0.
                Select Case ShowMode
                    Case Module1.ShowModeEnum.二进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = DEC_to_BIN(WS(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = DEC_to_BIN(WS(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = DEC_to_BIN(WS(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = DEC_to_BIN(WS(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = DEC_to_BIN(WS(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = DEC_to_BIN(WS(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = DEC_to_BIN(WS(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = DEC_to_BIN(WS(Addr).Lng)
                        End Select
                    Case Module1.ShowModeEnum.十进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' Zero stays zero at any scale: WS(Addr).U = 0 gives 0 whatever
                                ' DecimalPlaces is, since 0 divided by any power of ten is 0.
                                ZFCR = Format(WS(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.S
                                ZFCR = Format(WS(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.D
                                ' L = -1 with DecimalPlaces = 1 gives -0.1, so even small
                                ' negatives keep their sign after scaling.
                                ZFCR = Format(WS(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.L
                                ZFCR = Format(WS(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.F
                                ZFCR = Format(WS(Addr).F, DecimalPlaces)
                            Case Module1.DT_Type.DF
                                ZFCR = Format(WS(Addr).DF, DecimalPlaces)
                            Case Module1.DT_Type.ULng
                                ZFCR = Format(WS(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.Lng
                                ZFCR = Format(WS(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces)
                        End Select
                    Case Module1.ShowModeEnum.十六进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' WS(Addr).U = 255 shows "FF" and 256 shows "100". The width jumps
                                ' with the value because Hex adds no leading zeros.
                                ZFCR = Hex(WS(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = Hex(WS(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = Hex(WS(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = Hex(WS(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = Hex(WS(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = Hex(WS(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = Hex(WS(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = Hex(WS(Addr).Lng)
                        End Select
                    ' Word counts in this block are limited by WS.Length.
                    Case Module1.ShowModeEnum.字符
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = WS(Addr).Char(1) & WS(Addr).Char(0)
                            Case Module1.DT_Type.S
                                ZFCR = WS(Addr).Char(1) & WS(Addr).Char(0)
                            Case Module1.DT_Type.D
                                ' With WS.Length = 2, Addr = 0 passes the test and reads WS(1)
                                ' then WS(0). Addr = 1 fails and shows WS(1) alone.
                                If Addr < WS.Length - 1 Then
                                    ZFCR = WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                Else
                                    ZFCR = WS(Addr).Char(1) & WS(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.L
                                If Addr < WS.Length - 1 Then
                                    ZFCR = WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                Else
                                    ZFCR = WS(Addr).Char(1) & WS(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.F
                                If Addr < WS.Length - 1 Then
                                    ZFCR = WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                Else
                                    ZFCR = WS(Addr).Char(1) & WS(Addr).Char(0)
                                End If
                            ' The four-word shortening here counts back from WS.Length.
                            Case Module1.DT_Type.DF

                                ' With WS.Length = 3, Addr = 0 equals Length - 3 and shows WS(2),
                                ' WS(1), WS(0). For an in-range Addr, an array this short never
                                ' reaches the four-word form.
                                If Addr = WS.Length - 1 Then
                                    ZFCR = WS(Addr).Char(1) & WS(Addr).Char(0)
                                ElseIf Addr = WS.Length - 2 Then
                                    ZFCR = WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                ElseIf Addr = WS.Length - 3 Then
                                    ZFCR = WS(Addr + 2).Char(1) & WS(Addr + 2).Char(0) & WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                Else
                                    ZFCR = WS(Addr + 3).Char(1) & WS(Addr + 3).Char(0) & WS(Addr + 2).Char(1) & WS(Addr + 2).Char(0) & WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.ULng
                                If Addr = WS.Length - 1 Then
                                    ZFCR = WS(Addr).Char(1) & WS(Addr).Char(0)
                                ElseIf Addr = WS.Length - 2 Then
                                    ZFCR = WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                ElseIf Addr = WS.Length - 3 Then
                                    ZFCR = WS(Addr + 2).Char(1) & WS(Addr + 2).Char(0) & WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                Else
                                    ZFCR = WS(Addr + 3).Char(1) & WS(Addr + 3).Char(0) & WS(Addr + 2).Char(1) & WS(Addr + 2).Char(0) & WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.Lng
                                If Addr = WS.Length - 1 Then
                                    ZFCR = WS(Addr).Char(1) & WS(Addr).Char(0)
                                ElseIf Addr = WS.Length - 2 Then
                                    ZFCR = WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                ElseIf Addr = WS.Length - 3 Then
                                    ZFCR = WS(Addr + 2).Char(1) & WS(Addr + 2).Char(0) & WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                Else
                                    ZFCR = WS(Addr + 3).Char(1) & WS(Addr + 3).Char(0) & WS(Addr + 2).Char(1) & WS(Addr + 2).Char(0) & WS(Addr + 1).Char(1) & WS(Addr + 1).Char(0) & WS(Addr).Char(1) & WS(Addr).Char(0)
                                End If
                        End Select
                End Select
            ' DataRegister repeats the same layout against DT.
            Case Module1.Data_Type.DataRegister
                ' For DT, the same Addr reads one element in the numeric modes but up to four in
                ' 字符. Switching a display's mode can therefore change how many DT elements its
                ' text depends on.
                Select Case ShowMode
                    Case Module1.ShowModeEnum.二进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = DEC_to_BIN(DT(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = DEC_to_BIN(DT(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = DEC_to_BIN(DT(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = DEC_to_BIN(DT(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = DEC_to_BIN(DT(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = DEC_to_BIN(DT(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = DEC_to_BIN(DT(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = DEC_to_BIN(DT(Addr).Lng)
                        End Select
                    Case Module1.ShowModeEnum.十进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' DT(Addr).U = 65535 with DecimalPlaces = 0 divides by 1 and
                                ' passes 65535 as a Double. With DecimalPlaces = 2 it passes
                                ' 655.35.
                                ZFCR = Format(DT(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.S
                                ZFCR = Format(DT(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.D
                                ZFCR = Format(DT(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.L
                                ZFCR = Format(DT(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.F
                                ZFCR = Format(DT(Addr).F, DecimalPlaces)
                            Case Module1.DT_Type.DF
                                ZFCR = Format(DT(Addr).DF, DecimalPlaces)
                            Case Module1.DT_Type.ULng
                                ' ULng with DecimalPlaces = 3: a stored 1234567 becomes 1234.567
                                ' before formatting.
                                ZFCR = Format(DT(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.Lng
                                ZFCR = Format(DT(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces)
                        End Select
                    Case Module1.ShowModeEnum.十六进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' DT(Addr).U = 65535 shows "FFFF", while 1 shows just "1". The
                                ' text is as wide as the value needs and no wider.
                                ZFCR = Hex(DT(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = Hex(DT(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = Hex(DT(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = Hex(DT(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = Hex(DT(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = Hex(DT(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = Hex(DT(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = Hex(DT(Addr).Lng)
                        End Select
                    ' Word counts in this block are limited by DT.Length.
                    Case Module1.ShowModeEnum.字符
                        ' In this mode DtType picks how many neighbouring DT elements are joined,
                        ' not which member is read. U and S join one element, D, L and F join two,
                        ' and DF, ULng and Lng join four.
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = DT(Addr).Char(1) & DT(Addr).Char(0)
                            Case Module1.DT_Type.S
                                ZFCR = DT(Addr).Char(1) & DT(Addr).Char(0)
                            Case Module1.DT_Type.D
                                ' Example with DT.Length = 8: Addr = 6 reads DT(7) then DT(6), and
                                ' Addr = 7 shows DT(7) alone.
                                If Addr < DT.Length - 1 Then
                                    ZFCR = DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                Else
                                    ZFCR = DT(Addr).Char(1) & DT(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.L
                                If Addr < DT.Length - 1 Then
                                    ZFCR = DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                Else
                                    ZFCR = DT(Addr).Char(1) & DT(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.F
                                If Addr < DT.Length - 1 Then
                                    ZFCR = DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                Else
                                    ZFCR = DT(Addr).Char(1) & DT(Addr).Char(0)
                                End If
                            ' The four-word shortening here counts back from DT.Length.
                            Case Module1.DT_Type.DF

                                ' With DT.Length = 8, DF at Addr = 4 reads DT(7), DT(6), DT(5),
                                ' DT(4). Addr = 5 equals Length - 3 and reads only DT(7), DT(6),
                                ' DT(5), because no fourth element exists above it.
                                If Addr = DT.Length - 1 Then
                                    ZFCR = DT(Addr).Char(1) & DT(Addr).Char(0)
                                ElseIf Addr = DT.Length - 2 Then
                                    ZFCR = DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                ElseIf Addr = DT.Length - 3 Then
                                    ZFCR = DT(Addr + 2).Char(1) & DT(Addr + 2).Char(0) & DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                Else
                                    ZFCR = DT(Addr + 3).Char(1) & DT(Addr + 3).Char(0) & DT(Addr + 2).Char(1) & DT(Addr + 2).Char(0) & DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.ULng
                                If Addr = DT.Length - 1 Then
                                    ZFCR = DT(Addr).Char(1) & DT(Addr).Char(0)
                                ElseIf Addr = DT.Length - 2 Then
                                    ZFCR = DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                ElseIf Addr = DT.Length - 3 Then
                                    ZFCR = DT(Addr + 2).Char(1) & DT(Addr + 2).Char(0) & DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                Else
                                    ZFCR = DT(Addr + 3).Char(1) & DT(Addr + 3).Char(0) & DT(Addr + 2).Char(1) & DT(Addr + 2).Char(0) & DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.Lng
                                If Addr = DT.Length - 1 Then
                                    ZFCR = DT(Addr).Char(1) & DT(Addr).Char(0)
                                ElseIf Addr = DT.Length - 2 Then
                                    ZFCR = DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                ElseIf Addr = DT.Length - 3 Then
                                    ZFCR = DT(Addr + 2).Char(1) & DT(Addr + 2).Char(0) & DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                Else
                                    ZFCR = DT(Addr + 3).Char(1) & DT(Addr + 3).Char(0) & DT(Addr + 2).Char(1) & DT(Addr + 2).Char(0) & DT(Addr + 1).Char(1) & DT(Addr + 1).Char(0) & DT(Addr).Char(1) & DT(Addr).Char(0)
                                End If
                        End Select
                End Select
            ' LinkRelayWord repeats the same layout against WL.
            Case Module1.Data_Type.LinkRelayWord
                ' A LinkRelayWord display is built from WL(Addr) alone, or in 字符 from up to three
                ' following elements. No other array contributes to it.
                Select Case ShowMode
                    Case Module1.ShowModeEnum.二进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = DEC_to_BIN(WL(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = DEC_to_BIN(WL(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = DEC_to_BIN(WL(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = DEC_to_BIN(WL(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = DEC_to_BIN(WL(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = DEC_to_BIN(WL(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = DEC_to_BIN(WL(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = DEC_to_BIN(WL(Addr).Lng)
                        End Select
                    Case Module1.ShowModeEnum.十进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' WL(Addr).U = 3 with DecimalPlaces = 2 gives 0.03. Small stored
                                ' values become fractions below one, and no rounding happens
                                ' before Format.
                                ZFCR = Format(WL(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.S
                                ZFCR = Format(WL(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.D
                                ZFCR = Format(WL(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.L
                                ' L = 2500 with DecimalPlaces = 2 gives 25, and with DecimalPlaces
                                ' = -2 gives 250000, because 10 ^ -2 is 0.01.
                                ZFCR = Format(WL(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.F
                                ZFCR = Format(WL(Addr).F, DecimalPlaces)
                            Case Module1.DT_Type.DF
                                ZFCR = Format(WL(Addr).DF, DecimalPlaces)
                            Case Module1.DT_Type.ULng
                                ZFCR = Format(WL(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.Lng
                                ZFCR = Format(WL(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces)
                        End Select
                    Case Module1.ShowModeEnum.十六进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' WL(Addr).U = 10 gives "A". The text carries no "&H" or "0x"
                                ' marker, so anything reading it back has to treat it as hex from
                                ' context.
                                ZFCR = Hex(WL(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = Hex(WL(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = Hex(WL(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = Hex(WL(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = Hex(WL(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = Hex(WL(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = Hex(WL(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = Hex(WL(Addr).Lng)
                        End Select
                    ' Word counts in this block are limited by WL.Length.
                    Case Module1.ShowModeEnum.字符
                        ' Every index test in this block uses WL.Length, and every joined element
                        ' comes from WL. No element of another array ever mixes into this text.
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = WL(Addr).Char(1) & WL(Addr).Char(0)
                            Case Module1.DT_Type.S
                                ZFCR = WL(Addr).Char(1) & WL(Addr).Char(0)
                            Case Module1.DT_Type.D
                                ' With WL.Length = 16, Addr = 14 reads WL(15) then WL(14), and
                                ' Addr = 15 reads WL(15) alone.
                                If Addr < WL.Length - 1 Then
                                    ZFCR = WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                Else
                                    ZFCR = WL(Addr).Char(1) & WL(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.L
                                If Addr < WL.Length - 1 Then
                                    ZFCR = WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                Else
                                    ZFCR = WL(Addr).Char(1) & WL(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.F
                                If Addr < WL.Length - 1 Then
                                    ZFCR = WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                Else
                                    ZFCR = WL(Addr).Char(1) & WL(Addr).Char(0)
                                End If
                            ' The four-word shortening here counts back from WL.Length.
                            Case Module1.DT_Type.DF

                                ' With WL.Length = 16, DF at Addr = 13 shows three words, WL(15)
                                ' down to WL(13). Addr = 12 reads the full four, WL(15) down to
                                ' WL(12).
                                If Addr = WL.Length - 1 Then
                                    ZFCR = WL(Addr).Char(1) & WL(Addr).Char(0)
                                ElseIf Addr = WL.Length - 2 Then
                                    ZFCR = WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                ElseIf Addr = WL.Length - 3 Then
                                    ZFCR = WL(Addr + 2).Char(1) & WL(Addr + 2).Char(0) & WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                Else
                                    ZFCR = WL(Addr + 3).Char(1) & WL(Addr + 3).Char(0) & WL(Addr + 2).Char(1) & WL(Addr + 2).Char(0) & WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.ULng
                                If Addr = WL.Length - 1 Then
                                    ZFCR = WL(Addr).Char(1) & WL(Addr).Char(0)
                                ElseIf Addr = WL.Length - 2 Then
                                    ZFCR = WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                ElseIf Addr = WL.Length - 3 Then
                                    ZFCR = WL(Addr + 2).Char(1) & WL(Addr + 2).Char(0) & WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                Else
                                    ZFCR = WL(Addr + 3).Char(1) & WL(Addr + 3).Char(0) & WL(Addr + 2).Char(1) & WL(Addr + 2).Char(0) & WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.Lng
                                If Addr = WL.Length - 1 Then
                                    ZFCR = WL(Addr).Char(1) & WL(Addr).Char(0)
                                ElseIf Addr = WL.Length - 2 Then
                                    ZFCR = WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                ElseIf Addr = WL.Length - 3 Then
                                    ZFCR = WL(Addr + 2).Char(1) & WL(Addr + 2).Char(0) & WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                Else
                                    ZFCR = WL(Addr + 3).Char(1) & WL(Addr + 3).Char(0) & WL(Addr + 2).Char(1) & WL(Addr + 2).Char(0) & WL(Addr + 1).Char(1) & WL(Addr + 1).Char(0) & WL(Addr).Char(1) & WL(Addr).Char(0)
                                End If
                        End Select
                End Select
            ' LinkRegisterWord repeats the same layout against LW.
            Case Module1.Data_Type.LinkRegisterWord
                ' LW is a separate array from WL, so equal Addr values under LinkRelayWord and
                ' LinkRegisterWord read different data.
                Select Case ShowMode
                    Case Module1.ShowModeEnum.二进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = DEC_to_BIN(LW(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = DEC_to_BIN(LW(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = DEC_to_BIN(LW(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = DEC_to_BIN(LW(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = DEC_to_BIN(LW(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = DEC_to_BIN(LW(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = DEC_to_BIN(LW(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = DEC_to_BIN(LW(Addr).Lng)
                        End Select
                    Case Module1.ShowModeEnum.十进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' LW(Addr).U = 999 with DecimalPlaces = 1 gives 99.9.
                                ZFCR = Format(LW(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.S
                                ' S = -32 with DecimalPlaces = 0 passes -32 as a Double, with its
                                ' sign and magnitude unchanged.
                                ZFCR = Format(LW(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.D
                                ZFCR = Format(LW(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.L
                                ZFCR = Format(LW(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.F
                                ZFCR = Format(LW(Addr).F, DecimalPlaces)
                            Case Module1.DT_Type.DF
                                ZFCR = Format(LW(Addr).DF, DecimalPlaces)
                            Case Module1.DT_Type.ULng
                                ZFCR = Format(LW(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces)
                            Case Module1.DT_Type.Lng
                                ZFCR = Format(LW(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces)
                        End Select
                    Case Module1.ShowModeEnum.十六进制
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ' LW(Addr).U = 0 shows "0", the same text as the default. A zero
                                ' word and an unmatched mode therefore look alike on screen.
                                ZFCR = Hex(LW(Addr).U)
                            Case Module1.DT_Type.S
                                ZFCR = Hex(LW(Addr).S)
                            Case Module1.DT_Type.D
                                ZFCR = Hex(LW(Addr).D)
                            Case Module1.DT_Type.L
                                ZFCR = Hex(LW(Addr).L)
                            Case Module1.DT_Type.F
                                ZFCR = Hex(LW(Addr).L)
                            Case Module1.DT_Type.DF
                                ZFCR = Hex(LW(Addr).Lng)
                            Case Module1.DT_Type.ULng
                                ZFCR = Hex(LW(Addr).ULng)
                            Case Module1.DT_Type.Lng
                                ZFCR = Hex(LW(Addr).Lng)
                        End Select
                    ' Word counts in this block are limited by LW.Length.
                    Case Module1.ShowModeEnum.字符
                        ' U and S read LW(Addr) alone, while the four-word forms below read as far
                        ' as LW(Addr + 3). Those forms give the full text only when Addr is at
                        ' least four below LW.Length.
                        Select Case DtType
                            Case Module1.DT_Type.U
                                ZFCR = LW(Addr).Char(1) & LW(Addr).Char(0)
                            Case Module1.DT_Type.S
                                ZFCR = LW(Addr).Char(1) & LW(Addr).Char(0)
                            Case Module1.DT_Type.D
                                ' With LW.Length = 5, Addr = 3 reads LW(4) then LW(3), and Addr =
                                ' 4 reads LW(4) alone.
                                If Addr < LW.Length - 1 Then
                                    ZFCR = LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                Else
                                    ZFCR = LW(Addr).Char(1) & LW(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.L
                                If Addr < LW.Length - 1 Then
                                    ZFCR = LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                Else
                                    ZFCR = LW(Addr).Char(1) & LW(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.F
                                If Addr < LW.Length - 1 Then
                                    ZFCR = LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                Else
                                    ZFCR = LW(Addr).Char(1) & LW(Addr).Char(0)
                                End If
                            ' The four-word shortening here counts back from LW.Length.
                            Case Module1.DT_Type.DF

                                ' With LW.Length = 5, DF at Addr = 0 or 1 reads four words. Addr =
                                ' 2, 3 and 4 read three, two and one words, each ending with
                                ' LW(Addr).
                                If Addr = LW.Length - 1 Then
                                    ZFCR = LW(Addr).Char(1) & LW(Addr).Char(0)
                                ElseIf Addr = LW.Length - 2 Then
                                    ZFCR = LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                ElseIf Addr = LW.Length - 3 Then
                                    ZFCR = LW(Addr + 2).Char(1) & LW(Addr + 2).Char(0) & LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                Else
                                    ZFCR = LW(Addr + 3).Char(1) & LW(Addr + 3).Char(0) & LW(Addr + 2).Char(1) & LW(Addr + 2).Char(0) & LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.ULng
                                If Addr = LW.Length - 1 Then
                                    ZFCR = LW(Addr).Char(1) & LW(Addr).Char(0)
                                ElseIf Addr = LW.Length - 2 Then
                                    ZFCR = LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                ElseIf Addr = LW.Length - 3 Then
                                    ZFCR = LW(Addr + 2).Char(1) & LW(Addr + 2).Char(0) & LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                Else
                                    ZFCR = LW(Addr + 3).Char(1) & LW(Addr + 3).Char(0) & LW(Addr + 2).Char(1) & LW(Addr + 2).Char(0) & LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                End If
                            Case Module1.DT_Type.Lng
                                If Addr = LW.Length - 1 Then
                                    ZFCR = LW(Addr).Char(1) & LW(Addr).Char(0)
                                ElseIf Addr = LW.Length - 2 Then
                                    ZFCR = LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                ElseIf Addr = LW.Length - 3 Then
                                    ZFCR = LW(Addr + 2).Char(1) & LW(Addr + 2).Char(0) & LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                Else
                                    ZFCR = LW(Addr + 3).Char(1) & LW(Addr + 3).Char(0) & LW(Addr + 2).Char(1) & LW(Addr + 2).Char(0) & LW(Addr + 1).Char(1) & LW(Addr + 1).Char(0) & LW(Addr).Char(1) & LW(Addr).Char(0)
                                End If
                        End Select
                End Select
            ' Timer values ignore DtType; only the SV member of T(Addr) is read, whatever view was
            ' requested.
            Case Module1.Data_Type.TimerSetValue
                ' Timers have one value per field, so only ShowMode is checked. Any DtType passed
                ' is ignored and no length test applies, so Addr must simply be a valid index into
                ' T.
                Select Case ShowMode
                    ' No character rendering for timers. This case assigns nothing, so the result
                    ' stays at the initial "0".
                    Case Module1.ShowModeEnum.字符
                    Case Module1.ShowModeEnum.二进制
                        ' SV reaches DEC_to_BIN unscaled, exactly as the word types do in their
                        ' binary branches.
                        ZFCR = DEC_to_BIN(T(Addr).SV)
                    Case Module1.ShowModeEnum.十进制
                        ' SV is scaled exactly like the word types. SV = 150 with DecimalPlaces =
                        ' 1 becomes 15.0 before formatting.
                        ZFCR = Format(T(Addr).SV / 10 ^ DecimalPlaces, DecimalPlaces)
                    Case Module1.ShowModeEnum.十六进制
                        ' SV = 255 shows "FF". DecimalPlaces does not affect the hex text.
                        ZFCR = Hex(T(Addr).SV)
                End Select
            ' Same handling as TimerSetValue but reads EV. The empty 字符 case again leaves "0".
            Case Module1.Data_Type.TimerElapsedValue
                Select Case ShowMode
                    ' This empty case is what gives 字符 its "0" result for elapsed timer values.
                    ' Without it the output would be the same, since an unmatched mode also leaves
                    ' the default.
                    Case Module1.ShowModeEnum.字符
                    Case Module1.ShowModeEnum.二进制
                        ZFCR = DEC_to_BIN(T(Addr).EV)
                    Case Module1.ShowModeEnum.十进制
                        ' EV uses the same 10 ^ DecimalPlaces divisor as SV, so both values of one
                        ' timer share a scale only if the caller passes the same DecimalPlaces.
                        ZFCR = Format(T(Addr).EV / 10 ^ DecimalPlaces, DecimalPlaces)
                    Case Module1.ShowModeEnum.十六进制
                        ZFCR = Hex(T(Addr).EV)
                End Select
            ' Counter values follow the timer pattern against C(Addr).SV, and DtType is ignored.
            Case Module1.Data_Type.CounterSetValue
                ' C and T are separate, so a counter and a timer at the same Addr are read from
                ' different entries.
                Select Case ShowMode
                    ' Empty, so 字符 on a counter shows "0".
                    Case Module1.ShowModeEnum.字符
                    Case Module1.ShowModeEnum.二进制
                        ZFCR = DEC_to_BIN(C(Addr).SV)
                    Case Module1.ShowModeEnum.十进制
                        ' Worked example: C(Addr).SV = 3 with DecimalPlaces = 0 passes 3, and with
                        ' DecimalPlaces = 1 it passes 0.3.
                        ZFCR = Format(C(Addr).SV / 10 ^ DecimalPlaces, DecimalPlaces)
                    Case Module1.ShowModeEnum.十六进制
                        ZFCR = Hex(C(Addr).SV)
                End Select
            ' Same handling as CounterSetValue but reads EV.
            Case Module1.Data_Type.CounterElapsedValue
                Select Case ShowMode
                    ' This case is empty like the other timer and counter 字符 cases, so the elapsed
                    ' count also shows "0" in character mode.
                    Case Module1.ShowModeEnum.字符
                    Case Module1.ShowModeEnum.二进制
                        ZFCR = DEC_to_BIN(C(Addr).EV)
                    Case Module1.ShowModeEnum.十进制
                        ' EV uses the same divisor rule: EV = 42 with DecimalPlaces = 1 gives 4.2.
                        ZFCR = Format(C(Addr).EV / 10 ^ DecimalPlaces, DecimalPlaces)
                    Case Module1.ShowModeEnum.十六进制
                        ZFCR = Hex(C(Addr).EV)
                End Select
            ' From here on ShowMode and DtType are ignored. Each source is always formatted as a
            ' number, and none of these values is divided by 10 ^ DecimalPlaces.
            Case Module1.Data_Type.EncoderPos
                ' Addr is used unchanged as the Encoder index. The arguments 1 and 1.0 are passed
                ' as they stand.
                ZFCR = Format(Wmx_ControlerBase.Card.Encoder(Addr)(1, 1.0), DecimalPlaces)
            ' Axis values take the axis index from Addr Mod 100, so only the last two decimal
            ' digits of Addr count. Example: Addr = 105 and Addr = 5 both read Axis(5).
            Case Module1.Data_Type.Axis_Position
                ' VB's Mod keeps the sign of the dividend, so a negative Addr such as -3 gives
                ' index -3 rather than 97. Addr must be non-negative for the index to land in 0 to
                ' 99.
                ZFCR = Format(Wmx_ControlerBase.Card.Axis(Addr Mod 100).Position, DecimalPlaces)
            ' Same Mod 100 indexing as Axis_Position. This branch reads EncoderPos instead of
            ' Position.
            Case Module1.Data_Type.Axis_Encoder
                ' Example: Addr = 1203 gives 1203 Mod 100 = 3, so Axis(3).EncoderPos is read,
                ' exactly as Addr = 3 would read it.
                ZFCR = Format(Wmx_ControlerBase.Card.Axis(Addr Mod 100).EncoderPos, DecimalPlaces)
            ' Same Mod 100 indexing. This branch reads Current_Speed.
            Case Module1.Data_Type.Axis_Current_Speed
                ' Each call reads Current_Speed afresh through Card.Axis. This method keeps no
                ' copy between calls, so the text reflects the value at the moment of the call.
                ZFCR = Format(Wmx_ControlerBase.Card.Axis(Addr Mod 100).Current_Speed, DecimalPlaces)
            ' MaxMin entries are 8-byte doubles laid out back to back from SaveBase.MaxMin_No.
            ' Entry Addr starts at MaxMin_No + Addr * 8, so Addr = 3 reads at MaxMin_No + 24.
            Case Module1.Data_Type.MaxMin
                ' Addr is multiplied before the addition, so consecutive entries sit 8 apart: Addr
                ' = 0 reads at MaxMin_No itself and Addr = 1 at MaxMin_No + 8. A negative Addr
                ' addresses a position before MaxMin_No.
                ZFCR = Format(SaveBase.ReadDouble(SaveBase.MaxMin_No + Addr * 8), DecimalPlaces)

        End Select
        ' The loop below only appends to S, so clearing it first makes the rebuilt text consist of
        ' exactly the characters of ZFCR, one per position.
        S = ""

        ' The '#' step runs for every branch, including 字符 text. A '#' character stored in
        ' controller memory therefore also displays as a space.
        If ZFCR.Contains("#") Then
            ' Each '#' is swapped for exactly one space, so the text keeps its length and column
            ' alignment. Example: "##12.5" becomes "  12.5".
            For i As Integer = 0 To ZFCR.Length - 1
                ' Substring(i, 1) takes the single character at position i, and the bound
                ' ZFCR.Length - 1 keeps i inside the string. Example: "1#2" visits "1", "#", "2"
                ' and builds "1 2".
                If ZFCR.Substring(i, 1) = "#" Then
                    ' Each '#' becomes one space with no trimming. Leading or trailing '#'
                    ' therefore become leading or trailing spaces, and "#" alone becomes " ".
                    S = S + " "
                Else
                    ' Every other character is copied in order, so digits, signs, letters and
                    ' decimal points keep their positions.
                    S = S + ZFCR.Substring(i, 1)
                End If
            Next
            ' Only reached when at least one '#' was present. The rebuilt string replaces the
            ' original.
            Result = S
        Else
            ' Text without '#' is returned as produced, with no extra copy.
            Result = ZFCR
        End If
        ' Returns by assigning to the function name. Execution simply runs to End Function, with
        ' no early exit anywhere above.
        DataShowText = Result
    End Function
End Class
End Namespace
