Namespace PLCAP
''' <summary>
''' CAD import of the program editor: reads the lines and polylines of a DXF drawing and turns
''' each one into a glue path (start point, lines, end lifting to WaitPos), handed back in Result
''' in drawing order for the editor's CAD_Auto.
''' </summary>
Public Class CADForm
    Inherits Form

    ''' <summary>The dispensing head (iDMC) the import is for.</summary>
    Public Num As Integer
    ''' <summary>Z the head lifts to at the end of each path.</summary>
    Public WaitPos As Double
    ''' <summary>The imported steps (Dispensing.DJ_Start, DJ_Line, DJ_End), in order.</summary>
    Public Result As New List(Of Object)

    Friend WithEvents FileBox As New TextBox With {.Width = 300}
    Friend WithEvents BrowseButton As New Button With {.Text = "...", .AutoSize = True}
    Friend WithEvents ZBox As New NumericUpDown With {.Width = 120, .DecimalPlaces = 3, .Minimum = -1000, .Maximum = 1000}
    Friend WithEvents SpeedBox As New NumericUpDown With {.Width = 120, .DecimalPlaces = 1, .Minimum = 0, .Maximum = 10000, .Value = 50}
    Friend WithEvents OKButton As New Button With {.AutoSize = True}
    Friend WithEvents CancelButton1 As New Button With {.DialogResult = DialogResult.Cancel, .AutoSize = True}

    Public Sub New()
        Dim English As Boolean = Language.SysLanguage = Language.LanguageEnum.英文
        Text = If(English, "CAD import", "CAD导入")
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        AutoSize = True : AutoSizeMode = AutoSizeMode.GrowAndShrink
        Dim grid As New TableLayoutPanel With {.ColumnCount = 3, .AutoSize = True, .Padding = New Padding(10), .Dock = DockStyle.Fill}
        grid.Controls.Add(New Label With {.AutoSize = True, .Text = If(English, "DXF file", "DXF文件")}, 0, 0)
        grid.Controls.Add(FileBox, 1, 0)
        grid.Controls.Add(BrowseButton, 2, 0)
        grid.Controls.Add(New Label With {.AutoSize = True, .Text = If(English, "Z position", "Z轴位置")}, 0, 1)
        grid.Controls.Add(ZBox, 1, 1)
        grid.Controls.Add(New Label With {.AutoSize = True, .Text = If(English, "Speed", "速度")}, 0, 2)
        grid.Controls.Add(SpeedBox, 1, 2)
        OKButton.Text = If(English, "OK", "确定")
        CancelButton1.Text = If(English, "Cancel", "取消")
        grid.Controls.Add(OKButton, 1, 3)
        grid.Controls.Add(CancelButton1, 2, 3)
        Controls.Add(grid)
        AcceptButton = OKButton
        CancelButton = CancelButton1
    End Sub

    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click
        Using dlg As New OpenFileDialog With {.Filter = "DXF|*.dxf|*.*|*.*"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then FileBox.Text = dlg.FileName
        End Using
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Try
            Result = Import(IO.File.ReadAllLines(FileBox.Text), ZBox.Value, SpeedBox.Value, WaitPos)
            If Result.Count = 0 Then
                MsgBox(If(Language.SysLanguage = Language.LanguageEnum.英文, "No lines in the drawing", "图纸中没有线段"), , "提示")
                Return
            End If
            DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message, , "提示")
        End Try
    End Sub

    ''' <summary>
    ''' The glue paths of a DXF drawing: each LINE and LWPOLYLINE (closed ones back to their first
    ''' point) becomes a start at its first point, a line to each further point and an end.
    ''' </summary>
    Public Shared Function Import(Dxf As String(), Z As Double, Speed As Double, WaitPos As Double) As List(Of Object)
        Dim paths As New List(Of List(Of PointF))
        Dim current As List(Of PointF) = Nothing
        Dim entity As String = String.Empty
        Dim closed As Boolean
        Dim x As Double
        For i As Integer = 0 To Dxf.Length - 2 Step 2
            Dim code As Integer = CInt(Dxf(i).Trim())
            Dim value As String = Dxf(i + 1).Trim()
            If code = 0 Then
                If closed AndAlso current IsNot Nothing AndAlso current.Count > 1 Then current.Add(current(0))
                closed = False
                entity = value
                current = Nothing
                If entity = "LINE" OrElse entity = "LWPOLYLINE" Then
                    current = New List(Of PointF)
                    paths.Add(current)
                End If
            ElseIf current IsNot Nothing Then
                Select Case code
                    Case 10, 11 : x = Val(value)
                    Case 20, 21 : current.Add(New PointF(CSng(x), CSng(Val(value))))
                    Case 70 : closed = entity = "LWPOLYLINE" AndAlso (CInt(value) And 1) = 1
                End Select
            End If
        Next
        Dim steps As New List(Of Object)
        For Each path In paths
            If path.Count < 2 Then Continue For
            steps.Add(New Dispensing.DJ_Start With {.X = path(0).X, .Y = path(0).Y, .Z = Z})
            For j As Integer = 1 To path.Count - 1
                steps.Add(New Dispensing.DJ_Line With {.X = path(j).X, .Y = path(j).Y, .Z = Z, .Speed = Speed})
            Next
            steps.Add(New Dispensing.DJ_End With {.WaitPos = WaitPos})
        Next
        Return steps
    End Function

End Class
End Namespace
