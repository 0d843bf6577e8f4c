' Enumerations for the dispensing program part of the Dispensing class, covering step types,
' incremental-mode initialisation, unit move mode, vision calculation mode and head mode; no logic
' is here.
Namespace PLCAP
Partial Public Class Dispensing

#Region "点胶程序相关枚举类型"

    ''' <summary>点胶步骤序号</summary>
    Public Enum DJ_Type As Integer
        ''' <summary>
        ''' Only Move and 无 have explicit values, so 初始化 is 0 and each following member adds one,
        ''' making 判断 30 and 程序结束 31.
        ''' </summary>
        Move = -2
        无 = -1
        初始化
        移动选择
        移动
        起始点
        结束点
        直线
        组合直线
        点涂
        延时
        驱动
        输出
        输入等待

        轴状态等待
        圆弧_三点
        圆弧_圆心
        曲线点
        曲线结束点
        环形
        轴运行
        轴停止
        检测
        定位计算
        视觉检测
        测高
        动作
        阵列
        阵列结束
        跳转
        暂停
        计数
        判断

        程序结束
    End Enum

    ''' <summary>增量模式初始化模式</summary>
    Public Enum DataInit_Type As UShort
        初始化
        不初始化
    End Enum

    ''' <summary>运动单元移动模式</summary>
    Public Enum ExtAxisMode As UShort
        相对
        绝对
    End Enum

    ''' <summary>
    ''' 不定位 is 0 and the rest count up, so 三点定位 is 6.
    ''' </summary>
    Public Enum VisionCalculateMode As Byte
        不定位 = 0

        单点不带角度

        单点带角度

        双点定位

        双点XYY定位

        双点YXX定位

        三点定位
    End Enum

    ''' <summary>点胶头模式</summary>
    Public Enum TableMode As Byte
        ''' <summary>
        ''' XY is 0.
        ''' </summary>
        XY
        ''' <summary>
        ''' XYZ is 1.
        ''' </summary>
        XYZ

        ''' <summary>
        ''' The blank line does not change numbering, so XYZCA is 2.
        ''' </summary>
        XYZCA
    End Enum

#End Region

End Class

End Namespace
