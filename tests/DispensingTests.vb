Imports System.Reflection

''' <summary>Dispensing's steps: the stored line of each command and the step dialog.</summary>
Public Class DispensingTests
    Implements IDisposable

    ''' <summary>
    ''' Captured before the constructor changes User, and restored by Dispose.
    ''' </summary>
    Private ReadOnly OldUser As _User = PlcController.User

    ''' <summary>The dialog's buttons need the editor's user level (UserDJ); its messages are in Chinese.</summary>
    Public Sub New()
        PlcController.User = _User.工程师
        Language.SyncLanguage()
        Language.SysLanguage = Language.LanguageEnum.中文
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        PlcController.User = OldUser
    End Sub

    ''' <summary>The step types in DJ_Type order (0..31).</summary>
    Private Shared ReadOnly StepTypes As Type() = {
        GetType(Dispensing.DJ_Init), GetType(Dispensing.DJ_SetMoveSelect), GetType(Dispensing.DJ_Move), GetType(Dispensing.DJ_Start),
        GetType(Dispensing.DJ_End), GetType(Dispensing.DJ_Line), GetType(Dispensing.DJ_GroupLine), GetType(Dispensing.DJ_Dot),
        GetType(Dispensing.DJ_Delay), GetType(Dispensing.DJ_Actuate), GetType(Dispensing.DJ_Out), GetType(Dispensing.DJ_In),
        GetType(Dispensing.DJ_AxisWait), GetType(Dispensing.DJ_Arc_Pass), GetType(Dispensing.DJ_Arc_Cen), GetType(Dispensing.DJ_Curve),
        GetType(Dispensing.DJ_Curve_End), GetType(Dispensing.DJ_Annular), GetType(Dispensing.DJ_AxisRun), GetType(Dispensing.DJ_AxisStop),
        GetType(Dispensing.DJ_Vision), GetType(Dispensing.DJ_VisionCalculate), GetType(Dispensing.DJ_AOI), GetType(Dispensing.DJ_Altimetry),
        GetType(Dispensing.DJ_Action), GetType(Dispensing.DJ_Array), GetType(Dispensing.DJ_ArrayEnd), GetType(Dispensing.DJ_Goto),
        GetType(Dispensing.DJ_Pause), GetType(Dispensing.DJ_Counter), GetType(Dispensing.DJ_Judge), GetType(Dispensing.DJ_ProEnd)}

    <Fact>
    Public Sub EveryStepKind_ReadsBackWhatToStrWrote()
        ' The same Dispensing is passed to every GetStr and SetStr call.
        Dim Dis As New Dispensing
        For n As Integer = 0 To StepTypes.Length - 1
            ' Every stored field gets its own value (fractions for lengths, whole numbers for counts).
            Dim Obj As Object = Activator.CreateInstance(StepTypes(n))
            ' k numbers the fields so each stored field gets a different value: doubles k * 1.25 -
            ' 7 (-5.75, -4.5, ...), integers k, enums their member 1.
            Dim k As Integer = 1
            For Each f As FieldInfo In StepTypes(n).GetFields()
                ' Fields named like *PosNum, or Array_ plus one character, keep their defaults and
                ' take no number.
                If f.Name Like "*PosNum" OrElse f.Name Like "Array_?" Then Continue For
                If f.FieldType Is GetType(Double) Then f.SetValue(Obj, k * 1.25 - 7)
                If f.FieldType Is GetType(Integer) Then f.SetValue(Obj, k)
                If f.FieldType.IsEnum Then f.SetValue(Obj, [Enum].ToObject(f.FieldType, 1))
                ' k also counts fields of other types, which keep their defaults.
                k += 1
            Next
            ' The written line must parse back to kind n, and SetStr must rebuild an object equal
            ' to the one written.
            Dim Line As String = Dispensing.DJ_GetStr(Obj, Dis)
            Assert.Equal(CType(n, Dispensing.DJ_Type), Dispensing.DJ_GetType(Line))
            Assert.Equal(Obj, Dispensing.DJ_SetStr(Line, Dis))
        Next
    End Sub

    <Fact>
    Public Sub AnUnknownKeywordOrAShortLine_GivesNoStep()
        ' Plain 直线 is no keyword, so it gives 无 and no step; 顶针直线 is recognised as 直线, but two
        ' values are too few for a step (a full line carries six, as shown below).
        Assert.Equal(Dispensing.DJ_Type.无, Dispensing.DJ_GetType("直线,1,2,3"))
        Assert.Null(Dispensing.DJ_SetStr("直线,1,2,3", Nothing))
        Assert.Equal(Dispensing.DJ_Type.直线, Dispensing.DJ_GetType("顶针直线,1,2"))
        Assert.Null(Dispensing.DJ_SetStr("顶针直线,1,2", Nothing))
    End Sub
    ''' <summary>Shows the dialog modally as the editor does, while User does what a user would.</summary>
    Private Shared Function RunDialog(f As DJ_Edit_Form, User As Action) As DialogResult
        ' The timer fires once, about 50 ms after ShowDialog enters its modal loop, so User acts
        ' on the shown dialog, and ShowDialog returns when User's actions close it.
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               T.Stop()
                               User()
                           End Sub
        T.Start()
        Return f.ShowDialog()
    End Function

    ''' <summary>Opens the shared dialog as the editor does, with every command listed.</summary>
    Private Shared Function OpenDialog(Dis As Dispensing, Obj As Object, MyOption As DJ_Edit_Form._Option) As DJ_Edit_Form
        ' The dialog is one shared instance, so every field a test relies on is set again here.
        Dim f As DJ_Edit_Form = PlcController.DJ_Edit_Form
        f.SetUser(_User.工程师)
        f.Obj = Obj
        f.Dispenser = Dis
        f.MyOption = MyOption
        f.MaxSpeed = 500
        f.ComboBox1.Items.Clear()
        ' Refilled from CmdStr, which the test expects to hold 32 commands, one per step kind.
        f.ComboBox1.Items.AddRange(Dispensing.CmdStr)
        Return f
    End Function

    <Fact>
    Public Sub NewLineStep_IsStoredAndReopensWithItsValues()
        Dim Dis As New Dispensing
        Dim f As DJ_Edit_Form = OpenDialog(Dis, Nothing, DJ_Edit_Form._Option.新增)
        Dim Listed As Integer = 0
        Dim Result As DialogResult = RunDialog(f, Sub()
                                                      Listed = f.ComboBox1.Items.Count
                                                      ' Button1 is clicked twice, after the command is
                                                      ' chosen and after its values are entered; the
                                                      ' second click ends the dialog with OK.
                                                      f.ComboBox1.SelectedItem = "直线"
                                                      f.Button1.PerformClick()
                                                      f.MyNumericUpDown1.Value = 12.5D
                                                      f.MyNumericUpDown2.Value = -3.25D
                                                      f.MyNumericUpDown3.Value = 1D
                                                      f.MyNumericUpDown4.Value = 80D
                                                      f.Button1.PerformClick()
                                                  End Sub)
        Assert.Equal(32, Listed)
        Assert.Equal(DialogResult.OK, Result)
        Dim Line As String = Dispensing.DJ_GetStr(f.Obj, Dis)
        ' Choosing 直线 stores the keyword 顶针直线, the four entered values and two zeros.
        Assert.Equal("顶针直线,12.5,-3.25,1,80,0,0", Line)

        ' The editor reopens the stored line to change it: the dialog shows the line's values.
        f = OpenDialog(Dis, Dispensing.DJ_SetStr(Line, Dis), DJ_Edit_Form._Option.修改)
        Dim Shown As Decimal() = Nothing
        Result = RunDialog(f, Sub()
                                  Shown = {f.MyNumericUpDown1.Value, f.MyNumericUpDown2.Value, f.MyNumericUpDown3.Value, f.MyNumericUpDown4.Value}
                                  f.Button1.PerformClick()
                              End Sub)
        Assert.Equal({12.5D, -3.25D, 1D, 80D}, Shown)
        Assert.Equal(DialogResult.OK, Result)
        ' Confirming unchanged writes the same line again.
        Assert.Equal(Line, Dispensing.DJ_GetStr(f.Obj, Dis))
    End Sub

    <Fact>
    Public Sub AnArrayEndIsCreatedWithItsArrayNumber()
        Dim Dis As New Dispensing
        Dim f As DJ_Edit_Form = OpenDialog(Dis, Nothing, DJ_Edit_Form._Option.新增)
        RunDialog(f, Sub()
                         f.ComboBox1.SelectedItem = "阵列结束"
                         f.Button1.PerformClick()
                         f.MyNumericUpDown1.Value = 2D
                         f.Button1.PerformClick()
                     End Sub)
        ' The array number entered is kept in Num.
        Assert.Equal(2, CType(f.Obj, Dispensing.DJ_ArrayEnd).Num)
    End Sub

    <Fact>
    Public Sub TheJogPadDrivesTheDispensersAxes()
        ' Start must succeed before the card's axes are used; axes 0, 1 and 2 serve as X, Y and Z.
        Assert.True(Wmx_ControlerBase.Start())
        Dim Card = Wmx_ControlerBase.Card
        Dim Dis As New Dispensing With {.AxisX = Card.Axis(0), .AxisY = Card.Axis(1), .AxisZ = Card.Axis(2)}
        Dim Before As Double() = {Dis.AxisX.Position, Dis.AxisY.Position}
        Dim f As DJ_Edit_Form = OpenDialog(Dis, Nothing, DJ_Edit_Form._Option.新增)
        RunDialog(f, Sub()
                         ' OnMouseDown and OnMouseUp are protected on Control, so reflection holds
                         ' PlcButton4 down for 300 ms.
                         Dim Press = Sub(Name As String) GetType(Control).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).
                             Invoke(f.PlcButton4, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
                         Press("OnMouseDown")
                         Pump(300)
                         Press("OnMouseUp")
                         Pump(200)
                         f.Close()
                     End Sub)
        ' Y+ moves Y only.
        Assert.Equal(Before(0), Dis.AxisX.Position, 3)
        Assert.True(Dis.AxisY.Position > Before(1) + 0.1)
    End Sub

    ''' <summary>Clicks Button and closes the message box it shows; returns the box's title ("" for none).</summary>
    Private Shared Function ClickAndAnswer(Button As Button) As String
        ' Stays "" when no message box appears.
        Dim Title As String = ""
        ' The timer ticks inside the message box's modal loop, which PerformClick starts, and
        ' closes the first open form whose type name contains MessageBox; stopping it afterwards
        ' keeps it from catching a later box.
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               For Each Box As Form In Application.OpenForms
                                   If Box.GetType.Name.Contains("MessageBox") Then
                                       T.Stop()
                                       Title = Box.Text
                                       Box.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        T.Start()
        Button.PerformClick()
        T.Stop()
        Return Title
    End Function

    <Fact>
    Public Sub TeachPoint_TakesTheAxesLessTheOrigin_AndRefusesWhileNotHomed()
        Dim Dis As New Dispensing
        ' Taught values are expected as the axis positions less this origin.
        Dis.OriginPos.X = 10 : Dis.OriginPos.Y = 20 : Dis.OriginPos.Z = 5
        ' The simulated card homes its drives when the controller starts; the head stands at 110.5, 45, 7.
        Assert.True(Wmx_ControlerBase.Start())
        Dis.AxisX = Wmx_ControlerBase.Card.Axis(0) : Dis.AxisY = Wmx_ControlerBase.Card.Axis(1) : Dis.AxisZ = Wmx_ControlerBase.Card.Axis(2)
        Dis.AxisX.Move(110.5, 1000) : Dis.AxisY.Move(45, 1000) : Dis.AxisZ.Move(7, 1000)
        ' Waits until none of the three axes has a command running.
        While Dis.AxisX.CmdRun OrElse Dis.AxisY.CmdRun OrElse Dis.AxisZ.CmdRun
            Threading.Thread.Sleep(10)
        End While
        Dim f As DJ_Edit_Form = OpenDialog(Dis, Nothing, DJ_Edit_Form._Option.新增)
        Dim Taught As Decimal() = Nothing
        Dim Refused As String = Nothing
        Dim Kept As Decimal
        RunDialog(f, Sub()
                         f.ComboBox1.SelectedItem = "直线"
                         f.Button1.PerformClick()
                         ' Teaching gives 110.5 - 10 = 100.5, 45 - 20 = 25 and 7 - 5 = 2.
                         f.导入位置1.PerformClick()
                         Taught = {f.MyNumericUpDown1.Value, f.MyNumericUpDown2.Value, f.MyNumericUpDown3.Value}
                         ' A Z axis the card has no drive for (it has 0..4) has never been homed.
                         Dis.AxisZ = New Wmx_Axis(5)
                         ' Zeroed first, so a refused teach shows as the value staying 0.
                         f.MyNumericUpDown1.Value = 0D
                         Refused = ClickAndAnswer(f.导入位置1)
                         Kept = f.MyNumericUpDown1.Value
                         f.Close()
                     End Sub)
        Assert.Equal({100.5D, 25D, 2D}, Taught)
        ' The refusal appears as a message box titled 警告.
        Assert.Equal("警告", Refused)
        Assert.Equal(0D, Kept)
    End Sub
End Class
