Namespace PLCAP
''' <summary>
''' Camera settings, opened from the program editor: per camera the pixel of the optical axis
''' (OrgX, OrgY) and the size of one pixel in µm (Ratio), edited in place in Camera's tables and
''' kept in Sys.ini.
''' </summary>
Public Class CameraForm
    Inherits Form

    Friend WithEvents Table As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False,
        .AllowUserToDeleteRows = False, .RowHeadersVisible = False,
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New()
        ' The program editor finds an open camera window by this name.
        Name = "我们到此一游"
        Text = If(Language.SysLanguage = Language.LanguageEnum.英文, "Camera settings", "相机设置")
        ClientSize = New Size(420, 200)
        Table.Columns.Add("Cam", If(Language.SysLanguage = Language.LanguageEnum.英文, "Camera", "相机"))
        Table.Columns.Add("OrgX", "OrgX")
        Table.Columns.Add("OrgY", "OrgY")
        Table.Columns.Add("Ratio", "Ratio")
        Table.Columns(0).ReadOnly = True
        For c As Integer = 1 To 3
            Table.Columns(c).ValueType = GetType(Double)
        Next
        For i As Integer = 0 To Camera.OrgX.Length - 1
            Table.Rows.Add(i + 1, Camera.OrgX(i), Camera.OrgY(i), Camera.Ratio(i))
        Next
        Controls.Add(Table)
    End Sub

    Private Sub Table_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles Table.CellValueChanged
        If e.RowIndex < 0 OrElse e.ColumnIndex < 1 Then Return
        Dim v As Double = CDbl(Table.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        Select Case e.ColumnIndex
            Case 1 : Camera.OrgX(e.RowIndex) = v
            Case 2 : Camera.OrgY(e.RowIndex) = v
            Case 3 : Camera.Ratio(e.RowIndex) = v
        End Select
        SetINI("Camera" & e.RowIndex, Table.Columns(e.ColumnIndex).Name, CStr(v), IniFilePath)
    End Sub

    ''' <summary>An entry that is no number is refused: the cell shows the kept value again.</summary>
    Private Sub Table_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles Table.DataError
        Table.CancelEdit()
    End Sub

End Class
End Namespace
