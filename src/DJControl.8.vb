' Lets the user edit a dispensing path by moving point markers on an image, writes those points
' back into the current step's stored text, and copies the edited path data to another position's
' file. 获取轨迹信息Label walks the viewer's point ROIs, turns pixels into machine coordinates with Zoom
' and the jz offset, and writes the result into the 数据 column of the row at the current edit
' position. The copy handler confirms the target, then CopyData saves the dataset to a
' per-position XML file and flags that target for update. The grid handlers keep focus on the grid
' and save the table on a middle click, and the two sums total the coordinates held in 轨迹信息.
Imports PLCAP.Module1
Imports Vision

Namespace PLCAP
Partial Public Class DJControl
    Inherits UserControl

    ''' <summary>
    ''' Divisor that turns image-viewer pixel coordinates into machine units before the jz offset is
    ''' subtracted.
    ''' </summary>
    Dim Zoom As Double
    ''' <summary>
    ''' Gate for 获取轨迹信息Label: the point write-back happens only while this is True.
    ''' </summary>
    Dim IsDataChange As Boolean

#Region "轨迹信息"

    ''' <summary>
    ''' Trajectory entries whose Coordinate values are totalled by X轨迹数据总和 and Y轨迹数据总和.
    ''' </summary>
    Dim 轨迹信息 As List(Of Dispensing.DJ_Array)
    ''' <summary>
    ''' Copies the positions of the viewer's point ROIs into the step object parsed from the current
    ''' row, then stores its serialised text back in that row.
    ''' </summary>
    Private Sub 获取轨迹信息Label()
        Dim o
        Dim dmove As Dispensing.DJ_Move
        Dim dst As Dispensing.DJ_Start
        Dim dl As Dispensing.DJ_Line
        Dim dgl As Dispensing.DJ_GroupLine
        Dim dd As Dispensing.DJ_Dot
        Dim darcp As Dispensing.DJ_Arc_Pass
        Dim darcc As Dispensing.DJ_Arc_Cen
        Dim dcu As Dispensing.DJ_Curve
        Dim dcue As Dispensing.DJ_Curve_End
        Dim dan As Dispensing.DJ_Annular
        Dim dvi As Dispensing.DJ_Vision
        Dim daoi As Dispensing.DJ_AOI
        Dim am As Dispensing.DJ_Altimetry
        Dim d, xc As Double
        Dim pc As PointContour
        Dim jjj As XYPosition = New XYPosition
        ' Does nothing unless data has changed and the viewer holds at least one ROI. The
        ' Before/After pair brackets every write to the grid's data.
        If (IsDataChange And ImageViewer1.Roi.Count <> 0) Then
            BeforeGridUpdate(DotTableDataGridView)
            ' k counts every ROI, including skipped non-point ones, so the k = 0, 1, 2 tests below
            ' refer to positions in the whole ROI list.
            For k = 0 To ImageViewer1.Roi.Count() - 1
                If (ImageViewer1.Roi.Item(k).Type <> Vision.Contour.ContourType.Point) Then
                    Continue For
                End If
                pc = ImageViewer1.Roi.Item(k).Shape
                ' The step text is parsed once, from the first point ROI, and later points keep
                ' editing that same object.
                If o Is Nothing Then
                    ' Parses the 数据 text of the row at the current edit position, using Dis, into
                    ' one of the step classes tested below.
                    o = Dispensing.DJ_SetStr(DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据"), Dis)
                End If

                ' Select Case True runs the first branch whose TypeOf test holds, so the parsed
                ' object's class decides how each point is used.
                Select Case (True)
                    Case TypeOf o Is Dispensing.DJ_Move
                        dmove = o
                        ' Example: with Zoom 2, pc.X 300 and jz.X 10, X becomes 300 / 2 - 10 =
                        ' 140.
                        dmove.X = (pc.X / Zoom) - jz.X
                        dmove.Y = (pc.Y / Zoom) - jz.Y
                        DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = dmove.ToStr(Dis)
                    Case TypeOf o Is Dispensing.DJ_Start
                        dst = o
                        dst.X = (pc.X / Zoom) - jz.X
                        dst.Y = (pc.Y / Zoom) - jz.Y

                        DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = dst.ToStr(Dis)
                    Case TypeOf o Is Dispensing.DJ_Line
                        dl = o

                        dl.X = (pc.X / Zoom) - jz.X
                        dl.Y = (pc.Y / Zoom) - jz.Y

                        DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = dl.ToStr(Dis)

                    ' Two-point step: the ROI at index 0 sets the start, index 1 sets the end, and
                    ' the row is rewritten only at index 1, so a lone point leaves the row as it
                    ' was.
                    Case TypeOf o Is Dispensing.DJ_GroupLine
                        If k = 0 Then
                            dgl = o
                            dgl.START_X = (pc.X / Zoom) - jz.X
                            dgl.START_Y = (pc.Y / Zoom) - jz.Y
                        End If

                        If k = 1 Then
                            dgl.END_X = (pc.X / Zoom) - jz.X
                            dgl.END_Y = (pc.Y / Zoom) - jz.Y

                            DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = dgl.ToStr(Dis)
                        End If
                    Case TypeOf o Is Dispensing.DJ_Dot
                        dd = o
                        dd.X = (pc.X / Zoom) - jz.X
                        dd.Y = (pc.Y / Zoom) - jz.Y
                        DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = dd.ToStr(Dis)
                    ' The ROI at index 0 is the pass-through point and index 1 the end point; the
                    ' row is written once both are set.
                    Case TypeOf o Is Dispensing.DJ_Arc_Pass
                        If k = 0 Then
                            darcp = o
                            darcp.Pass_X = (pc.X / Zoom) - jz.X
                            darcp.Pass_Y = (pc.Y / Zoom) - jz.Y
                        End If
                        If k = 1 Then
                            darcp.End_X = (pc.X / Zoom) - jz.X
                            darcp.End_Y = (pc.Y / Zoom) - jz.Y

                            DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = darcp.ToStr(Dis)
                        End If
                    ' The ROI at index 0 is the centre and index 1 the end point, written back
                    ' together at index 1.
                    Case TypeOf o Is Dispensing.DJ_Arc_Cen
                        If k = 0 Then
                            darcc = o
                            darcc.Cen_X = (pc.X / Zoom) - jz.X
                            darcc.Cen_Y = (pc.Y / Zoom) - jz.Y
                        End If
                        If k = 1 Then
                            darcc.End_X = (pc.X / Zoom) - jz.X
                            darcc.End_Y = (pc.Y / Zoom) - jz.Y

                            DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = darcc.ToStr(Dis)
                        End If
                    Case TypeOf o Is Dispensing.DJ_Curve
                        dcu = o
                        dcu.X = (pc.X / Zoom) - jz.X
                        dcu.Y = (pc.Y / Zoom) - jz.Y
                        DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = dcu.ToStr(Dis)
                    Case TypeOf o Is Dispensing.DJ_Curve_End
                        dcue = o
                        dcue.X = (pc.X / Zoom) - jz.X
                        dcue.Y = (pc.Y / Zoom) - jz.Y
                        DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = dcue.ToStr(Dis)
                    Case TypeOf o Is Dispensing.DJ_Annular

                        ' d and xc are reset for each point, so a point at the origin gives a
                        ' radius and angle of 0.
                        d = 0
                        xc = 0
                        Select Case k
                            Case 0
                                dan = o
                                jjj.X = (pc.X / Zoom) - jz.X
                                jjj.Y = (pc.Y / Zoom) - jz.Y
                                ' Distance from the origin in machine units, e.g. (3, 4) gives a
                                ' radius of 5.
                                xc = Math.Sqrt(Math.Pow(jjj.X, 2) + Math.Pow(jjj.Y, 2))
                                If (xc > 0) Then
                                    d = Angle(jjj, xc)
                                End If
                                ' The multiplier is 180/π, so Angle's result is stored in degrees.
                                dan.OffsetAngle = d * 57.29577951308232
                                dan.Radius = xc
                            Case 1
                                jjj.X = (pc.X / Zoom) - jz.X
                                jjj.Y = (pc.Y / Zoom) - jz.Y
                                xc = Math.Sqrt(Math.Pow(jjj.X, 2) + Math.Pow(jjj.Y, 2))
                                If (xc > 0) Then
                                    d = Angle(jjj, xc)
                                End If
                                ' Only the second point's distance is kept here, as the inner
                                ' radius.
                                dan.InnerRadius = xc
                            Case 2
                                jjj.X = (pc.X / Zoom) - jz.X
                                jjj.Y = (pc.Y / Zoom) - jz.Y
                                xc = Math.Sqrt(Math.Pow(jjj.X, 2) + Math.Pow(jjj.Y, 2))
                                If (xc > 0) Then
                                    d = Angle(jjj, xc)
                                End If
                                dan.ImageAngle = d * 57.29577951308232
                                dan.OuterRadius = xc
                                ' The annular step is serialised only after the third point, once
                                ' all three radii are set.
                                DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = dan.ToStr(Dis)
                        End Select

                    Case TypeOf o Is Dispensing.DJ_Vision
                        dvi = o
                        dvi.X = (pc.X / Zoom) - jz.X
                        dvi.Y = (pc.Y / Zoom) - jz.Y
                        DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = dvi.ToStr(Dis)
                    Case TypeOf o Is Dispensing.DJ_AOI
                        daoi = o
                        daoi.X = (pc.X / Zoom) - jz.X
                        daoi.Y = (pc.Y / Zoom) - jz.Y
                        DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = daoi.ToStr(Dis)
                    Case TypeOf o Is Dispensing.DJ_Altimetry
                        am = o
                        am.X = (pc.X / Zoom) - jz.X
                        am.Y = (pc.Y / Zoom) - jz.Y
                        ' Altimetry steps are serialised through DJ_GetStr rather than their own
                        ' ToStr.
                        DJ_dbDataSet.DJ.Rows(CurrentEdit().Position).Item("数据") = Dispensing.DJ_GetStr(am, Dis)
                End Select
            Next
            AfterGridUpdate(DotTableDataGridView)
        End If


    End Sub
#End Region

    ''' <summary>
    ''' Asks for confirmation, in the wording of the current language, before copying the edited
    ''' path over the target chosen in 复制选项.
    ''' </summary>
    Private Sub 复制到_Click(sender As Object, e As EventArgs) Handles 复制到.Click
        Try
            Dim v As UInteger
            If PLC.SysLanguage = LanguageEnum.英文 Then
                If (CopyStr.Count > 0) Then
                    ' The target number is the CopyStr entry at the selected index of the
                    ' drop-down.
                    v = CopyStr(复制选项.SelectedIndex)
                    If MsgBox("Position" + v.ToString + "的路径?", vbYesNo, "ID_Warning_Message") = vbYes Then
                        CopyData(v)
                        MsgBox("复制成功", MsgBoxStyle.ApplicationModal, "ID_Information_Message")
                    End If
                Else
                    MsgBox("你还没有添加路径,复制失败", MsgBoxStyle.ApplicationModal, "ID_Information_Message")
                End If
            Else
                If (CopyStr.Count > 0) Then
                    v = CopyStr(复制选项.SelectedIndex)
                    If MsgBox("此操作会覆盖到第" + v.ToString + "路径?", vbYesNo, "ID_Warning_Message") = vbYes Then
                        CopyData(v)
                        MsgBox("成功复制", MsgBoxStyle.ApplicationModal, "ID_Information_Message")
                    End If
                Else
                    MsgBox("没有位置信息,无法复制", MsgBoxStyle.ApplicationModal, "ID_Information_Message")
                End If
            End If

        Catch ex As Exception
            ' Any exception from the lookup or the copy, including the one CopyData rethrows, ends
            ' here as a message box.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the current path data for target e and marks that target for update.
    ''' </summary>
    Private Sub CopyData(ByVal e As Integer)
        Try
            ' WriteXml runs before the dataset file is written, and the UpDate flag is set only
            ' after both succeed.
            WriteXml()
            ' Example: with PLC.DT(65534).S equal to 3, e = 5 and EditNum = 2, the file is
            ' DJ_Data\Position3\5_2.xml.
            DJ_dbDataSet.WriteXml("DJ_Data\Position" + CStr(CInt(PLC.DT(65534).S)) + "\" + e.ToString + "_" + CStr(CUInt(Dis.EditNum)) + ".xml")
            PLC.Dis(e).UpDate = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' The error is shown here and rethrown, so the caller shows its own message as well.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' A middle click saves the table only for users at or above UserDJ, and only while the 修改
    ''' button is enabled.
    ''' </summary>
    Private Sub DotTableDataGridView_MouseDown(sender As Object, e As MouseEventArgs) Handles DotTableDataGridView.MouseDown
        If e.Button = MouseButtons.Middle Then
            If PLC.User >= UserDJ Then
                If 修改.Enabled Then
                    SaveTableDate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Focusing the grid on enter and on move sends keyboard and wheel input to it while the
    ''' pointer is over it.
    ''' </summary>
    Private Sub DotTableDataGridView_MouseEnter(sender As Object, e As EventArgs) Handles DotTableDataGridView.MouseEnter
        DotTableDataGridView.Focus()
    End Sub


    Private Sub DotTableDataGridView_MouseMove(sender As Object, e As MouseEventArgs) Handles DotTableDataGridView.MouseMove
        DotTableDataGridView.Focus()
    End Sub

    ''' <summary>
    ''' Sum of the X coordinates of all trajectory entries; 0 when the list is empty.
    ''' </summary>
    Private Function X轨迹数据总和() As Double
        X轨迹数据总和 = 0
        If 轨迹信息.Count > 0 Then
            For k = 0 To 轨迹信息.Count - 1
                X轨迹数据总和 = X轨迹数据总和 + 轨迹信息(k).Coordinate.X
            Next
        End If
    End Function

    ''' <summary>
    ''' Sum of the Y coordinates of all trajectory entries; 0 when the list is empty.
    ''' </summary>
    Private Function Y轨迹数据总和() As Double
        Y轨迹数据总和 = 0
        If 轨迹信息.Count > 0 Then
            For k = 0 To 轨迹信息.Count - 1
                Y轨迹数据总和 = Y轨迹数据总和 + 轨迹信息(k).Coordinate.Y
            Next
        End If
    End Function


End Class
End Namespace
