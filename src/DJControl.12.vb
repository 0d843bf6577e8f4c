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

    ''' <summary>
    ''' Sends the viewer's zoom event to OnImageZoomed, so zoom handling lives in one routine.
    ''' </summary>
    Private Sub ImageViewer1_ImageZoomed(sender As Object, zoom As Double) Handles ImageViewer1.ImageZoomed
        ' DirectCast throws instead of returning Nothing, so this relies on the Handles clause
        ' wiring only ImageViewer1 to this handler.
        OnImageZoomed(DirectCast(sender, Vision.ImageViewer), zoom)
    End Sub

    Private Sub ImageViewer1_RoiChanged(sender As Object, action As Vision.Contour.ContoursChangedAction) Handles ImageViewer1.RoiChanged
        ' Like the zoom handler, passes the ROI change action unchanged to OnRoiChanged, and it
        ' relies on the same Handles wiring for the cast.
        OnRoiChanged(DirectCast(sender, Vision.ImageViewer), action)
    End Sub

    ''' <summary>
    ''' Because arrays are reference types, copies of this structure share one Items array.
    ''' </summary>
    Private Structure ItemList
        Public Items As ItemInfo()
    End Structure

#Region "参数设置"

    ''' <summary>
    ''' Being a structure, assigning a PointData copies all five fields.
    ''' </summary>
    Private Structure PointData
        Public Index As Integer
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public R As Double
    End Structure

    Private Structure ItemInfo
        Public Id As Integer
        Public Name As String
    End Structure

#End Region
End Class
End Namespace
