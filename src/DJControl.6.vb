' A user control that edits an ordered list of command strings held in the DJ table of
' DJ_dbDataSet, shown in DotTableDataGridView through DJBindingSource, and sets up an image viewer
' when it loads. Each edit method wraps its row changes in BeginChange/EndChange on the grid and
' calls UpdateTable after changing rows. The NO column carries each row's index, so inserts and
' deletes renumber the rows that follow. PasteStr acts as a one-entry clipboard: COPY and Delete
' fill it, Insert and EditPaste read it, and the paste menu items stay disabled from Load until it
' is filled. Load reads the data with ReadXml, sizes the viewer image, and only then sets LoadComp
' True; Disposed sets it False again.
Namespace PLCAP
Partial Class DJControl
    Inherits UserControl

    ''' <summary>
    ''' Set in Load so that the larger of Panle.Width and Panle.Length maps to 1000 image units; for
    ''' example, width 500 and length 250 give 1000 / 500 = 2.
    ''' </summary>
    Private PanelScale As Double ' 图片放大比例

    ''' <summary>
    ''' Command text of the last copied or deleted row; it stays Nothing until COPY or Delete runs,
    ''' and Insert and EditPaste do nothing to the table while it is Nothing.
    ''' </summary>
    Private PasteStr As String

    ''' <summary>
    ''' False while Load is still setting up and after disposal; True only once Load has finished
    ''' every step.
    ''' </summary>
    Private LoadComp As Boolean

    ''' <summary>
    ''' Opens DJEditForm in Insert mode with an empty Str and fills its list with ten built-in
    ''' entries, chosen by SysLanguage, followed by every EditStr entry. On OK the dialog text is
    ''' converted with DJ_GetStr and inserted as a new row at the current position.
    ''' </summary>
    Private Sub InsertCommand()
        DJEditForm.SetUser(UserDJ)
        DJEditForm.Dis = Dis
        DJEditForm.Str = Nothing
        DJEditForm.Method = DJ_Edit_Form.EditMethodEnum.Insert
        DJEditForm.MaxSpeed = MaxSpeed
        DJEditForm.ComboBox1.Items.Clear()
        Select Case SysLanguage
            Case LanguageEnum.英文

                For i As Integer = 0 To 9
                    DJEditForm.ComboBox1.Items.Add(Dispensing.CmdStrE(i))
                Next
            Case Else
                For i As Integer = 0 To 9
                    DJEditForm.ComboBox1.Items.Add(Dispensing.CmdStr(i))
                Next
        End Select

        If EditStr.Count > 0 Then
            For i As Integer = 0 To EditStr.Count - 1
                DJEditForm.ComboBox1.Items.Add(EditStr(i))
            Next
        End If
        If DJEditForm.ShowDialog() = DialogResult.OK Then
            ' The conversion happens before BeginChange, so an empty result leaves the table
            ' unchanged, although BeginChange and EndChange still run.
            Dim str As String = Dispensing.DJ_GetStr(DJEditForm.Str, Dis)
            BeginChange(Me.DotTableDataGridView)
            If str <> String.Empty Then
                Dim newline As DJDataSet.DJRow = DJ_dbDataSet.DJ.NewRow
                newline.ID = DJBindingSource.Position
                newline.Command = str
                ' Two-pass renumbering: rows from the insert point on first get NO = 10000 +
                ' index, then each row from that point gets NO = its new index. Example: position
                ' 2 with 4 rows gives temporary values 10002 and 10003, and after the insert rows
                ' 2 to 4 get 2, 3 and 4. Math.Max turns a position of -1 on an empty list into
                ' index 0.
                For i As Integer = Math.Max(DJBindingSource.Position, 0) To DJBindingSource.Count - 1
                    DJ_dbDataSet.DJ.Rows(i)("NO") = 10000 + i
                Next
                UpdateTable()
                DJ_dbDataSet.DJ.Rows.InsertAt(newline, Math.Max(DJBindingSource.Position, 0))
                For i As Integer = Math.Max(DJBindingSource.Position, 0) To DJBindingSource.Count - 1
                    DJ_dbDataSet.DJ.Rows(i)("NO") = i
                Next
                UpdateTable()
            End If
            EndChange(Me.DotTableDataGridView)
        End If
    End Sub

    ''' <summary>
    ''' Same insertion and renumbering as InsertCommand, but it inserts PasteStr directly without
    ''' showing the dialog.
    ''' </summary>
    Private Sub Insert()
        BeginChange(Me.DotTableDataGridView)
        If Me.PasteStr IsNot Nothing Then
            Dim newline As DJDataSet.DJRow = DJ_dbDataSet.DJ.NewRow
            newline.ID = DJBindingSource.Position
            newline.Command = Me.PasteStr
            For i As Integer = Math.Max(DJBindingSource.Position, 0) To DJBindingSource.Count - 1
                DJ_dbDataSet.DJ.Rows(i)("NO") = 10000 + i
            Next
            UpdateTable()
            DJ_dbDataSet.DJ.Rows.InsertAt(newline, Math.Max(DJBindingSource.Position, 0))
            For i As Integer = Math.Max(DJBindingSource.Position, 0) To DJBindingSource.Count - 1
                DJ_dbDataSet.DJ.Rows(i)("NO") = i
            Next
            UpdateTable()
        End If
        EndChange(Me.DotTableDataGridView)
    End Sub

    ''' <summary>
    ''' Takes cell 1 of the first selected row as the clipboard text and enables the four paste and
    ''' insert items. With no selection nothing changes.
    ''' </summary>
    Private Sub COPY()
        If Me.DotTableDataGridView.SelectedRows.Count > 0 Then

            Me.PasteStr = Me.DotTableDataGridView.SelectedRows(0).Cells(1).Value
            Me.粘贴ToolStripMenuItem1.Enabled = True
            Me.粘贴.Enabled = True
            Me.插入剪贴板ToolStripMenuItem1.Enabled = True
            Me.插入剪贴板.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' After an OK/Cancel confirmation, whose caption is chosen by SysLanguage, it removes the row
    ''' at the current position. It keeps that row's command in PasteStr, enables the paste items,
    ''' and rewrites cell 0 of each row from the position on with its index. Both language branches
    ''' run the same steps.
    ''' </summary>
    Private Sub Delete()
        Select Case SysLanguage

            Case LanguageEnum.英文
                If MsgBox("", MsgBoxStyle.OkCancel, "IXTADOR Control_PLCAP") = MsgBoxResult.Ok Then
                    If Me.DotTableDataGridView.SelectedRows.Count > 0 Then
                        BeginChange(Me.DotTableDataGridView)
                        Me.PasteStr = Me.DotTableDataGridView.SelectedRows(0).Cells(1).Value
                        ' The removed row is found by the binding source position, while the text
                        ' saved in PasteStr comes from the first selected row.
                        Me.DotTableDataGridView.Rows.RemoveAt(DJBindingSource.Position)
                        UpdateTable()
                        EndChange(Me.DotTableDataGridView)
                        Me.粘贴ToolStripMenuItem1.Enabled = True
                        Me.粘贴.Enabled = True
                        Me.插入剪贴板ToolStripMenuItem1.Enabled = True
                        Me.插入剪贴板.Enabled = True
                        If DJBindingSource.Count > 0 Then
                            ' Example: removing row 1 of 4 leaves 3 rows, so rows 1 and 2 get cell
                            ' 0 values 1 and 2.
                            For i As Integer = DJBindingSource.Position To DJBindingSource.Count - 1
                                Me.DotTableDataGridView.Rows(i).Cells(0).Value = i
                            Next
                        End If
                        UpdateTable()
                        EndChange(Me.DotTableDataGridView)

                    End If
                End If
            Case Else
                If MsgBox("", MsgBoxStyle.OkCancel, "IXTADOR 控制_PLCAP") = MsgBoxResult.Ok Then
                    If Me.DotTableDataGridView.SelectedRows.Count > 0 Then
                        BeginChange(Me.DotTableDataGridView)
                        Me.PasteStr = Me.DotTableDataGridView.SelectedRows(0).Cells(1).Value
                        Me.DotTableDataGridView.Rows.RemoveAt(DJBindingSource.Position)
                        UpdateTable()
                        EndChange(Me.DotTableDataGridView)
                        Me.粘贴ToolStripMenuItem1.Enabled = True
                        Me.粘贴.Enabled = True
                        Me.插入剪贴板ToolStripMenuItem1.Enabled = True
                        Me.插入剪贴板.Enabled = True
                        If DJBindingSource.Count > 0 Then
                            For i As Integer = DJBindingSource.Position To DJBindingSource.Count - 1
                                Me.DotTableDataGridView.Rows(i).Cells(0).Value = i
                            Next
                        End If
                        UpdateTable()
                        EndChange(Me.DotTableDataGridView)

                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Overwrites the Command of the current row with PasteStr. On an empty table it instead adds a
    ''' new row.
    ''' </summary>
    Private Sub EditPaste()
        If Me.PasteStr IsNot Nothing Then
            If DJBindingSource.Count > 0 Then
                BeginChange(Me.DotTableDataGridView)
                DJ_dbDataSet.DJ.Rows(DJBindingSource.Position)("Command") = Me.PasteStr
                UpdateTable()
                EndChange(Me.DotTableDataGridView)
            Else
                BeginChange(Me.DotTableDataGridView)
                ' Values go in column order, and Count is 0 in this branch, so the new row's first
                ' column is 0 and its second is PasteStr.
                DJ_dbDataSet.DJ.Rows.Add(DJBindingSource.Count, Me.PasteStr)
                UpdateTable()
                EndChange(Me.DotTableDataGridView)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected rows after confirmation, then renumbers cell 0 from the new position.
    ''' With one selected row it removes the row at the position. With n rows it removes at one
    ''' index n times, so each following row slides into the freed slot.
    ''' </summary>
    Private Sub DeleteAll()
        Select Case SysLanguage
            Case LanguageEnum.英文
                If MsgBox("", MsgBoxStyle.OkCancel, "IXTADOR Control_PLCAP") = MsgBoxResult.Ok Then
                    If DJBindingSource.Count > 0 Then
                        BeginChange(Me.DotTableDataGridView)
                        Dim n As Integer = Me.DotTableDataGridView.SelectedRows.Count
                        If n = 1 Then
                            Me.DotTableDataGridView.Rows.RemoveAt(DJBindingSource.Position)
                        ElseIf n > 1 Then
                            ' If the last selected row's cell 0 is larger than the first's,
                            ' removal repeats at the position. Otherwise it repeats at position -
                            ' n + 1. Example: n = 3 and position 5 give k = 3, which removes the
                            ' rows then at 3, 4 and 5.
                            If CInt(Me.DotTableDataGridView.SelectedRows(Me.DotTableDataGridView.SelectedRows.Count - 1).Cells(0).Value) > CInt(Me.DotTableDataGridView.SelectedRows(0).Cells(0).Value) Then
                                For i As Integer = 0 To Me.DotTableDataGridView.SelectedRows.Count - 1
                                    Me.DotTableDataGridView.Rows.RemoveAt(DJBindingSource.Position)
                                Next
                            Else
                                Dim k As Integer = DJBindingSource.Position - n + 1
                                For i As Integer = 0 To Me.DotTableDataGridView.SelectedRows.Count - 1
                                    Me.DotTableDataGridView.Rows.RemoveAt(k)
                                Next
                            End If

                        End If

                        UpdateTable()
                        If DJBindingSource.Count > 0 Then
                            For i As Integer = DJBindingSource.Position To DJBindingSource.Count - 1
                                Me.DotTableDataGridView.Rows(i).Cells(0).Value = i
                            Next
                        End If
                        UpdateTable()
                        EndChange(Me.DotTableDataGridView)

                    End If
                End If
            Case Else
                If MsgBox("", MsgBoxStyle.OkCancel, "IXTADOR 控制_PLCAP") = MsgBoxResult.Ok Then
                    If DJBindingSource.Count > 0 Then
                        BeginChange(Me.DotTableDataGridView)
                        Dim n As Integer = Me.DotTableDataGridView.SelectedRows.Count
                        If n = 1 Then
                            Me.DotTableDataGridView.Rows.RemoveAt(DJBindingSource.Position)
                        ElseIf n > 1 Then
                            If CInt(Me.DotTableDataGridView.SelectedRows(Me.DotTableDataGridView.SelectedRows.Count - 1).Cells(0).Value) > CInt(Me.DotTableDataGridView.SelectedRows(0).Cells(0).Value) Then
                                For i As Integer = 0 To Me.DotTableDataGridView.SelectedRows.Count - 1
                                    Me.DotTableDataGridView.Rows.RemoveAt(DJBindingSource.Position)
                                Next
                            Else
                                Dim k As Integer = DJBindingSource.Position - n + 1
                                For i As Integer = 0 To Me.DotTableDataGridView.SelectedRows.Count - 1
                                    Me.DotTableDataGridView.Rows.RemoveAt(k)
                                Next
                            End If

                        End If

                        UpdateTable()
                        If DJBindingSource.Count > 0 Then
                            For i As Integer = DJBindingSource.Position To DJBindingSource.Count - 1
                                Me.DotTableDataGridView.Rows(i).Cells(0).Value = i
                            Next
                        End If
                        UpdateTable()
                        EndChange(Me.DotTableDataGridView)

                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Removes row 0 repeatedly. VB evaluates the For bound once, so the loop runs exactly the
    ''' starting row count and the table ends empty.
    ''' </summary>
    Private Sub ClearAll()
        Select Case SysLanguage
            Case LanguageEnum.英文
                If MsgBox("", MsgBoxStyle.OkCancel, "IXTADOR Control_PLCAP") = MsgBoxResult.Ok Then
                    If DJBindingSource.Count > 0 Then
                        BeginChange(Me.DotTableDataGridView)
                        For i As Integer = 0 To DJBindingSource.Count - 1
                            Me.DotTableDataGridView.Rows.RemoveAt(0)
                        Next
                        UpdateTable()
                        EndChange(Me.DotTableDataGridView)
                    End If
                End If
            Case Else
                If MsgBox("", MsgBoxStyle.OkCancel, "IXTADOR 控制_PLCAP") = MsgBoxResult.Ok Then
                    If DJBindingSource.Count > 0 Then
                        BeginChange(Me.DotTableDataGridView)
                        For i As Integer = 0 To DJBindingSource.Count - 1
                            Me.DotTableDataGridView.Rows.RemoveAt(0)
                        Next
                        UpdateTable()
                        EndChange(Me.DotTableDataGridView)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Swaps only the Command values of the current row and the row above; the rows, their NO
    ''' values and the position stay where they are. It does nothing on an empty table or at
    ''' position 0.
    ''' </summary>
    Private Sub MoveUp()
        If DJBindingSource.Count <> 0 AndAlso DJBindingSource.Position <> 0 Then
            BeginChange(Me.DotTableDataGridView)
            Dim str As String = CStr(DJ_dbDataSet.DJ.Rows(DJBindingSource.Position)("Command"))
            DJ_dbDataSet.DJ.Rows(DJBindingSource.Position)("Command") = DJ_dbDataSet.DJ.Rows(DJBindingSource.Position - 1)("Command")
            DJ_dbDataSet.DJ.Rows(DJBindingSource.Position - 1)("Command") = str
            UpdateTable()
            EndChange(Me.DotTableDataGridView)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of MoveUp: swaps Command with the row below, and does nothing when the current row is
    ''' the last one.
    ''' </summary>
    Private Sub MoveDown()
        If DJBindingSource.Count <> 0 AndAlso DJBindingSource.Position <> DJBindingSource.Count - 1 Then
            BeginChange(Me.DotTableDataGridView)
            Dim str As String = CStr(DJ_dbDataSet.DJ.Rows(DJBindingSource.Position)("Command"))
            DJ_dbDataSet.DJ.Rows(DJBindingSource.Position)("Command") = DJ_dbDataSet.DJ.Rows(DJBindingSource.Position + 1)("Command")
            DJ_dbDataSet.DJ.Rows(DJBindingSource.Position + 1)("Command") = str
            UpdateTable()
            EndChange(Me.DotTableDataGridView)
        End If
    End Sub

    ''' <summary>
    ''' Like InsertCommand, but the dialog opens in Edit mode with Str prefilled by DJ_SetStr from
    ''' the current row's Command. On OK, a non-empty DJ_GetStr result replaces that Command in
    ''' place. It needs at least one grid row.
    ''' </summary>
    Private Sub EditCommand()
        If Me.DotTableDataGridView.Rows.Count > 0 Then
            DJEditForm.SetUser(UserDJ)
            DJEditForm.Str = Dispensing.DJ_SetStr(CStr(DJ_dbDataSet.DJ.Rows(DJBindingSource.Position)("Command")), Dis)
            DJEditForm.Dis = Dis
            DJEditForm.Method = DJ_Edit_Form.EditMethodEnum.Edit
            DJEditForm.MaxSpeed = MaxSpeed
            DJEditForm.ComboBox1.Items.Clear()
            Select Case SysLanguage
                Case LanguageEnum.英文

                    For i As Integer = 0 To 9
                        DJEditForm.ComboBox1.Items.Add(Dispensing.CmdStrE(i))
                    Next
                Case Else
                    For i As Integer = 0 To 9
                        DJEditForm.ComboBox1.Items.Add(Dispensing.CmdStr(i))
                    Next
            End Select

            If EditStr.Count > 0 Then
                For i As Integer = 0 To EditStr.Count - 1
                    DJEditForm.ComboBox1.Items.Add(EditStr(i))
                Next
            End If
            If DJEditForm.ShowDialog() = DialogResult.OK Then
                Dim str As String = Dispensing.DJ_GetStr(DJEditForm.Str, Dis)
                If str <> String.Empty Then
                    BeginChange(Me.DotTableDataGridView)
                    DJ_dbDataSet.DJ.Rows(DJBindingSource.Position)("Command") = str
                    UpdateTable()
                    EndChange(Me.DotTableDataGridView)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears Dis and LoadComp, then releases the viewer objects; each null-conditional step is
    ''' skipped when its object is Nothing.
    ''' </summary>
    Private Sub DJControl_Disposed(sender As Object, e As EventArgs)
        Dis = Nothing
        LoadComp = False
        ' Order matters: overlays are cleared before the image is disposed, and the image before
        ' the viewer that holds it.
        ImageViewer1?.Image?.Overlays.Default.Clear()
        ImageViewer1?.Image?.Dispose()
        ImageViewer1?.Dispose()
    End Sub

    ''' <summary>
    ''' Sets the viewer and menu state, fills the copy-target list, loads the rows, sizes the viewer
    ''' image from the panel, and then marks loading complete, shows and focuses the grid, and
    ''' starts Timer1.
    ''' </summary>
    Private Sub DJControl_Load(sender As Object, e As EventArgs)
        PLC.SetManualNum(Me, Me.Dis.ProgramNum)
        LoadComp = False
        ImageViewer1.ZoomToFit = True
        ImageViewer1.ActiveTool = Vision.ImageViewer.ViewerTools.Pan
        Me.自适应.Checked = True
        Me.选择.Checked = True
        Me.移动.Checked = False
        ' Paste and insert-from-clipboard items start disabled because PasteStr has no value until
        ' COPY or Delete runs.
        Me.粘贴ToolStripMenuItem1.Enabled = False
        Me.粘贴.Enabled = False
        Me.插入剪贴板ToolStripMenuItem1.Enabled = False
        Me.插入剪贴板.Enabled = False

        Me.恢复ToolStripMenuItem1.Enabled = False
        Me.重做ToolStripMenuItem1.Enabled = False
        ' One copy-target entry per CopyStr item, each with a prefix chosen by SysLanguage, and
        ' the first entry is preselected. Both controls are hidden when CopyStr is empty.
        If Me.CopyStr.Count > 0 Then
            Me.复制到.Visible = True
            Me.复制选项.Visible = True
            Me.复制选项.Items.Clear()
            For i As Integer = 0 To CopyStr.Count - 1
                Select Case SysLanguage

                    Case LanguageEnum.英文
                        Me.复制选项.Items.Add("Product" + CStr(CopyStr(i)))
                    Case Else
                        Me.复制选项.Items.Add("产品" + CStr(CopyStr(i)))
                End Select
            Next
            Me.复制选项.SelectedIndex = 0
        Else
            Me.复制到.Visible = False
            Me.复制选项.Visible = False
        End If

        ' ReadXml fills the table first. The current row is then set to the first row, so the edit
        ' methods have a valid position whenever rows exist.
        ReadXml()
        If DJBindingSource.Count > 0 Then
            DJBindingSource.Position = 0
        End If

        If Dis IsNot Nothing Then
            Dis.TableRowsCount = DJBindingSource.Count
        End If

        ' When width equals length, the Length branch is used. Example: width 400 and length 800
        ' give PanelScale 1000 / 800 = 1.25.
        If Me.Panle.Width > Me.Panle.Length Then
            PanelScale = 1000 / Me.Panle.Width
        Else
            PanelScale = 1000 / Me.Panle.Length
        End If

        ' Both sides use the same PanelScale, so their ratio is kept; CInt rounds, so width 400 at
        ' scale 1.25 becomes 500.
        ImageViewer1.Image.SetSize(CInt(Panle.Width * PanelScale), CInt(Me.L * PanelScale))


        SetPanleBySize(ImageViewer1)
        ' Set only after the image has been sized and SetPanleBySize has run, so it stays False
        ' through every earlier step of Load.
        LoadComp = True
        Me.DotTableDataGridView.Visible = True
        Me.DotTableDataGridView.Focus()
        Timer1.Start()
    End Sub

End Class
End Namespace
