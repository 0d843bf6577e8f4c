Imports System.Net.NetworkInformation
Imports PLCAP.PLCIO
Imports PLCAP.Dispensing
Imports Kintai.VisionCore
Imports System.Windows.Forms

Namespace PLCAP
Partial Public Class DJ_Edit_Form
    Inherits PLCForm

    ''' <summary>
    ''' Load works in a fixed order: it hides every parameter label and value box, sets whether the
    ''' command list can be changed, and then picks the title, the layout and the starting command.
    ''' The starting command comes from MyOption, and when a step is being changed it comes from the
    ''' runtime type of Obj. Only the change path calls ApplyCommand. The handler returns nothing,
    ''' so its result is the state of the controls when the dialog first appears.
    ''' </summary>
    Private Sub DJ_Edit_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Returning here keeps the designer from running the PlcController, Dispenser and Obj
        ' lookups below.
        If Me.DesignMode Then

            ' In design mode every control keeps the visibility, text and selection set in the
            ' designer, because none of the steps below run.
            Exit Sub

        End If

        ' Every parameter label starts hidden, whatever the option or step type. Nothing in this
        ' handler makes them visible again.
        Label1.Visible = False
        ' Because the hiding comes before the option branches, every path below starts from the
        ' same empty parameter area, whichever command is later selected.
        Label2.Visible = False
        Label3.Visible = False
        Label4.Visible = False
        Label5.Visible = False
        Label6.Visible = False
        Label7.Visible = False
        Label8.Visible = False
        Label9.Visible = False
        Label10.Visible = False
        Label11.Visible = False
        Label12.Visible = False
        Label13.Visible = False
        Label14.Visible = False
        ' The labels from Label101 to Label114 number fourteen, as do the labels from Label1 to
        ' Label14 and the value boxes below. Each control is named one by one, so a slot added in
        ' the designer stays visible unless a matching line is added here.
        Label101.Visible = False
        Label102.Visible = False
        Label103.Visible = False
        Label104.Visible = False
        Label105.Visible = False
        Label106.Visible = False
        Label107.Visible = False
        Label108.Visible = False
        Label109.Visible = False
        Label110.Visible = False
        Label111.Visible = False
        Label112.Visible = False
        Label113.Visible = False
        Label114.Visible = False

        ' The value boxes start hidden as well, and ZValueBox takes the tenth place in this set.
        MyNumericUpDown1.Visible = False
        MyNumericUpDown2.Visible = False
        MyNumericUpDown3.Visible = False
        MyNumericUpDown4.Visible = False
        MyNumericUpDown5.Visible = False
        MyNumericUpDown6.Visible = False
        MyNumericUpDown7.Visible = False
        MyNumericUpDown8.Visible = False
        MyNumericUpDown9.Visible = False
        ' No control named MyNumericUpDown10 is used in this handler, so here the tenth value slot
        ' is reached only through ZValueBox, while slots 1 to 9 and 11 to 14 follow the numbered
        ' names.
        ZValueBox.Visible = False
        MyNumericUpDown11.Visible = False
        MyNumericUpDown12.Visible = False
        MyNumericUpDown13.Visible = False
        ' After this line all fourteen value boxes and all twenty-eight labels are hidden, and no
        ' branch below changes their visibility.
        MyNumericUpDown14.Visible = False

        ' Both branches run the same steps and differ in the titles and the strings used for
        ' matching. The English branch matches entries from index 10 against CmdStrE. The other
        ' branch matches them against CmdStr.
        Select Case Language.SysLanguage
            ' Only the English value of Language.SysLanguage takes this branch. Every other value
            ' falls to Case Else and matches against CmdStr instead.
            Case Language.LanguageEnum.英文
                ' The command list can be changed only while the controller reports manual mode
                ' for the current program number. Otherwise the preselected command is shown but
                ' cannot be changed.
                If PlcController.Manual(Dispenser.ProgramNum) Then

                    ' Manual is queried once per load. Nothing in this handler reads it again, so
                    ' the enabled state stays as set here even if the controller mode changes
                    ' while the dialog is open.
                    ComboBox1.Enabled = True

                Else

                    ' A disabled ComboBox still accepts SelectedIndex set from code, so the
                    ' preselection below works in both modes. Only the user is kept from picking
                    ' another command.
                    ComboBox1.Enabled = False

                End If
                ' If MyOption is none of the three values, the form keeps its designer title and
                ' no command is preselected.
                Select Case MyOption
                    ' Adding and inserting differ only in the title text. Their layout and
                    ' starting command are the same lines.
                    Case _Option.新增 '新增
                        Me.Text = "新增任务"
                        ' TableLayoutPanel2 is hidden, so docking TableLayoutPanel1 to Fill gives
                        ' it the whole client area. Each option repeats this layout.
                        TableLayoutPanel1.Visible = True
                        TableLayoutPanel2.Visible = False
                        TableLayoutPanel1.Dock = DockStyle.Fill
                        ' Index 5 is the same entry a DJ_Line step maps to when changing a step,
                        ' so new steps start on that command. The list needs at least six items,
                        ' or this assignment throws ArgumentOutOfRangeException.
                        ComboBox1.SelectedIndex = 5
                    Case _Option.插入 '插入
                        Me.Text = "插入任务"
                        TableLayoutPanel1.Visible = True
                        TableLayoutPanel2.Visible = False
                        TableLayoutPanel1.Dock = DockStyle.Fill
                        ' Setting SelectedIndex raises SelectedIndexChanged when the value
                        ' actually changes, so any handler attached to that event runs here,
                        ' during Load and before the dialog is shown. If index 5 was already
                        ' selected, no event is raised.
                        ComboBox1.SelectedIndex = 5

                    ' When changing a step, the selection comes from the runtime type of Obj, not
                    ' from a stored index.
                    Case _Option.修改 '修改
                        ' Unlike adding and inserting, changing assigns no default index. The
                        ' starting command depends entirely on the Select Case True below.
                        Me.Text = "修改任务"
                        TableLayoutPanel1.Visible = True
                        TableLayoutPanel2.Visible = False
                        TableLayoutPanel1.Dock = DockStyle.Fill

                        ' Select Case True takes the first case whose test is true, and TypeOf ...
                        ' Is also matches subclasses. A step type derived from a type listed above
                        ' it would be caught by the earlier case, so a subtype must sit above its
                        ' base in this list.
                        Select Case True
                            ' TypeOf (Obj) Is tests the object Obj currently refers to, and the
                            ' parentheses only group. Each case is a plain type check and reads no
                            ' field of the step.
                            Case TypeOf (Obj) Is DJ_Init

                                ' Indices 0 to 9 are fixed positions. They assume the first ten
                                ' list entries appear in exactly this command order, so reordering
                                ' or inserting items ahead of them selects a different command
                                ' without any error. An index at or beyond the item count throws
                                ' ArgumentOutOfRangeException.
                                ComboBox1.SelectedIndex = 0

                            Case TypeOf (Obj) Is DJ_SetMoveSelect

                                ComboBox1.SelectedIndex = 1

                            Case TypeOf (Obj) Is DJ_Move

                                ComboBox1.SelectedIndex = 2

                            Case TypeOf (Obj) Is DJ_Start

                                ComboBox1.SelectedIndex = 3

                            Case TypeOf (Obj) Is DJ_End

                                ComboBox1.SelectedIndex = 4

                            Case TypeOf (Obj) Is DJ_Line

                                ' A DJ_Line step selects index 5, the same entry that new and
                                ' inserted steps start on, so adding, inserting or changing a line
                                ' step shows the same command.
                                ComboBox1.SelectedIndex = 5

                            Case TypeOf (Obj) Is DJ_GroupLine

                                ComboBox1.SelectedIndex = 6

                            Case TypeOf (Obj) Is DJ_Dot

                                ComboBox1.SelectedIndex = 7

                            Case TypeOf (Obj) Is DJ_Delay

                                ComboBox1.SelectedIndex = 8

                            Case TypeOf (Obj) Is DJ_Actuate

                                ' DJ_Actuate at index 9 is the last fixed position. With fewer
                                ' than ten items in the list this case throws, while the
                                ' text-matched cases below simply find no match.
                                ComboBox1.SelectedIndex = 9

                            ' The CmdStrE index read in each case below continues the fixed order.
                            ' DJ_Out reads entry 10, one past the 9 of DJ_Actuate, and each later
                            ' case reads the next entry, up to 31 for DJ_ProEnd. CmdStrE therefore
                            ' needs at least 32 entries for the DJ_ProEnd case to read its entry.
                            Case TypeOf (Obj) Is DJ_Out

                                ' From DJ_Out onward, the entry is found by its text instead of
                                ' its position, so these commands work wherever they sit in the
                                ' list. Exit For keeps the first match, so if two entries have the
                                ' same text the lowest index wins. An empty list skips the loop,
                                ' because the upper bound is -1.
                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    ' Items(i) is an Object compared with a string through late
                                    ' binding, which compiles only with Option Strict Off. The
                                    ' list items must carry the same text as the CmdStrE entry, or
                                    ' no match is found.
                                    If ComboBox1.Items(i) = CmdStrE(10) Then

                                        ' The selection is set as soon as the match is found. For
                                        ' a matching item at index 12, i stops at 12,
                                        ' SelectedIndex becomes 12, and later items are not
                                        ' compared.
                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i

                                ' A miss is detected only if the list had no selection before the
                                ' loop. Any earlier selection would survive a miss and suppress
                                ' this message. After the message the dialog stays open, and
                                ' ApplyCommand still runs.
                                If ComboBox1.SelectedIndex = -1 Then

                                    ' MsgBox blocks until the user closes it. The handler then
                                    ' goes on to ApplyCommand with SelectedIndex still -1, because
                                    ' nothing here picks a fallback command.
                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_In uses the same search as DJ_Out, with CmdStrE(11) as the text
                            ' to find.
                            Case TypeOf (Obj) Is DJ_In

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    ' Example: in a list of 25 items where the CmdStrE(11) text
                                    ' sits at index 11, the loop stops at i = 11. If that text is
                                    ' absent, i runs from 0 to 24 with no match and the selection
                                    ' is left as it was.
                                    If ComboBox1.Items(i) = CmdStrE(11) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i

                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_AxisWait

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    ' The = between an Object item and a string follows the
                                    ' project's Option Compare setting. Under the default Binary
                                    ' setting the texts must match in case and in every character,
                                    ' trailing spaces included.
                                    If ComboBox1.Items(i) = CmdStrE(12) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                ' Every text-matched case uses this same -1 test. A miss in any of
                                ' them shows the message but never closes the form, unlike Case
                                ' Else.
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' The index read by each case is written inside that case. Swapping
                            ' two cases here therefore changes only which test runs first, not
                            ' which entry each type reads, provided neither type derives from the
                            ' other.
                            Case TypeOf (Obj) Is DJ_Arc_Pass

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(13) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_Arc_Cen

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(14) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_Curve

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(15) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_Curve is tested before DJ_Curve_End. By the first-match rule, if
                            ' DJ_Curve_End derived from DJ_Curve it would read entry 15 rather
                            ' than 16.
                            Case TypeOf (Obj) Is DJ_Curve_End

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(16) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' Example: if the list holds the same commands in the same order as
                            ' CmdStrE, the DJ_Annular search lands on index 17. The search does
                            ' not depend on that, and finds the text at whatever index it sits.
                            Case TypeOf (Obj) Is DJ_Annular

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(17) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_AxisRun and DJ_AxisStop read the neighbouring entries 18 and 19.
                            ' If the two entries had the same text, both types would select the
                            ' same list position, because each loop keeps its first match.
                            Case TypeOf (Obj) Is DJ_AxisRun

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(18) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_AxisStop

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(19) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_Vision reads entry 20 and DJ_VisionCalculate reads entry 21.
                            ' Their list texts must differ for the two types to show different
                            ' commands.
                            Case TypeOf (Obj) Is DJ_Vision

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(20) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_VisionCalculate

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(21) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_AOI

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(22) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' Nothing in these searches reads the step's own data, so every
                            ' DJ_Altimetry step selects the same list entry as any other.
                            Case TypeOf (Obj) Is DJ_Altimetry

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(23) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_Action

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(24) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_Array and DJ_ArrayEnd are separate cases reading entries 25 and
                            ' 26, so each needs its own list item.
                            Case TypeOf (Obj) Is DJ_Array

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(25) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_ArrayEnd

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(26) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_Goto

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(27) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' Example: with the DJ_Pause text at index 28 in a list of 32 items,
                            ' the loop compares 29 items before stopping. A miss compares all 32.
                            Case TypeOf (Obj) Is DJ_Pause

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(28) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_Counter

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(29) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_Judge

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(30) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_ProEnd is the last type case and reads entry 31, the highest
                            ' index used. A step type not listed above reaches Case Else.
                            Case TypeOf (Obj) Is DJ_ProEnd

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStrE(31) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' Reaching here means Obj matched none of the 32 step types listed
                            ' above: ten by fixed index and twenty-two by text.
                            Case Else '類型不匹配

                                ' The message is modal, so Close runs only after the user
                                ' dismisses it.
                                MsgBox("程式類型不匹配!")
                                ' Close does not return from Load, so execution continues past End
                                ' Select and ApplyCommand still runs on this path. If Obj is
                                ' Nothing, every TypeOf test above is False and the step also
                                ' lands here.
                                Me.Close()

                        End Select

                        ' Runs only when changing a step, after the command has been preselected.
                        ' Adding and inserting do not call it from here.
                        ApplyCommand()

                End Select

            ' Any language other than English takes this branch. Its steps and rules match the
            ' English branch above.
            Case Else

                ' Same manual-mode rule as in the English branch.
                If PlcController.Manual(Dispenser.ProgramNum) Then

                    ComboBox1.Enabled = True

                Else

                    ComboBox1.Enabled = False

                End If

                ' In this branch only the titles differ from the English branch. The panel,
                ' docking and index steps are the same lines.
                Select Case MyOption
                    Case _Option.新增 '新增
                        Me.Text = "新增任務"
                        TableLayoutPanel1.Visible = True
                        TableLayoutPanel2.Visible = False
                        TableLayoutPanel1.Dock = DockStyle.Fill
                        ' Same default entry as in the English branch, with the same six-item
                        ' requirement.
                        ComboBox1.SelectedIndex = 5
                    Case _Option.插入 '插入
                        Me.Text = "插入任務"
                        TableLayoutPanel1.Visible = True
                        TableLayoutPanel2.Visible = False
                        TableLayoutPanel1.Dock = DockStyle.Fill
                        ' As in the English branch, this assignment raises SelectedIndexChanged
                        ' for any attached handler when the index changes.
                        ComboBox1.SelectedIndex = 5
                    Case _Option.修改 '修改
                        Me.Text = "修改任務"
                        TableLayoutPanel1.Visible = True
                        TableLayoutPanel2.Visible = False
                        TableLayoutPanel1.Dock = DockStyle.Fill

                        ' Same first-match order as above: a subtype must stay above its base, and
                        ' Nothing falls to Case Else.
                        Select Case True
                            Case TypeOf (Obj) Is DJ_Init

                                ' Indices 0 to 9 here must keep the same order as in the English
                                ' branch.
                                ComboBox1.SelectedIndex = 0

                            Case TypeOf (Obj) Is DJ_SetMoveSelect

                                ComboBox1.SelectedIndex = 1

                            Case TypeOf (Obj) Is DJ_Move

                                ComboBox1.SelectedIndex = 2

                            Case TypeOf (Obj) Is DJ_Start

                                ComboBox1.SelectedIndex = 3

                            Case TypeOf (Obj) Is DJ_End

                                ComboBox1.SelectedIndex = 4

                            Case TypeOf (Obj) Is DJ_Line

                                ' Index 5 for DJ_Line again matches the default used for adding
                                ' and inserting in this branch.
                                ComboBox1.SelectedIndex = 5

                            Case TypeOf (Obj) Is DJ_GroupLine

                                ComboBox1.SelectedIndex = 6

                            Case TypeOf (Obj) Is DJ_Dot

                                ComboBox1.SelectedIndex = 7

                            Case TypeOf (Obj) Is DJ_Delay

                                ComboBox1.SelectedIndex = 8

                            Case TypeOf (Obj) Is DJ_Actuate

                                ' Index 9 is the last fixed position here too, so a list shorter
                                ' than ten items makes this case throw.
                                ComboBox1.SelectedIndex = 9

                            ' Entries from DJ_Out onward are found by their text, first match
                            ' wins, as in the English branch.
                            Case TypeOf (Obj) Is DJ_Out

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    ' List text must equal the CmdStr entry in this branch, not
                                    ' the CmdStrE entry.
                                    If ComboBox1.Items(i) = CmdStr(10) Then

                                        ' CmdStr and CmdStrE are read with the same index for the
                                        ' same step type, so entry k of each must name the same
                                        ' command. For example, a DJ_Out step reads entry 10 of
                                        ' CmdStrE in English and entry 10 of CmdStr otherwise.
                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i

                                ' Same check as in the English branch: a miss is reported only if
                                ' the list had no selection before the loop.
                                If ComboBox1.SelectedIndex = -1 Then

                                    ' As in the English branch, the handler continues after this
                                    ' message and calls ApplyCommand with no command selected.
                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_In

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    ' DJ_In reads CmdStr(11), the entry after DJ_Out's, which
                                    ' keeps the same type-to-entry order as the English branch.
                                    If ComboBox1.Items(i) = CmdStr(11) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i

                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_AxisWait

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    ' Example: with the CmdStr(12) text at index 3, the loop exits
                                    ' at i = 3 and selects it. Items after index 3 are never
                                    ' compared.
                                    If ComboBox1.Items(i) = CmdStr(12) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_Arc_Pass reads entry 13 and DJ_Arc_Cen reads entry 14, the same
                            ' pairing as in the English branch.
                            Case TypeOf (Obj) Is DJ_Arc_Pass

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(13) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_Arc_Cen

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(14) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_Curve

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(15) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_Curve_End reads entry 16 here too. The first-match order matters
                            ' as much in this branch as in the English one.
                            Case TypeOf (Obj) Is DJ_Curve_End

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(16) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_Annular

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(17) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_AxisRun and DJ_AxisStop read entries 18 and 19. CmdStr texts that
                            ' are equal would send both types to the lower list index.
                            Case TypeOf (Obj) Is DJ_AxisRun

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(18) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For
                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_AxisStop

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(19) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_Vision reads entry 20 and DJ_VisionCalculate reads entry 21.
                            ' Distinct texts in CmdStr keep the two types on separate list
                            ' positions.
                            Case TypeOf (Obj) Is DJ_Vision

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(20) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_VisionCalculate

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(21) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_AOI reads entry 22. The comparison follows the same Option
                            ' Compare rule as the English branch, so the list text must match
                            ' CmdStr(22) exactly under the default Binary setting.
                            Case TypeOf (Obj) Is DJ_AOI

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(22) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_Altimetry

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(23) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_Action reads entry 24. Like every text-matched case, it leaves
                            ' the previous selection untouched when no item matches.
                            Case TypeOf (Obj) Is DJ_Action

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(24) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_Array and DJ_ArrayEnd read entries 25 and 26, each from its own
                            ' case.
                            Case TypeOf (Obj) Is DJ_Array

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(25) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_ArrayEnd

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(26) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_Goto reads entry 27. An empty list skips the loop and goes
                            ' straight to the -1 test.
                            Case TypeOf (Obj) Is DJ_Goto

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(27) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_Pause

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(28) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_Counter reads entry 29 and DJ_Judge reads entry 30. Each is
                            ' searched on its own from index 0.
                            Case TypeOf (Obj) Is DJ_Counter

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(29) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            Case TypeOf (Obj) Is DJ_Judge

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(30) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' DJ_ProEnd reads entry 31, the highest index used here, so CmdStr
                            ' needs at least 32 entries for this case to read it.
                            Case TypeOf (Obj) Is DJ_ProEnd

                                For i As Integer = 0 To ComboBox1.Items.Count - 1

                                    If ComboBox1.Items(i) = CmdStr(31) Then

                                        ComboBox1.SelectedIndex = i
                                        Exit For

                                    End If

                                Next i
                                ' This test only sees a miss if no item was selected before the
                                ' loop. A selection left from earlier hides the miss, just as in
                                ' the English branch.
                                If ComboBox1.SelectedIndex = -1 Then

                                    MsgBox("無匹配的命令!")

                                End If

                            ' This case is reached when Obj is Nothing or matches none of the 32
                            ' listed step types.
                            Case Else '類型不匹配

                                ' The modal message must be dismissed before Close runs.
                                MsgBox("程式類型不匹配!")
                                ' Close does not end this method, so ApplyCommand below still runs
                                ' after this message.
                                Me.Close()

                        End Select

                        ' Runs only for a change, after the preselection, as in the English
                        ' branch.
                        ApplyCommand()

                End Select

        End Select

    End Sub

End Class

End Namespace
