' Handles a middle click on the dot table as an edit shortcut, and sums the ArrayTemp X and Y
' values across the DJ_Array list.
Imports System.ComponentModel
Imports Kintai.App
Imports Kintai.Core
Imports Kintai.Repository
Imports Kintai.VisionCore
Imports Kintai.VisionCore.ImageProcess.Algorithm
Imports QT.VisionWindow

Namespace PLCAP
Partial Public Class DisControl
    Inherits System.Windows.Forms.UserControl

    Private Sub DotTableDataGridView_MouseDown(sender As Object, e As MouseEventArgs) Handles DotTableDataGridView.MouseDown
        ' Edit runs only if all three hold: a middle click, a user level at or above UserDJ, and
        ' 修改 enabled.
        If e.Button = MouseButtons.Middle AndAlso
           PlcController.User >= UserDJ AndAlso
           修改.Enabled Then
            Edit()
        End If
    End Sub

    ''' <summary>
    ''' An empty list gives 0; X values of 1.5 and 2.0 give 3.5.
    ''' </summary>
    Private Function ArrayX() As Double
        Dim total As Double = 0
        If DJ_Array.Count > 0 Then
            For i As Integer = 0 To DJ_Array.Count - 1
                Dim item As Dispensing.DJ_Array = DJ_Array(i)
                total = total + item.ArrayTemp.X
            Next
        End If
        Return total
    End Function

    ''' <summary>
    ''' Same sum as ArrayX, over Y instead.
    ''' </summary>
    Private Function ArrayY() As Double
        Dim total As Double = 0
        If DJ_Array.Count > 0 Then
            For i As Integer = 0 To DJ_Array.Count - 1
                Dim item As Dispensing.DJ_Array = DJ_Array(i)
                total = total + item.ArrayTemp.Y
            Next
        End If
        Return total
    End Function

End Class
End Namespace
