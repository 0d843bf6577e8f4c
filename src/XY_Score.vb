' Holds one measurement result (position, angle, size figures, scale, score and text) and can swap
' or negate its coordinates or pick the highest-scoring result from a list.
Namespace PLCAP
Public Class XY_Score
    Public Template As Integer
    Public Tooltype As Camera.ToolType
    Public X As Double = 0
    Public Y As Double = 0
    Public Angle As Double
    Public Radius As Double
    Public Diameter As Double
    Public Roundness As Double
    Public Scale As Double = 1
    Public Score As Double = 0
    Public Str As String = ""


    Sub New()
        ' Template starts at -1 rather than 0.
        Template = -1
    End Sub


    Public Sub InterchangeXY()
        Dim tr As Double
        tr = X
        X = Y
        Y = tr
    End Sub
    Public Sub ReverseX()
        X = -X
    End Sub
    Public Sub ReverseY()
        Y = -Y
    End Sub
    ''' <summary>
    ''' Uses no instance state and returns the highest-Score element; ties keep the earliest, e.g.
    ''' scores 0.5, 0.9, 0.9 return index 1.
    ''' </summary>
    Public Function FindOptimal(CCD_Resu As List(Of XY_Score)) As XY_Score
        Select Case CCD_Resu.Count
            Case 0
                ' An empty list gives Nothing, so callers must check.
                Return Nothing
            Case 1
                Return CCD_Resu(0)
            Case Else
                ' madPos starts at 0, so the loop compares from index 1.
                Dim madPos As Integer
                For idx As Integer = 1 To CCD_Resu.Count - 1
                    If CCD_Resu(idx).Score > CCD_Resu(madPos).Score Then
                        madPos = idx

                    End If
                Next
                Return CCD_Resu(madPos)
        End Select
    End Function


End Class
End Namespace
