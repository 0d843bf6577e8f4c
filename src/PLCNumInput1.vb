Imports System.Management
Imports System.Windows.Forms
Imports AdvancedMotionApi_CLRLib
Imports EcApi_CLRLib
Imports halcondotnet
Imports KT_Viewer
Imports Kintai.App
Imports Kintai.Core
Imports Kintai.Logging
Imports Kintai.QuintinVision
Imports Kintai.Repository
Imports Kintai.VisionCore
Imports LogApi_CLRLib

Namespace PLCAP
Partial Public Class PLCNumInput1
    Inherits NumericUpDown
    ''' <summary>
    ''' Runs on every ValueChanged of the box, whether the operator typed, pressed an arrow or code
    ''' set Value. Data_Type picks the register area, MyDtType picks the field inside a word, and
    ''' Addr indexes the area. Every area keeps the same three rules. With MyMaxDifferent at zero
    ''' any entry is written. Otherwise a change larger than Abs(MyMaxDifferent), in entered units,
    ''' is refused and the box is reset from the register. A log line is added only when old and new
    ''' differ, and always before the write, so it can still read the old value.
    ''' </summary>
    Private Sub PLCNumericUpDown_ValueChanged(sender As Object, e As EventArgs)
        ' While MyChange is True the handler does nothing, so code that sets Value under that flag
        ' only updates the display. There is no register write, no step check and no log line.
        If MyChange = False Then
            ' The outer Select picks the register area from MyType. It has no Case Else, so a
            ' MyType that matches none of the cases below leaves the register, the log and the box
            ' untouched, and the operator's entry simply stays shown. Every branch reads the same
            ' instance members Addr, DecimalPlaces, MyMaxDifferent and Value at the moment of the
            ' event, so changing any of them between two ValueChanged events changes where and how
            ' the next write lands.
            Select Case MyType
                ' InputWord goes through PlcController.WX(Addr) for every field type. On the
                ' accept path the indexer is called up to three times before the write: once in
                ' the step test, once in the log comparison and once to format the old value.
                ' Nothing here keeps the reading in a local, unlike the MaxMin branch at the end,
                ' which reads once into valueTmp and reuses it.
                Case Data_Type.InputWord
                    ' MyDtType picks the field inside the word. This inner Select has no Case
                    ' Else, so a field type outside the eight listed writes nothing, logs nothing
                    ' and does not reset the box; the entry stays shown although the register was
                    ' never touched. The same inner Select, with the same eight cases in the same
                    ' order, repeats in every word area down to LinkRegisterWord.
                    Select Case MyDtType
                        ' U, S, D, L, ULng and Lng multiply by 10 ^ DecimalPlaces on the way in
                        ' and divide by it on the way out, while F and DF pass Value through
                        ' unchanged. With DecimalPlaces 2 the same entry of 12.34 therefore
                        ' reaches U as 1234 but would reach F as 12.34, so switching MyDtType
                        ' between these two groups changes what number lands in the register.
                        Case DT_Type.U
                            ' Zero switches the step limit off, so the entry is written whatever
                            ' the register held before. A nonzero MyMaxDifferent, of either sign,
                            ' turns the limit on.
                            If MyMaxDifferent = 0 Then
                                ' The comparison uses the scaled number, so with DecimalPlaces 2
                                ' an entry of 12.34 is compared with 1234 in the register. An
                                ' unchanged value is written again but adds no log line.
                                If PlcController.WX(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                    ' The old value is read here, ahead of the write below. If
                                    ' this line moved after the write, old and new in the log line
                                    ' would be the same number. The old value is divided back by
                                    ' 10 ^ DecimalPlaces, so both numbers in the line are in the
                                    ' units the operator sees: 1234 with two places is logged as
                                    ' 12.34.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' Value is Decimal and 10 ^ DecimalPlaces is Double, so the number
                                ' handed to the field is a Double. With DecimalPlaces 0 the entry
                                ' goes in as typed; with 3 places, 1.5 goes in as 1500. Keep
                                ' Minimum and Maximum, times this factor, within what the field
                                ' holds. This handler writes the product with no range check of
                                ' its own.
                                PlcController.WX(Addr).U = Value * 10 ^ DecimalPlaces
                            Else
                                ' The step is checked in entered units, not in register counts.
                                ' Take DecimalPlaces 1 and MyMaxDifferent 10: register 1500 reads
                                ' as 150.0. An entry of 160.0 differs by exactly 10 and is
                                ' accepted, because the test is <=; 160.1 is refused. Abs makes a
                                ' negative MyMaxDifferent act the same as its positive size.
                                If Math.Abs(PlcController.WX(Addr).U / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    ' Inside an accepted step the log is still skipped when the
                                    ' scaled entry equals the register, for example when the
                                    ' nested call after a reset writes back the value already
                                    ' held.
                                    If PlcController.WX(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                        ' The line is joined in a fixed order: LoginName, the text
                                        ' for id 45454, the control's Name, the text for id 20120,
                                        ' ShowText, the text for the area's id, Addr, the text for
                                        ' id 20120 again, the old reading, the text for id 31950
                                        ' and the new Value. Ids 45454, 20120 and 31950 appear in
                                        ' every area; only the id after ShowText changes, so a
                                        ' change to the layout has to be copied into every AddLog
                                        ' call.
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' Reached only after the step test has passed, so a refused
                                    ' entry never gets to the register.
                                    PlcController.WX(Addr).U = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Putting the register's reading back into Value raises
                                    ' ValueChanged again before this call returns, because the
                                    ' NumericUpDown setter fires the event for any new value. That
                                    ' nested call finds a difference near zero, takes the accept
                                    ' path and writes the register with its own reading. No log
                                    ' line is added there while old and new compare equal. The
                                    ' reading, divided back, must lie between Minimum and Maximum,
                                    ' or the setter throws ArgumentOutOfRangeException from inside
                                    ' this handler.
                                    Value = PlcController.WX(Addr).U / 10 ^ DecimalPlaces
                                End If
                            End If
                        ' Same scaling and step rules as the U case, on the S field. A negative
                        ' entry of -2.5 with one decimal place goes in as -25. The step test takes
                        ' the absolute difference, so a move from -2.5 to 2.5 counts as 5.0 and
                        ' needs MyMaxDifferent of at least 5.
                        Case DT_Type.S
                            ' With the limit off, S accepts any entry the box allows. Entering
                            ' -0.7 with one decimal place writes -7; if S held 3 before, the log
                            ' line shows 0.3 as the old value and -0.7 as the new one.
                            If MyMaxDifferent = 0 Then
                                ' The entry is scaled before the comparison, so S at -7 and an
                                ' entry of -0.7 with one place count as equal and no log line is
                                ' added. The write below still runs in that case.
                                If PlcController.WX(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                    ' The old S reading is divided back for the log, so a stored
                                    ' -25 with one place appears as -2.5, in the same form as the
                                    ' new value formatted beside it.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' The sign goes through the scaling unchanged: -2.5 times 10 is
                                ' -25. Nothing in this handler checks the sign or the size of the
                                ' product before the write, so what the S field does with a number
                                ' it cannot hold is decided by that field's setter.
                                PlcController.WX(Addr).S = Value * 10 ^ DecimalPlaces
                            Else
                                ' Both sides are in entered units. With S at -25 and DecimalPlaces
                                ' 1 the left term is -2.5, so an entry of -1.0 gives a difference
                                ' of 1.5.
                                If Math.Abs(PlcController.WX(Addr).S / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    ' Inside an accepted step the log is skipped when S already
                                    ' holds the scaled entry. An accepted entry of -1.0 against S
                                    ' at -10 with one place compares -10 with -10 and adds no
                                    ' line.
                                    If PlcController.WX(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                        ' Old and new are both logged in entered units. With S at
                                        ' -25, an entry of -1.0 and one decimal place, the line
                                        ' shows -2.5 as old and -1.0 as new.
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' This write comes after AddLog in the same branch, so if
                                    ' AddLog throws, the register is never changed and the
                                    ' exception leaves the handler with S still holding its old
                                    ' value.
                                    PlcController.WX(Addr).S = Value * 10 ^ DecimalPlaces
                                Else
                                    ' The S reading divided back gives a signed value for the box.
                                    ' A Minimum above that value makes this reset throw, as
                                    ' described for the U case.
                                    Value = PlcController.WX(Addr).S / 10 ^ DecimalPlaces
                                End If
                            End If
                        ' D follows the U rules. With DecimalPlaces 3, an entry of 12345.678 is
                        ' written as 12345678, and the log divides the old reading by 1000 so it
                        ' shows in the same form.
                        Case DT_Type.D
                            ' With the limit off the D entry is written at once. With
                            ' DecimalPlaces 3 an entry of 0.005 reaches D as 5, and an entry of 0
                            ' reaches it as 0.
                            If MyMaxDifferent = 0 Then
                                ' The scaled entry is what gets compared: D holding 12345678 and
                                ' an entry of 12345.678 with three places are equal, so the log
                                ' line is skipped and only the write runs.
                                If PlcController.WX(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                    ' With DecimalPlaces 0 the division is by 1, so the log shows
                                    ' the raw D reading and the entry exactly as typed, both
                                    ' formatted with no places.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' The product Value * 10 ^ DecimalPlaces is handed to D as it
                                ' comes out of the multiplication. Rounding or narrowing of that
                                ' product, if any, happens in the assignment to the field, not in
                                ' this handler.
                                PlcController.WX(Addr).D = Value * 10 ^ DecimalPlaces
                            Else
                                ' For D the step is still in entered units. With three places and
                                ' MyMaxDifferent 0.5, a move from 12.000 to 12.500 is accepted and
                                ' 12.501 is refused.
                                If Math.Abs(PlcController.WX(Addr).D / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    ' The step test has already passed, so here equality alone
                                    ' decides the log. Writing 12.000 back over a D of 12000 with
                                    ' three places is a step of zero and adds no line.
                                    If PlcController.WX(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                        ' With three places an old D of 12000 is logged as 12.000
                                        ' beside the new 12.500, both formatted to three places.
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' D receives the entry times 1000 with three places, so 12.500
                                    ' becomes 12500.
                                    PlcController.WX(Addr).D = Value * 10 ^ DecimalPlaces
                                Else
                                    ' A refused D entry brings the box back to the D reading
                                    ' divided by 10 ^ DecimalPlaces. With D at 12000 and three
                                    ' places the box shows 12.000 again, and the nested
                                    ' ValueChanged that this assignment raises stores 12000 in D
                                    ' once more.
                                    Value = PlcController.WX(Addr).D / 10 ^ DecimalPlaces
                                End If
                            End If
                        ' L follows the U rules: scaled on write, divided back for the log, the
                        ' step test and a reset.
                        Case DT_Type.L
                            ' L with the limit off: any entry between Minimum and Maximum goes
                            ' through. With DecimalPlaces 1, an entry of 99.9 is written as 999.
                            If MyMaxDifferent = 0 Then
                                ' Scaled compare for L. L at 999 equals 99.9 with one place, so
                                ' entering 99.9 again leaves no log line, though the write below
                                ' still happens.
                                If PlcController.WX(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                    ' The old L reading appears divided by 10 ^ DecimalPlaces, so
                                    ' 999 with one place shows as 99.9 in the line.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' With DecimalPlaces 0 the factor is 1, so L gets the entry
                                ' itself, still passed as the result of the multiplication rather
                                ' than as the Decimal Value.
                                PlcController.WX(Addr).L = Value * 10 ^ DecimalPlaces
                            Else
                                ' The division turns the L reading into entered units before the
                                ' subtraction, so MyMaxDifferent never needs to be given in
                                ' register counts.
                                If Math.Abs(PlcController.WX(Addr).L / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    ' After an accepted L step from 99.9 to 100.4 with one place,
                                    ' L at 999 differs from the scaled 1004, so a line is added
                                    ' before the write.
                                    If PlcController.WX(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                        ' The old L value in this line is read before the write
                                        ' just below, so it still shows 99.9 when the new value is
                                        ' 100.4.
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' The accepted L entry is written scaled: 100.4 with one place
                                    ' becomes 1004.
                                    PlcController.WX(Addr).L = Value * 10 ^ DecimalPlaces
                                Else
                                    ' On a refused L change the box is given L / 10 ^
                                    ' DecimalPlaces. With L at 999 and one place that is 99.9,
                                    ' which must lie between Minimum and Maximum or the setter
                                    ' throws before the handler finishes.
                                    Value = PlcController.WX(Addr).L / 10 ^ DecimalPlaces
                                End If
                            End If
                        ' F is not scaled. It is compared and written with Value as entered, and
                        ' DecimalPlaces only sets the places passed to Module1.Format in the log
                        ' line. MyMaxDifferent is therefore in the same units as the stored F.
                        Case DT_Type.F
                            ' F keeps the same zero rule as the scaled fields: with MyMaxDifferent
                            ' 0 every entry is written, here as Value itself with no factor.
                            If MyMaxDifferent = 0 Then
                                ' No factor on either side: with DecimalPlaces 2, F at 3.14 and an
                                ' entry of 3.14 compare equal, so the log line is skipped.
                                If PlcController.WX(Addr).F <> Value Then
                                    ' The old F value is logged as read, with no division, because
                                    ' it was never scaled on the way in.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' Value, a Decimal, is handed to F without multiplying by 10 ^
                                ' DecimalPlaces. The same holds for DF in every area.
                                PlcController.WX(Addr).F = Value
                            Else
                                ' Compared without scaling. With F at 2.0 and MyMaxDifferent 0.5,
                                ' an entry of 2.5 is accepted and 2.6 is refused, and the box goes
                                ' back to 2.0.
                                If Math.Abs(PlcController.WX(Addr).F - Value) <= Math.Abs(MyMaxDifferent) Then
                                    ' The log check after an accepted F step compares F with Value
                                    ' directly, so writing back the number F already holds, as the
                                    ' nested call after a reset does, adds no line.
                                    If PlcController.WX(Addr).F <> Value Then
                                        ' Both the old F and the new Value go to Module1.Format
                                        ' with DecimalPlaces, which is the only place
                                        ' DecimalPlaces has any effect in the F branch.
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' F receives Value as entered, exactly as in the zero-limit
                                    ' branch above; the only difference between the two branches
                                    ' is the step test that guards this line.
                                    PlcController.WX(Addr).F = Value
                                Else
                                    ' On refusal the unscaled F reading goes straight back into
                                    ' the box. The nested ValueChanged then sees no step to check
                                    ' against.
                                    Value = PlcController.WX(Addr).F
                                End If
                            End If
                        ' DF follows the F rules: no scaling on write, compare, log or reset.
                        ' DecimalPlaces only sets the places shown in the log line.
                        Case DT_Type.DF
                            ' DF with the limit off writes every entry without scaling and logs
                            ' only when the stored DF and the entry differ.
                            If MyMaxDifferent = 0 Then
                                ' DF and Value are compared as they are: 0.250 against 0.250 adds
                                ' no line whatever DecimalPlaces is set to.
                                If PlcController.WX(Addr).DF <> Value Then
                                    ' The DF reading is logged without division and formatted to
                                    ' DecimalPlaces places, so a DecimalPlaces lower than the
                                    ' stored precision shortens only what the log shows.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' No multiplication on the DF write: with DecimalPlaces 3, an
                                ' entry of 0.260 is stored as 0.260 and not as 260.
                                PlcController.WX(Addr).DF = Value
                            Else
                                ' The DF reading and the entry are compared directly. With
                                ' MyMaxDifferent 0.01, moving from 0.250 to 0.260 is accepted and
                                ' 0.261 is refused.
                                If Math.Abs(PlcController.WX(Addr).DF - Value) <= Math.Abs(MyMaxDifferent) Then
                                    ' After an accepted DF step the log is still skipped for an
                                    ' unchanged value, so a refusal followed by its nested
                                    ' write-back leaves no DF line at all.
                                    If PlcController.WX(Addr).DF <> Value Then
                                        ' The old DF value in this line is read before the write
                                        ' below and logged unscaled, the same way as in the
                                        ' zero-limit branch.
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' Reached only after the unscaled step test has passed, so a
                                    ' refused DF entry never reaches the register.
                                    PlcController.WX(Addr).DF = Value
                                Else
                                    ' The DF reading goes back into the box unchanged. It must fit
                                    ' Minimum and Maximum, the same as a scaled reading.
                                    Value = PlcController.WX(Addr).DF
                                End If
                            End If
                        ' ULng is scaled like U. With DecimalPlaces 2, a Maximum of 500.00 in the
                        ' box means up to 50000 can be written here, and a Minimum below zero lets
                        ' the box offer values that are negative before scaling.
                        Case DT_Type.ULng
                            ' ULng with the limit off writes the scaled entry on every
                            ' ValueChanged, whether or not it differs from what ULng holds.
                            If MyMaxDifferent = 0 Then
                                ' With two places, ULng at 4200 and an entry of 42.00 compare
                                ' equal, because the entry is multiplied by 100 before the
                                ' comparison.
                                If PlcController.WX(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                    ' The old ULng value is divided by 10 ^ DecimalPlaces for the
                                    ' line, so 4200 with two places is logged as 42.00.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' ULng receives Value times 10 ^ DecimalPlaces; with two places
                                ' 42.50 arrives as 4250. A negative entry, possible when Minimum
                                ' is below zero, reaches the field as a negative product, because
                                ' nothing here checks the sign.
                                PlcController.WX(Addr).ULng = Value * 10 ^ DecimalPlaces
                            Else
                                ' The ULng reading is divided back before the subtraction, so the
                                ' difference is in entered units even though the stored number is
                                ' a whole count.
                                If Math.Abs(PlcController.WX(Addr).ULng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    ' Log only if the accepted entry really changes ULng. With two
                                    ' places, an entry of 42.00 against a stored 4200 passes the
                                    ' step test with a difference of zero and adds no line.
                                    If PlcController.WX(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                        ' Both numbers in this line are in entered units, so a
                                        ' step from 4200 to 4250 with two places is logged as
                                        ' 42.00 to 42.50.
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' The accepted ULng entry is written scaled, after the log
                                    ' line has captured the old reading.
                                    PlcController.WX(Addr).ULng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' On refusal the box takes the ULng reading in entered units.
                                    ' With two places a stored 4200 comes back as 42.00.
                                    Value = PlcController.WX(Addr).ULng / 10 ^ DecimalPlaces
                                End If
                            End If
                        ' Lng follows the U rules with the Lng field.
                        Case DT_Type.Lng
                            ' Lng with the limit off: the scaled entry is written every time and
                            ' logged only when it differs from what Lng held.
                            If MyMaxDifferent = 0 Then
                                ' With DecimalPlaces 1, Lng at -50 and an entry of -5.0 compare
                                ' equal, so the repeat adds no line.
                                If PlcController.WX(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                    ' The old Lng reading is divided back for the log, so -50 with
                                    ' one place appears as -5.0.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' Lng gets the entry times 10 ^ DecimalPlaces; with one place -5.3
                                ' arrives as -53.
                                PlcController.WX(Addr).Lng = Value * 10 ^ DecimalPlaces
                            Else
                                ' The step test for Lng, in entered units. With DecimalPlaces 0
                                ' the units equal the register counts, so MyMaxDifferent 100
                                ' allows at most 100 counts per change.
                                If Math.Abs(PlcController.WX(Addr).Lng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    ' An accepted Lng step logs only a real change. With
                                    ' DecimalPlaces 0 and MyMaxDifferent 100, moving Lng from 500
                                    ' to 600 passes the step test and differs, so a line is added.
                                    If PlcController.WX(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                        ' Old and new appear in entered units; with DecimalPlaces
                                        ' 0 they are the raw counts, 500 and 600.
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(27880) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WX(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' Only an entry within Abs(MyMaxDifferent) of the current Lng
                                    ' reading, in entered units, reaches this write.
                                    PlcController.WX(Addr).Lng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' A refused Lng entry puts the Lng reading, divided back, into
                                    ' the box. With DecimalPlaces 0 and Lng at 500, an entry of
                                    ' 601 under MyMaxDifferent 100 is refused and the box shows
                                    ' 500 again.
                                    Value = PlcController.WX(Addr).Lng / 10 ^ DecimalPlaces
                                End If
                            End If
                    End Select
                ' Each area below repeats the InputWord branch field by field. Only the indexer
                ' and the lookup id placed right after ShowText in the log line change. A change
                ' to the rules has to be made in every copy, including the DataRegister branch,
                ' which alone also shows a message on refusal.
                Case Data_Type.OutputWord
                    ' WY has its own indexer, so a box with MyType OutputWord and Addr 5 never
                    ' touches WX(5), even though the code of the two branches is otherwise the
                    ' same field by field.
                    Select Case MyDtType
                        ' The WY U case uses the same scaling as WX U: with DecimalPlaces 2, an
                        ' entry of 8.25 is stored as 825.
                        Case DT_Type.U
                            ' Zero turns the step check off for WY as well. Any entry between
                            ' Minimum and Maximum goes to WY(Addr).U.
                            If MyMaxDifferent = 0 Then
                                If PlcController.WY(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                    ' This lookup id, passed after ShowText, is what sets the WY
                                    ' lines in the log apart from the WX lines for the same Addr.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WY U receives the scaled entry on every ValueChanged of this
                                ' branch, even when the log comparison above found no change.
                                PlcController.WY(Addr).U = Value * 10 ^ DecimalPlaces
                            Else
                                ' Same step rule as for WX. With DecimalPlaces 1, register 80
                                ' reads as 8.0, and MyMaxDifferent 2 allows entries from 6.0 to
                                ' 10.0.
                                If Math.Abs(PlcController.WY(Addr).U / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WY(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' Written only after the WY step test has passed; with
                                    ' DecimalPlaces 1, MyMaxDifferent 2 and WY at 80, an entry of
                                    ' 9.5 is stored as 95.
                                    PlcController.WY(Addr).U = Value * 10 ^ DecimalPlaces
                                Else
                                    ' The box is reset from WY, not from its own previous value.
                                    ' If the register changed since the box last showed it, the
                                    ' box now shows the newer number.
                                    Value = PlcController.WY(Addr).U / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.S
                            ' The WY S case with the limit off. With DecimalPlaces 2, an entry of
                            ' -1.50 is written as -150.
                            If MyMaxDifferent = 0 Then
                                If PlcController.WY(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WY(Addr).S = Value * 10 ^ DecimalPlaces
                            Else
                                ' Step test for WY S in entered units. With DecimalPlaces 2 and S
                                ' at -150, the reading is -1.50, so MyMaxDifferent 0.5 accepts
                                ' entries from -2.00 to -1.00.
                                If Math.Abs(PlcController.WY(Addr).S / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WY(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WY(Addr).S = Value * 10 ^ DecimalPlaces
                                Else
                                    ' A refused WY S entry resets the box to S / 10 ^
                                    ' DecimalPlaces; S at -150 with two places gives -1.50, so
                                    ' Minimum must be at or below -1.50 for the setter to accept
                                    ' it.
                                    Value = PlcController.WY(Addr).S / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.D
                            If MyMaxDifferent = 0 Then
                                ' WY D compared scaled: with DecimalPlaces 0, D at 4000 and an
                                ' entry of 4000 are equal, so no line is added, but the write
                                ' below still runs.
                                If PlcController.WY(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WY(Addr).D = Value * 10 ^ DecimalPlaces
                            Else
                                ' WY D step test. With DecimalPlaces 0 and MyMaxDifferent 250, D
                                ' at 4000 accepts 3750 to 4250 and refuses 4251.
                                If Math.Abs(PlcController.WY(Addr).D / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WY(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WY(Addr).D = Value * 10 ^ DecimalPlaces
                                Else
                                    ' On a refused WY D entry the box returns to the D reading in
                                    ' entered units; the nested ValueChanged then finds a
                                    ' difference of zero and takes the accept path.
                                    Value = PlcController.WY(Addr).D / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.L
                            If MyMaxDifferent = 0 Then
                                ' WY L scaled comparison: with three places, L at 1500 equals an
                                ' entry of 1.500.
                                If PlcController.WY(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WY(Addr).L = Value * 10 ^ DecimalPlaces
                            Else
                                ' The WY L step is measured in entered units; with three places
                                ' and MyMaxDifferent 0.1, L at 1500 reads as 1.500 and 1.600 is
                                ' the largest accepted entry upward.
                                If Math.Abs(PlcController.WY(Addr).L / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WY(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WY(Addr).L = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WY L; with L at 1500 and three places the box
                                    ' shows 1.500 after a refused entry.
                                    Value = PlcController.WY(Addr).L / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.F
                            If MyMaxDifferent = 0 Then
                                ' F on WY is compared unscaled, so an entry of 3.14 with
                                ' DecimalPlaces 2 is compared with 3.14 and not with 314.
                                If PlcController.WY(Addr).F <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WY F is written with Value as entered, with no factor and no
                                ' conversion in this handler.
                                PlcController.WY(Addr).F = Value
                            Else
                                ' The difference is taken between the F reading and the entry as
                                ' they are. With MyMaxDifferent 1.0 and F at 3.14, entries from
                                ' 2.14 to 4.14 are accepted.
                                If Math.Abs(PlcController.WY(Addr).F - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WY(Addr).F <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WY(Addr).F = Value
                                Else
                                    ' A refused WY F entry brings back the unscaled F reading;
                                    ' with F at 3.14 the box shows 3.14, which must lie between
                                    ' Minimum and Maximum.
                                    Value = PlcController.WY(Addr).F
                                End If
                            End If
                        Case DT_Type.DF
                            If MyMaxDifferent = 0 Then
                                ' WY DF compared without scaling: an entry of 0.5 against DF at
                                ' 0.5 is equal whatever DecimalPlaces says.
                                If PlcController.WY(Addr).DF <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WY(Addr).DF = Value
                            Else
                                ' WY DF step test on unscaled values; with MyMaxDifferent 0.05, DF
                                ' at 0.50 accepts 0.45 to 0.55.
                                If Math.Abs(PlcController.WY(Addr).DF - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WY(Addr).DF <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WY(Addr).DF = Value
                                Else
                                    ' A refused WY DF entry puts the DF reading straight back into
                                    ' the box, unscaled, and the nested call writes that same
                                    ' number to DF.
                                    Value = PlcController.WY(Addr).DF
                                End If
                            End If
                        Case DT_Type.ULng
                            If MyMaxDifferent = 0 Then
                                ' WY ULng compared scaled: with DecimalPlaces 1, ULng at 120
                                ' equals an entry of 12.0.
                                If PlcController.WY(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WY(Addr).ULng = Value * 10 ^ DecimalPlaces
                            Else
                                ' WY ULng step test in entered units; with one place and
                                ' MyMaxDifferent 3, ULng at 120 reads 12.0, so 15.0 is accepted
                                ' and 15.1 is refused.
                                If Math.Abs(PlcController.WY(Addr).ULng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WY(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WY(Addr).ULng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WY ULng; 120 with one place comes back as 12.0.
                                    Value = PlcController.WY(Addr).ULng / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.Lng
                            If MyMaxDifferent = 0 Then
                                ' WY Lng compared scaled: with DecimalPlaces 0, Lng at -3 equals
                                ' an entry of -3.
                                If PlcController.WY(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WY(Addr).Lng = Value * 10 ^ DecimalPlaces
                            Else
                                ' WY Lng step test; with DecimalPlaces 0 and MyMaxDifferent 5, Lng
                                ' at -3 accepts -8 to 2.
                                If Math.Abs(PlcController.WY(Addr).Lng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WY(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28000) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WY(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WY(Addr).Lng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' On refusal the box takes the WY Lng reading; with
                                    ' DecimalPlaces 0 that is the raw count.
                                    Value = PlcController.WY(Addr).Lng / 10 ^ DecimalPlaces
                                End If
                            End If
                    End Select
                ' InternalRelayWord repeats the same rules on WR. Only the lookup id after
                ' ShowText tells these log lines apart from the other areas.
                Case Data_Type.InternalRelayWord
                    ' WR has its own indexer; a box with MyType InternalRelayWord and Addr 7 reads
                    ' and writes WR(7) only, and its log line carries id 28010 after ShowText.
                    Select Case MyDtType
                        Case DT_Type.U
                            ' WR U with the limit off: any entry is scaled and written, and a line
                            ' is added only if the scaled entry differs from WR.
                            If MyMaxDifferent = 0 Then
                                If PlcController.WR(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                    ' The old WR value is read for the log before the write below
                                    ' replaces it.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WR U receives the scaled entry; with DecimalPlaces 2, an entry
                                ' of 10.05 becomes 1005.
                                PlcController.WR(Addr).U = Value * 10 ^ DecimalPlaces
                            Else
                                ' Step test for WR in entered units. With DecimalPlaces 2 and
                                ' MyMaxDifferent 0.05, register 1000 reads as 10.00, so 10.05 is
                                ' accepted and 10.06 is refused.
                                If Math.Abs(PlcController.WR(Addr).U / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WR(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' The accepted WR U entry is written only after the step test
                                    ' and the optional log line.
                                    PlcController.WR(Addr).U = Value * 10 ^ DecimalPlaces
                                Else
                                    ' On refusal no log line is added and nothing is written,
                                    ' apart from the write-back of the same reading by the nested
                                    ' ValueChanged call.
                                    Value = PlcController.WR(Addr).U / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.S
                            If MyMaxDifferent = 0 Then
                                ' WR S with the limit off, scaled comparison: with DecimalPlaces
                                ' 1, S at -12 equals an entry of -1.2.
                                If PlcController.WR(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WR(Addr).S = Value * 10 ^ DecimalPlaces
                            Else
                                ' WR S step test; with DecimalPlaces 1 and MyMaxDifferent 0.5, S
                                ' at -12 reads -1.2, so -1.7 to -0.7 is accepted.
                                If Math.Abs(PlcController.WR(Addr).S / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WR(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WR(Addr).S = Value * 10 ^ DecimalPlaces
                                Else
                                    ' A refused WR S entry resets the box to the S reading in
                                    ' entered units, -1.2 in the example above.
                                    Value = PlcController.WR(Addr).S / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.D
                            If MyMaxDifferent = 0 Then
                                ' WR D compared scaled; with DecimalPlaces 2, D at 50000 equals an
                                ' entry of 500.00.
                                If PlcController.WR(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WR(Addr).D = Value * 10 ^ DecimalPlaces
                            Else
                                ' WR D step test; with two places and MyMaxDifferent 10, D at
                                ' 50000 reads 500.00, so 510.00 is accepted and 510.01 is refused.
                                If Math.Abs(PlcController.WR(Addr).D / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WR(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WR(Addr).D = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WR D: 50000 with two places returns as 500.00,
                                    ' which must fit Minimum and Maximum.
                                    Value = PlcController.WR(Addr).D / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.L
                            If MyMaxDifferent = 0 Then
                                ' WR L compared scaled: with DecimalPlaces 0 the entry and the
                                ' register are compared count for count.
                                If PlcController.WR(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WR(Addr).L = Value * 10 ^ DecimalPlaces
                            Else
                                ' WR L step test in entered units; with DecimalPlaces 0 and
                                ' MyMaxDifferent 1, only a change of one count up or down, or
                                ' none, is accepted.
                                If Math.Abs(PlcController.WR(Addr).L / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WR(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WR(Addr).L = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WR L; the box goes back to the L reading and the
                                    ' nested ValueChanged writes it back to WR L.
                                    Value = PlcController.WR(Addr).L / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.F
                            If MyMaxDifferent = 0 Then
                                ' The F field of WR is compared with Value as entered, with no
                                ' factor.
                                If PlcController.WR(Addr).F <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WR F receives Value unscaled; DecimalPlaces has no part in what
                                ' is stored.
                                PlcController.WR(Addr).F = Value
                            Else
                                ' WR F step test without scaling; with MyMaxDifferent 0.25 and F
                                ' at 1.00, entries from 0.75 to 1.25 are accepted.
                                If Math.Abs(PlcController.WR(Addr).F - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WR(Addr).F <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WR(Addr).F = Value
                                Else
                                    ' A refused WR F entry resets the box to the unscaled F
                                    ' reading.
                                    Value = PlcController.WR(Addr).F
                                End If
                            End If
                        Case DT_Type.DF
                            If MyMaxDifferent = 0 Then
                                ' WR DF compared directly; equal values skip the log whatever
                                ' DecimalPlaces is.
                                If PlcController.WR(Addr).DF <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WR(Addr).DF = Value
                            Else
                                ' WR DF step test on unscaled values; with MyMaxDifferent 2 and DF
                                ' at 10, entries from 8 to 12 are accepted.
                                If Math.Abs(PlcController.WR(Addr).DF - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WR(Addr).DF <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WR(Addr).DF = Value
                                Else
                                    ' A refused WR DF entry resets the box to the DF reading
                                    ' unscaled.
                                    Value = PlcController.WR(Addr).DF
                                End If
                            End If
                        Case DT_Type.ULng
                            If MyMaxDifferent = 0 Then
                                ' WR ULng compared scaled: with DecimalPlaces 3, ULng at 2500
                                ' equals an entry of 2.500.
                                If PlcController.WR(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WR(Addr).ULng = Value * 10 ^ DecimalPlaces
                            Else
                                ' WR ULng step test; with three places and MyMaxDifferent 0.5,
                                ' ULng at 2500 reads 2.500, so 3.000 is accepted and 3.001 is
                                ' refused.
                                If Math.Abs(PlcController.WR(Addr).ULng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WR(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WR(Addr).ULng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WR ULng: 2500 with three places comes back as
                                    ' 2.500.
                                    Value = PlcController.WR(Addr).ULng / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.Lng
                            If MyMaxDifferent = 0 Then
                                ' WR Lng compared scaled, with the entry multiplied by 10 ^
                                ' DecimalPlaces first.
                                If PlcController.WR(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WR(Addr).Lng = Value * 10 ^ DecimalPlaces
                            Else
                                ' WR Lng step test in entered units; with DecimalPlaces 1 and
                                ' MyMaxDifferent 0.3, Lng at 40 reads 4.0, so 4.3 is accepted and
                                ' 4.4 is refused.
                                If Math.Abs(PlcController.WR(Addr).Lng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WR(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28010) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WR(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WR(Addr).Lng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WR Lng: 40 with one place comes back as 4.0.
                                    Value = PlcController.WR(Addr).Lng / 10 ^ DecimalPlaces
                                End If
                            End If
                    End Select

                ' HoldingRegisterWord repeats the same rules on WHR, with its own lookup id after
                ' ShowText.
                Case Data_Type.HoldingRegisterWord
                    ' WHR has its own indexer; a box with MyType HoldingRegisterWord changes
                    ' WHR(Addr) only, and its log lines carry id 45096 after ShowText.
                    Select Case MyDtType
                        Case DT_Type.U
                            If MyMaxDifferent = 0 Then
                                ' With MyMaxDifferent zero this branch writes on every
                                ' ValueChanged, even when the scaled entry already equals WHR.
                                ' Only the log depends on the comparison.
                                If PlcController.WHR(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WHR U receives the scaled entry; with DecimalPlaces 0 an entry
                                ' of 250 is stored as 250.
                                PlcController.WHR(Addr).U = Value * 10 ^ DecimalPlaces
                            Else
                                ' With DecimalPlaces 0 the step is counted in whole register
                                ' units: from 250, MyMaxDifferent 20 allows 230 to 270.
                                If Math.Abs(PlcController.WHR(Addr).U / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WHR(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' Written only after the WHR step test; with DecimalPlaces 0
                                    ' and MyMaxDifferent 20, a move from 250 to 270 is stored as
                                    ' 270.
                                    PlcController.WHR(Addr).U = Value * 10 ^ DecimalPlaces
                                Else
                                    ' The WHR reading divided back must fit Minimum and Maximum,
                                    ' or the reset throws.
                                    Value = PlcController.WHR(Addr).U / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.S
                            If MyMaxDifferent = 0 Then
                                ' WHR S compared scaled: with DecimalPlaces 1, S at -300 equals an
                                ' entry of -30.0.
                                If PlcController.WHR(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WHR(Addr).S = Value * 10 ^ DecimalPlaces
                            Else
                                ' WHR S step test; with one place and MyMaxDifferent 1.5, S at
                                ' -300 reads -30.0, so -31.5 to -28.5 is accepted.
                                If Math.Abs(PlcController.WHR(Addr).S / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WHR(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WHR(Addr).S = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WHR S: -300 with one place comes back as -30.0.
                                    Value = PlcController.WHR(Addr).S / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.D
                            If MyMaxDifferent = 0 Then
                                ' WHR D compared scaled; with two places D at 1 equals an entry of
                                ' 0.01.
                                If PlcController.WHR(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WHR(Addr).D = Value * 10 ^ DecimalPlaces
                            Else
                                ' WHR D step test; with two places and MyMaxDifferent 0.05, D at 1
                                ' reads 0.01, so 0.06 is accepted and 0.07 is refused.
                                If Math.Abs(PlcController.WHR(Addr).D / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WHR(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WHR(Addr).D = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WHR D; the box shows the D reading in entered
                                    ' units.
                                    Value = PlcController.WHR(Addr).D / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.L
                            If MyMaxDifferent = 0 Then
                                ' WHR L compared scaled before the log decision.
                                If PlcController.WHR(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WHR(Addr).L = Value * 10 ^ DecimalPlaces
                            Else
                                ' WHR L step test in entered units, the same test as in every
                                ' scaled field.
                                If Math.Abs(PlcController.WHR(Addr).L / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WHR(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WHR(Addr).L = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WHR L; the reading divided back must fit Minimum
                                    ' and Maximum.
                                    Value = PlcController.WHR(Addr).L / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.F
                            If MyMaxDifferent = 0 Then
                                ' F on WHR is compared without the factor.
                                If PlcController.WHR(Addr).F <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WHR F receives Value unscaled.
                                PlcController.WHR(Addr).F = Value
                            Else
                                ' WHR F step test without scaling; with MyMaxDifferent 0.1 and F
                                ' at 0.5, entries from 0.4 to 0.6 are accepted.
                                If Math.Abs(PlcController.WHR(Addr).F - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WHR(Addr).F <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WHR(Addr).F = Value
                                Else
                                    ' A refused WHR F entry resets the box to the unscaled F
                                    ' reading.
                                    Value = PlcController.WHR(Addr).F
                                End If
                            End If
                        Case DT_Type.DF
                            If MyMaxDifferent = 0 Then
                                If PlcController.WHR(Addr).DF <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WHR DF receives Value unscaled.
                                PlcController.WHR(Addr).DF = Value
                            Else
                                ' WHR DF step test without scaling; a negative MyMaxDifferent of
                                ' -0.1 acts as 0.1 because of Abs.
                                If Math.Abs(PlcController.WHR(Addr).DF - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WHR(Addr).DF <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WHR(Addr).DF = Value
                                Else
                                    ' A refused WHR DF entry resets the box to the unscaled DF
                                    ' reading.
                                    Value = PlcController.WHR(Addr).DF
                                End If
                            End If
                        Case DT_Type.ULng
                            If MyMaxDifferent = 0 Then
                                ' WHR ULng compared scaled; with DecimalPlaces 0, ULng at 65
                                ' equals an entry of 65.
                                If PlcController.WHR(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WHR(Addr).ULng = Value * 10 ^ DecimalPlaces
                            Else
                                ' WHR ULng step test; with DecimalPlaces 0 and MyMaxDifferent 10,
                                ' ULng at 65 accepts 55 to 75.
                                If Math.Abs(PlcController.WHR(Addr).ULng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WHR(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WHR(Addr).ULng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WHR ULng; with DecimalPlaces 0 the box shows the
                                    ' raw reading.
                                    Value = PlcController.WHR(Addr).ULng / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.Lng
                            If MyMaxDifferent = 0 Then
                                ' WHR Lng compared scaled before the log decision.
                                If PlcController.WHR(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WHR(Addr).Lng = Value * 10 ^ DecimalPlaces
                            Else
                                ' WHR Lng step test in entered units.
                                If Math.Abs(PlcController.WHR(Addr).Lng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WHR(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45096) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WHR(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WHR(Addr).Lng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WHR Lng; the nested ValueChanged writes the same
                                    ' reading back.
                                    Value = PlcController.WHR(Addr).Lng / 10 ^ DecimalPlaces
                                End If
                            End If
                    End Select
                ' SystemWord repeats the same rules on WS, with its own lookup id after ShowText.
                Case Data_Type.SystemWord
                    ' WS has its own indexer; log lines from this area carry id 28020 after
                    ' ShowText.
                    Select Case MyDtType
                        Case DT_Type.U
                            If MyMaxDifferent = 0 Then
                                If PlcController.WS(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                    ' Old WS value in entered units: 75 with one decimal place is
                                    ' logged as 7.5.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WS U receives the scaled entry; with one place 7.5 becomes 75.
                                PlcController.WS(Addr).U = Value * 10 ^ DecimalPlaces
                            Else
                                ' The step test for WS works on the same terms as every other
                                ' scaled area: the reading is divided by 10 ^ DecimalPlaces before
                                ' the absolute difference.
                                If Math.Abs(PlcController.WS(Addr).U / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WS(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' Written only after the WS step test; with one place and
                                    ' MyMaxDifferent 0.5, a move from 7.5 to 8.0 is stored as 80.
                                    PlcController.WS(Addr).U = Value * 10 ^ DecimalPlaces
                                Else
                                    ' After the reset the box shows the WS reading. The nested
                                    ' ValueChanged writes that same number back.
                                    Value = PlcController.WS(Addr).U / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.S
                            If MyMaxDifferent = 0 Then
                                ' WS S compared scaled: with two places, S at -5 equals an entry
                                ' of -0.05.
                                If PlcController.WS(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WS(Addr).S = Value * 10 ^ DecimalPlaces
                            Else
                                ' WS S step test; with two places and MyMaxDifferent 0.1, S at -5
                                ' reads -0.05, so -0.15 to 0.05 is accepted.
                                If Math.Abs(PlcController.WS(Addr).S / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WS(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WS(Addr).S = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WS S; -5 with two places comes back as -0.05.
                                    Value = PlcController.WS(Addr).S / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.D
                            If MyMaxDifferent = 0 Then
                                ' WS D compared scaled before the log decision.
                                If PlcController.WS(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WS(Addr).D = Value * 10 ^ DecimalPlaces
                            Else
                                ' WS D step test in entered units; with DecimalPlaces 0,
                                ' MyMaxDifferent 1000 and D at 20000, entries from 19000 to 21000
                                ' are accepted.
                                If Math.Abs(PlcController.WS(Addr).D / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WS(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WS(Addr).D = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WS D; with DecimalPlaces 0 the box shows the raw D
                                    ' reading.
                                    Value = PlcController.WS(Addr).D / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.L
                            If MyMaxDifferent = 0 Then
                                ' WS L compared scaled before the log decision.
                                If PlcController.WS(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WS(Addr).L = Value * 10 ^ DecimalPlaces
                            Else
                                ' WS L step test in entered units.
                                If Math.Abs(PlcController.WS(Addr).L / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WS(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WS(Addr).L = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WS L from the L reading divided back.
                                    Value = PlcController.WS(Addr).L / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.F
                            If MyMaxDifferent = 0 Then
                                If PlcController.WS(Addr).F <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WS F receives Value unscaled.
                                PlcController.WS(Addr).F = Value
                            Else
                                ' WS F step test without scaling; with MyMaxDifferent 5 and F at
                                ' 20, entries from 15 to 25 are accepted.
                                If Math.Abs(PlcController.WS(Addr).F - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WS(Addr).F <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WS(Addr).F = Value
                                Else
                                    ' A refused WS F entry resets the box to the unscaled F
                                    ' reading.
                                    Value = PlcController.WS(Addr).F
                                End If
                            End If
                        Case DT_Type.DF
                            If MyMaxDifferent = 0 Then
                                If PlcController.WS(Addr).DF <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WS DF receives Value unscaled.
                                PlcController.WS(Addr).DF = Value
                            Else
                                ' WS DF step test without scaling.
                                If Math.Abs(PlcController.WS(Addr).DF - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WS(Addr).DF <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WS(Addr).DF = Value
                                Else
                                    ' A refused WS DF entry resets the box to the unscaled DF
                                    ' reading.
                                    Value = PlcController.WS(Addr).DF
                                End If
                            End If
                        Case DT_Type.ULng
                            If MyMaxDifferent = 0 Then
                                ' WS ULng compared scaled before the log decision.
                                If PlcController.WS(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WS(Addr).ULng = Value * 10 ^ DecimalPlaces
                            Else
                                ' WS ULng step test in entered units; with one place and
                                ' MyMaxDifferent 2, ULng at 300 reads 30.0, so 32.0 is accepted
                                ' and 32.1 is refused.
                                If Math.Abs(PlcController.WS(Addr).ULng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WS(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WS(Addr).ULng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WS ULng: 300 with one place comes back as 30.0.
                                    Value = PlcController.WS(Addr).ULng / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.Lng
                            If MyMaxDifferent = 0 Then
                                ' WS Lng compared scaled before the log decision.
                                If PlcController.WS(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WS(Addr).Lng = Value * 10 ^ DecimalPlaces
                            Else
                                ' WS Lng step test in entered units.
                                If Math.Abs(PlcController.WS(Addr).Lng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WS(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28020) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WS(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WS(Addr).Lng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WS Lng from the Lng reading divided back.
                                    Value = PlcController.WS(Addr).Lng / 10 ^ DecimalPlaces
                                End If
                            End If
                    End Select
                ' LinkRelayWord repeats the same rules on WL, with its own lookup id after
                ' ShowText.
                Case Data_Type.LinkRelayWord
                    ' WL has its own indexer; log lines from this area carry id 28030 after
                    ' ShowText.
                    Select Case MyDtType
                        Case DT_Type.U
                            If MyMaxDifferent = 0 Then
                                If PlcController.WL(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                    ' The log line is built only when the scaled entry and the WL
                                    ' reading differ, so repeated writes of the same value leave
                                    ' no trace.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WL U receives the scaled entry; with three places 1.200 becomes
                                ' 1200.
                                PlcController.WL(Addr).U = Value * 10 ^ DecimalPlaces
                            Else
                                ' Example for WL with DecimalPlaces 3 and MyMaxDifferent 0.2:
                                ' register 1000 reads as 1.000, so 1.200 is accepted and 1.201 is
                                ' refused.
                                If Math.Abs(PlcController.WL(Addr).U / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WL(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' Written only after the WL step test; 1.200 with three places
                                    ' reaches WL U as 1200.
                                    PlcController.WL(Addr).U = Value * 10 ^ DecimalPlaces
                                Else
                                    ' A refused WL U entry resets the box to 1.000 when WL U holds
                                    ' 1000 with three places.
                                    Value = PlcController.WL(Addr).U / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.S
                            If MyMaxDifferent = 0 Then
                                ' WL S compared scaled: with DecimalPlaces 1, S at -1 equals an
                                ' entry of -0.1.
                                If PlcController.WL(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WL(Addr).S = Value * 10 ^ DecimalPlaces
                            Else
                                ' WL S step test; with one place and MyMaxDifferent 0.2, S at -1
                                ' reads -0.1, so -0.3 to 0.1 is accepted.
                                If Math.Abs(PlcController.WL(Addr).S / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WL(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WL(Addr).S = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WL S: -1 with one place comes back as -0.1.
                                    Value = PlcController.WL(Addr).S / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.D
                            If MyMaxDifferent = 0 Then
                                ' WL D compared scaled before the log decision.
                                If PlcController.WL(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WL(Addr).D = Value * 10 ^ DecimalPlaces
                            Else
                                ' WL D step test in entered units.
                                If Math.Abs(PlcController.WL(Addr).D / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WL(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WL(Addr).D = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WL D from the D reading divided back.
                                    Value = PlcController.WL(Addr).D / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.L
                            If MyMaxDifferent = 0 Then
                                ' WL L compared scaled before the log decision.
                                If PlcController.WL(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WL(Addr).L = Value * 10 ^ DecimalPlaces
                            Else
                                ' WL L step test in entered units; with DecimalPlaces 2 and
                                ' MyMaxDifferent 0.01, only a move of one stored count up or down,
                                ' or none, is accepted.
                                If Math.Abs(PlcController.WL(Addr).L / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WL(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WL(Addr).L = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WL L from the L reading divided back.
                                    Value = PlcController.WL(Addr).L / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.F
                            If MyMaxDifferent = 0 Then
                                If PlcController.WL(Addr).F <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WL F receives Value unscaled.
                                PlcController.WL(Addr).F = Value
                            Else
                                ' WL F step test without scaling.
                                If Math.Abs(PlcController.WL(Addr).F - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WL(Addr).F <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WL(Addr).F = Value
                                Else
                                    ' A refused WL F entry resets the box to the unscaled F
                                    ' reading.
                                    Value = PlcController.WL(Addr).F
                                End If
                            End If
                        Case DT_Type.DF
                            If MyMaxDifferent = 0 Then
                                If PlcController.WL(Addr).DF <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' WL DF receives Value unscaled.
                                PlcController.WL(Addr).DF = Value
                            Else
                                ' WL DF step test without scaling.
                                If Math.Abs(PlcController.WL(Addr).DF - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WL(Addr).DF <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WL(Addr).DF = Value
                                Else
                                    ' A refused WL DF entry resets the box to the unscaled DF
                                    ' reading.
                                    Value = PlcController.WL(Addr).DF
                                End If
                            End If
                        Case DT_Type.ULng
                            If MyMaxDifferent = 0 Then
                                ' WL ULng compared scaled before the log decision.
                                If PlcController.WL(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WL(Addr).ULng = Value * 10 ^ DecimalPlaces
                            Else
                                ' WL ULng step test in entered units.
                                If Math.Abs(PlcController.WL(Addr).ULng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WL(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WL(Addr).ULng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WL ULng from the ULng reading divided back.
                                    Value = PlcController.WL(Addr).ULng / 10 ^ DecimalPlaces
                                End If
                            End If
                        Case DT_Type.Lng
                            If MyMaxDifferent = 0 Then
                                ' WL Lng compared scaled before the log decision.
                                If PlcController.WL(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.WL(Addr).Lng = Value * 10 ^ DecimalPlaces
                            Else
                                ' WL Lng step test in entered units.
                                If Math.Abs(PlcController.WL(Addr).Lng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.WL(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28030) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.WL(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.WL(Addr).Lng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for WL Lng from the Lng reading divided back.
                                    Value = PlcController.WL(Addr).Lng / 10 ^ DecimalPlaces
                                End If
                            End If
                    End Select
                ' DataRegister repeats the same rules on DT. It is the only area that also shows a
                ' modal message after a refused change.
                Case Data_Type.DataRegister
                    ' DT has its own indexer and its log lines carry id 28040 after ShowText. Each
                    ' of the eight refusal branches below resets the box and then calls MsgBox
                    ' with the same text and caption.
                    Select Case MyDtType
                        Case DT_Type.U
                            If MyMaxDifferent = 0 Then
                                If PlcController.DT(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                    ' Old DT value for the log, divided back: 505 with one decimal
                                    ' place appears as 50.5.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' DT U receives the scaled entry; with one place 50.5 becomes 505.
                                PlcController.DT(Addr).U = Value * 10 ^ DecimalPlaces
                            Else
                                ' The DT step test in entered units. With DecimalPlaces 1 and
                                ' MyMaxDifferent 5, register 500 reads as 50.0, so 55.0 is
                                ' accepted and 55.1 is refused, which brings up the message below.
                                If Math.Abs(PlcController.DT(Addr).U / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.DT(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' Written only after the DT step test; with one place and
                                    ' MyMaxDifferent 5, a move from 50.0 to 55.0 is stored as 550.
                                    PlcController.DT(Addr).U = Value * 10 ^ DecimalPlaces
                                Else
                                    ' The box is reset before the message opens, so the operator
                                    ' sees the register value behind the dialog.
                                    Value = PlcController.DT(Addr).U / 10 ^ DecimalPlaces
                                    ' By the time this message opens, the box has already been
                                    ' reset and the nested ValueChanged has already run. The
                                    ' message is modal and holds the UI thread until OK is
                                    ' pressed. Only the DataRegister area shows a message on
                                    ' refusal. The other areas reset the box without one.
                                    MsgBox("廟호橄昑尋릿，헌듐橄昑앎", MsgBoxStyle.OkOnly, "瓊刻")
                                End If
                            End If

                        Case DT_Type.S
                            If MyMaxDifferent = 0 Then
                                ' DT S compared scaled: with one place, S at -40 equals an entry
                                ' of -4.0.
                                If PlcController.DT(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.DT(Addr).S = Value * 10 ^ DecimalPlaces
                            Else
                                ' DT S step test; with one place and MyMaxDifferent 1, S at -40
                                ' reads -4.0, so -5.0 to -3.0 is accepted and anything else brings
                                ' up the message.
                                If Math.Abs(PlcController.DT(Addr).S / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.DT(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.DT(Addr).S = Value * 10 ^ DecimalPlaces
                                Else
                                    ' This reset runs before the message below. If the S reading
                                    ' divided back lies outside Minimum and Maximum, the setter
                                    ' throws here and the message never opens.
                                    Value = PlcController.DT(Addr).S / 10 ^ DecimalPlaces
                                    ' Shown only on a refused S change, never on an accepted one.
                                    ' The reset above has already run.
                                    MsgBox("廟호橄昑尋릿，헌듐橄昑앎", MsgBoxStyle.OkOnly, "瓊刻")
                                End If
                            End If

                        Case DT_Type.D
                            If MyMaxDifferent = 0 Then
                                ' DT D compared scaled before the log decision.
                                If PlcController.DT(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.DT(Addr).D = Value * 10 ^ DecimalPlaces
                            Else
                                ' DT D step test in entered units.
                                If Math.Abs(PlcController.DT(Addr).D / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.DT(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.DT(Addr).D = Value * 10 ^ DecimalPlaces
                                Else
                                    ' The nested ValueChanged raised by this reset finds a
                                    ' difference of zero and takes the accept path, so it shows no
                                    ' second message; only the outer call reaches the MsgBox.
                                    Value = PlcController.DT(Addr).D / 10 ^ DecimalPlaces
                                    ' Same message for D. The nested ValueChanged from the reset
                                    ' has finished before the dialog opens.
                                    MsgBox("廟호橄昑尋릿，헌듐橄昑앎", MsgBoxStyle.OkOnly, "瓊刻")
                                End If
                            End If

                        Case DT_Type.L
                            If MyMaxDifferent = 0 Then
                                ' DT L compared scaled before the log decision.
                                If PlcController.DT(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.DT(Addr).L = Value * 10 ^ DecimalPlaces
                            Else
                                ' DT L step test in entered units.
                                If Math.Abs(PlcController.DT(Addr).L / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.DT(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.DT(Addr).L = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for DT L from the L reading divided back, before the
                                    ' message opens.
                                    Value = PlcController.DT(Addr).L / 10 ^ DecimalPlaces
                                    ' Same message for L, after the box has gone back to the
                                    ' register value.
                                    MsgBox("廟호橄昑尋릿，헌듐橄昑앎", MsgBoxStyle.OkOnly, "瓊刻")
                                End If
                            End If

                        Case DT_Type.F
                            If MyMaxDifferent = 0 Then
                                ' DT F compared with Value unscaled.
                                If PlcController.DT(Addr).F <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.DT(Addr).F = Value
                            Else
                                ' DT F step test without scaling; with MyMaxDifferent 0.5 and F at
                                ' 2.0, an entry of 2.6 is refused and brings up the message.
                                If Math.Abs(PlcController.DT(Addr).F - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.DT(Addr).F <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.DT(Addr).F = Value
                                Else
                                    ' On refusal the F reading goes back unscaled, and then the
                                    ' message opens.
                                    Value = PlcController.DT(Addr).F
                                    ' Same message for F. It blocks further input to the form
                                    ' until it is closed.
                                    MsgBox("廟호橄昑尋릿，헌듐橄昑앎", MsgBoxStyle.OkOnly, "瓊刻")
                                End If
                            End If

                        ' DF in DT follows the F rules, unscaled, and shows the same message on
                        ' refusal.
                        Case DT_Type.DF
                            If MyMaxDifferent = 0 Then
                                If PlcController.DT(Addr).DF <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.DT(Addr).DF = Value
                            Else
                                ' DT DF step test without scaling.
                                If Math.Abs(PlcController.DT(Addr).DF - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.DT(Addr).DF <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.DT(Addr).DF = Value
                                Else
                                    ' A refused DT DF entry resets the box to the DF reading
                                    ' unscaled, then the message opens.
                                    Value = PlcController.DT(Addr).DF
                                    ' Same message for DF, after the unscaled reset.
                                    MsgBox("廟호橄昑尋릿，헌듐橄昑앎", MsgBoxStyle.OkOnly, "瓊刻")
                                End If
                            End If

                        Case DT_Type.ULng
                            If MyMaxDifferent = 0 Then
                                ' DT ULng compared scaled before the log decision.
                                If PlcController.DT(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.DT(Addr).ULng = Value * 10 ^ DecimalPlaces
                            Else
                                ' DT ULng step test in entered units.
                                If Math.Abs(PlcController.DT(Addr).ULng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.DT(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.DT(Addr).ULng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for DT ULng; with two places a stored 900 comes back
                                    ' as 9.00 before the message.
                                    Value = PlcController.DT(Addr).ULng / 10 ^ DecimalPlaces
                                    ' Same message for ULng, after the reset to the scaled-back
                                    ' reading.
                                    MsgBox("廟호橄昑尋릿，헌듐橄昑앎", MsgBoxStyle.OkOnly, "瓊刻")
                                End If
                            End If

                        Case DT_Type.Lng
                            If MyMaxDifferent = 0 Then
                                ' DT Lng compared scaled before the log decision.
                                If PlcController.DT(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.DT(Addr).Lng = Value * 10 ^ DecimalPlaces
                            Else
                                ' DT Lng step test in entered units.
                                If Math.Abs(PlcController.DT(Addr).Lng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.DT(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28040) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.DT(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.DT(Addr).Lng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for DT Lng from the Lng reading divided back, before
                                    ' the message.
                                    Value = PlcController.DT(Addr).Lng / 10 ^ DecimalPlaces
                                    ' Same message for Lng. Every refused DT change shows it, one
                                    ' dialog per refusal.
                                    MsgBox("廟호橄昑尋릿，헌듐橄昑앎", MsgBoxStyle.OkOnly, "瓊刻")
                                End If
                            End If
                    End Select
                ' LinkRegisterWord repeats the same rules on LW, without the message on refusal
                ' that DataRegister shows.
                Case Data_Type.LinkRegisterWord
                    ' LW has its own indexer and its log lines carry id 28050 after ShowText;
                    ' refusals here reset the box without a message.
                    Select Case MyDtType
                        Case DT_Type.U
                            If MyMaxDifferent = 0 Then
                                If PlcController.LW(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                    ' This lookup id after ShowText marks the line as coming from
                                    ' LW. The rest of the line has the same layout as in the other
                                    ' areas.
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' LW U receives the scaled entry; with two places 3.50 becomes
                                ' 350.
                                PlcController.LW(Addr).U = Value * 10 ^ DecimalPlaces
                            Else
                                ' The LW step test uses entered units. With DecimalPlaces 2,
                                ' MyMaxDifferent 1.5 allows the stored number to move by at most
                                ' 150.
                                If Math.Abs(PlcController.LW(Addr).U / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.LW(Addr).U <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).U / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    ' Written only after the LW step test; with two places and
                                    ' MyMaxDifferent 1.5, a move from 3.50 to 5.00 is stored as
                                    ' 500.
                                    PlcController.LW(Addr).U = Value * 10 ^ DecimalPlaces
                                Else
                                    ' The reset from LW shows no message, unlike the DT branch.
                                    Value = PlcController.LW(Addr).U / 10 ^ DecimalPlaces
                                End If
                            End If

                        Case DT_Type.S
                            If MyMaxDifferent = 0 Then
                                ' LW S compared scaled before the log decision.
                                If PlcController.LW(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.LW(Addr).S = Value * 10 ^ DecimalPlaces
                            Else
                                ' LW S step test in entered units.
                                If Math.Abs(PlcController.LW(Addr).S / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.LW(Addr).S <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).S / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.LW(Addr).S = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for LW S from the S reading divided back.
                                    Value = PlcController.LW(Addr).S / 10 ^ DecimalPlaces
                                End If
                            End If

                        Case DT_Type.D
                            If MyMaxDifferent = 0 Then
                                ' LW D compared scaled before the log decision.
                                If PlcController.LW(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.LW(Addr).D = Value * 10 ^ DecimalPlaces
                            Else
                                ' LW D step test in entered units.
                                If Math.Abs(PlcController.LW(Addr).D / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.LW(Addr).D <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).D / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.LW(Addr).D = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for LW D from the D reading divided back.
                                    Value = PlcController.LW(Addr).D / 10 ^ DecimalPlaces
                                End If
                            End If

                        Case DT_Type.L
                            If MyMaxDifferent = 0 Then
                                ' LW L compared scaled before the log decision.
                                If PlcController.LW(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.LW(Addr).L = Value * 10 ^ DecimalPlaces
                            Else
                                ' LW L step test in entered units.
                                If Math.Abs(PlcController.LW(Addr).L / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.LW(Addr).L <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).L / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.LW(Addr).L = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for LW L from the L reading divided back.
                                    Value = PlcController.LW(Addr).L / 10 ^ DecimalPlaces
                                End If
                            End If

                        Case DT_Type.F
                            If MyMaxDifferent = 0 Then
                                ' F on LW is compared as entered. DecimalPlaces only reaches the
                                ' formatting in the log line.
                                If PlcController.LW(Addr).F <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' LW F receives Value unscaled.
                                PlcController.LW(Addr).F = Value
                            Else
                                ' LW F step test without scaling.
                                If Math.Abs(PlcController.LW(Addr).F - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.LW(Addr).F <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).F, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.LW(Addr).F = Value
                                Else
                                    ' A refused LW F entry resets the box to the unscaled F
                                    ' reading.
                                    Value = PlcController.LW(Addr).F
                                End If
                            End If

                        Case DT_Type.DF
                            If MyMaxDifferent = 0 Then
                                If PlcController.LW(Addr).DF <> Value Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                ' LW DF receives Value unscaled.
                                PlcController.LW(Addr).DF = Value
                            Else
                                ' LW DF step test without scaling.
                                If Math.Abs(PlcController.LW(Addr).DF - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.LW(Addr).DF <> Value Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).DF, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.LW(Addr).DF = Value
                                Else
                                    ' A refused LW DF entry resets the box to the unscaled DF
                                    ' reading.
                                    Value = PlcController.LW(Addr).DF
                                End If
                            End If

                        Case DT_Type.ULng
                            If MyMaxDifferent = 0 Then
                                ' LW ULng compared scaled before the log decision.
                                If PlcController.LW(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.LW(Addr).ULng = Value * 10 ^ DecimalPlaces
                            Else
                                ' LW ULng step test in entered units.
                                If Math.Abs(PlcController.LW(Addr).ULng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.LW(Addr).ULng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).ULng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.LW(Addr).ULng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for LW ULng from the ULng reading divided back.
                                    Value = PlcController.LW(Addr).ULng / 10 ^ DecimalPlaces
                                End If
                            End If

                        Case DT_Type.Lng
                            If MyMaxDifferent = 0 Then
                                ' LW Lng compared scaled before the log decision.
                                If PlcController.LW(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                    PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                End If
                                PlcController.LW(Addr).Lng = Value * 10 ^ DecimalPlaces
                            Else
                                ' LW Lng step test in entered units.
                                If Math.Abs(PlcController.LW(Addr).Lng / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                                    If PlcController.LW(Addr).Lng <> Value * 10 ^ DecimalPlaces Then
                                        PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(28050) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.LW(Addr).Lng / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                                    End If
                                    PlcController.LW(Addr).Lng = Value * 10 ^ DecimalPlaces
                                Else
                                    ' Reset for LW Lng from the Lng reading divided back.
                                    Value = PlcController.LW(Addr).Lng / 10 ^ DecimalPlaces
                                End If
                            End If
                    End Select
                ' This area ignores MyDtType: SV is always scaled by 10 ^ DecimalPlaces, whatever
                ' field type the box is set to.
                Case Data_Type.TimerSetValue
                    ' With the limit off, SV takes the scaled entry every time; with DecimalPlaces
                    ' 2, an entry of 0.75 becomes 75.
                    If MyMaxDifferent = 0 Then
                        ' With DecimalPlaces 1, an entry of 2.5 is compared with 25 in SV.
                        If PlcController.T(Addr).SV <> Value * 10 ^ DecimalPlaces Then
                            PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45364) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.T(Addr).SV / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                        End If
                        ' SV receives the scaled entry whether or not it changed; only the log
                        ' line above depends on the comparison.
                        PlcController.T(Addr).SV = Value * 10 ^ DecimalPlaces
                    Else
                        ' The SV step test in entered units. With DecimalPlaces 1 and
                        ' MyMaxDifferent 1, SV 25 reads as 2.5, so 3.5 is accepted and 3.6 is
                        ' refused.
                        If Math.Abs(PlcController.T(Addr).SV / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                            If PlcController.T(Addr).SV <> Value * 10 ^ DecimalPlaces Then
                                PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45364) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.T(Addr).SV / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                            End If
                            ' Written only after the SV step test; 3.5 with one place reaches SV
                            ' as 35.
                            PlcController.T(Addr).SV = Value * 10 ^ DecimalPlaces
                        Else
                            ' The box goes back to SV divided by 10 ^ DecimalPlaces, with no
                            ' message.
                            Value = PlcController.T(Addr).SV / 10 ^ DecimalPlaces
                        End If
                    End If

                ' Same Addr indexing as TimerSetValue but a different member, SV1. Two boxes with
                ' the same Addr, one for each type, change different values.
                Case Data_Type.T_SV1
                    ' T_SV1 follows the same scaled rules as TimerSetValue, with the lookup id
                    ' 45378 after ShowText in its log lines.
                    If MyMaxDifferent = 0 Then
                        If PlcController.T(Addr).SV1 <> Value * 10 ^ DecimalPlaces Then
                            ' The old SV1 value is logged in entered units, with its own lookup id
                            ' after ShowText.
                            PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45378) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.T(Addr).SV1 / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                        End If
                        ' SV1 receives the scaled entry; with one place 4.2 becomes 42.
                        PlcController.T(Addr).SV1 = Value * 10 ^ DecimalPlaces
                    Else
                        ' The step for SV1 is measured against SV1 alone, not against SV at the
                        ' same Addr.
                        If Math.Abs(PlcController.T(Addr).SV1 / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                            ' An accepted SV1 step logs only when SV1 actually differs from the
                            ' scaled entry.
                            If PlcController.T(Addr).SV1 <> Value * 10 ^ DecimalPlaces Then
                                PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45378) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.T(Addr).SV1 / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                            End If
                            PlcController.T(Addr).SV1 = Value * 10 ^ DecimalPlaces
                        Else
                            ' A refused SV1 entry resets the box to SV1 divided back; 42 with one
                            ' place shows as 4.2.
                            Value = PlcController.T(Addr).SV1 / 10 ^ DecimalPlaces
                        End If
                    End If
                ' EV is scaled and step-checked like SV. MyDtType is ignored here too.
                Case Data_Type.TimerElapsedValue
                    ' EV with the limit off: the scaled entry is written every time and logged
                    ' only when it differs.
                    If MyMaxDifferent = 0 Then
                        If PlcController.T(Addr).EV <> Value * 10 ^ DecimalPlaces Then
                            PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45394) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.T(Addr).EV / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                        End If
                        ' EV receives the scaled entry; with DecimalPlaces 0 an entry of 15 is
                        ' stored as 15.
                        PlcController.T(Addr).EV = Value * 10 ^ DecimalPlaces
                    Else
                        ' The difference uses the EV reading taken at this moment. A reset puts
                        ' that same reading into the box.
                        If Math.Abs(PlcController.T(Addr).EV / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                            If PlcController.T(Addr).EV <> Value * 10 ^ DecimalPlaces Then
                                PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45394) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.T(Addr).EV / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                            End If
                            ' Written only after the EV step test has passed.
                            PlcController.T(Addr).EV = Value * 10 ^ DecimalPlaces
                        Else
                            ' A refused EV entry resets the box to EV divided back, using a fresh
                            ' read of EV at this point.
                            Value = PlcController.T(Addr).EV / 10 ^ DecimalPlaces
                        End If
                    End If
                ' CounterSetValue uses C instead of T, with the same rules as TimerSetValue:
                ' always scaled, MyDtType ignored.
                Case Data_Type.CounterSetValue
                    ' Counter SV with the limit off, scaled like timer SV; its log lines carry id
                    ' 45408 after ShowText.
                    If MyMaxDifferent = 0 Then
                        If PlcController.C(Addr).SV <> Value * 10 ^ DecimalPlaces Then
                            PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45408) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.C(Addr).SV / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                        End If
                        ' With DecimalPlaces 0 the entry goes into SV unscaled, so an entry of 12
                        ' is stored as 12.
                        PlcController.C(Addr).SV = Value * 10 ^ DecimalPlaces
                    Else
                        ' The step test in entered units. With DecimalPlaces 0 and MyMaxDifferent
                        ' 3, SV 10 allows entries from 7 to 13.
                        If Math.Abs(PlcController.C(Addr).SV / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                            If PlcController.C(Addr).SV <> Value * 10 ^ DecimalPlaces Then
                                PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45408) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.C(Addr).SV / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                            End If
                            ' Written only after the counter SV step test; with DecimalPlaces 0,
                            ' an entry of 13 against SV 10 and MyMaxDifferent 3 is stored as 13.
                            PlcController.C(Addr).SV = Value * 10 ^ DecimalPlaces
                        Else
                            ' A refused counter SV entry resets the box to SV divided back; with
                            ' DecimalPlaces 0 an entry of 14 against SV 10 and MyMaxDifferent 3
                            ' brings the box back to 10.
                            Value = PlcController.C(Addr).SV / 10 ^ DecimalPlaces
                        End If
                    End If
                ' CounterElapsedValue applies the same rules to EV of C.
                Case Data_Type.CounterElapsedValue
                    ' Counter EV with the limit off, scaled like counter SV; its log lines carry
                    ' id 45422 after ShowText.
                    If MyMaxDifferent = 0 Then
                        If PlcController.C(Addr).EV <> Value * 10 ^ DecimalPlaces Then
                            PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45422) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.C(Addr).EV / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                        End If
                        ' Counter EV receives the scaled entry; with one place 2.5 becomes 25.
                        PlcController.C(Addr).EV = Value * 10 ^ DecimalPlaces
                    Else
                        ' EV is divided back before the subtraction, so MyMaxDifferent is in the
                        ' units shown in the box.
                        If Math.Abs(PlcController.C(Addr).EV / 10 ^ DecimalPlaces - Value) <= Math.Abs(MyMaxDifferent) Then
                            If PlcController.C(Addr).EV <> Value * 10 ^ DecimalPlaces Then
                                PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45422) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(PlcController.C(Addr).EV / 10 ^ DecimalPlaces, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                            End If
                            ' Written only after the counter EV step test has passed.
                            PlcController.C(Addr).EV = Value * 10 ^ DecimalPlaces
                        Else
                            ' A refused counter EV entry resets the box to EV divided back by 10 ^
                            ' DecimalPlaces.
                            Value = PlcController.C(Addr).EV / 10 ^ DecimalPlaces
                        End If
                    End If
                ' MaxMin reads its old value from SaveBase instead of a register indexer, and it
                ' is not scaled by DecimalPlaces on the read, the compare or the log line.
                Case Data_Type.MaxMin
                    ' Each entry takes 8 bytes, the size of a Double, so Addr 3 is read at
                    ' MaxMin_No + 24. The reading is taken once, so the step test, the log line
                    ' and a reset all use the same number. This area is not scaled by
                    ' DecimalPlaces.
                    Dim valueTmp As Double = PlcController.SaveBase.ReadDouble(SaveBase.MaxMin_No + Addr * 8)
                    ' Zero switches the step limit off here as in every other area.
                    If MyMaxDifferent = 0 Then
                        ' valueTmp and Value are compared directly, with no factor, so with any
                        ' DecimalPlaces an entry of 1.5 is compared with a stored 1.5.
                        If valueTmp <> Value Then
                            ' valueTmp is formatted as read, with no division, so old and new in
                            ' this line are in the same units because neither side is scaled. The
                            ' line carries id 45474 after ShowText.
                            PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45474) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(valueTmp, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                        End If
                        ' The write uses the same offset as the read above, MaxMin_No + Addr * 8;
                        ' with Addr 0 that is MaxMin_No itself. Value is passed with no scaling.
                        PlcController.SaveBase.Write(SaveBase.MaxMin_No + Addr * 8, Value)
                    Else
                        ' The step is in the units of the stored Double. With MyMaxDifferent 0.2
                        ' and a stored 1.0, entries from 0.8 to 1.2 are accepted.
                        If Math.Abs(valueTmp - Value) <= Math.Abs(MyMaxDifferent) Then
                            ' An accepted MaxMin step logs only when valueTmp and Value differ;
                            ' writing back the stored number after a reset adds no line.
                            If valueTmp <> Value Then
                                ' The old value here is valueTmp, the single reading taken at the
                                ' start of this branch, so the step test and the log use the same
                                ' number.
                                PlcController.AddLog(PlcController.LoginName & ResourceStringTable.IdLookup.L3hoFlcqP6(45454) & Name & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & ShowText & ResourceStringTable.IdLookup.L3hoFlcqP6(45474) & Addr & ResourceStringTable.IdLookup.L3hoFlcqP6(20120) & Module1.Format(valueTmp, DecimalPlaces) & ResourceStringTable.IdLookup.L3hoFlcqP6(31950) & Module1.Format(Value, DecimalPlaces))
                            End If
                            ' The accepted MaxMin entry is written at the offset it was read from,
                            ' only after the step test has passed.
                            PlcController.SaveBase.Write(SaveBase.MaxMin_No + Addr * 8, Value)
                        Else
                            ' The reset uses valueTmp, the reading taken at the start of this
                            ' call, not a fresh read.
                            Value = valueTmp
                        End If
                    End If

            End Select
        End If

    End Sub

End Class
End Namespace
