Namespace PLCAP
''' <summary>
''' The cameras' image geometry: per camera the pixel of the optical axis (OrgX, OrgY) and the
''' size of one pixel on the table in µm (Ratio), which turn a click on the image into a move.
''' </summary>
Public Class Camera
    Public Shared OrgX() As Double = {320, 320, 320, 320}
    Public Shared OrgY() As Double = {240, 240, 240, 240}
    Public Shared Ratio() As Double = {10, 10, 10, 10}

    ''' <summary>The vision tool that found a result (XY_Score.Tooltype).</summary>
    Public Enum ToolType
        Template
        Circle
    End Enum
End Class
End Namespace
