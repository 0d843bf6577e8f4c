Namespace PLCAP
''' <summary>
''' The editor's table commands (new, insert, delete, move, copy, cut, paste, undo, redo, CAD
''' import), its store (Write_db/Read_db) and the fields its host sets.
''' </summary>
Partial Public Class DisControl
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "宿主设置"
    ''' <summary>The host's own path generator (Auto_Type = Eexternal); it writes the program itself.</summary>
    Public AutoWork As Work
    Public Vision_EN As Boolean
    Public AOI_EN As Boolean
    Public IC_EN As Boolean
    Public FPC_EN As Boolean
    Public UDNegative_EN As Boolean

    ''' <summary>One glue band of the automatic path: start and end on the panel.</summary>
    Private Structure GroupLINE
        Public START_X As Double
        Public START_Y As Double
        Public END_X As Double
        Public END_Y As Double
    End Structure
#End Region

#Region "撤销重做"
    Private ReadOnly UndoList As New List(Of String())
    Private ReadOnly RedoList As New List(Of String())

    Private Shared Function Snapshot(dgv As DataGridView) As String()
        Dim lines(dgv.Rows.Count - 1) As String
        For i As Integer = 0 To dgv.Rows.Count - 1
            lines(i) = CStr(dgv.Rows(i).Cells(1).Value)
        Next
        Return lines
    End Function

    Private Sub Fill(dgv As DataGridView, lines As String())
        dgv.Rows.Clear()
        For i As Integer = 0 To lines.Length - 1
            dgv.Rows.Add(i, lines(i))
        Next
    End Sub

    ''' <summary>Records the table as it stands before a change, so that Restore can bring it back.</summary>
    Private Sub Notes(dgv As DataGridView)
        UndoList.Add(Snapshot(dgv))
        RedoList.Clear()
        恢复.Enabled = True
        恢复ToolStripMenuItem1.Enabled = True
        重做.Enabled = False
        重做ToolStripMenuItem1.Enabled = False
    End Sub

    ''' <summary>Undo: the table goes back to the last recorded state.</summary>
    Private Sub Restore(dgv As DataGridView)
        TakeLast(dgv, UndoList, RedoList)
    End Sub

    ''' <summary>Redo: the table takes the state that the last undo left.</summary>
    Private Sub Redo(dgv As DataGridView)
        TakeLast(dgv, RedoList, UndoList)
    End Sub

    ''' <summary>The table takes the last state of Source; the state it had goes to Keep.</summary>
    Private Sub TakeLast(dgv As DataGridView, Source As List(Of String()), Keep As List(Of String()))
        If Source.Count = 0 Then Return
        Dim row As Integer = SelectionPosition
        Keep.Add(Snapshot(dgv))
        Fill(dgv, Source(Source.Count - 1))
        Source.RemoveAt(Source.Count - 1)
        AfterChange(row)
    End Sub

    ''' <summary>Renumbers the rows, selects a row, saves and queues the redraw.</summary>
    Private Sub AfterChange(row As Integer)
        For i As Integer = 0 To DotTableDataGridView.Rows.Count - 1
            DotTableDataGridView.Rows(i).Cells(0).Value = i
        Next
        If DotTableDataGridView.Rows.Count > 0 Then
            SelectionPosition = Math.Max(0, Math.Min(row, DotTableDataGridView.Rows.Count - 1))
        End If
        恢复.Enabled = UndoList.Count > 0
        恢复ToolStripMenuItem1.Enabled = 恢复.Enabled
        重做.Enabled = RedoList.Count > 0
        重做ToolStripMenuItem1.Enabled = 重做.Enabled
        Call Write_db()
        DotTableDataGridView_CellValueChanged()
    End Sub
#End Region

#Region "表格指令"
    ''' <summary>Opens the step dialog for a new step; the text of the step, or empty if cancelled.</summary>
    Private Function AskNewStep(mode As DJ_Edit_Form._Option) As String
        PlcController.DJ_Edit_Form.SetUser(UserDJ)
        PlcController.DJ_Edit_Form.Obj = Nothing
        PlcController.DJ_Edit_Form.Dispenser = Dispenser
        PlcController.DJ_Edit_Form.MyOption = mode
        PlcController.DJ_Edit_Form.MaxSpeed = MaxSpeed
        PlcController.DJ_Edit_Form.ComboBox1.Items.Clear()
        For i As Integer = 0 To EditStr.Count - 1
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    PlcController.DJ_Edit_Form.ComboBox1.Items.Add(Dispensing.CmdStrE(CInt(EditStr(i))))
                Case Else
                    PlcController.DJ_Edit_Form.ComboBox1.Items.Add(Dispensing.CmdStr(CInt(EditStr(i))))
            End Select
        Next
        If PlcController.DJ_Edit_Form.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Return Dispensing.DJ_GetStr(PlcController.DJ_Edit_Form.Obj, Dispenser)
        End If
        Return String.Empty
    End Function

    ''' <summary>Appends a step made in the step dialog.</summary>
    Private Sub NewRow()
        Dim cmdText As String = AskNewStep(DJ_Edit_Form._Option.新增)
        If cmdText = String.Empty Then Return
        Notes(DotTableDataGridView)
        DotTableDataGridView.Rows.Add(DotTableDataGridView.Rows.Count, cmdText)
        AfterChange(DotTableDataGridView.Rows.Count - 1)
    End Sub

    ''' <summary>Inserts a step made in the step dialog above the selected row.</summary>
    Private Sub InsertNewRow()
        Dim row As Integer = SelectionPosition
        If row < 0 Then Return
        Dim cmdText As String = AskNewStep(DJ_Edit_Form._Option.插入)
        If cmdText = String.Empty Then Return
        Notes(DotTableDataGridView)
        DotTableDataGridView.Rows.Insert(row, row, cmdText)
        AfterChange(row)
    End Sub

    ''' <summary>Inserts the copied step above the selected row.</summary>
    Private Sub Insert()
        Dim row As Integer = SelectionPosition
        If PasteStr Is Nothing OrElse row < 0 Then Return
        Notes(DotTableDataGridView)
        DotTableDataGridView.Rows.Insert(row, row, PasteStr)
        AfterChange(row)
    End Sub

    Private Sub Del()
        Dim row As Integer = SelectionPosition
        If row < 0 Then Return
        Notes(DotTableDataGridView)
        DotTableDataGridView.Rows.RemoveAt(row)
        AfterChange(row)
    End Sub

    Private Sub AllDel()
        If DotTableDataGridView.Rows.Count = 0 Then Return
        Notes(DotTableDataGridView)
        DotTableDataGridView.Rows.Clear()
        AfterChange(0)
    End Sub

    Private Sub MoveUp()
        If DotTableDataGridView.Rows.Count = 0 Then Return
        ' The first row has no row above it to swap with.
        If SelectionPosition <= 0 Then Return
        Call Notes(DotTableDataGridView)
        Dim temp As String
        temp = DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value
        DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = DotTableDataGridView.Rows(SelectionPosition - 1).Cells(1).Value
        DotTableDataGridView.Rows(SelectionPosition - 1).Cells(1).Value = temp
        Call Write_db()
    End Sub

    Private Sub Copy()
        If SelectionPosition < 0 Then Return
        PasteStr = DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value
    End Sub

    Private Sub Cut()
        If SelectionPosition < 0 Then Return
        Copy()
        Del()
    End Sub

    ''' <summary>Overwrites the selected row with the copied step.</summary>
    Private Sub Paste()
        Dim row As Integer = SelectionPosition
        If PasteStr Is Nothing OrElse row < 0 Then Return
        Notes(DotTableDataGridView)
        DotTableDataGridView.Rows(row).Cells(1).Value = PasteStr
        AfterChange(row)
    End Sub

    ''' <summary>
    ''' Replaces the program with the path imported from CAD: the init step (with the two vision
    ''' marks and their calculation when Vision_EN), then the imported steps in order.
    ''' </summary>
    Private Sub CAD_Auto(dgv As DataGridView, Result As List(Of Object))
        If Result Is Nothing OrElse Result.Count = 0 Then Return
        dgv.Rows.Clear()
        Dim F0 As New Dispensing.DJ_Init With {
            .Vel = DefaultValue.DispensingVel,
            .Altimetry_limit = 1.0,
            .CornerRadial = 0.0,
            .DataInti = DefaultValue.DataInti
        }
        dgv.Rows.Add(dgv.Rows.Count, F0.ToStr(Dispenser))
        If Vision_EN Then
            Dim F11 As New Dispensing.DJ_Vision With {.T_Num = 0, .X = Panle.Mark_X1, .Y = Panle.Mark_Y1, .Z = Dispenser.WaitPos_Z,
                .Speed = MaxSpeed, .Delay = 100, .NG_Goto = 0, .SavePos = 0}
            dgv.Rows.Add(dgv.Rows.Count, F11.ToStr(Dispenser))
            F11.T_Num = 1 : F11.X = Panle.Mark_X2 : F11.Y = Panle.Mark_Y2 : F11.SavePos = 1
            dgv.Rows.Add(dgv.Rows.Count, F11.ToStr(Dispenser))
            Dim F22 As New Dispensing.DJ_VisionCalculate With {.SavePos0 = 0, .SavePos1 = 1,
                .Mode = Dispensing.VisionCalculateMode.双点定位, .NG_Goto = 0}
            dgv.Rows.Add(dgv.Rows.Count, F22.ToStr(Dispenser))
        End If
        For Each item As Object In Result
            Dim cmdText As String = Dispensing.DJ_GetStr(item, Dispenser)
            If cmdText <> String.Empty Then dgv.Rows.Add(dgv.Rows.Count, cmdText)
        Next
        AfterChange(0)
    End Sub
#End Region

#Region "数据保存"
    ''' <summary>File of the program of station EditNum of head iDMC for the current product (one step line per line).</summary>
    Public Shared Function ProgramFile(iDMC As Integer, EditNum As Integer) As String
        Return IO.Path.Combine(Sys_Dir, "Program", PlcController.CurrentProductName, iDMC & "_" & EditNum & ".txt")
    End Function

    ''' <summary>Saves the table as the program of the current station of head iDMC (default: this head).</summary>
    Private Sub Write_db(Optional iDMC As Integer = -1)
        If Dispenser Is Nothing Then Return
        If iDMC < 0 Then iDMC = Dispenser.iDMC
        Dim file As String = ProgramFile(iDMC, Dispenser.EditNum)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        IO.File.WriteAllLines(file, Snapshot(DotTableDataGridView), New System.Text.UTF8Encoding(False))
    End Sub

    ''' <summary>Loads the program of the current station of this head into the table.</summary>
    Private Sub Read_db()
        Dim file As String = ProgramFile(Dispenser.iDMC, Dispenser.EditNum)
        Dim lines As String() = {}
        If IO.File.Exists(file) Then lines = IO.File.ReadAllLines(file, System.Text.Encoding.UTF8)
        Fill(DotTableDataGridView, lines)
        UndoList.Clear()
        RedoList.Clear()
        If lines.Length > 0 Then SelectionPosition = 0
        DotTableDataGridView_CellValueChanged()
    End Sub
#End Region

End Class
End Namespace
