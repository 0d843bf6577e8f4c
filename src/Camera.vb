Namespace PLCAP
''' <summary>
''' The cameras' image geometry: per camera the pixel of the optical axis (OrgX, OrgY) and the
''' size of one pixel on the table in µm (Ratio), which turn a click on the image into a move.
''' </summary>
Public Class Camera
    Public Shared OrgX() As Double = {320, 320, 320, 320}
    Public Shared OrgY() As Double = {240, 240, 240, 240}
    Public Shared Ratio() As Double = {10, 10, 10, 10}

    ''' <summary>The values kept in Sys.ini (section Camera<i>, keys OrgX, OrgY, Ratio) replace the defaults above.</summary>
    Shared Sub New()
        For i As Integer = 0 To OrgX.Length - 1
            OrgX(i) = Val(GetINI("Camera" & i, "OrgX", CStr(OrgX(i)), IniFilePath))
            OrgY(i) = Val(GetINI("Camera" & i, "OrgY", CStr(OrgY(i)), IniFilePath))
            Ratio(i) = Val(GetINI("Camera" & i, "Ratio", CStr(Ratio(i)), IniFilePath))
        Next
    End Sub

    ''' <summary>The vision tool that found a result (XY_Score.Tooltype).</summary>
    Public Enum ToolType
        Template
        Circle
    End Enum
End Class
End Namespace
