Imports System.Runtime.InteropServices

Namespace PLCAP
Partial Module Module1

    ''' <summary>
    ''' The five Integer parameters are passed by value. If an instance is handed to native code as
    ''' a callback, keep a managed reference to it for as long as native code may call it. Otherwise
    ''' the garbage collector can reclaim it.
    ''' </summary>
    Delegate Sub ipfunctionback(ByVal uID As Integer, ByVal uMsg As Integer, ByVal dwUser As Integer, ByVal dw1 As Integer, ByVal dw2 As Integer)

    ''' <summary>
    ''' These are eight 16-bit fields in Win32 SYSTEMTIME order, 16 bytes in all. Since every field
    ''' is a Short, Pack:=1 adds no padding. Reordering or retyping a field changes the layout that
    ''' native code sees.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto, Pack:=1)>
    Structure FSSYSTEMTIME
        Public wYear As Short
        Public wMonth As Short
        Public wDayofWeek As Short
        Public wDay As Short
        Public wHour As Short
        Public wMinute As Short
        Public wSecond As Short
        Public wMilliseconds As Short
    End Structure
    ''' <summary>
    ''' This mirrors the Win32 LASTINPUTINFO layout. Set cbSize to 8 before a GetLastInputInfo call.
    ''' dwTime is a millisecond tick count held in a signed Integer, so values past Int32.MaxValue
    ''' read as negative.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Structure LASTINPUTINFO
        Public cbSize As Integer
        Public dwTime As Integer
    End Structure
    Structure TimeListType
        Dim Name As String
        Dim Time As Long
    End Structure
    ''' <summary>
    ''' Members without explicit values are numbered from 0 in declaration order, so _1ms = 0 and
    ''' _1h = 5. Inserting a member shifts every later value, including any value already stored as
    ''' a number.
    ''' </summary>
    Enum TIM_Type As Integer
        _1ms
        _10ms
        _100ms
        _1s
        _1min
        _1h
    End Enum

    ''' <summary>X,Y,Z,A轴</summary>
    Enum XYZA As Short
        ''' <summary>X轴</summary>
        X轴 = 1
        ''' <summary>Y轴</summary>
        Y轴 = 2
        ''' <summary>Z轴</summary>
        Z轴 = 3
        ''' <summary>A轴</summary>
        A轴 = 4
    End Enum

    ''' <summary>
    ''' Only 成功 is 0. 同一位置 (5) is nonzero even though no positioning is needed.
    ''' </summary>
    Enum ResultType As Short
        ''' <summary>运动完成
        ''' </summary>
        成功 = 0
        ''' <summary>没有定位数据
        ''' </summary>
        无定位数据 = 1
        ''' <summary>没有使用权限
        ''' </summary>
        无权限 = 2
        ''' <summary>角度差距过大，无法定位
        ''' </summary>
        角度偏差过大 = 3
        ''' <summary>距离偏差过大，无法定位
        ''' </summary>
        距离偏差过大 = 4
        ''' <summary>参照数据与当前实品位置接近，无需定位
        ''' </summary>
        同一位置 = 5
        ''' <summary>定位失败，未发现参照
        ''' </summary>
        定位失败 = 6
    End Enum
    ''' <summary>密度指数</summary>
    Enum Density As Short
        ''' <summary>0.95</summary>
        高 = 0
        ''' <summary>0.9</summary>
        中 = 1
        ''' <summary>0.7</summary>
        低 = 2
        ''' <summary>0.6</summary>
        极低 = 3
    End Enum

    Enum PT_Type As UInt16
        ''' <summary>正常吸盘</summary>
        正常
        ''' <summary>UV吸盘</summary>
        UV
    End Enum

    ''' <summary>
    ''' 无 is 0, the default value of an unassigned PT_Pos.
    ''' </summary>
    Enum PT_Pos As UInt16
        无
        ''' <summary>取Panel</summary>
        取料
        ''' <summary>放Panel</summary>
        放料
        ''' <summary>点胶</summary>
        点胶
        ''' <summary>固化</summary>
        固化
    End Enum

    Enum VeriCodeLightType As Integer
        ''' <summary>亮底暗码</summary>
        Light
        ''' <summary>暗底亮码</summary>
        Dark
        ''' <summary>边缘</summary>
        Edge
    End Enum
    ''' <summary>运动方向</summary>
    Enum Dir As Integer
        ''' <summary>负向/后退/逆时针</summary>
        _Sub
        ''' <summary>正向/前进/顺时针</summary>
        _Add
        ''' <summary>亮暗时间计数</summary>
        _OnOff
    End Enum

    ''' <summary>
    ''' Renaming or removing a field changes what the serializer reads and writes. As a Structure,
    ''' assignment copies every field, so a change made to a copy does not reach the original.
    ''' </summary>
    <Serializable>
    Structure PID_Type
        Dim ParP As Double '默认2
        Dim ParI As Double '默认1
        Dim ParD As Double '默认0.05
        Dim OP As Double
        Dim PvMin As Double
        Dim PvMax As Double
        Dim SvMin As Double
        Dim SvMax As Double
        Dim OpMin As Double
        Dim OpMax As Double
        Dim ChangeMin As Double
        Dim ChangeMax As Double
        Dim OutPutMax As Double
        Dim CtlDirection As Integer '正反向
        Dim ControlT As Double 'PID_Times周期
        Dim PvRange As Double
        Dim OutDx As Double '计算
        Dim SvPvdx As Double '计算
        Dim SvPvdx1 As Double '计算
        Dim SvPvdx2 As Double '计算
        Dim Lvbo As Integer
    End Structure
    ''' <summary>
    ''' This enum and ORG_Orientation share the same numbers, 0 for 反向 and 1 for 正向.
    ''' </summary>
    Enum Orientation As Short
        ''' <summary>反向
        ''' </summary>
        反向 = 0
        ''' <summary>正向
        ''' </summary>
        正向 = 1
    End Enum
    Enum ORG_Orientation As Short
        ''' <summary>反向
        ''' </summary>
        反向 = 0
        ''' <summary>正向
        ''' </summary>
        正向 = 1
    End Enum
    ''' <summary>
    ''' 无 = 0 is the default of an unassigned field. Explicit values keep each member's number fixed
    ''' if members are reordered.
    ''' </summary>
    Enum ContValveType As UInt16
        无 = 0
        ValveOFF = 1
        ValveON = 2
        ''' <summary>启动ON
        ''' </summary>
        启动ON = 3
        ''' <summary>启动OFF
        ''' </summary>
        启动OFF = 4

        ''' <summary>直线ON_OFF
        ''' </summary>
        直线ON_OFF = 5
        ''' <summary>直线OFF_ON
        ''' </summary>
        直线OFF_ON = 6
        ''' <summary>直线ON_ON
        ''' </summary>
        直线ON_ON = 7
        ''' <summary>直线OFF_OFF
        ''' </summary>
        直线OFF_OFF = 8
    End Enum
    ''' <summary>
    ''' Values are grouped by tens for each glue stage: 10s for 背胶, 20s for 银胶, 30s for 正胶. Within a
    ''' group, 0 means detection done, 1 means dispensed and 2 means cured. For example, 银胶完成 = 21
    ''' is stage 2, step 1. The underlying type is Byte, so values cannot exceed 255.
    ''' </summary>
    Public Enum PanelState As Byte
        ''' <summary>没料
        ''' </summary> 
        无 = 0
        ''' <summary>有料
        ''' </summary> 
        有 = 1

        ''' <summary>完成检测
        ''' </summary> 
        检测完成 = 2

        '----------背胶------
        ''' <summary>背胶完成检测
        ''' </summary>   
        背胶检测完成 = 10
        ''' <summary>完成背胶
        ''' </summary>   
        背胶完成 = 11

        ''' <summary>背胶完成固化
        ''' </summary>   
        背胶固化完成 = 12

        '----------银胶------
        ''' <summary>银胶完成检测
        ''' </summary>   
        银胶检测完成 = 20


        ''' <summary>完成银胶完成点
        ''' </summary>
        银胶完成 = 21

        ''' <summary>银胶完成固化
        ''' </summary>   
        银胶固化完成 = 22

        '----------正胶------
        ''' <summary>正胶完成检测
        ''' </summary>   
        正胶检测完成 = 30
        ''' <summary>正胶完成
        ''' </summary>
        正胶完成 = 31

        ''' <summary>正胶完成固化
        ''' </summary>   
        正胶固化完成 = 32

        ''' <summary>次品，NG
        ''' </summary> 
        NG = 100

        ''' <summary>正品，OK
        ''' </summary> 
        OK = 101
    End Enum
    'Data_Type-------------------------------------
    ''' <summary>
    ''' 数据类型
    ''' </summary>
    Enum Data_Type As Short
        ''' <summary>输入</summary> 
        InputWord
        ''' <summary>输出</summary> 
        OutputWord
        ''' <summary>通用</summary> 
        InternalRelayWord
        ''' <summary>保持</summary> 
        HoldingRegisterWord
        ''' <summary>系统</summary> 
        SystemWord
        ''' <summary>设定</summary> 
        LinkRelayWord
        ''' <summary>数据</summary> 
        DataRegister
        ''' <summary>局部</summary>
        LinkRegisterWord
        ''' <summary>定时器-启延时设定</summary>
        TimerSetValue
        ''' <summary>定时器-启延时设定（小尺寸）</summary>
        T_SV1
        ''' <summary>定时器-启延时终检</summary>
        TimerElapsedValue
        ''' <summary>计数器-启延时设定</summary>
        CounterSetValue
        ''' <summary>计数器-启延时终检</summary>
        CounterElapsedValue

        ''' <summary>输入最大值判断</summary>
        MaxMin

        ''' <summary>编码器值</summary>
        EncoderPos
        ''' <summary>轴位
        ''' </summary>
        Axis_Position
        ''' <summary>编码器码</summary>
        Axis_Encoder
        ''' <summary>轴当前速度</summary>
        Axis_Current_Speed
    End Enum

    ''' <summary>
    ''' 设定类型
    ''' </summary>
    Enum _SetType As Short
        设为ON
        设为OFF
        切换开关
        复归型
    End Enum
    ''' <summary>
    ''' 数据类型二id
    ''' </summary>
    Enum DT_Type As Integer
        U
        S
        D
        L
        F
        ULng
        Lng
        DF
    End Enum

    ''' <summary>时间
    ''' </summary>
    Structure msTime
        ''' <summary>时
        ''' </summary>
        Public h As Integer
        ''' <summary>分
        ''' </summary>
        Public m As Integer
        ''' <summary>秒
        ''' </summary>
        Public s As Integer
        ''' <summary>毫秒
        ''' </summary>
        Public ms As Integer
    End Structure


    Enum UserChageMode As Integer
        Man
        Auto
        Code
        Card
    End Enum

    Enum Enable As Short
        ''' <summary>禁止
        ''' </summary>
        禁止 = 0
        ''' <summary>允许
        ''' </summary>
        允许 = 1
    End Enum

    Enum Level As Short
        常开 = 0
        常闭 = 1
    End Enum
    Enum Unit As Short
        mm
        inch
        deg
        pls
    End Enum

    ''' <summary>
    ''' Only the first member is explicit. The rest follow as 1 to 5, so 周期循环 = 5.
    ''' </summary>
    Enum _MulitiSetType As Short
        写入常数 = 0
        ''' <summary>递加
        ''' </summary>
        递加
        ''' <summary>递减
        ''' </summary>
        递减
        ''' <summary>按住时递加
        ''' </summary>
        按住时递加
        ''' <summary>按住时递减
        ''' </summary>
        按住时递减
        ''' <summary>周期循环
        ''' </summary>
        周期循环
    End Enum

    Enum Posi_Mode As Short
        相对 = 0
        绝对 = 1
    End Enum

    ''' <summary>
    ''' The levels run from 0 to 5 in declaration order. 景泰 holds 4, between 管理员 and 厂商, which
    ''' keeps 厂商 at 5.
    ''' </summary>
    Enum _User As Byte
        ''' <summary>来宾
        ''' </summary>
        来宾 = 0
        ''' <summary>操作员
        ''' </summary>
        操作员 = 1
        ''' <summary>工程师
        ''' </summary>
        工程师 = 2
        ''' <summary>管理员
        ''' </summary>
        管理员 = 3
        景泰 = 4

        ''' <summary>厂商
        ''' </summary>
        厂商 = 5
    End Enum
    Enum ShowModeEnum As Integer
        ''' <summary>二进制
        ''' </summary>
        二进制
        ''' <summary>十进制
        ''' </summary>
        十进制
        ''' <summary>十六进制
        ''' </summary>
        十六进制
        ''' <summary>字符
        ''' </summary>
        字符
    End Enum
    Enum Braking As Short
        ''' <summary>立即停止
        ''' </summary>
        立即停止 = 0
        ''' <summary>减速停止
        ''' </summary>
        减速停止 = 1
    End Enum

    ''' <summary>
    ''' 气缸类型
    ''' </summary>
    Enum Cylinder_Type As Short

        ''' <summary>有效 </summary>
        全有效 = 0
        ''' <summary>ON-无效 </summary>
        ON无效
        ''' <summary>OFF-无效 </summary>
        OFF无效
        ''' <summary>无 </summary>
        无
    End Enum

#Region "ICFPC"
    Enum ICFPC_Mode As Integer
        ''' <summary>
        ''' 喷阀
        ''' </summary>
        喷阀
        ''' <summary>
        ''' 针头
        ''' </summary>
        针头


    End Enum
#End Region

End Module
End Namespace
