Namespace PLCAP
Partial Public Class Dispensing

    ''' <summary>The commands' names as the step dialog lists them, indexed by DJ_Type (0..31).</summary>
    Public Shared CmdStr As String() = {"初始化", "移动选择", "移动", "起始点", "结束点", "直线", "组合直线", "点涂", "延时", "驱动",
                                        "输出", "输入等待", "轴状态等待", "圆弧_三点", "圆弧_圆心", "曲线点", "曲线结束点", "环形", "轴运行", "轴停止",
                                        "检测", "定位计算", "视觉检测", "测高", "动作", "阵列", "阵列结束", "跳转", "暂停", "计数",
                                        "判断", "程序结束"}

    ''' <summary>The same names in English, same indexes.</summary>
    Public Shared CmdStrE As String() = {"Initialize", "Move select", "Move", "Start point", "End point", "Line", "Group line", "Dot", "Delay", "Actuate",
                                         "Output", "Input wait", "Axis wait", "Arc (3 points)", "Arc (center)", "Curve point", "Curve end", "Annular", "Axis run", "Axis stop",
                                         "Vision", "Vision calculate", "AOI", "Altimetry", "Action", "Array", "Array end", "Goto", "Pause", "Counter",
                                         "Judge", "Program end"}

    ''' <summary>
    ''' The keyword that starts a stored step line, indexed by DJ_Type, as DJ_SetStr reads them.
    ''' </summary>
    Private Shared ReadOnly StepKey As String() = {"顶针", "顶针速度设置", "顶针移动", "顶针开始", "定位结束", "顶针直线", "顶针成组直线", "顶针点胶", "顶针延时", "顶针激光_切除",
                                                  "顶针信号打开", "顶针信号等待", "顶针轴信号等待", "顶针圆弧1", "顶针圆弧2", "顶针曲线", "顶针曲线_成组", "顶针圆环", "顶针轴运行", "顶针轴停止",
                                                  "顶针拍照", "顶针视觉计算", "顶针AOI", "顶针测高", "顶针动作", "顶针点数组", "顶针数组循环结束", "顶针GOTO", "顶针延时等待", "顶针计数器",
                                                  "顶针判断", "顶针程序结束"}

    ''' <summary>
    ''' The second point of the arc commands, as the step dialog's second teach button names them.
    ''' Each value is the command's index in CmdStr.
    ''' </summary>
    Public Enum EDispensingCommand As Integer
        ''' <summary>圆弧_三点: the arc's end point (the pass point is the first).</summary>
        圆弧中心三点_点2 = DJ_Type.圆弧_三点
        ''' <summary>圆弧_圆心: the arc's end point (the centre is the first).</summary>
        圆形中心三点_点2 = DJ_Type.圆弧_圆心
        ''' <summary>圆弧_圆心 with whole turns (Circle): its end point.</summary>
        画圆_点2 = DJ_Type.圆弧_圆心
    End Enum

    ''' <summary>What a DJ_Annular puts on its ring.</summary>
    Public Enum Annular_Type As Integer
        点
        圆弧
        直线
    End Enum

    ''' <summary>A point in X/Y/Z.</summary>
    Public Structure XYZPosition
        Public X As Double
        Public Y As Double
        Public Z As Double
    End Structure

    ''' <summary>The stored line of a step object (one of the DJ_ structures); "" for Nothing.</summary>
    Public Shared Function DJ_GetStr(Obj As Object, ByRef Dis As Dispensing) As String
        If Obj Is Nothing Then Return ""
        Return Obj.ToStr(Dis)
    End Function

    ''' <summary>The step type of a stored line, from its keyword; DJ_Type.无 when unknown.</summary>
    Public Shared Function DJ_GetType(Str As Object) As DJ_Type
        Dim Name As String = Split(Convert.ToString(Str), ",")(0)
        Select Case Name
            Case Resources2.ResourceStrings.L3hoFlcqP6(20126)
                Return DJ_Type.输出
            Case Resources2.ResourceStrings.L3hoFlcqP6(20136)
                Return DJ_Type.输入等待
        End Select
        Return CType(Array.IndexOf(StepKey, Name), DJ_Type)
    End Function

    ''' <summary>
    ''' The numbers of a step line whose keyword is one of Keys and which holds at least Count
    ''' numbers after it; Nothing otherwise.
    ''' </summary>
    Private Shared Function StepFields(Str As String, Count As Integer, ParamArray Keys As String()) As Double()
        Dim Name As String() = Split(Str, ",")
        If Array.IndexOf(Keys, Name(0)) < 0 OrElse Name.Length < Count + 1 Then Return Nothing
        Dim V(Count - 1) As Double
        For i As Integer = 0 To Count - 1
            If Not Double.TryParse(Name(i + 1), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, V(i)) Then Return Nothing
        Next
        Return V
    End Function

    ''' <summary>A step line: the keyword, then each value written so that StepFields reads it back.</summary>
    Private Shared Function StepLine(Key As String, ParamArray Values As Double()) As String
        Dim s As String = Key
        For Each v As Double In Values
            s &= "," & v.ToString("R", Globalization.CultureInfo.InvariantCulture)
        Next
        Return s
    End Function

    ''' <summary>初始化: the program's first row: dispensing speed, height-check limit, corner radius and the increment-data mode.</summary>
    Public Structure DJ_Init
        Public Vel As Double
        Public Altimetry_limit As Double
        Public CornerRadial As Double
        Public DataInti As DataInit_Type

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 4, "顶针")
            If V Is Nothing Then Return False
            Vel = V(0)
            Altimetry_limit = V(1)
            CornerRadial = V(2)
            DataInti = CType(CInt(V(3)), DataInit_Type)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针", Vel, Altimetry_limit, CornerRadial, CInt(DataInti))
        End Function
    End Structure

    ''' <summary>移动选择: which tool offset (MoveOffset index) the following moves use.</summary>
    Public Structure DJ_SetMoveSelect
        Public Value As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 1, "顶针速度设置")
            If V Is Nothing Then Return False
            Value = CInt(V(0))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针速度设置", Value)
        End Function
    End Structure

    ''' <summary>移动: a move to X/Y/Z without glue.</summary>
    Public Structure DJ_Move
        Public X As Double
        Public Y As Double
        Public Z As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 3, "顶针移动")
            If V Is Nothing Then Return False
            X = V(0)
            Y = V(1)
            Z = V(2)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针移动", X, Y, Z)
        End Function
    End Structure

    ''' <summary>起始点: the start point of a glue path, reached at Speed, then Start_Delay ms.</summary>
    Public Structure DJ_Start
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public Speed As Double
        Public Start_Delay As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 5, "顶针开始")
            If V Is Nothing Then Return False
            X = V(0)
            Y = V(1)
            Z = V(2)
            Speed = V(3)
            Start_Delay = V(4)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针开始", X, Y, Z, Speed, Start_Delay)
        End Function
    End Structure

    ''' <summary>结束点: the end of a glue path: lift to WaitPos, slowly for Slow_L at Slow, after Up_Delay ms.</summary>
    Public Structure DJ_End
        Public WaitPos As Double
        Public Slow As Double
        Public Slow_L As Double
        Public Up_Delay As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 4, "定位结束")
            If V Is Nothing Then Return False
            WaitPos = V(0)
            Slow = V(1)
            Slow_L = V(2)
            Up_Delay = V(3)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("定位结束", WaitPos, Slow, Slow_L, Up_Delay)
        End Function
    End Structure

    ''' <summary>直线: a straight line to X/Y/Z at Speed, ending at EndVel, then EndDelay ms.</summary>
    Public Structure DJ_Line
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public Speed As Double
        Public EndVel As Double
        Public EndDelay As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 6, "顶针直线")
            If V Is Nothing Then Return False
            X = V(0)
            Y = V(1)
            Z = V(2)
            Speed = V(3)
            EndVel = V(4)
            EndDelay = V(5)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针直线", X, Y, Z, Speed, EndVel, EndDelay)
        End Function
    End Structure

    ''' <summary>组合直线: a line from START to END with glue Value, extended Extend_F before and Extend_R after, shifted by Shift.</summary>
    Public Structure DJ_GroupLine
        Public START_X As Double
        Public START_Y As Double
        Public START_Z As Double
        Public END_X As Double
        Public END_Y As Double
        Public END_Z As Double
        Public Speed As Double
        Public Value As Double
        Public ActuateNum As Integer
        Public Extend_F As Double
        Public Extend_R As Double
        Public Shift As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 12, "顶针成组直线")
            If V Is Nothing Then Return False
            START_X = V(0)
            START_Y = V(1)
            START_Z = V(2)
            END_X = V(3)
            END_Y = V(4)
            END_Z = V(5)
            Speed = V(6)
            Value = V(7)
            ActuateNum = CInt(V(8))
            Extend_F = V(9)
            Extend_R = V(10)
            Shift = V(11)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针成组直线", START_X, START_Y, START_Z, END_X, END_Y, END_Z, Speed, Value, ActuateNum, Extend_F, Extend_R, Shift)
        End Function
    End Structure

    ''' <summary>点涂: one dot at X/Y/Z: glue Value for Time ms after ON_Delay, then lift to WaitPos like DJ_End.</summary>
    Public Structure DJ_Dot
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public Speed As Double
        Public Value As Double
        Public ON_Delay As Double
        Public Time As Double
        Public WaitPos As Double
        Public Slow As Double
        Public Slow_L As Double
        Public Up_Delay As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 11, "顶针点胶")
            If V Is Nothing Then Return False
            X = V(0)
            Y = V(1)
            Z = V(2)
            Speed = V(3)
            Value = V(4)
            ON_Delay = V(5)
            Time = V(6)
            WaitPos = V(7)
            Slow = V(8)
            Slow_L = V(9)
            Up_Delay = V(10)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针点胶", X, Y, Z, Speed, Value, ON_Delay, Time, WaitPos, Slow, Slow_L, Up_Delay)
        End Function
    End Structure

    ''' <summary>延时: waits Delay ms.</summary>
    Public Structure DJ_Delay
        Public Delay As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 1, "顶针延时")
            If V Is Nothing Then Return False
            Delay = V(0)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针延时", Delay)
        End Function
    End Structure

    ''' <summary>驱动: turns the glue (valve Value) on or off.</summary>
    Public Structure DJ_Actuate
        Public Value As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 1, "顶针激光_切除")
            If V Is Nothing Then Return False
            Value = V(0)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针激光_切除", Value)
        End Function
    End Structure

    ''' <summary>输出: sets output Num to Value.</summary>
    Public Structure DJ_Out
        Public Num As Integer
        Public Value As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 2, "顶针信号打开", Resources2.ResourceStrings.L3hoFlcqP6(20126))
            If V Is Nothing Then Return False
            Num = CInt(V(0))
            Value = CInt(V(1))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针信号打开", Num, Value)
        End Function
    End Structure

    ''' <summary>输入等待: waits until input Num reads Value.</summary>
    Public Structure DJ_In
        Public Num As Integer
        Public Value As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 2, "顶针信号等待", Resources2.ResourceStrings.L3hoFlcqP6(20136))
            If V Is Nothing Then Return False
            Num = CInt(V(0))
            Value = CInt(V(1))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针信号等待", Num, Value)
        End Function
    End Structure

    ''' <summary>轴状态等待: waits until axis Num reaches state Value.</summary>
    Public Structure DJ_AxisWait
        Public Num As Integer
        Public Value As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 2, "顶针轴信号等待")
            If V Is Nothing Then Return False
            Num = CInt(V(0))
            Value = CInt(V(1))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针轴信号等待", Num, Value)
        End Function
    End Structure

    ''' <summary>圆弧_三点: an arc through the Pass point to the End point.</summary>
    Public Structure DJ_Arc_Pass
        Public Pass_X As Double
        Public Pass_Y As Double
        Public Pass_Z As Double
        Public End_X As Double
        Public End_Y As Double
        Public End_Z As Double
        Public Speed As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 7, "顶针圆弧1")
            If V Is Nothing Then Return False
            Pass_X = V(0)
            Pass_Y = V(1)
            Pass_Z = V(2)
            End_X = V(3)
            End_Y = V(4)
            End_Z = V(5)
            Speed = V(6)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针圆弧1", Pass_X, Pass_Y, Pass_Z, End_X, End_Y, End_Z, Speed)
        End Function
    End Structure

    ''' <summary>圆弧_圆心: an arc round the centre Cen to End in direction Dir, plus Circle whole turns.</summary>
    Public Structure DJ_Arc_Cen
        Public Cen_X As Double
        Public Cen_Y As Double
        Public End_X As Double
        Public End_Y As Double
        Public End_Z As Double
        Public Speed As Double
        Public Dir As Integer
        Public Circle As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 8, "顶针圆弧2")
            If V Is Nothing Then Return False
            Cen_X = V(0)
            Cen_Y = V(1)
            End_X = V(2)
            End_Y = V(3)
            End_Z = V(4)
            Speed = V(5)
            Dir = CInt(V(6))
            Circle = CInt(V(7))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针圆弧2", Cen_X, Cen_Y, End_X, End_Y, End_Z, Speed, Dir, Circle)
        End Function
    End Structure

    ''' <summary>曲线点: a point of a curve.</summary>
    Public Structure DJ_Curve
        Public X As Double
        Public Y As Double
        Public Z As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 3, "顶针曲线")
            If V Is Nothing Then Return False
            X = V(0)
            Y = V(1)
            Z = V(2)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针曲线", X, Y, Z)
        End Function
    End Structure

    ''' <summary>曲线结束点: the last point of a curve, run at Speed.</summary>
    Public Structure DJ_Curve_End
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public Speed As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 4, "顶针曲线_成组")
            If V Is Nothing Then Return False
            X = V(0)
            Y = V(1)
            Z = V(2)
            Speed = V(3)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针曲线_成组", X, Y, Z, Speed)
        End Function
    End Structure

    ''' <summary>环形: Count dots, arcs or lines on a ring of Radius round the current point.</summary>
    Public Structure DJ_Annular
        Public Radius As Double
        Public InnerRadius As Double
        Public OuterRadius As Double
        Public OffsetAngle As Double
        Public ImageAngle As Double
        Public Angle As Double
        Public Count As Integer
        Public Value As Double
        Public Type As Annular_Type

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 9, "顶针圆环")
            If V Is Nothing Then Return False
            Radius = V(0)
            InnerRadius = V(1)
            OuterRadius = V(2)
            OffsetAngle = V(3)
            ImageAngle = V(4)
            Angle = V(5)
            Count = CInt(V(6))
            Value = V(7)
            Type = CType(CInt(V(8)), Annular_Type)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针圆环", Radius, InnerRadius, OuterRadius, OffsetAngle, ImageAngle, Angle, Count, Value, CInt(Type))
        End Function
    End Structure

    ''' <summary>轴运行: runs extra axis Num by Distance (Mode relative/absolute) at Speed and Acc.</summary>
    Public Structure DJ_AxisRun
        Public Num As Integer
        Public Mode As ExtAxisMode
        Public Distance As Double
        Public Speed As Double
        Public Acc As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 5, "顶针轴运行")
            If V Is Nothing Then Return False
            Num = CInt(V(0))
            Mode = CType(CInt(V(1)), ExtAxisMode)
            Distance = V(2)
            Speed = V(3)
            Acc = V(4)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针轴运行", Num, CInt(Mode), Distance, Speed, Acc)
        End Function
    End Structure

    ''' <summary>轴停止: stops extra axis Num.</summary>
    Public Structure DJ_AxisStop
        Public Num As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 1, "顶针轴停止")
            If V Is Nothing Then Return False
            Num = CInt(V(0))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针轴停止", Num)
        End Function
    End Structure

    ''' <summary>检测: a camera shot at X/Y/Z with template T_Num, result kept in SavePos; NG_Goto on failure.</summary>
    Public Structure DJ_Vision
        Public T_Num As Integer
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public Speed As Double
        Public Delay As Double
        Public NG_Goto As Integer
        Public SavePos As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 8, "顶针拍照")
            If V Is Nothing Then Return False
            T_Num = CInt(V(0))
            X = V(1)
            Y = V(2)
            Z = V(3)
            Speed = V(4)
            Delay = V(5)
            NG_Goto = CInt(V(6))
            SavePos = CInt(V(7))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针拍照", T_Num, X, Y, Z, Speed, Delay, NG_Goto, SavePos)
        End Function
    End Structure

    ''' <summary>定位计算: works out the position correction from the shots in SavePos0 and SavePos1.</summary>
    Public Structure DJ_VisionCalculate
        Public Mode As VisionCalculateMode
        Public NG_Goto As Integer
        Public SavePos0 As Integer
        Public SavePos1 As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 4, "顶针视觉计算")
            If V Is Nothing Then Return False
            Mode = CType(CInt(V(0)), VisionCalculateMode)
            NG_Goto = CInt(V(1))
            SavePos0 = CInt(V(2))
            SavePos1 = CInt(V(3))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针视觉计算", CInt(Mode), NG_Goto, SavePos0, SavePos1)
        End Function
    End Structure

    ''' <summary>视觉检测: an inspection shot at X/Y/Z when EN.</summary>
    Public Structure DJ_AOI
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public EN As Integer
        Public Speed As Double
        Public Delay As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 6, "顶针AOI")
            If V Is Nothing Then Return False
            X = V(0)
            Y = V(1)
            Z = V(2)
            EN = CInt(V(3))
            Speed = V(4)
            Delay = V(5)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针AOI", X, Y, Z, EN, Speed, Delay)
        End Function
    End Structure

    ''' <summary>测高: a height measurement at X/Y/Z.</summary>
    Public Structure DJ_Altimetry
        Public X As Double
        Public Y As Double
        Public Z As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 3, "顶针测高")
            If V Is Nothing Then Return False
            X = V(0)
            Y = V(1)
            Z = V(2)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针测高", X, Y, Z)
        End Function
    End Structure

    ''' <summary>动作: runs action Num.</summary>
    Public Structure DJ_Action
        Public Num As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 1, "顶针动作")
            If V Is Nothing Then Return False
            Num = CInt(V(0))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针动作", Num)
        End Function
    End Structure

    ''' <summary>阵列: repeats the rows up to its DJ_ArrayEnd over an X/Y/Z grid of counts and offsets, starting at the presets; Mode 0 runs X first, 1 Y first.</summary>
    Public Structure DJ_Array
        Public Num As Integer
        Public Mode As Integer
        Public X_Count As Integer
        Public Y_Count As Integer
        Public Z_Count As Integer
        Public X_Offset As Double
        Public Y_Offset As Double
        Public Z_Offset As Double
        Public X_Preset As Integer
        Public Y_Preset As Integer
        Public Z_Preset As Integer
        ' Filled while the program runs, not stored in the line.
        Public PosNum As Integer
        Public EndPosNum As Integer
        Public Array_X As Integer
        Public Array_Y As Integer
        Public Array_Z As Integer
        Public ArrayTemp As XYZPosition

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 11, "顶针点数组")
            If V Is Nothing Then Return False
            Num = CInt(V(0))
            Mode = CInt(V(1))
            X_Count = CInt(V(2))
            Y_Count = CInt(V(3))
            Z_Count = CInt(V(4))
            X_Offset = V(5)
            Y_Offset = V(6)
            Z_Offset = V(7)
            X_Preset = CInt(V(8))
            Y_Preset = CInt(V(9))
            Z_Preset = CInt(V(10))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针点数组", Num, Mode, X_Count, Y_Count, Z_Count, X_Offset, Y_Offset, Z_Offset, X_Preset, Y_Preset, Z_Preset)
        End Function
    End Structure

    ''' <summary>阵列结束: the end of array Num.</summary>
    Public Structure DJ_ArrayEnd
        Public Num As Integer
        ' The row of this end marker, filled while the program runs.
        Public PosNum As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 1, "顶针数组循环结束")
            If V Is Nothing Then Return False
            Num = CInt(V(0))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针数组循环结束", Num)
        End Function
    End Structure

    ''' <summary>跳转: jumps to row Line.</summary>
    Public Structure DJ_Goto
        Public Line As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 1, "顶针GOTO")
            If V Is Nothing Then Return False
            Line = CInt(V(0))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针GOTO", Line)
        End Function
    End Structure

    ''' <summary>暂停: pauses until resumed, or Time ms when above 0.</summary>
    Public Structure DJ_Pause
        Public Time As Double

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 1, "顶针延时等待")
            If V Is Nothing Then Return False
            Time = V(0)
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针延时等待", Time)
        End Function
    End Structure

    ''' <summary>计数: adds Value to counter Num.</summary>
    Public Structure DJ_Counter
        Public Num As Integer
        Public Value As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 2, "顶针计数器")
            If V Is Nothing Then Return False
            Num = CInt(V(0))
            Value = CInt(V(1))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针计数器", Num, Value)
        End Function
    End Structure

    ''' <summary>判断: jumps to row Line when counter Num reaches Value.</summary>
    Public Structure DJ_Judge
        Public Num As Integer
        Public Value As Integer
        Public Line As Integer

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 3, "顶针判断")
            If V Is Nothing Then Return False
            Num = CInt(V(0))
            Value = CInt(V(1))
            Line = CInt(V(2))
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针判断", Num, Value, Line)
        End Function
    End Structure

    ''' <summary>程序结束: the end of the program.</summary>
    Public Structure DJ_ProEnd

        Public Function ToObj(Str As String, ByRef Dis As Dispensing) As Boolean
            Dim V As Double() = StepFields(Str, 0, "顶针程序结束")
            If V Is Nothing Then Return False
            Return True
        End Function

        Public Function ToStr(Dis As Dispensing) As String
            Return StepLine("顶针程序结束")
        End Function
    End Structure
End Class
End Namespace
