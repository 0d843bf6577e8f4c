Imports System.Timers
Imports Kintai.QuintinVision
Imports Common
Imports Kintai.Repository
Imports Kintai.Logging
Imports CenterForms
Imports Kintai.VisionCore

Namespace PLCAP
Partial Public Class DJControl
    Inherits UserControl

    Private Sub ImageViewer1_ImageZoomed(sender As Object, zoom As Double) Handles ImageViewer1.ImageZoomed
        ' DirectCast throws instead of returning Nothing, so this relies on the Handles clause
        ' wiring only ImageViewer1 to this handler.
        OnImageZoomed(DirectCast(sender, Vision.ImageViewer), zoom)
    End Sub

    Private Sub ImageViewer1_RoiChanged(sender As Object, action As Vision.Contour.ContoursChangedAction) Handles ImageViewer1.RoiChanged
        OnRoiChanged(DirectCast(sender, Vision.ImageViewer), action)
    End Sub

    Private Structure ItemList
        Public Items As ItemInfo()
    End Structure

#Region "参数设置"

    ''' <summary>
    ''' Each direction has an explicit UShort value from 0 to 3, and renumbering changes the number
    ''' each direction converts to.
    ''' </summary>
    Public Enum DirType As UShort
        上 = 0
        下 = 1
        左 = 2
        右 = 3
    End Enum

    ''' <summary>
    ''' This is a value type, so assigning it copies every field, and editing a copy leaves the
    ''' original settings unchanged.
    ''' </summary>
    Public Structure My_Default
        Public DotMaxWidth As Double
        Public DotMaxWidthFailover As Double
        Public LeftRight_Spare As Double
        Public TV_Spare As Double
        Public TV_Space As Double
        Public UV_Extend As Double
        Public Up_Spare As Double
        Public Down_Spare As Double
        Public IC_LeftRight_Spare As Double
        Public IC_UpDown_Spare As Double
        Public Extend As Double
        Public Shift As Double
        Public Ag_Time As Integer
        Public DispensingVel As Double
        Public PulseWidth As Double
        Public R_X_Offset As Double
        Public R_Y_Offset As Double
        Public R_R_Offset As Double
        Public DataInti As Dispensing.DataInit_Type
    End Structure

    Private Structure PointData
        Public Index As Integer
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public R As Double
    End Structure

    ''' <summary>
    ''' 各个点位的类别
    ''' </summary>
    Public Enum Type As Integer
        ''' <summary>
        ''' Null is 0, so an unassigned Type field reads as Null.
        ''' </summary>
        Null = 0
        Vision = 1
        IC_PicoDot = 2
        IC_Pin = 3
        FPC_PicoDot = 4
        FPC_Pin = 5
        Ag_Dot = 6
        Ag_LineUP = 7
        Ag_LineDown = 8
        Ag_Line = 9
        TV = 10
        Eexternal = 11
    End Enum

    Public Delegate Function Work() As Boolean

    Private Structure ItemInfo
        Public Id As Integer
        Public Name As String
    End Structure

#End Region
End Class
End Namespace
