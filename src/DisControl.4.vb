' Edits a dispensing program that is held as command strings in column 1 of a grid, and shows that
' program next to an image. Load wires the Halcon mouse handlers when a camera exists, sizes the
' panel image and then starts Timer1. Timer1 polls the user level, manual mode and selection to
' enable the tools, and follows the dispenser's current mark while it runs. Row edits call Notes
' before changing a cell and Write_db after it. Every cell change restarts Timer2, which recolors
' the rows and calls Save, and LoadComp holds this path off while the control is still loading.
Imports ChoiceTech
Imports ChoiceTech.Halcon
Imports Kintai.Repository.Models
Namespace PLCAP
Partial Public Class DisControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Copied from SelectionPosition on every selection change.
    ''' </summary>
    Public Position As Integer
    ''' <summary>
    ''' Only tested for Nothing here, to enable the paste and insert-clipboard items; this file
    ''' never assigns it.
    ''' </summary>
    Private PasteStr As String
    ''' <summary>
    ''' True once Timer1 has seen the dispenser busy, so the selection is cleared only on the first
    ''' busy tick.
    ''' </summary>
    Private BusyT As Boolean
    ''' <summary>
    ''' Last non-negative row index taken from Dispenser.CurMark; it is set to -1 when the busy
    ''' state ends.
    ''' </summary>
    Private CurMarkT As Integer

    ''' <summary>
    ''' Swaps the command text of the selected row with the row below, so the rows stay and only
    ''' their column 1 strings trade places; for example, with row 2 of 5 selected, rows 2 and 3
    ''' exchange text.
    ''' </summary>
    Private Sub MoveDown()
        If DotTableDataGridView.Rows.Count = 0 Then Return
        ' On the last row there is no row below, and SelectionPosition + 1 would be out of range.
        If SelectionPosition = DotTableDataGridView.Rows.Count - 1 Then Return
        Call Notes(DotTableDataGridView)
        Dim temp As String
        temp = DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value
        DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = DotTableDataGridView.Rows(SelectionPosition + 1).Cells(1).Value
        DotTableDataGridView.Rows(SelectionPosition + 1).Cells(1).Value = temp
        ' The two cell writes also fire CellValueChanged, so a Timer2 Save follows this direct
        ' Write_db.
        Call Write_db()
    End Sub

    ''' <summary>
    ''' Parses the selected row into a command object, opens the shared edit form in modify mode,
    ''' and on OK turns the object back into text with DJ_GetStr before writing it into the row.
    ''' </summary>
    Private Sub Edit()
        If DotTableDataGridView.Rows.Count <= 0 Then Return
        Dim cmdText As String
        PlcController.DJ_Edit_Form.SetUser(UserDJ)
        PlcController.DJ_Edit_Form.Obj = Dispensing.DJ_SetStr(DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value, Dispenser)
        PlcController.DJ_Edit_Form.Dispenser = Dispenser
        PlcController.DJ_Edit_Form.MyOption = DJ_Edit_Form._Option.修改
        PlcController.DJ_Edit_Form.MaxSpeed = MaxSpeed
        ' The form instance is reused, so its list is cleared first to keep entries from piling up
        ' across calls.
        PlcController.DJ_Edit_Form.ComboBox1.Items.Clear()
        If EditStr.Count > 0 Then
            For i As Integer = 0 To EditStr.Count - 1
                ' EditStr holds command numbers; CmdStrE gives the English name and CmdStr the
                ' name for other languages.
                Select Case Language.SysLanguage
                    Case Language.LanguageEnum.英文
                        PlcController.DJ_Edit_Form.ComboBox1.Items.Add(Dispensing.CmdStrE(CInt(EditStr(i))))
                    Case Else
                        PlcController.DJ_Edit_Form.ComboBox1.Items.Add(Dispensing.CmdStr(CInt(EditStr(i))))
                End Select
            Next
        End If
        If (PlcController.DJ_Edit_Form.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            cmdText = Dispensing.DJ_GetStr(PlcController.DJ_Edit_Form.Obj, Dispenser)
            ' An empty result leaves the row, the Notes call and the database untouched.
            If cmdText <> String.Empty Then
                Call Notes(DotTableDataGridView)
                DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = cmdText
                Call Write_db()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns a double-click pixel into a move target: the pixel offset from the camera origin times
    ''' the camera ratio, plus the axis offset from OriginPos times 1000. For example, e.X 400, OrgX
    ''' 320, Ratio 0.5, AxisX.Position 12.3 and OriginPos.X 10 give 40 + 2300 = 2340.
    ''' </summary>
    Private Sub ClickDoubleHandler(sender As Object, e As HalconDotNet.HMouseEventArgs)
        ' A move is requested only when the dispenser is idle, neither axis is running, no
        ' earlier Go is pending and an image is shown.
        If Not Dispenser.Busy AndAlso
            Not Dispenser.AxisX.CmdRun AndAlso
            Not Dispenser.AxisY.CmdRun AndAlso
            Not Dispenser.Go AndAlso
            C_NdividualImage1.hWindow_Final1.Image IsNot Nothing Then
            Dispenser.Go_Type = -2
            Dispenser.Go_MoveOffsetSelect = 0
            Dispenser.Go_X = CInt((e.X - Camera.OrgX(Dispenser.CameraNum)) * Camera.Ratio(Dispenser.CameraNum) + (Dispenser.AxisX.Position - Dispenser.OriginPos.X) * 1000)
            Dispenser.Go_Y = CInt((e.Y - Camera.OrgY(Dispenser.CameraNum)) * Camera.Ratio(Dispenser.CameraNum) + (Dispenser.AxisY.Position - Dispenser.OriginPos.Y) * 1000)
            Dispenser.Go = True
        End If
    End Sub
    Private Sub HMouseMoveHandler(sender As Object, e As HalconDotNet.HMouseEventArgs)
        If C_NdividualImage1.hWindow_Final1.Image Is Nothing Then Return
    End Sub
    Private Sub HMouseDownHandler(sender As Object, e As HalconDotNet.HMouseEventArgs)
        If C_NdividualImage1.hWindow_Final1.Image Is Nothing Then Exit Sub
    End Sub
    Private Sub HMouseUpHandler(sender As Object, e As HalconDotNet.HMouseEventArgs)
        If C_NdividualImage1.hWindow_Final1.Image Is Nothing Then Exit Sub
    End Sub
    ''' <summary>
    ''' Clearing LoadComp makes a pending Timer2 tick skip Save; the null-conditional calls let
    ''' disposal go on when the viewer or its image is already missing.
    ''' </summary>
    Private Sub DJForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Dispenser = Nothing
        LoadComp = False
        Me.ImageViewer1?.Image?.Overlays.Default.Clear()
        Me.ImageViewer1?.Image?.Dispose()
        Me.ImageViewer1?.Dispose()
    End Sub
    ''' <summary>
    ''' LoadComp stays False through setup so that grid changes made here do not schedule saves.
    ''' </summary>
    Private Sub DJForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        PlcController.SetManualNum(Me, Dispenser.ProgramNum)
        Me.SplitContainer1.SplitterWidth = 9
        LoadComp = False
        ' Without a camera the Halcon view and its toggle are hidden; with one, the label shows
        ' the 1-based camera number and the handlers are attached.
        If Dispenser.Camera Is Nothing Then
            显示切换.Visible = False
            Me.ImageViewer1.Visible = True
            C_NdividualImage1.Visible = False
        Else
            C_NdividualImage1.TextStr = (Dispenser.CameraNum + 1).ToString
            AddHandler C_NdividualImage1.hWindow_Final1.HDoubleclick, AddressOf ClickDoubleHandler
            AddHandler C_NdividualImage1.hWindow_Final1.hWindowControl.HMouseMove, AddressOf HMouseMoveHandler
            AddHandler C_NdividualImage1.hWindow_Final1.hWindowControl.HMouseDown, AddressOf HMouseDownHandler
            AddHandler C_NdividualImage1.hWindow_Final1.hWindowControl.HMouseUp, AddressOf HMouseUpHandler
        End If

        Me.ImageViewer1.ZoomToFit = True

        Me.ImageViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.Pointer
        自适应.Checked = True
        选择.Checked = True
        移动.Checked = False

        粘贴ToolStripMenuItem1.Enabled = False
        粘贴.Enabled = False

        插入剪贴板ToolStripMenuItem1.Enabled = False
        插入剪贴板.Enabled = False

        恢复ToolStripMenuItem1.Enabled = False
        重做ToolStripMenuItem1.Enabled = False

        ' Each CopyStr entry becomes a copy target, and the first is preselected.
        If CopyStr.Count > 0 Then
            复制到.Visible = True
            复制选项.Visible = True
            复制选项.Items.Clear()
            For i As Integer = 0 To CopyStr.Count - 1
                复制选项.Items.Add("组合直线-" & CopyStr(i) & "号")
            Next
            复制选项.SelectedIndex = 0
        Else
            复制到.Visible = False
            复制选项.Visible = False
        End If

        ' Adds one station entry for each index 0 to SubNo - 1; EditNum must fall in that range
        ' for the selection to be valid.
        SubNoComboBox.Items.Clear()
        For i As Integer = 0 To Dispenser.SubNo - 1
            SubNoComboBox.Items.Add("工位" & i)
        Next
        SubNoComboBox.SelectedIndex = Dispenser.EditNum

        If DotTableDataGridView.Rows.Count > 0 Then
            SelectionPosition = 0
        End If

        If Dispenser IsNot Nothing Then
            Dispenser.TableRowsCount = DotTableDataGridView.Rows.Count
        End If

        ' Scales by the longer side, so that side maps to 1000 image pixels; for example, width
        ' 250 and length 400 give PanelScale 2.5, so the image is 625 wide.
        If Panle.Width > Panle.Length Then
            PanelScale = 1000 / Panle.Width
        Else
            PanelScale = 1000 / Panle.Length
        End If
        Me.ImageViewer1.Image.SetSize(Panle.Width * PanelScale, PanelLength * PanelScale)

        DrawImage(Me.ImageViewer1)
        ' Set only after the first draw, from here on cell edits schedule Timer2.
        LoadComp = True

        DotTableDataGridView.Visible = True
        DotTableDataGridView.Focus()
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' The timer is stopped on entry and restarted at the end, so each interval counts from the end
    ''' of the previous pass; if the pass throws, polling stops.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim hasRight As Boolean
        Dim Manual As Boolean
        Dim command As Object
        ' Rights come from comparing the user level with UserDJ; manual mode is read per program
        ' number.
        hasRight = (PlcController.User >= UserDJ)
        Manual = PlcController.Manual(Dispenser.ProgramNum)
        Timer1.Stop()
        If Auto_Type = 0 Then
            自动生成路径.Visible = False
        Else
            自动生成路径.Visible = True
        End If
        ToolStrip1.Enabled = hasRight
        ToolStrip3.Enabled = hasRight
        恢复.Visible = hasRight AndAlso Manual
        恢复ToolStripMenuItem1.Visible = 恢复.Visible
        重做.Visible = hasRight AndAlso Manual
        重做ToolStripMenuItem1.Visible = 重做.Visible
        修改.Enabled = hasRight AndAlso DotTableDataGridView.SelectedRows.Count > 0
        修改ToolStripMenuItem1.Enabled = 修改.Enabled
        ContextMenuStrip1.Enabled = hasRight

        复制到.Enabled = hasRight AndAlso Manual AndAlso CopyStr.Count > 0
        复制选项.Enabled = 复制到.Enabled

        粘贴.Enabled = hasRight AndAlso Manual AndAlso PasteStr IsNot Nothing AndAlso DotTableDataGridView.SelectedRows.Count > 0
        粘贴ToolStripMenuItem1.Enabled = 粘贴.Enabled
        插入剪贴板.Enabled = 粘贴.Enabled
        插入剪贴板ToolStripMenuItem1.Enabled = 粘贴.Enabled

        ' ImageViewer1.Enabled serves as the combined rights-and-manual flag for the editing tools
        ' below.
        Me.ImageViewer1.Enabled = hasRight AndAlso Manual
        SubNoComboBox.Enabled = Me.ImageViewer1.Enabled
        批量修改Z轴位置.Enabled = Me.ImageViewer1.Enabled
        批量修改点胶速度.Enabled = Me.ImageViewer1.Enabled
        导入.Enabled = Me.ImageViewer1.Enabled
        导入ToolStripMenuItem.Enabled = Me.ImageViewer1.Enabled
        新建.Enabled = Me.ImageViewer1.Enabled
        新建ToolStripMenuItem1.Enabled = Me.ImageViewer1.Enabled
        自动生成路径.Enabled = Me.ImageViewer1.Enabled
        全部删除.Enabled = Me.ImageViewer1.Enabled AndAlso DotTableDataGridView.Rows.Count > 0
        插入新指令.Enabled = Me.ImageViewer1.Enabled AndAlso DotTableDataGridView.SelectedRows.Count > 0
        删除.Enabled = 插入新指令.Enabled
        上移.Enabled = 插入新指令.Enabled
        下移.Enabled = 插入新指令.Enabled
        复制.Enabled = 插入新指令.Enabled
        剪切.Enabled = 插入新指令.Enabled

        插入ToolStripMenuItem1.Enabled = 插入新指令.Enabled
        删除ToolStripMenuItem1.Enabled = 插入新指令.Enabled
        上移ToolStripMenuItem1.Enabled = 插入新指令.Enabled
        下移ToolStripMenuItem1.Enabled = 插入新指令.Enabled
        复制ToolStripMenuItem1.Enabled = 插入新指令.Enabled
        剪切ToolStripMenuItem1.Enabled = 插入新指令.Enabled

        ' Select Case True takes the first TypeOf that matches; "move to" is enabled only for the
        ' listed command types parsed from the selected row.
        If 插入新指令.Enabled Then
            command = Dispensing.DJ_SetStr(DotTableDataGridView.SelectedRows(0).Cells(1).Value, Dispenser)
            Select Case True
                Case TypeOf command Is Dispensing.DJ_Move
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf command Is Dispensing.DJ_Start
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf command Is Dispensing.DJ_Line
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf command Is Dispensing.DJ_GroupLine
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf command Is Dispensing.DJ_Arc_Pass
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf command Is Dispensing.DJ_Arc_Cen
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf command Is Dispensing.DJ_Dot
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf command Is Dispensing.DJ_Curve
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf command Is Dispensing.DJ_Curve_End
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf command Is Dispensing.DJ_Vision
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf command Is Dispensing.DJ_AOI
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf command Is Dispensing.DJ_Altimetry
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case TypeOf command Is Dispensing.DJ_AxisRun
                    移动到.Enabled = True
                    移动到ToolStripMenuItem1.Enabled = True
                Case Else
                    移动到.Enabled = False
                    移动到ToolStripMenuItem1.Enabled = False
            End Select
        Else
            移动到.Enabled = False
            移动到ToolStripMenuItem1.Enabled = False
        End If

        ' Format is given the numeric argument 2 as its format.
        Status1.Text = "当前:" & Format(Dispenser.CurMark, 2)

        ' Timer1 keeps TableRowsCount equal to the row count, while the selection handler writes
        ' the selected position into the same field.
        If Dispenser IsNot Nothing Then
            Dispenser.TableRowsCount = DotTableDataGridView.Rows.Count
        End If

        ' While the dispenser is busy, the row matching its current mark is selected; Int floors,
        ' so a CurMark of 3.7 selects row 3, while -0.5 becomes -1 and keeps the previous
        ' CurMarkT.
        If Dispenser.Busy AndAlso DotTableDataGridView.Rows.Count > 0 Then
            If Not BusyT Then
                DotTableDataGridView.ClearSelection()
            End If
            BusyT = True
            If Int(Dispenser.CurMark) >= 0 Then
                CurMarkT = Int(Dispenser.CurMark)
            End If
            For j As Integer = 0 To DotTableDataGridView.Rows.Count - 1
                If j = CurMarkT AndAlso
                    Not DotTableDataGridView.Rows(j).Selected Then
                    DotTableDataGridView.Rows(j).Selected = True
                End If
            Next
        End If
        ' When the busy state ends, the tracking resets, so the next run clears the selection
        ' again.
        If Not Dispenser.Busy AndAlso BusyT Then
            BusyT = False
            CurMarkT = -1
        End If

        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Acts as a one-shot debounce: it recolors every row by command type and then calls Save, and
    ''' does nothing while LoadComp is False.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Timer2.Stop()
        If LoadComp Then
            For i As Integer = 0 To DotTableDataGridView.Rows.Count - 1
                Select Case Dispensing.DJ_GetType(DotTableDataGridView.Rows(i).Cells(1).Value)
                    Case Dispensing.DJ_Type.移动
                        DotTableDataGridView.Rows(i).DefaultCellStyle.BackColor = Color.SkyBlue
                    Case Dispensing.DJ_Type.起始点, Dispensing.DJ_Type.结束点, Dispensing.DJ_Type.直线, Dispensing.DJ_Type.组合直线, Dispensing.DJ_Type.点涂,
                        Dispensing.DJ_Type.圆弧_三点, Dispensing.DJ_Type.圆弧_圆心, Dispensing.DJ_Type.曲线点, Dispensing.DJ_Type.曲线结束点
                        DotTableDataGridView.Rows(i).DefaultCellStyle.BackColor = Color.Wheat
                    Case Dispensing.DJ_Type.驱动
                        DotTableDataGridView.Rows(i).DefaultCellStyle.BackColor = Color.YellowGreen
                    Case Dispensing.DJ_Type.移动选择
                        DotTableDataGridView.Rows(i).DefaultCellStyle.BackColor = Color.Pink
                    Case Dispensing.DJ_Type.检测, Dispensing.DJ_Type.定位计算, Dispensing.DJ_Type.测高
                        DotTableDataGridView.Rows(i).DefaultCellStyle.BackColor = Color.Khaki
                    Case Dispensing.DJ_Type.环形
                        DotTableDataGridView.Rows(i).DefaultCellStyle.BackColor = Color.Pink
                    Case Else
                        DotTableDataGridView.Rows(i).DefaultCellStyle.BackColor = Color.LightGray
                End Select
            Next
            Call Save()
        End If
    End Sub
    ''' <summary>
    ''' One-shot that stops itself and then runs RoiChanged.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Timer3.Stop()
        Call RoiChanged()
    End Sub
    ''' <summary>
    ''' Restarting Timer2 on each change collapses a burst of edits, such as the two writes in
    ''' MoveDown, into a single recolor and save.
    ''' </summary>
    Private Sub DotTableDataGridView_CellValueChanged() Handles DotTableDataGridView.CellValueChanged
        If LoadComp Then
            Timer2.Stop()
            Timer2.Start()
        End If
    End Sub
    ''' <summary>
    ''' Stops Timer2 so a tick already pending does not save again, redraws the panel, passes the
    ''' selected command to AddPoint and then writes the database.
    ''' </summary>
    Private Sub Save()
        Timer2.Stop()
        DrawImage(Me.ImageViewer1)
        '写坐标点
        If DotTableDataGridView.Rows.Count > 0 AndAlso SelectionPosition >= 0 Then
            Dim command As Object
            command = Dispensing.DJ_SetStr(DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value, Dispenser)
            Call AddPoint(command)
        End If
        Call Write_db()
    End Sub
    ''' <summary>
    ''' Any exception raised while parsing or adding the selected command is shown in a message box
    ''' and not passed on.
    ''' </summary>
    Private Sub DotTableDataGridView_SelectionChanged(sender As Object, e As EventArgs) Handles DotTableDataGridView.SelectionChanged
        Position = SelectionPosition
        If Dispenser IsNot Nothing Then Dispenser.TableRowsCount = Position
        Try
            If LoadComp AndAlso DotTableDataGridView.Rows.Count > 0 AndAlso
                SelectionPosition >= 0 Then
                Dim command As Object
                command = Dispensing.DJ_SetStr(DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value, Dispenser)
                Call AddPoint(command)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

End Class
End Namespace
