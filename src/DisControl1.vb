' Links a dispensing program table to an image viewer. AddPoint draws the selected command's
' coordinates as point contours and loads the Dispenser's go-to target. RoiChanged reads those
' contours back, converts them to machine coordinates and rewrites the command text in the
' selected row. Both directions use the same mapping, pixel = (machine + Offset) * PanelScale, and
' the order in which AddPoint adds contours is the order RoiChanged uses to pick which field each
' point updates. LoadComp gates both viewer routines, the copy button writes the program to
' another numbered slot and flags it for the PLC, and the sub-program combo box reloads the
' program chosen by index.
Imports Kintai.QuintinVision

Namespace PLCAP
Partial Public Class DisControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Guard flag: while it is False, both the RoiChanged event handler and the RoiChanged method
    ''' return at once, so viewer events raised before loading finishes change nothing.
    ''' </summary>
    Dim LoadComp As Boolean
    ''' <summary>
    ''' Pixels per machine unit in the viewer. RoiChanged divides by it and AddPoint multiplies by
    ''' it. A zero value would give infinite coordinates in RoiChanged.
    ''' </summary>
    Dim PanelScale As Double
    ''' <summary>
    ''' Only a moved contour sets RoiMove. Removed, modified and added contours fall into empty
    ''' cases and do nothing here, and no coordinates are read in this handler; RoiChanged does
    ''' that.
    ''' </summary>
    Private Sub AxCWIMAQViewer1_RoiChanged(sender As Vision.ImageViewer, ByVal e As Vision.Contour.ContoursChangedAction) Handles ImageViewer1.RoiChanged
        If Not LoadComp Then Exit Sub
        Select Case e
            Case Vision.Contour.ContoursChangedAction.RemovedElementContour
            Case Vision.Contour.ContoursChangedAction.ModifiedElementContour
            Case Vision.Contour.ContoursChangedAction.MovedElementContour
                RoiMove = True
            Case Vision.Contour.ContoursChangedAction.AddedElementContour

        End Select
    End Sub
    ''' <summary>
    ''' Reads every point contour in the viewer and writes its machine coordinates into the command
    ''' held in cell 1 of the selected row. The command text is parsed once, at index 0, and later
    ''' contours edit that same object. For two- and three-point commands the contour index picks
    ''' the field, and the row is rewritten only when the last expected point is reached.
    ''' </summary>
    Private Sub RoiChanged()
        If LoadComp Then
            ' With no contours there is nothing to convert, and the row is left as it is.
            If ImageViewer1.Roi.Count = 0 Then Exit Sub
            Notes(DotTableDataGridView)
            Dim pt As Vision.PointContour
            Dim g As Object = Nothing
            Dim dotObj As Dispensing.DJ_Move
            Dim dotObjS As Dispensing.DJ_Start
            Dim dotObjL As Dispensing.DJ_Line
            Dim dotGL As Dispensing.DJ_GroupLine
            Dim dotObjD As Dispensing.DJ_Dot
            Dim dotObjAP As Dispensing.DJ_Arc_Pass
            Dim dotObjAC As Dispensing.DJ_Arc_Cen
            Dim dotObjCR As Dispensing.DJ_Curve
            Dim dotObjCE As Dispensing.DJ_Curve_End
            Dim dotObjC As Dispensing.DJ_Annular
            Dim dotObjV As Dispensing.DJ_Vision
            Dim dotObjA As Dispensing.DJ_AOI
            Dim dotObjZ As Dispensing.DJ_Altimetry

            ' fd is an annular point's distance from the origin and ag its angle; gf holds the
            ' point in machine coordinates.
            Dim fd As Double
            Dim ag As Double
            Dim gf As New Module1.XYPosition
            For i As Integer = 0 To ImageViewer1.Roi.Count - 1
                If ImageViewer1.Roi(i).Type = Vision.Contour.ContourType.Point Then
                    pt = ImageViewer1.Roi(i).Shape
                    ' Parsing is tied to index 0. If the first contour is not a point, g stays
                    ' Nothing and no case below matches, so no row text is written.
                    If i = 0 Then '第一次开始
                        g = Dispensing.DJ_SetStr(DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value, Dispenser)
                    End If
                    Select Case True
                        Case TypeOf g Is Dispensing.DJ_Move
                            dotObj = CType(g, Dispensing.DJ_Move)
                            ' This is the inverse of the AddPoint mapping: with PanelScale 2 and
                            ' Offset.X 10, a contour at pixel X 30 gives 30 / 2 - 10 = 5.
                            dotObj.X = pt.X / PanelScale - Offset.X
                            dotObj.Y = pt.Y / PanelScale - Offset.Y
                            DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = dotObj.ToStr(Dispenser)
                        Case TypeOf g Is Dispensing.DJ_Start
                            dotObjS = CType(g, Dispensing.DJ_Start)
                            dotObjS.X = pt.X / PanelScale - Offset.X
                            dotObjS.Y = pt.Y / PanelScale - Offset.Y
                            DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = dotObjS.ToStr(Dispenser)
                        Case TypeOf g Is Dispensing.DJ_Line
                            dotObjL = CType(g, Dispensing.DJ_Line)
                            dotObjL.X = pt.X / PanelScale - Offset.X
                            dotObjL.Y = pt.Y / PanelScale - Offset.Y
                            DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = dotObjL.ToStr(Dispenser)
                        Case TypeOf g Is Dispensing.DJ_GroupLine
                            ' A group line needs two contours: index 0 fills the start and index 1
                            ' the end. The row text is rebuilt only after the end is set.
                            If i = 0 Then
                                dotGL = CType(g, Dispensing.DJ_GroupLine)
                                dotGL.START_X = pt.X / PanelScale - Offset.X
                                dotGL.START_Y = pt.Y / PanelScale - Offset.Y
                            End If
                            If i = 1 Then
                                dotGL.END_X = pt.X / PanelScale - Offset.X
                                dotGL.END_Y = pt.Y / PanelScale - Offset.Y
                                DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = dotGL.ToStr(Dispenser)
                            End If
                        Case TypeOf g Is Dispensing.DJ_Dot
                            dotObjD = CType(g, Dispensing.DJ_Dot)
                            dotObjD.X = pt.X / PanelScale - Offset.X
                            dotObjD.Y = pt.Y / PanelScale - Offset.Y
                            DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = dotObjD.ToStr(Dispenser)
                        Case TypeOf g Is Dispensing.DJ_Arc_Pass
                            ' Same two-step pattern: index 0 is the pass point and index 1 the end
                            ' point, the order AddPoint adds them.
                            If i = 0 Then
                                dotObjAP = CType(g, Dispensing.DJ_Arc_Pass)
                                dotObjAP.Pass_X = pt.X / PanelScale - Offset.X
                                dotObjAP.Pass_Y = pt.Y / PanelScale - Offset.Y
                            End If
                            If i = 1 Then
                                dotObjAP.End_X = pt.X / PanelScale - Offset.X
                                dotObjAP.End_Y = pt.Y / PanelScale - Offset.Y
                                DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = dotObjAP.ToStr(Dispenser)
                            End If
                        Case TypeOf g Is Dispensing.DJ_Arc_Cen
                            ' Index 0 is the arc centre and index 1 its end, matching the order in
                            ' AddPoint.
                            If i = 0 Then
                                dotObjAC = CType(g, Dispensing.DJ_Arc_Cen)
                                dotObjAC.Cen_X = pt.X / PanelScale - Offset.X
                                dotObjAC.Cen_Y = pt.Y / PanelScale - Offset.Y
                            End If
                            If i = 1 Then
                                dotObjAC.End_X = pt.X / PanelScale - Offset.X
                                dotObjAC.End_Y = pt.Y / PanelScale - Offset.Y
                                DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = dotObjAC.ToStr(Dispenser)
                            End If
                        Case TypeOf g Is Dispensing.DJ_Curve
                            dotObjCR = CType(g, Dispensing.DJ_Curve)
                            dotObjCR.X = pt.X / PanelScale - Offset.X
                            dotObjCR.Y = pt.Y / PanelScale - Offset.Y
                            DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = dotObjCR.ToStr(Dispenser)
                        Case TypeOf g Is Dispensing.DJ_Curve_End
                            dotObjCE = CType(g, Dispensing.DJ_Curve_End)
                            dotObjCE.X = pt.X / PanelScale - Offset.X
                            dotObjCE.Y = pt.Y / PanelScale - Offset.Y
                            DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = dotObjCE.ToStr(Dispenser)
                        Case TypeOf g Is Dispensing.DJ_Annular
                            ' ag is reset for every contour, so a point at the origin (fd = 0)
                            ' gets an angle of 0 instead of reusing the previous one. Angle is
                            ' called only for a positive distance.
                            ag = 0 '角度
                            If i = 0 Then
                                dotObjC = CType(g, Dispensing.DJ_Annular)
                                gf.X = pt.X / PanelScale - Offset.X
                                gf.Y = pt.Y / PanelScale - Offset.Y
                                ' The radius is the distance from the machine-coordinate origin: a
                                ' point at (3, 4) gives fd = 5.
                                fd = Math.Sqrt(gf.X ^ 2 + gf.Y ^ 2)
                                If fd > 0 Then ag = Angle(gf, fd)
                                ' The angle is converted with 180 / π into degrees, the unit
                                ' AddPoint converts back from before applying Cos and Sin.
                                dotObjC.OffsetAngle = ag * (180 / Math.PI)
                                dotObjC.Radius = fd
                            End If
                            If i = 1 Then
                                gf.X = pt.X / PanelScale - Offset.X
                                gf.Y = pt.Y / PanelScale - Offset.Y
                                fd = Math.Sqrt(gf.X ^ 2 + gf.Y ^ 2)
                                ' Only the second point's distance is kept and its direction is
                                ' discarded. AddPoint redraws this point along ImageAngle.
                                dotObjC.InnerRadius = fd

                            End If
                            If i = 2 Then
                                gf.X = pt.X / PanelScale - Offset.X
                                gf.Y = pt.Y / PanelScale - Offset.Y
                                fd = Math.Sqrt(gf.X ^ 2 + gf.Y ^ 2)
                                If fd > 0 Then ag = Angle(gf, fd)
                                ' The third point sets both ImageAngle and OuterRadius and
                                ' completes the annular command, so the row is rewritten here.
                                dotObjC.ImageAngle = ag * (180 / Math.PI)
                                dotObjC.OuterRadius = fd
                                DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = dotObjC.ToStr(Dispenser)
                            End If
                        Case TypeOf g Is Dispensing.DJ_Vision
                            dotObjV = CType(g, Dispensing.DJ_Vision)
                            dotObjV.X = pt.X / PanelScale - Offset.X
                            dotObjV.Y = pt.Y / PanelScale - Offset.Y
                            DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = dotObjV.ToStr(Dispenser)
                        Case TypeOf g Is Dispensing.DJ_AOI
                            dotObjA = CType(g, Dispensing.DJ_AOI)
                            dotObjA.X = pt.X / PanelScale - Offset.X
                            dotObjA.Y = pt.Y / PanelScale - Offset.Y
                            DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = dotObjA.ToStr(Dispenser)
                        Case TypeOf g Is Dispensing.DJ_Altimetry
                            dotObjZ = CType(g, Dispensing.DJ_Altimetry)
                            dotObjZ.X = pt.X / PanelScale - Offset.X
                            dotObjZ.Y = pt.Y / PanelScale - Offset.Y
                            ' Altimetry is serialized through Dispensing.DJ_GetStr rather than
                            ' through the object's own ToStr.
                            DotTableDataGridView.Rows(SelectionPosition).Cells(1).Value = Dispensing.DJ_GetStr(dotObjZ, Dispenser)
                    End Select
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Machine-coordinate shift. AddPoint adds it before scaling to pixels, and RoiChanged
    ''' subtracts it after unscaling.
    ''' </summary>
    Public Offset As Module1.XYPosition
    ''' <summary>
    ''' Replaces the viewer's contours with the points of one command and loads the Dispenser's
    ''' go-to fields for it. Each point is placed at (coordinate + Offset) * PanelScale. The go-to
    ''' coordinates are the raw values times 1000, and Go_Type gets a fixed code per command type.
    ''' An object of any other type leaves the viewer empty and the go-to fields unchanged, apart
    ''' from Go_MoveOffsetSelect.
    ''' </summary>
    Private Sub AddPoint(Obj As Object)
        ' Clearing first makes the contour indexes start at 0, which RoiChanged relies on to map
        ' each point to its field.
        ImageViewer1.Roi.Clear()
        Dispenser.Go_MoveOffsetSelect = 0
        Dim re As New Module1.XYPosition

        Select Case True
            Case TypeOf Obj Is Dispensing.DJ_Move
                Dim item As Dispensing.DJ_Move = CType(Obj, Dispensing.DJ_Move)
                Dim buff(0) As Vision.PointContour
                ' Example: X = 5, Offset.X = 10 and PanelScale = 2 place the point at pixel 30.
                buff(0).X = (item.X + Offset.X) * PanelScale : buff(0).Y = (item.Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))
                ' The go target is the command's value times 1000, so 1.25 becomes 1250.
                Dispenser.Go_X = item.X * 1000
                Dispenser.Go_Y = item.Y * 1000
                Dispenser.Go_Z = item.Z * 1000
                Dispenser.Go_Type = 2
            Case TypeOf Obj Is Dispensing.DJ_Start
                Dim item As Dispensing.DJ_Start = CType(Obj, Dispensing.DJ_Start)
                Dim buff(0) As Vision.PointContour
                buff(0).X = (item.X + Offset.X) * PanelScale : buff(0).Y = (item.Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))
                Dispenser.Go_X = item.X * 1000
                Dispenser.Go_Y = item.Y * 1000
                Dispenser.Go_Z = item.Z * 1000
                Dispenser.Go_Type = 3
            Case TypeOf Obj Is Dispensing.DJ_Line
                Dim item As Dispensing.DJ_Line = CType(Obj, Dispensing.DJ_Line)
                Dim buff(0) As Vision.PointContour
                buff(0).X = (item.X + Offset.X) * PanelScale : buff(0).Y = (item.Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))
                Dispenser.Go_X = item.X * 1000
                Dispenser.Go_Y = item.Y * 1000
                Dispenser.Go_Z = item.Z * 1000
                Dispenser.Go_Type = 5
            Case TypeOf Obj Is Dispensing.DJ_GroupLine
                Dim item As Dispensing.DJ_GroupLine = CType(Obj, Dispensing.DJ_GroupLine)
                Dim buff(1) As Vision.PointContour
                ' The start is added before the end, so they take indexes 0 and 1.
                buff(0).X = (item.START_X + Offset.X) * PanelScale : buff(0).Y = (item.START_Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))
                buff(1).X = (item.END_X + Offset.X) * PanelScale : buff(1).Y = (item.END_Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(1))
                ' For a group line the go target is its start point.
                Dispenser.Go_X = item.START_X * 1000
                Dispenser.Go_Y = item.START_Y * 1000
                Dispenser.Go_Z = item.START_Z * 1000
                Dispenser.Go_Type = 6
            Case TypeOf Obj Is Dispensing.DJ_Dot
                Dim item As Dispensing.DJ_Dot = CType(Obj, Dispensing.DJ_Dot)
                Dim buff(0) As Vision.PointContour
                buff(0).X = (item.X + Offset.X) * PanelScale : buff(0).Y = (item.Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))
                Dispenser.Go_X = item.X * 1000
                Dispenser.Go_Y = item.Y * 1000
                Dispenser.Go_Z = item.Z * 1000
                Dispenser.Go_Type = 7
            Case TypeOf Obj Is Dispensing.DJ_Arc_Pass
                Dim item As Dispensing.DJ_Arc_Pass = CType(Obj, Dispensing.DJ_Arc_Pass)
                Dim buff(1) As Vision.PointContour
                buff(0).X = (item.Pass_X + Offset.X) * PanelScale : buff(0).Y = (item.Pass_Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))
                buff(1).X = (item.End_X + Offset.X) * PanelScale : buff(1).Y = (item.End_Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(1))
                ' For a pass arc the go target is the pass point.
                Dispenser.Go_X = item.Pass_X * 1000
                Dispenser.Go_Y = item.Pass_Y * 1000
                Dispenser.Go_Z = item.Pass_Z * 1000
                Dispenser.Go_Type = 13
            Case TypeOf Obj Is Dispensing.DJ_Arc_Cen
                Dim item As Dispensing.DJ_Arc_Cen = CType(Obj, Dispensing.DJ_Arc_Cen)
                Dim buff(1) As Vision.PointContour
                buff(0).X = (item.Cen_X + Offset.X) * PanelScale : buff(0).Y = (item.Cen_Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))
                buff(1).X = (item.End_X + Offset.X) * PanelScale : buff(1).Y = (item.End_Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(1))
                ' For a centre arc the go target is the end point, not the centre.
                Dispenser.Go_X = item.End_X * 1000
                Dispenser.Go_Y = item.End_Y * 1000
                Dispenser.Go_Z = item.End_Z * 1000
                Dispenser.Go_Type = 14
            Case TypeOf Obj Is Dispensing.DJ_Curve
                Dim item As Dispensing.DJ_Curve = CType(Obj, Dispensing.DJ_Curve)
                Dim buff(0) As Vision.PointContour
                buff(0).X = (item.X + Offset.X) * PanelScale : buff(0).Y = (item.Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))
                Dispenser.Go_X = item.X * 1000
                Dispenser.Go_Y = item.Y * 1000
                Dispenser.Go_Z = item.Z * 1000
                Dispenser.Go_Type = 15
            Case TypeOf Obj Is Dispensing.DJ_Curve_End
                Dim item As Dispensing.DJ_Curve_End = CType(Obj, Dispensing.DJ_Curve_End)
                Dim buff(0) As Vision.PointContour
                buff(0).X = (item.X + Offset.X) * PanelScale : buff(0).Y = (item.Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))

                Dispenser.Go_X = item.X * 1000
                Dispenser.Go_Y = item.Y * 1000
                Dispenser.Go_Z = item.Z * 1000
                Dispenser.Go_Type = 16
            Case TypeOf Obj Is Dispensing.DJ_Annular
                Dim item As Dispensing.DJ_Annular = CType(Obj, Dispensing.DJ_Annular)
                Dim buff(2) As Vision.PointContour
                Dim rd As Double
                Dim qd As Double
                ' Annular points are stored as a radius and an angle in degrees and converted to
                ' Cartesian form. Radius 10 at OffsetAngle 90 gives qd = π/2 and re ≈ (0, 10). A
                ' non-positive radius puts the point at the origin.
                rd = item.Radius
                If rd > 0 Then
                    qd = item.OffsetAngle / (180 / Math.PI)
                    re.X = rd * Math.Cos(qd)
                    re.Y = rd * Math.Sin(qd)
                Else
                    re.X = 0
                    re.Y = 0
                End If
                buff(0).X = (re.X + Offset.X) * PanelScale : buff(0).Y = (re.Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))
                ' The go target is the first annular point, with Z fixed at 0.
                Dispenser.Go_X = re.X * 1000
                Dispenser.Go_Y = re.Y * 1000
                Dispenser.Go_Z = 0
                Dispenser.Go_Type = 17
                ' re is reused for each point, so both branches must set X and Y before it is
                ' drawn.
                rd = item.InnerRadius
                If rd > 0 Then
                    ' The inner and outer points both use ImageAngle, so they lie on the same ray
                    ' from the origin.
                    qd = item.ImageAngle / (180 / Math.PI)
                    re.X = rd * Math.Cos(qd)
                    re.Y = rd * Math.Sin(qd)
                Else
                    re.X = 0
                    re.Y = 0
                End If
                buff(1).X = (re.X + Offset.X) * PanelScale : buff(1).Y = (re.Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(1))
                rd = item.OuterRadius
                If rd > 0 Then
                    qd = item.ImageAngle / (180 / Math.PI)
                    re.X = rd * Math.Cos(qd)
                    re.Y = rd * Math.Sin(qd)
                Else
                    re.X = 0
                    re.Y = 0

                End If
                buff(2).X = (re.X + Offset.X) * PanelScale : buff(2).Y = (re.Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(2))
            Case TypeOf Obj Is Dispensing.DJ_Vision
                Dim item As Dispensing.DJ_Vision = CType(Obj, Dispensing.DJ_Vision)
                Dim buff(0) As Vision.PointContour
                buff(0).X = (item.X + Offset.X) * PanelScale : buff(0).Y = (item.Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))
                Dispenser.Go_X = item.X * 1000
                Dispenser.Go_Y = item.Y * 1000
                Dispenser.Go_Z = item.Z * 1000
                Dispenser.Go_Type = 20
            Case TypeOf Obj Is Dispensing.DJ_AOI
                Dim item As Dispensing.DJ_AOI = CType(Obj, Dispensing.DJ_AOI)
                Dim buff(0) As Vision.PointContour
                buff(0).X = (item.X + Offset.X) * PanelScale : buff(0).Y = (item.Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))
                Dispenser.Go_X = item.X * 1000
                Dispenser.Go_Y = item.Y * 1000
                Dispenser.Go_Z = item.Z * 1000
                Dispenser.Go_Type = 22
            Case TypeOf Obj Is Dispensing.DJ_Altimetry
                Dim item As Dispensing.DJ_Altimetry = CType(Obj, Dispensing.DJ_Altimetry)
                Dim buff(0) As Vision.PointContour
                buff(0).X = (item.X + Offset.X) * PanelScale : buff(0).Y = (item.Y + Offset.Y) * PanelScale
                ImageViewer1.Roi.Add(buff(0))
                Dispenser.Go_X = item.X * 1000
                Dispenser.Go_Y = item.Y * 1000
                Dispenser.Go_Z = item.Z * 1000
                Dispenser.Go_Type = 23
        End Select
    End Sub
#Region "复制1到n"

    ''' <summary>
    ''' Copies the current program to the slot chosen in 复制选项 after a Yes/No confirmation. CopyStr
    ''' maps the combo index to the slot number. Any exception, including the one CopyTo rethrows,
    ''' ends in the message box in the Catch.
    ''' </summary>
    Private Sub 复制到_Click(sender As Object, e As EventArgs) Handles 复制到.Click
        Try
            ' Whatever the language setting, the same confirm-then-copy steps and messages run.
            Select Case Language.SysLanguage
                Case Language.LanguageEnum.英文
                    If CopyStr.Count > 0 Then
                        ' A SelectedIndex outside CopyStr raises an exception, which the Catch
                        ' below shows.
                        Dim ID As UInteger = CopyStr(复制选项.SelectedIndex)
                        If MsgBox("文件复制到 " & ID & " ,确定操作？", MsgBoxStyle.YesNo, "提示") = MsgBoxResult.Yes Then
                            CopyTo(ID)
                            MsgBox("复制 完成！", MsgBoxStyle.OkOnly, "已完成")
                        End If
                    Else
                        ' With an empty CopyStr there is no target to pick, so nothing is written.
                        MsgBox("无复制内容！", MsgBoxStyle.OkOnly, "已完成")
                    End If
                Case Else
                    If CopyStr.Count > 0 Then
                        Dim ID As UInteger = CopyStr(复制选项.SelectedIndex)
                        If MsgBox("文件复制到 " & ID & " ,确定操作？", MsgBoxStyle.YesNo, "提示") = MsgBoxResult.Yes Then
                            CopyTo(ID)
                            MsgBox("复制 完成！", MsgBoxStyle.OkOnly, "已完成")
                        End If
                    Else
                        MsgBox("无复制内容！", MsgBoxStyle.OkOnly, "已完成")
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region


#Region "子程序"

    ''' <summary>
    ''' Dispenser.EditNum is set before Read_db runs, so the reload happens after the new
    ''' sub-program number is in place.
    ''' </summary>
    Private Sub SubNoComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SubNoComboBox.SelectedIndexChanged
        Dispenser.EditNum = SubNoComboBox.SelectedIndex
        Read_db()
    End Sub

    ''' <summary>
    ''' Writes the current program to slot iDMC, then sets that slot's UpData flag in PlcController.
    ''' The flag is set only after Write_db returns. If Write_db throws, the full exception text is
    ''' shown and the exception is rethrown, so a caller such as 复制到_Click shows its own message as
    ''' well.
    ''' </summary>
    Private Sub CopyTo(iDMC As Integer)
        Try
            Write_db(iDMC)
            PlcController.Dis(iDMC).UpData = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw
        End Try
    End Sub


#End Region


End Class
End Namespace
