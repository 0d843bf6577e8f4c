' Draws a preview of the program held in DotTableDataGridView onto the overlay of a Vision
' ImageViewer. The method first paints the image border, the four edge bands and the optional IC
' and FPC boxes. It then loads the instruction library with DJ_GM, turns each grid row into a
' command object with DJ_SetStr, and walks that list once. Every program coordinate is mapped to
' image units as (value + jz) * 实际比例. Lxy carries the current position from one command to the
' next, and bollGx carries the red/white state set by DJ_Actuate. Array blocks repeat by moving
' the loop index back; ArrayStartList and ArrayEndList hold their bookkeeping and are cleared
' before and after the run.
Imports Vision

Namespace PLCAP
Partial Public Class DJControl
    Inherits UserControl

    ''' <summary>
    ''' Renders every command as overlay graphics on mImageViewer1: lines, arcs, curves, dots, rings
    ''' and marker points. Errors appear either in Status (library load failure) or in a message box
    ''' (exceptions).
    ''' </summary>
    Private Sub WorkMethodFl(ByVal mImageViewer1 As Vision.ImageViewer)

        Dim StrMsg As String = String.Empty  '错误信息

        Dim RetBool() As Object '执行结果
        ' Current position in program units, before jz is added and before scaling. Each
        ' motion-type case leaves it at its end point, so the next Line, Arc or Curve starts
        ' drawing from there.
        Dim Lxy As New XYPosition '当前正在执行的坐标
        Dim Dj_m As DJ_Move '移动
        Dim DJ_s As DJ_Start '下针
        Dim DJ_l As DJ_Line '直线
        Dim DJ_Gl As DJ_GroupLine '组线
        Dim DJ_d As DJ_Dot '点胶
        Dim DJ_A_P As DJ_Arc_Pass '弧线(过径)
        Dim DJ_A_C As DJ_Arc_Cen '弧线(中心)
        Dim DJ_Curv As DJ_Curve  '曲线
        Dim DJ_Curv_E As DJ_Curve_End  '曲线结束
        Dim DJ_A As DJ_Annular '圆环
        Dim tDJ_V As DJ_Vision  '视觉
        Dim tDJ_AOI As DJ_AOI  'AOI图形
        Dim DJ_Mh As DJ_Altimetry  '测高
        '标线用
        Dim Rec As RectangleContour
        ' Scratch points in image units shared by all cases. Each case assigns them before it
        ' reads them, so nothing carries over between commands except through Lxy.
        Dim LPA1 As New XYPosition
        Dim LPA2 As New XYPosition
        Dim LPA3 As New XYPosition
        Dim LPtem As New XYPosition

        Dim Image(Panle.Width * 实际比例, L * 实际比例) As Byte

        ' These keep their values across loop iterations. AY1 and AY2 are only reassigned when
        ' their matching radius is above zero, so a zero radius reuses the angle from an earlier
        ' command (0 on the first).
        Dim An, AY1, AY2, dimR1, dimR2 As Double '角度
        ' Scratch vector: holds either an offset from a base point or a computed arc sample point,
        ' depending on the case.
        Dim RAD As New XYPosition  '计算用
        ' TCurve gathers image-unit points over a run of DJ_Curve commands until DJ_Curve_End
        ' draws them. TCurveP keeps a copy of the last finished curve.
        Dim TCurve As New List(Of PointContour)
        Dim TCurveP As New List(Of PointContour)
        ' The array lists are emptied here and again in Finally, so no bookkeeping from an earlier
        ' preview can change this one's offsets.
        ArrayStartList.Clear()
        ArrayEndList.Clear()

        ' When True, Line, Arc and Curve segments are drawn red; when False, white. DJ_Actuate
        ' sets it, and DJ_End, DJ_GroupLine, DJ_Dot and DJ_Annular reset it to False.
        Dim bollGx As Boolean

        Try
            '清除警戒视图
            mImageViewer1.Image.Overlays.Default.Clear()
            ' Overlays were just cleared, so everything below is drawn fresh: first a black frame
            ' the full size of the image.
            Rec = New Vision.RectangleContour(0, 0, mImageViewer1.Image.Width, mImageViewer1.Image.Height)
            mImageViewer1.Image.Overlays.Default.AddRectangle(Rec, Vision.Rgb32Value.BlackColor, Vision.Overlay.DrawingMode.Persistent)
            '添加警戒
            Rec = New Vision.RectangleContour(0, 0, mImageViewer1.Image.Width, Panle.ITO_U * 实际比例)
            ' Top band, ITO_U program units high after scaling.
            mImageViewer1.Image.Overlays.Default.AddRectangle(Rec, Vision.Rgb32Value.BlueColor, Vision.Overlay.DrawingMode.Persistent)
            ' Bottom band starts ITO_D * 实际比例 above the bottom edge so that it ends exactly at the
            ' bottom. Example: Height 1000, ITO_D 5, 实际比例 10 gives y 950 and height 50.
            Rec = New Vision.RectangleContour(0, mImageViewer1.Image.Height - Panle.ITO_D * 实际比例, mImageViewer1.Image.Width, Panle.ITO_D * 实际比例)
            mImageViewer1.Image.Overlays.Default.AddRectangle(Rec, Vision.Rgb32Value.BlueColor, Vision.Overlay.DrawingMode.Persistent)
            ' Left band, ITO_L scaled units wide, running the full image height.
            Rec = New Vision.RectangleContour(0, 0, Panle.ITO_L * 实际比例, mImageViewer1.Image.Height)
            mImageViewer1.Image.Overlays.Default.AddRectangle(Rec, Vision.Rgb32Value.BlueColor, Vision.Overlay.DrawingMode.Persistent)
            ' Right band, placed the same way as the bottom band but on the X axis.
            Rec = New Vision.RectangleContour(mImageViewer1.Image.Width - Panle.ITO_R * 实际比例, 0, Panle.ITO_R * 实际比例, mImageViewer1.Image.Height)
            mImageViewer1.Image.Overlays.Default.AddRectangle(Rec, Vision.Rgb32Value.BlueColor, Vision.Overlay.DrawingMode.Persistent)
            'IC框
            If IC_EN And (Panle.IC_Count > 0) Then
                ' IC boxes are drawn only when IC_EN is set and at least one IC exists. Each box's
                ' corner is shifted by jz and then scaled, the same as program points.
                For i = 0 To Panle.IC_Count - 1
                    Rec = New Vision.RectangleContour((Panle.IC_X(i) + jz.X) * 实际比例, (Panle.IC_Y(i) + jz.Y) * 实际比例, Panle.IC_Width(i) * 实际比例, Panle.IC_Height(i) * 实际比例)
                    mImageViewer1.Image.Overlays.Default.AddRectangle(Rec, Vision.Rgb32Value.WhiteColor, Vision.Overlay.DrawingMode.Persistent)
                Next
            End If
            'FPC框
            If FPC_EN And (Panle.FPC_Count > 0) Then
                For i = 0 To Panle.FPC_Count - 1
                    ' The top edge is FPC_Y - FPC_Length, so each box reaches upward from FPC_Y.
                    ' Example: FPC_Y 20 and FPC_Length 8 cover program Y 12 to 20.
                    Rec = New Vision.RectangleContour((Panle.FPC_X(i) + jz.X) * 实际比例, (Panle.FPC_Y(i) - Panle.FPC_Length(i) + jz.Y) * 实际比例, Panle.FPC_Width(i) * 实际比例, Panle.FPC_Length(i) * 实际比例)
                    mImageViewer1.Image.Overlays.Default.AddRectangle(Rec, Vision.Rgb32Value.YellowColor, Vision.Overlay.DrawingMode.Persistent)
                Next
            End If

            '加载指令库
            If DJ_GM(False, StrMsg) Then

                ' When DJ_GM succeeds, the status line reports the start in the selected language.
                ' When it fails, its message is shown instead (see Else).
                Select Case SysLanguage
                    Case LanguageEnum.英文 : Status.Text = "Start the Auto Execution Instruction!"
                    Case Else : Status.Text = "开始自动执行指令!"
                End Select

                ' One slot per grid row. With zero rows, ReDim gives an empty array, both loops
                ' are skipped and only the frame and boxes remain.
                ReDim RetBool(DotTableDataGridView.Rows.Count - 1)
                For i As Integer = 0 To DotTableDataGridView.Rows.Count - 1
                    ' The text in column index 1 of each row is parsed together with Dis. The
                    ' runtime type of the returned object decides which Case below handles it.
                    RetBool(i) = DJ_SetStr(DotTableDataGridView.Rows(i).Cells(1).Value, Dis)
                Next

                ' ii is only a scan index for the DJ_Init pre-pass. It is declared outside so both
                ' scans can reuse it.
                Dim ii As Integer = 0
                '命令集处理
                For i As Integer = 0 To RetBool.Count - 1
                    ' Select Case True runs the first Case whose TypeOf test passes. An object
                    ' that matches no Case is skipped without drawing and without moving Lxy.
                    Select Case True
                        Case TypeOf RetBool(i) Is DJ_Init
                            ' DJ_Init rebuilds the array bookkeeping and discards any half-built
                            ' curve. It must come before the array commands it indexes, because
                            ' DJ_Array and DJ_ArrayEnd only look up entries that this pass has
                            ' stored.
                            ArrayStartList.Clear()
                            ArrayEndList.Clear()
                            TCurve.Clear()
                            ' From index 1 to the end, records each DJ_ArrayEnd's own list index
                            ' in AYZ and collects it in ArrayEndList.
                            For ii = 1 To RetBool.Count - 1 '将所有数组起点头标索引
                                If TypeOf RetBool(ii) Is DJ_ArrayEnd Then
                                    Dim q As DJ_ArrayEnd = DirectCast(RetBool(ii), DJ_ArrayEnd)
                                    q.AYZ = ii
                                    ArrayEndList.Add(q)
                                End If
                            Next
                            ' For each DJ_Array, FAY takes the AYZ of the first end marker with
                            ' the same Num; it is left unchanged when no end matches. SAY takes
                            ' the array command's own index, which DJ_ArrayEnd later jumps back
                            ' to.
                            For ii = 1 To RetBool.Count - 1 '加载数组
                                If TypeOf RetBool(ii) Is DJ_Array Then
                                    Dim q As DJ_Array = DirectCast(RetBool(ii), DJ_Array)
                                    If ArrayEndList.Count > 0 Then
                                        For mi As Integer = 0 To ArrayEndList.Count - 1
                                            If ArrayEndList.Item(mi).Num = q.Num Then
                                                q.FAY = ArrayEndList.Item(mi).AYZ
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    q.SAY = ii
                                    '数组命令为0开始-1
                                    q.X_Count -= 1
                                    q.Y_Count -= 1
                                    q.Z_Count -= 1
                                    ' ArrayStartList is the only place the loop cases read and
                                    ' update these entries; the objects in RetBool are not
                                    ' consulted again.
                                    ArrayStartList.Add(q)
                                End If
                            Next
                        Case TypeOf RetBool(i) Is DJ_Move '移动
                            Dj_m = DirectCast(RetBool(i), DJ_Move)
                            ' Move only sets the position, plus whatever GetArrayOffsetX/Y return.
                            ' No overlay is drawn.
                            Lxy.X = Dj_m.X + GetArrayOffsetX()
                            Lxy.Y = Dj_m.Y + GetArrayOffsetY()
                        Case TypeOf RetBool(i) Is DJ_Start '下针
                            DJ_s = DirectCast(RetBool(i), DJ_Start)
                            ' Start is handled like Move: it sets the position and draws nothing.
                            Lxy.X = DJ_s.X + GetArrayOffsetX()
                            Lxy.Y = DJ_s.Y + GetArrayOffsetY()
                        Case TypeOf RetBool(i) Is DJ_End '结束
                            ' End turns the red state off, so segments after it draw white until
                            ' another DJ_Actuate.
                            bollGx = False
                        Case TypeOf RetBool(i) Is DJ_Line '直线
                            Dim mLine As New LineContour, mLineP As New LineContour
                            DJ_l = DirectCast(RetBool(i), DJ_Line)

                            ' The segment runs from the current position Lxy to the command's
                            ' target. Only the target gets the array offset, because Lxy already
                            ' includes the offset it had when it was set.
                            LPA1.X = (Lxy.X + jz.X) * 实际比例
                            LPA1.Y = (Lxy.Y + jz.Y) * 实际比例
                            LPA2.X = (DJ_l.X + GetArrayOffsetX() + jz.X) * 实际比例
                            LPA2.Y = (DJ_l.Y + GetArrayOffsetY() + jz.Y) * 实际比例

                            mLine.Start.X = LPA1.X
                            mLine.Start.Y = LPA1.Y
                            mLine.End.X = LPA2.X
                            mLine.End.Y = LPA2.Y

                            ' Colour follows the state last set by DJ_Actuate or a resetting
                            ' command.
                            If bollGx Then
                                mImageViewer1.Image.Overlays.Default.AddLine(mLine, Vision.Rgb32Value.RedColor)
                            Else
                                mImageViewer1.Image.Overlays.Default.AddLine(mLine, Vision.Rgb32Value.WhiteColor)
                            End If

                            '透明度计算
                            mLineP.Start.X = LPA1.X
                            mLineP.Start.Y = LPA1.Y
                            mLineP.End.X = LPA2.X
                            mLineP.End.Y = LPA2.Y

                            ' Moves the position to the line's end for the next command.
                            Lxy.X = DJ_l.X + GetArrayOffsetX()
                            Lxy.Y = DJ_l.Y + GetArrayOffsetY()
                        Case TypeOf RetBool(i) Is DJ_GroupLine '组线
                            Dim mLine As New LineContour, mLineP As New LineContour
                            DJ_Gl = DirectCast(RetBool(i), DJ_GroupLine)
                            ' A nonzero Extend_F adds a lead-in segment before START. Its sign
                            ' follows Extend_F, so a negative value shortens the reach instead of
                            ' lengthening it.
                            If Math.Abs(DJ_Gl.Extend_F) > 0.0 Then
                                LPtem.X = DJ_Gl.START_X - DJ_Gl.END_X
                                LPtem.Y = DJ_Gl.START_Y - DJ_Gl.END_Y
                                ' dimR1 is the START-END distance in program units, before
                                ' scaling.
                                dimR1 = Math.Sqrt(Math.Pow(LPtem.X, 2) + Math.Pow(LPtem.Y, 2))

                                If dimR1 > 0.0 Then '不是中心点
                                    An = Angle(LPtem, dimR1) '求点与X轴正方向夹角
                                    ' Folds Angle's result from 0..2π into -π..π, the range Cos
                                    ' and Sin below accept unchanged.
                                    If An > Math.PI Then An = An - 2 * Math.PI '象限1=0~180 象限2=181~360

                                    ' RAD becomes a vector of length |START-END| + Extend_F along
                                    ' An. CLng(x*1000)/1000 rounds each component to three
                                    ' decimals. Example: 12 * Cos(0.5) = 10.53099 becomes 10.531.
                                    dimR1 += DJ_Gl.Extend_F
                                    RAD.X = CLng(dimR1 * Math.Cos(An) * 1000) / 1000
                                    RAD.Y = CLng(dimR1 * Math.Sin(An) * 1000) / 1000
                                Else
                                    ' START and END coincide, so no direction exists. A zero RAD
                                    ' puts the lead-in start on END.
                                    RAD.X = 0.0
                                    RAD.Y = 0.0
                                End If

                                ' The lead-in start is END + RAD. Example: START (0,0), END (10,0)
                                ' and Extend_F 2 give a vector of length 12 from END.
                                LPA1.X = (DJ_Gl.END_X + GetArrayOffsetX() + RAD.X + jz.X) * 实际比例
                                LPA1.Y = (DJ_Gl.END_Y + GetArrayOffsetY() + RAD.Y + jz.Y) * 实际比例
                                LPA2.X = (DJ_Gl.START_X + GetArrayOffsetX() + jz.X) * 实际比例
                                LPA2.Y = (DJ_Gl.START_Y + GetArrayOffsetY() + jz.Y) * 实际比例

                                mLineP.Start.X = LPA1.X
                                mLineP.Start.Y = LPA1.Y
                                mLine.Start.X = LPA1.X
                                mLine.Start.Y = LPA1.Y
                                mLine.End.X = LPA2.X
                                mLine.End.Y = LPA2.Y
                                ' The lead-in is always drawn white, whatever the Value of the
                                ' group line.
                                mImageViewer1.Image.Overlays.Default.AddLine(mLine, Vision.Rgb32Value.WhiteColor)
                            Else
                                ' Without a lead-in, the group line starts at START itself.
                                LPA1.X = (DJ_Gl.START_X + GetArrayOffsetX() + jz.X) * 实际比例
                                LPA1.Y = (DJ_Gl.START_Y + GetArrayOffsetY() + jz.Y) * 实际比例

                                mLineP.Start.X = LPA1.X
                                mLineP.Start.Y = LPA1.Y
                            End If

                            ' A fresh LineContour is used for the main START-to-END segment,
                            ' because mLine may already hold the lead-in that was just added.
                            mLine = New LineContour
                            LPA1.X = (DJ_Gl.START_X + GetArrayOffsetX() + jz.X) * 实际比例
                            LPA1.Y = (DJ_Gl.START_Y + GetArrayOffsetY() + jz.Y) * 实际比例
                            LPA2.X = (DJ_Gl.END_X + GetArrayOffsetX() + jz.X) * 实际比例
                            LPA2.Y = (DJ_Gl.END_Y + GetArrayOffsetY() + jz.Y) * 实际比例

                            mLine.Start.X = LPA1.X
                            mLine.Start.Y = LPA1.Y
                            mLine.End.X = LPA2.X
                            mLine.End.Y = LPA2.Y

                            ' The main segment is red when the command's own Value is positive.
                            ' Unlike DJ_Line, it ignores bollGx.
                            If DJ_Gl.Value > 0.0 Then
                                mImageViewer1.Image.Overlays.Default.AddLine(mLine, Vision.Rgb32Value.RedColor)
                            Else
                                mImageViewer1.Image.Overlays.Default.AddLine(mLine, Vision.Rgb32Value.WhiteColor)
                            End If

                            ' A nonzero Extend_R adds a tail segment after END. It is computed
                            ' like the lead-in, but with the vector reversed and based at START.
                            If Math.Abs(DJ_Gl.Extend_R) > 0.0 Then
                                LPtem.X = DJ_Gl.END_X - DJ_Gl.START_X
                                LPtem.Y = DJ_Gl.END_Y - DJ_Gl.START_Y
                                dimR1 = Math.Sqrt(Math.Pow(LPtem.X, 2) + Math.Pow(LPtem.Y, 2))

                                If dimR1 > 0.0 Then
                                    An = Angle(LPtem, dimR1) '求点与X轴正方向夹角
                                    If An > Math.PI Then An = An - 2 * Math.PI '象限1=0~180 象限2=181~360

                                    ' Length becomes |END-START| + Extend_R, rounded to three
                                    ' decimals as in the lead-in.
                                    dimR1 += DJ_Gl.Extend_R
                                    RAD.X = CLng(dimR1 * Math.Cos(An) * 1000) / 1000
                                    RAD.Y = CLng(dimR1 * Math.Sin(An) * 1000) / 1000
                                Else
                                    RAD.X = 0.0
                                    RAD.Y = 0.0
                                End If

                                ' START + RAD lands Extend_R past END along the segment's
                                ' direction. The tail is drawn from there back to END in white.
                                LPA1.X = (DJ_Gl.START_X + GetArrayOffsetX() + RAD.X + jz.X) * 实际比例
                                LPA1.Y = (DJ_Gl.START_Y + GetArrayOffsetY() + RAD.Y + jz.Y) * 实际比例
                                LPA2.X = (DJ_Gl.END_X + GetArrayOffsetX() + jz.X) * 实际比例
                                LPA2.Y = (DJ_Gl.END_Y + GetArrayOffsetY() + jz.Y) * 实际比例

                                mLine = New LineContour
                                mLine.Start.X = LPA1.X
                                mLine.Start.Y = LPA1.Y
                                mLine.End.X = LPA2.X
                                mLine.End.Y = LPA2.Y
                                mLineP.End.X = LPA2.X
                                mLineP.End.Y = LPA2.Y
                                mImageViewer1.Image.Overlays.Default.AddLine(mLine, Vision.Rgb32Value.WhiteColor)

                                ' With a tail, the next command starts from the tail's far point
                                ' rather than from END.
                                Lxy.X = DJ_Gl.START_X + GetArrayOffsetX() + RAD.X
                                Lxy.Y = DJ_Gl.START_Y + GetArrayOffsetY() + RAD.Y
                            Else
                                mLineP.End.X = LPA2.X
                                mLineP.End.Y = LPA2.Y
                                ' Without a tail, the position ends at END.
                                Lxy.X = DJ_Gl.END_X + GetArrayOffsetX()
                                Lxy.Y = DJ_Gl.END_Y + GetArrayOffsetY()
                            End If

                            ' After a group line the state reverts to white, so a following Line,
                            ' Arc or Curve needs a new DJ_Actuate to draw red.
                            bollGx = False
                        Case TypeOf RetBool(i) Is DJ_Dot '点胶
                            Dim mDot As New OvalContour
                            DJ_d = DirectCast(RetBool(i), DJ_Dot)
                            ' A dot also resets the state, but its own colour comes from its Value
                            ' (red when positive).
                            bollGx = False
                            LPA1.X = (DJ_d.X + GetArrayOffsetX() + jz.X) * 实际比例
                            LPA1.Y = (DJ_d.Y + GetArrayOffsetY() + jz.Y) * 实际比例
                            mDot.Center.X = LPA1.X
                            mDot.Center.Y = LPA1.Y
                            ' Radius 5 is in image pixels and is not multiplied by 实际比例, so the
                            ' marker keeps its size at any scale.
                            mDot.Radius = 5
                            If DJ_d.Value > 0.0 Then
                                mImageViewer1.Image.Overlays.Default.AddOval(mDot, Vision.Rgb32Value.RedColor, Vision.Overlay.DrawingMode.Persistent)
                            Else
                                mImageViewer1.Image.Overlays.Default.AddOval(mDot, Vision.Rgb32Value.WhiteColor, Vision.Overlay.DrawingMode.Persistent)
                            End If
                            ' The position moves to the dot so that a following Line starts there.
                            Lxy.X = DJ_d.X + GetArrayOffsetX()
                            Lxy.Y = DJ_d.Y + GetArrayOffsetY()
                        Case TypeOf RetBool(i) Is DJ_Actuate '喷射移至当前状态
                            Dim Dj_Ac As DJ_Actuate = DirectCast(RetBool(i), DJ_Actuate)
                            ' Any nonzero Value turns the red state on; zero turns it off. Nothing
                            ' is drawn.
                            bollGx = (Dj_Ac.Value <> 0.0)
                        Case TypeOf RetBool(i) Is DJ_Arc_Pass '弧线(过径)
                            DJ_A_P = DirectCast(RetBool(i), DJ_Arc_Pass)
                            ' Three image-unit points go to Draw弧形: the current position, the
                            ' pass-through point and the end point, in that order. bollGx supplies
                            ' the colour flag.
                            LPA1.X = (Lxy.X + jz.X) * 实际比例
                            LPA1.Y = (Lxy.Y + jz.Y) * 实际比例
                            LPA2.X = (DJ_A_P.Pass_X + GetArrayOffsetX() + jz.X) * 实际比例
                            LPA2.Y = (DJ_A_P.Pass_Y + GetArrayOffsetY() + jz.Y) * 实际比例
                            LPA3.X = (DJ_A_P.End_X + GetArrayOffsetX() + jz.X) * 实际比例
                            LPA3.Y = (DJ_A_P.End_Y + GetArrayOffsetY() + jz.Y) * 实际比例
                            Draw弧形(mImageViewer1, LPA1, LPA2, LPA3, bollGx)
                            ' The position moves to the arc's end for the next command.
                            Lxy.X = DJ_A_P.End_X + GetArrayOffsetX()
                            Lxy.Y = DJ_A_P.End_Y + GetArrayOffsetY()
                        Case TypeOf RetBool(i) Is DJ_Arc_Cen '弧线(中心)
                            DJ_A_C = DirectCast(RetBool(i), DJ_Arc_Cen)
                            ' LPA1 is the start (current position), LPA2 the end and LPA3 the
                            ' centre, all in image units, so the radii and angles below are in
                            ' image units too.
                            LPA1.X = (Lxy.X + jz.X) * 实际比例
                            LPA1.Y = (Lxy.Y + jz.Y) * 实际比例
                            LPA2.X = (DJ_A_C.End_X + GetArrayOffsetX() + jz.X) * 实际比例
                            LPA2.Y = (DJ_A_C.End_Y + GetArrayOffsetY() + jz.Y) * 实际比例
                            LPA3.X = (DJ_A_C.Cen_X + GetArrayOffsetX() + jz.X) * 实际比例
                            LPA3.Y = (DJ_A_C.Cen_Y + GetArrayOffsetY() + jz.Y) * 实际比例

                            RAD.X = LPA1.X - LPA3.X
                            RAD.Y = LPA1.Y - LPA3.Y
                            ' dimR1 is the start radius about the centre. dimR2 (below) is the end
                            ' radius. They may differ, which turns the arc into a spiral.
                            dimR1 = Math.Sqrt(Math.Pow(RAD.X, 2) + Math.Pow(RAD.Y, 2))
                            If dimR1 > 0.0 Then
                                AY1 = Angle(RAD, dimR1)  '起点夹角
                                If AY1 > Math.PI Then AY1 = AY1 - 2 * Math.PI
                            End If

                            RAD.X = LPA2.X - LPA3.X
                            RAD.Y = LPA2.Y - LPA3.Y
                            dimR2 = Math.Sqrt(Math.Pow(RAD.X, 2) + Math.Pow(RAD.Y, 2))
                            If dimR2 > 0.0 Then
                                AY2 = Angle(RAD, dimR2) '终点夹角
                                If AY2 > Math.PI Then AY2 = AY2 - 2 * Math.PI
                            End If

                            Dim ArcCurve As New List(Of PointContour)
                            ' With Dir 0, the angle sweeps upward from AY1 to AY2, plus Circle
                            ' extra full turns, in 0.01-rad steps. Each point is sampled at the
                            ' centre plus the interpolated radius along AY.
                            If DJ_A_C.Dir = 0 Then
                                Select Case True
                                    Case AY2 > AY1
                                        ' When AY2 > AY1 the span is AY2 - AY1 + 2π*Circle.
                                        ' Example: AY1 0, AY2 π/2 and Circle 0 give samples 0,
                                        ' 0.01 … 1.57, which is 158 points.
                                        For AY = AY1 To AY2 + Math.PI * 2 * DJ_A_C.Circle Step 0.01
                                            ' The radius falls linearly from dimR1 at AY1 to dimR2
                                            ' at the end of the span, so equal radii give a plain
                                            ' circular arc.
                                            RAD.X = ((dimR1 - (dimR1 - dimR2) / (AY2 - AY1 + (Math.PI * 2 * DJ_A_C.Circle)) * (AY - AY1)) * Math.Cos(AY)) + LPA3.X
                                            RAD.Y = ((dimR1 - (dimR1 - dimR2) / (AY2 - AY1 + (Math.PI * 2 * DJ_A_C.Circle)) * (AY - AY1)) * Math.Sin(AY)) + LPA3.Y
                                            ArcCurve.Add(New Vision.PointContour(RAD.X, RAD.Y, Vision.PointContour.PointSymbolType.Point))
                                        Next
                                    Case AY2 <= AY1
                                        ' When AY2 <= AY1, 2π is added to the end so the sweep
                                        ' still runs upward. Example: AY1 3.0 and AY2 -3.0 give an
                                        ' end near 3.283, about 29 points.
                                        For AY = AY1 To (AY2 + Math.PI * 2) + Math.PI * 2 * DJ_A_C.Circle Step 0.01
                                            RAD.X = (dimR1 - (dimR1 - dimR2) / (AY2 + (Math.PI * 2) - AY1 + (Math.PI * 2 * DJ_A_C.Circle)) * (AY - AY1)) * Math.Cos(AY) + LPA3.X
                                            RAD.Y = (dimR1 - (dimR1 - dimR2) / (AY2 + (Math.PI * 2) - AY1 + (Math.PI * 2 * DJ_A_C.Circle)) * (AY - AY1)) * Math.Sin(AY) + LPA3.Y
                                            ArcCurve.Add(New Vision.PointContour(RAD.X, RAD.Y, Vision.PointContour.PointSymbolType.Point))
                                        Next
                                End Select
                                If bollGx Then
                                    ' The samples are joined with AddCurve, in the colour set by
                                    ' bollGx.
                                    mImageViewer1.Image.Overlays.Default.AddCurve(ArcCurve.ToArray, Vision.Rgb32Value.RedColor)
                                Else
                                    mImageViewer1.Image.Overlays.Default.AddCurve(ArcCurve.ToArray, Vision.Rgb32Value.WhiteColor)
                                End If
                                ' The point list is emptied after drawing so it does not grow
                                ' across commands.
                                ArcCurve.Clear()
                            Else
                                ' With any other Dir, the sweep runs upward from AY2 to AY1
                                ' instead, which traces the opposite way round from end back to
                                ' start.
                                Select Case True
                                    Case AY2 < AY1
                                        For AY = AY2 To AY1 + (Math.PI * 2 * DJ_A_C.Circle) Step 0.01
                                            ' At AY = AY2 the radius is dimR1 - (dimR1 - dimR2) =
                                            ' dimR2. At the end of the span it grows to dimR1, so
                                            ' the radii still match the end and start points.
                                            RAD.X = ((dimR1 + (dimR1 - dimR2) / (AY1 - AY2 + (Math.PI * 2 * DJ_A_C.Circle)) * (AY - AY2)) - (dimR1 - dimR2)) * Math.Cos(AY) + LPA3.X
                                            RAD.Y = ((dimR1 + (dimR1 - dimR2) / (AY1 - AY2 + (Math.PI * 2 * DJ_A_C.Circle)) * (AY - AY2)) - (dimR1 - dimR2)) * Math.Sin(AY) + LPA3.Y
                                            ArcCurve.Add(New Vision.PointContour(RAD.X, RAD.Y, Vision.PointContour.PointSymbolType.Point))
                                        Next
                                    Case AY2 >= AY1
                                        ' When AY2 >= AY1, 2π is added to AY1's side so the loop
                                        ' bound stays above its start.
                                        For AY = AY2 To AY1 + Math.PI * 2 + Math.PI * 2 * DJ_A_C.Circle Step 0.01
                                            RAD.X = (dimR1 + (dimR1 - dimR2) / (AY1 + (Math.PI * 2) - AY2 + (Math.PI * 2 * DJ_A_C.Circle)) * (AY - AY2) - (dimR1 - dimR2)) * Math.Cos(AY) + LPA3.X
                                            RAD.Y = (dimR1 + (dimR1 - dimR2) / (AY1 + (Math.PI * 2) - AY2 + (Math.PI * 2 * DJ_A_C.Circle)) * (AY - AY2) - (dimR1 - dimR2)) * Math.Sin(AY) + LPA3.Y
                                            ArcCurve.Add(New Vision.PointContour(RAD.X, RAD.Y, Vision.PointContour.PointSymbolType.Point))
                                        Next
                                End Select
                                If bollGx Then
                                    ' This direction is joined with AddPolyline, as straight
                                    ' pieces between the samples, rather than AddCurve.
                                    mImageViewer1.Image.Overlays.Default.AddPolyline(ArcCurve.ToArray, Vision.Rgb32Value.RedColor)
                                Else
                                    mImageViewer1.Image.Overlays.Default.AddPolyline(ArcCurve.ToArray, Vision.Rgb32Value.WhiteColor)
                                End If
                                ArcCurve.Clear()
                            End If
                            ' Whatever the direction, the position moves to the arc's programmed
                            ' end.
                            Lxy.X = DJ_A_C.End_X + GetArrayOffsetX()
                            Lxy.Y = DJ_A_C.End_Y + GetArrayOffsetY()
                        Case TypeOf RetBool(i) Is DJ_Curve '曲线
                            DJ_Curv = DirectCast(RetBool(i), DJ_Curve)
                            ' The first curve point of a run seeds the list with the current
                            ' position, so the curve starts where the previous command ended.
                            If TCurve.Count = 0 Then TCurve.Add(New PointContour((Lxy.X + jz.X) * 实际比例, (Lxy.Y + jz.Y) * 实际比例, Vision.PointContour.PointSymbolType.Point))
                            ' Each DJ_Curve adds one more control point. Nothing is drawn until
                            ' DJ_Curve_End.
                            TCurve.Add(New PointContour((DJ_Curv.X + GetArrayOffsetX() + jz.X) * 实际比例, (DJ_Curv.Y + GetArrayOffsetY() + jz.Y) * 实际比例, Vision.PointContour.PointSymbolType.Point))
                            Lxy.X = DJ_Curv.X + GetArrayOffsetX()
                            Lxy.Y = DJ_Curv.Y + GetArrayOffsetY()
                        Case TypeOf RetBool(i) Is DJ_Curve_End '曲线结束
                            DJ_Curv_E = DirectCast(RetBool(i), DJ_Curve_End)
                            ' A DJ_Curve_End with no preceding DJ_Curve still seeds from Lxy,
                            ' giving a two-point curve.
                            If TCurve.Count = 0 Then TCurve.Add(New PointContour((Lxy.X + jz.X) * 实际比例, (Lxy.Y + jz.Y) * 实际比例, Vision.PointContour.PointSymbolType.Point))
                            TCurve.Add(New PointContour((DJ_Curv_E.X + GetArrayOffsetX() + jz.X) * 实际比例, (DJ_Curv_E.Y + GetArrayOffsetY() + jz.Y) * 实际比例, Vision.PointContour.PointSymbolType.Point))

                            ' The whole collected run is drawn as a single curve, in the colour
                            ' that bollGx has at the end command.
                            If bollGx Then
                                mImageViewer1.Image.Overlays.Default.AddCurve(TCurve.ToArray, Vision.Rgb32Value.RedColor)
                            Else
                                mImageViewer1.Image.Overlays.Default.AddCurve(TCurve.ToArray, Vision.Rgb32Value.WhiteColor)
                            End If


                            ' Keeps a copy of the finished curve's points in TCurveP.
                            TCurveP.Clear()
                            For p As Integer = 0 To TCurve.Count - 1
                                TCurveP.Add(TCurve(p)) '透明度坐标
                            Next

                            ' Emptying TCurve lets the next DJ_Curve start a new run seeded from
                            ' the new position.
                            TCurve.Clear()
                            Lxy.X = DJ_Curv_E.X + GetArrayOffsetX()
                            Lxy.Y = DJ_Curv_E.Y + GetArrayOffsetY()
                        Case TypeOf RetBool(i) Is DJ_Annular '圆环
                            Dim mOval As New OvalContour
                            Dim mLine As New LineContour
                            DJ_A = DirectCast(RetBool(i), DJ_Annular)
                            bollGx = False
                            ' Every ring circle is centred on jz alone, scaled. The ring ignores
                            ' Lxy and array offsets.
                            mOval.Center.X = jz.X * 实际比例 '圆心点
                            mOval.Center.Y = jz.Y * 实际比例
                            ' Inner radius in green, programmed radius in white (next) and outer
                            ' radius in blue, each scaled by 实际比例.
                            mOval.Radius = DJ_A.InnerRadius * 实际比例
                            mImageViewer1.Image.Overlays.Default.AddOval(mOval, Vision.Rgb32Value.GreenColor)

                            mOval = New OvalContour
                            mOval.Center.X = jz.X * 实际比例 '圆心点
                            mOval.Center.Y = jz.Y * 实际比例
                            mOval.Radius = DJ_A.Radius * 实际比例
                            mImageViewer1.Image.Overlays.Default.AddOval(mOval, Vision.Rgb32Value.WhiteColor)

                            mOval = New OvalContour
                            mOval.Center.X = jz.X * 实际比例 '圆心点
                            mOval.Center.Y = jz.Y * 实际比例
                            mOval.Radius = DJ_A.OuterRadius * 实际比例
                            mImageViewer1.Image.Overlays.Default.AddOval(mOval, Vision.Rgb32Value.BlueColor)

                            mOval = New OvalContour
                            mOval.Center.X = jz.X * 实际比例 '圆心点
                            mOval.Center.Y = jz.Y * 实际比例
                            ' Fixed 5-pixel green marker at the ring centre.
                            mOval.Radius = 5
                            mImageViewer1.Image.Overlays.Default.AddOval(mOval, Vision.Rgb32Value.GreenColor, Vision.Overlay.DrawingMode.Persistent)

                            dimR1 = DJ_A.InnerRadius
                            If dimR1 > 0 Then
                                ' ImageAngle is in degrees. Dividing by 180/π converts it, so 90
                                ' gives π/2 and the inner marker sits InnerRadius straight along
                                ' +Y from the centre.
                                An = DJ_A.ImageAngle / (180 / Math.PI)
                                RAD.X = CLng(dimR1 * Math.Cos(An) * 1000) / 1000
                                RAD.Y = CLng(dimR1 * Math.Sin(An) * 1000) / 1000
                            Else
                                ' A non-positive radius puts the marker on the centre.
                                RAD.X = 0.0
                                RAD.Y = 0.0
                            End If
                            LPA1.X = (RAD.X + jz.X) * 实际比例
                            LPA1.Y = (RAD.Y + jz.Y) * 实际比例
                            mOval = New OvalContour
                            mOval.Center.X = LPA1.X '圆心点
                            mOval.Center.Y = LPA1.Y
                            mOval.Radius = 5
                            ' Yellow 5-pixel marker on the inner radius.
                            mImageViewer1.Image.Overlays.Default.AddOval(mOval, Vision.Rgb32Value.YellowColor, Vision.Overlay.DrawingMode.Persistent)

                            dimR1 = DJ_A.OuterRadius
                            If dimR1 > 0 Then
                                ' Same angle again, now on the outer radius for the blue marker.
                                An = DJ_A.ImageAngle / (180 / Math.PI)
                                RAD.X = CLng(dimR1 * Math.Cos(An) * 1000) / 1000
                                RAD.Y = CLng(dimR1 * Math.Sin(An) * 1000) / 1000
                            Else
                                RAD.X = 0.0
                                RAD.Y = 0.0
                            End If
                            LPA1.X = (RAD.X + jz.X) * 实际比例
                            LPA1.Y = (RAD.Y + jz.Y) * 实际比例
                            mOval = New OvalContour
                            mOval.Center.X = LPA1.X '圆心点
                            mOval.Center.Y = LPA1.Y
                            mOval.Radius = 5
                            mImageViewer1.Image.Overlays.Default.AddOval(mOval, Vision.Rgb32Value.BlueColor, Vision.Overlay.DrawingMode.Persistent)

                            ' A blue line joins the outer marker (still in LPA1) to the centre,
                            ' showing the ImageAngle direction.
                            LPA2.X = (jz.X * 实际比例)
                            LPA2.Y = (jz.Y * 实际比例)
                            mLine.Start.X = LPA1.X
                            mLine.Start.Y = LPA1.Y
                            mLine.End.X = LPA2.X
                            mLine.End.Y = LPA2.Y
                            mImageViewer1.Image.Overlays.Default.AddLine(mLine, Vision.Rgb32Value.BlueColor)

                            dimR1 = DJ_A.OuterRadius / 2
                            If dimR1 > 0 Then
                                An = DJ_A.ImageAngle / (180 / Math.PI)
                                RAD.X = CLng(dimR1 * Math.Cos(An) * 1000) / 1000
                                RAD.Y = CLng(dimR1 * Math.Sin(An) * 1000) / 1000
                            Else
                                RAD.X = 0.0
                                RAD.Y = 0.0
                            End If
                            Select Case DJ_A.Type
                                Case Annular_Type.点
                                    ' Count points spaced 2π/Count apart, starting at OffsetAngle
                                    ' degrees. Example: Count 4 and OffsetAngle 45 give 45°, 135°,
                                    ' 225° and 315°; at Radius 10 the first point is (7.071,
                                    ' 7.071) before jz and scaling. A Count of 0 draws nothing.
                                    For A As Integer = 0 To DJ_A.Count - 1
                                        LPA1.X = ((DJ_A.Radius * Math.Cos(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI))) + jz.X) * 实际比例
                                        LPA1.Y = ((DJ_A.Radius * Math.Sin(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI))) + jz.Y) * 实际比例
                                        mOval = New OvalContour
                                        mOval.Center.X = LPA1.X '圆心点
                                        mOval.Center.Y = LPA1.Y
                                        mOval.Radius = 5
                                        ' Each dot is red when the ring's Value is positive,
                                        ' otherwise white. bollGx has no effect here.
                                        If DJ_A.Value > 0 Then
                                            mImageViewer1.Image.Overlays.Default.AddOval(mOval, Vision.Rgb32Value.RedColor, Vision.Overlay.DrawingMode.Persistent)
                                        Else
                                            mImageViewer1.Image.Overlays.Default.AddOval(mOval, Vision.Rgb32Value.WhiteColor, Vision.Overlay.DrawingMode.Persistent)
                                        End If
                                        If A = DJ_A.Count - 1 Then
                                            ' The last dot sets Lxy as a position relative to the
                                            ' ring centre, with no jz or array offset added.
                                            Lxy.X = (DJ_A.Radius * Math.Cos(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI)))
                                            Lxy.Y = (DJ_A.Radius * Math.Sin(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI)))
                                        End If
                                    Next
                                Case Annular_Type.圆弧
                                    ' Each arc spans Angle degrees on either side of its division
                                    ' point and passes through that point.
                                    For A As Integer = 0 To DJ_A.Count - 1
                                        ' Draw弧形 receives the three points as start, division
                                        ' point and end, with Value > 0 as the colour flag.
                                        LPA1.X = ((DJ_A.Radius * Math.Cos(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI) - DJ_A.Angle / (180 / Math.PI))) + jz.X) * 实际比例
                                        LPA1.Y = ((DJ_A.Radius * Math.Sin(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI) - DJ_A.Angle / (180 / Math.PI))) + jz.Y) * 实际比例
                                        LPA2.X = ((DJ_A.Radius * Math.Cos(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI))) + jz.X) * 实际比例
                                        LPA2.Y = ((DJ_A.Radius * Math.Sin(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI))) + jz.Y) * 实际比例
                                        LPA3.X = ((DJ_A.Radius * Math.Cos(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI) + DJ_A.Angle / (180 / Math.PI))) + jz.X) * 实际比例
                                        LPA3.Y = ((DJ_A.Radius * Math.Sin(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI) + DJ_A.Angle / (180 / Math.PI))) + jz.Y) * 实际比例
                                        Draw弧形(mImageViewer1, LPA1, LPA2, LPA3, DJ_A.Value > 0)
                                        If A = DJ_A.Count - 1 Then
                                            ' The position ends at the far end of the last arc,
                                            ' relative to the ring centre.
                                            Lxy.X = (DJ_A.Radius * Math.Cos(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI) + DJ_A.Angle / (180 / Math.PI)))
                                            Lxy.Y = (DJ_A.Radius * Math.Sin(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI) + DJ_A.Angle / (180 / Math.PI)))
                                        End If
                                    Next
                                Case Annular_Type.直线
                                    For A As Integer = 0 To DJ_A.Count - 1
                                        ' Each chord joins the points Angle degrees on either side
                                        ' of the division point.
                                        LPA1.X = ((DJ_A.Radius * Math.Cos(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI) - DJ_A.Angle / (180 / Math.PI))) + jz.X) * 实际比例
                                        LPA1.Y = ((DJ_A.Radius * Math.Sin(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI) - DJ_A.Angle / (180 / Math.PI))) + jz.Y) * 实际比例
                                        ' Line colour follows the ring's Value, the same as for
                                        ' the dots and arcs.
                                        LPA2.X = ((DJ_A.Radius * Math.Cos(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI) + DJ_A.Angle / (180 / Math.PI))) + jz.X) * 实际比例
                                        LPA2.Y = ((DJ_A.Radius * Math.Sin(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI) + DJ_A.Angle / (180 / Math.PI))) + jz.Y) * 实际比例
                                        mLine = New LineContour
                                        mLine.Start.X = LPA1.X
                                        mLine.Start.Y = LPA1.Y
                                        mLine.End.X = LPA2.X
                                        mLine.End.Y = LPA2.Y
                                        If DJ_A.Value > 0 Then
                                            mImageViewer1.Image.Overlays.Default.AddLine(mLine, Vision.Rgb32Value.RedColor)
                                        Else
                                            mImageViewer1.Image.Overlays.Default.AddLine(mLine, Vision.Rgb32Value.WhiteColor)
                                        End If
                                        If A = DJ_A.Count - 1 Then
                                            ' The position ends at the chord's far point on the
                                            ' last division.
                                            Lxy.X = (DJ_A.Radius * Math.Cos(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI) + DJ_A.Angle / (180 / Math.PI)))
                                            Lxy.Y = (DJ_A.Radius * Math.Sin(Math.PI * 2 / DJ_A.Count * A + DJ_A.OffsetAngle / (180 / Math.PI) + DJ_A.Angle / (180 / Math.PI)))
                                        End If
                                    Next
                            End Select
                        Case TypeOf RetBool(i) Is DJ_Vision '视觉
                            Dim ttDJ_V As New PointContour
                            tDJ_V = DirectCast(RetBool(i), DJ_Vision)
                            ' Vision points are marked with a white point symbol at the
                            ' offset-and-scaled position. Lxy does not move.
                            ttDJ_V.X = (tDJ_V.X + GetArrayOffsetX() + jz.X) * 实际比例
                            ttDJ_V.Y = (tDJ_V.Y + GetArrayOffsetY() + jz.Y) * 实际比例
                            mImageViewer1.Image.Overlays.Default.AddPoint(ttDJ_V, Vision.Rgb32Value.WhiteColor, Vision.PointContour.PointSymbolType.Point)
                        Case TypeOf RetBool(i) Is DJ_AOI 'AOI图形
                            Dim ttDJ_V As New PointContour
                            tDJ_AOI = DirectCast(RetBool(i), DJ_AOI)
                            ' AOI commands are marked the same way and do not change the position.
                            ttDJ_V.X = (tDJ_AOI.X + GetArrayOffsetX() + jz.X) * 实际比例
                            ttDJ_V.Y = (tDJ_AOI.Y + GetArrayOffsetY() + jz.Y) * 实际比例
                            mImageViewer1.Image.Overlays.Default.AddPoint(ttDJ_V, Vision.Rgb32Value.WhiteColor, Vision.PointContour.PointSymbolType.Point)
                        Case TypeOf RetBool(i) Is DJ_Altimetry '测高
                            Dim ttDJ_V As New PointContour
                            DJ_Mh = DirectCast(RetBool(i), DJ_Altimetry)
                            ' Altimetry commands are marked the same way and do not change the
                            ' position.
                            ttDJ_V.X = (DJ_Mh.X + GetArrayOffsetX() + jz.X) * 实际比例
                            ttDJ_V.Y = (DJ_Mh.Y + GetArrayOffsetY() + jz.Y) * 实际比例
                            mImageViewer1.Image.Overlays.Default.AddPoint(ttDJ_V, Vision.Rgb32Value.WhiteColor, Vision.PointContour.PointSymbolType.Point)
                        Case TypeOf RetBool(i) Is DJ_Array '数组
                            ' Each pass over an array command finds the matching entry by Num and
                            ' recomputes its offset Xy from the current counters. No drawing
                            ' happens here.
                            Dim q As DJ_Array = DirectCast(RetBool(i), DJ_Array)
                            For vi As Integer = 0 To ArrayStartList.Count - 1
                                If ArrayStartList.Item(vi).Num = q.Num Then
                                    q = ArrayStartList.Item(vi)
                                    ' Counters that are all zero, on first entry or after a
                                    ' finished run, are loaded from the presets.
                                    If (q.Xi = 0) AndAlso (q.Yi = 0) AndAlso (q.Zi = 0) Then
                                        q.Xi = q.X_Preset
                                        q.Yi = q.Y_Preset
                                        q.Zi = q.Z_Preset
                                    End If
                                    Select Case q.Mode
                                        Case 0 '先X
                                            ' With Mode 0 (X first), odd Y rows run X backwards,
                                            ' giving a serpentine path. Example: X_Count 2 and
                                            ' X_Offset 5 give X 0, 5, 10 on even rows and 10, 5, 0
                                            ' on odd rows.
                                            If q.Yi Mod 2 = 0 Then
                                                q.Xy.X = (q.X_Offset * q.Xi) '偏移量*循环的次数
                                            Else
                                                q.Xy.X = (q.X_Offset * (q.X_Count - q.Xi)) '偏移量*循环的次数
                                            End If
                                            q.Xy.Y = (q.Y_Offset * q.Yi) '偏移量*循环的次数
                                            q.Xy.Z = (q.Z_Offset * q.Zi) '偏移量*循环的次数
                                        Case 1 '先Y
                                            ' Mode 1 mirrors this: Y runs backwards on odd X
                                            ' columns.
                                            If q.Xi Mod 2 = 0 Then
                                                q.Xy.Y = (q.Y_Offset * q.Yi) '偏移量*循环的次数
                                            Else
                                                q.Xy.Y = (q.Y_Offset * (q.Y_Count - q.Yi)) '偏移量*循环的次数
                                            End If
                                            q.Xy.X = (q.X_Offset * q.Xi) '偏移量*循环的次数
                                            q.Xy.Z = (q.Z_Offset * q.Zi) '偏移量*循环的次数
                                    End Select
                                    ' Writes the updated entry back into ArrayStartList at the
                                    ' same index, so later lookups read the new Xy.
                                    ArrayStartList(vi) = q
                                    Exit For
                                End If
                            Next
                        Case TypeOf RetBool(i) Is DJ_ArrayEnd '数组结束点
                            ' The end marker advances the matching array's counters like an
                            ' odometer. While positions remain, it jumps back to repeat the block.
                            Dim q As DJ_ArrayEnd = DirectCast(RetBool(i), DJ_ArrayEnd)
                            For vi As Integer = 0 To ArrayStartList.Count - 1
                                If ArrayStartList.Item(vi).Num = q.Num Then
                                    Dim Tq As DJ_Array
                                    Tq = ArrayStartList.Item(vi)
                                    Select Case Tq.Mode
                                        Case 0 '先X
                                            If Tq.Xi < Tq.X_Count Then
                                                ' Setting i to SAY - 1 makes the For's Next land on
                                                ' SAY, so the DJ_Array command runs again with the
                                                ' advanced counter.
                                                Tq.Xi += 1
                                                i = Tq.SAY - 1
                                            Else
                                                Tq.Xi = 0
                                                ' When X rolls over, Y advances. Example: X_Count 2
                                                ' and Y_Count 1 repeat the block 6 times, (0,0)
                                                ' (1,0) (2,0) (0,1) (1,1) (2,1).
                                                If Tq.Yi < Tq.Y_Count Then
                                                    Tq.Yi += 1
                                                    i = Tq.SAY - 1
                                                Else
                                                    Tq.Yi = 0
                                                    If Tq.Zi < Tq.Z_Count Then
                                                        Tq.Zi += 1
                                                        i = Tq.SAY - 1
                                                    Else
                                                        ' All counters are exhausted. Counters and offsets
                                                        ' go back to zero and the loop continues past the
                                                        ' end marker, so commands after the block draw
                                                        ' unshifted.
                                                        Tq.Zi = 0
                                                        Tq.Xy.X = 0
                                                        Tq.Xy.Y = 0
                                                        Tq.Xy.Z = 0
                                                    End If
                                                End If
                                            End If
                                        Case 1 '先Y
                                            ' Mode 1 advances Y fastest, then X, then Z, jumping
                                            ' back the same way.
                                            If Tq.Yi < Tq.Y_Count Then
                                                Tq.Yi += 1
                                                i = Tq.SAY - 1
                                            Else
                                                Tq.Yi = 0
                                                If Tq.Xi < Tq.X_Count Then
                                                    Tq.Xi += 1
                                                    i = Tq.SAY - 1
                                                Else
                                                    Tq.Xi = 0
                                                    If Tq.Zi < Tq.Z_Count Then
                                                        Tq.Zi += 1
                                                        i = Tq.SAY - 1
                                                    Else
                                                        Tq.Zi = 0
                                                        Tq.Xy.X = 0
                                                        Tq.Xy.Y = 0
                                                        Tq.Xy.Z = 0
                                                    End If
                                                End If
                                            End If
                                    End Select

                                    ' Stores the advanced counters, which the next pass over the
                                    ' DJ_Array command reads.
                                    ArrayStartList(vi) = Tq
                                    Exit For
                                End If
                            Next
                    End Select
                Next
            Else
                ' When the library fails to load, the message that DJ_GM put in StrMsg is shown
                ' instead of drawing commands.
                Status.Text = StrMsg

            End If
        Catch ex As Exception
            ' Any exception stops the preview and shows the exception's full text. Overlays drawn
            ' up to that point stay on the image.
            MsgBox(ex.ToString)
        Finally
            ' Clearing in Finally runs on success, failure and exception alike, so the next call
            ' starts with empty array lists.
            ArrayStartList.Clear()
            ArrayEndList.Clear()
        End Try

    End Sub


End Class
End Namespace
