Imports System.Reflection

''' <summary>Dispensing's steps: the stored line of each command and the step dialog.</summary>
Public Class DispensingTests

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
        Dim Dis As New Dispensing
        For n As Integer = 0 To StepTypes.Length - 1
            ' Every stored field gets its own value (fractions for lengths, whole numbers for counts).
            Dim Obj As Object = Activator.CreateInstance(StepTypes(n))
            Dim k As Integer = 1
            For Each f As FieldInfo In StepTypes(n).GetFields()
                If f.Name Like "*PosNum" OrElse f.Name Like "Array_?" Then Continue For
                If f.FieldType Is GetType(Double) Then f.SetValue(Obj, k * 1.25 - 7)
                If f.FieldType Is GetType(Integer) Then f.SetValue(Obj, k)
                If f.FieldType.IsEnum Then f.SetValue(Obj, [Enum].ToObject(f.FieldType, 1))
                k += 1
            Next
            Dim Line As String = Dispensing.DJ_GetStr(Obj, Dis)
            Assert.Equal(CType(n, Dispensing.DJ_Type), Dispensing.DJ_GetType(Line))
            Assert.Equal(Obj, Dispensing.DJ_SetStr(Line, Dis))
        Next
    End Sub

    <Fact>
    Public Sub AnUnknownKeywordOrAShortLine_GivesNoStep()
        Assert.Equal(Dispensing.DJ_Type.无, Dispensing.DJ_GetType("直线,1,2,3"))
        Assert.Null(Dispensing.DJ_SetStr("直线,1,2,3", Nothing))
        Assert.Equal(Dispensing.DJ_Type.直线, Dispensing.DJ_GetType("顶针直线,1,2"))
        Assert.Null(Dispensing.DJ_SetStr("顶针直线,1,2", Nothing))
    End Sub
End Class
