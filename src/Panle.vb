' Exposes a panel's geometry and feature layout, which live as words in the PLC DT buffer starting
' at DTSaveAddr, and draws that geometry onto a bitmap. Values are converted between stored
' integers and doubles by a factor of 1000. The shared properties read and write PlcController.DT
' directly, so every access goes to the same shared buffer with no local copy; sizes, margins and
' coordinates use two-word slots, and counts and modes use single words. Draw_MK paints the panel
' body colored by PanelState, then four margin strips over its edges, then IC and FPC rectangles
' on top. One overload reads the live properties, and the other decodes the same layout from a
' caller-supplied word list indexed from DTSaveAddr.
Namespace PLCAP
''' <summary>
''' Layout relative to DTSaveAddr: width, length and the three thicknesses are at +0 to +8, the two
''' marks at +10 to +16, and the ITO margins at +20 to +26. Then come blocks at +100 (IC), +200
''' (FPC) and +300 (AG); each starts with a count word and a mode word, followed by entries spaced 8
''' words apart from +2.
''' </summary>
Public Class Panle
#Region "基本数据_长宽 1.主要用于记录产品的长宽,2.主要用于中间过程判断(实时写入如扫苗区就是有,贴附区就是无)"
    'DT参数字
    Public Const DTSaveAddr As Integer = 60000
    Public Const HRSaveAddr As Integer = 0

    '产品长宽(根据DT_PanelWidth读取.如果小于等于0则当数据无效)
    Public Shared Property Width As Double
        Get
            ' Reading has a side effect. A stored value at or below zero is overwritten with 1000
            ' before returning, so the getter never returns less than 1.0. Example: raw 0 is
            ' rewritten as 1000 and 1.0 is returned, while raw 25400 returns 25.4.
            If PlcController.DT(Panle.DTSaveAddr).L / 1000 <= 0 Then PlcController.DT(Panle.DTSaveAddr).L = 1000
            Return PlcController.DT(Panle.DTSaveAddr).L / 1000
        End Get
        Set(value As Double)
            ' The setter stores value*1000 without checking the sign, so a negative width is
            ' written as given and then replaced by 1000 on the next read.
            PlcController.DT(Panle.DTSaveAddr).L = value * 1000
        End Set
    End Property
    ''' <summary>
    ''' Length at +2 follows the same rule as Width: a nonpositive stored value is replaced by 1000
    ''' on read, so the getter returns 1.0 instead of zero or a negative number.
    ''' </summary>
    Public Shared Property Length As Double
        Get
            If PlcController.DT(DTSaveAddr + 2).L / 1000 <= 0 Then PlcController.DT(DTSaveAddr + 2).L = 1000
            Return PlcController.DT(DTSaveAddr + 2).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 2).L = value * 1000
        End Set
    End Property

    ''' <summary>
    ''' Thickness at +4, UpThickness at +6 and DownThickness at +8 clamp only negatives. A stored -3
    ''' is rewritten as 0 and 0.0 is returned, while 0 itself is kept as valid.
    ''' </summary>
    Public Shared Property Thickness As Double
        Get
            If PlcController.DT(DTSaveAddr + 4).L / 1000 < 0 Then PlcController.DT(DTSaveAddr + 4).L = 0
            Return PlcController.DT(DTSaveAddr + 4).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 4).L = value * 1000
        End Set
    End Property
    Public Shared Property UpThickness As Double
        Get
            If PlcController.DT(DTSaveAddr + 6).L / 1000 < 0 Then PlcController.DT(DTSaveAddr + 6).L = 0
            Return PlcController.DT(DTSaveAddr + 6).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 6).L = value * 1000
        End Set
    End Property
    Public Shared Property DownThickness As Double
        Get
            If PlcController.DT(DTSaveAddr + 8).L / 1000 < 0 Then PlcController.DT(DTSaveAddr + 8).L = 0
            Return PlcController.DT(DTSaveAddr + 8).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 8).L = value * 1000
        End Set
    End Property

    ''' <summary>
    ''' The mark coordinates at +10 through +16 pass through without validation, so negative and
    ''' zero values come back as stored, divided by 1000.
    ''' </summary>
    Public Shared Property Mark_X1 As Double
        Get
            Return PlcController.DT(DTSaveAddr + 10).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 10).L = value * 1000
        End Set
    End Property

    Public Shared Property Mark_Y1 As Double
        Get
            Return PlcController.DT(DTSaveAddr + 12).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 12).L = value * 1000
        End Set
    End Property

    Public Shared Property Mark_X2 As Double
        Get
            Return PlcController.DT(DTSaveAddr + 14).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 14).L = value * 1000
        End Set
    End Property

    Public Shared Property Mark_Y2 As Double
        Get
            Return PlcController.DT(DTSaveAddr + 16).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 16).L = value * 1000
        End Set
    End Property

    ''' <summary>
    ''' The ITO setters convert value*1000 with CUShort, so the value must lie between 0 and 65.535
    ''' to fit an unsigned 16-bit number; anything outside that range raises OverflowException.
    ''' Fractional thousandths are rounded half to even. The getters return raw/1000 with no clamp,
    ''' and these four margins drive the blue strips in Draw_MK.
    ''' </summary>
    Public Shared Property ITO_U As Double
        Get
            Return PlcController.DT(DTSaveAddr + 20).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 20).L = CUShort(value * 1000)
        End Set
    End Property

    Public Shared Property ITO_D As Double
        Get
            Return PlcController.DT(DTSaveAddr + 22).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 22).L = CUShort(value * 1000)
        End Set
    End Property

    Public Shared Property ITO_L As Double
        Get
            Return PlcController.DT(DTSaveAddr + 24).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 24).L = CUShort(value * 1000)
        End Set
    End Property

    Public Shared Property ITO_R As Double
        Get
            Return PlcController.DT(DTSaveAddr + 26).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 26).L = CUShort(value * 1000)
        End Set
    End Property

    ''' <summary>
    ''' IC_Count is a single word at +100, read as unsigned through .U; Draw_MK draws this many IC
    ''' entries.
    ''' </summary>
    Public Shared Property IC_Count As UShort
        Get
            Return PlcController.DT(DTSaveAddr + 100).U
        End Get
        Set(value As UShort)
            PlcController.DT(DTSaveAddr + 100).U = value
        End Set
    End Property

    Public Shared Property IC_Mode As ICFPC_ModeType
        Get
            ' The raw word converts to the enum without a range check, so a word holding a number
            ' outside ICFPC_ModeType is still returned.
            Return PlcController.DT(DTSaveAddr + 101).U
        End Get
        Set(value As ICFPC_ModeType)
            PlcController.DT(DTSaveAddr + 101).U = value
        End Set
    End Property

    ''' <summary>
    ''' Entry Num occupies 8 words starting at +102+Num*8: X at +0, Y at +2, width at +4 and height
    ''' at +6 within the entry. Example: Num 3 puts X at 60000+102+24 = 60126. Entry 11 ends at
    ''' +197, while entry 12 would place its Y at +200, the FPC_Count word.
    ''' </summary>
    Public Shared Property IC_X(Num As UShort) As Double
        Get
            Return PlcController.DT(DTSaveAddr + 102 + Num * 8).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 102 + Num * 8).L = value * 1000
        End Set
    End Property

    Public Shared Property IC_Y(Num As UShort) As Double
        Get
            Return PlcController.DT(DTSaveAddr + 104 + Num * 8).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 104 + Num * 8).L = value * 1000
        End Set
    End Property

    Public Shared Property IC_Width(Num As UShort) As Double
        Get
            Return PlcController.DT(DTSaveAddr + 106 + Num * 8).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 106 + Num * 8).L = value * 1000
        End Set
    End Property

    Public Shared Property IC_Height(Num As UShort) As Double
        Get
            Return PlcController.DT(DTSaveAddr + 108 + Num * 8).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 108 + Num * 8).L = value * 1000
        End Set
    End Property

    ''' <summary>
    ''' The FPC block mirrors the IC block 100 words later: count at +200, mode at +201, and 8-word
    ''' entries at +202+Num*8 holding X, Y, width and length.
    ''' </summary>
    Public Shared Property FPC_Count As UShort
        Get
            Return PlcController.DT(DTSaveAddr + 200).U
        End Get
        Set(value As UShort)
            PlcController.DT(DTSaveAddr + 200).U = value
        End Set
    End Property

    Public Shared Property FPC_Mode As ICFPC_ModeType
        Get
            Return PlcController.DT(DTSaveAddr + 201).U
        End Get
        Set(value As ICFPC_ModeType)
            PlcController.DT(DTSaveAddr + 201).U = value
        End Set
    End Property

    Public Shared Property FPC_X(Num As UShort) As Double
        Get
            Return PlcController.DT(DTSaveAddr + 202 + Num * 8).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 202 + Num * 8).L = value * 1000
        End Set
    End Property

    Public Shared Property FPC_Y(Num As UShort) As Double
        Get
            Return PlcController.DT(DTSaveAddr + 204 + Num * 8).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 204 + Num * 8).L = value * 1000
        End Set
    End Property

    Public Shared Property FPC_Width(Num As UShort) As Double
        Get
            Return PlcController.DT(DTSaveAddr + 206 + Num * 8).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 206 + Num * 8).L = value * 1000
        End Set
    End Property

    ''' <summary>
    ''' Draw_MK treats FPC_Y as the bottom edge and extends the rectangle FPC_Length upward from it,
    ''' so this value is also a vertical offset.
    ''' </summary>
    Public Shared Property FPC_Length(Num As UShort) As Double
        Get
            Return PlcController.DT(DTSaveAddr + 208 + Num * 8).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 208 + Num * 8).L = value * 1000
        End Set
    End Property

    ''' <summary>
    ''' The AG block at +300 holds a count, a mode as AG_ModeType, and per-entry X and Y at
    ''' +302+Num*8 and +304+Num*8, using the same 8-word stride. Draw_MK does not read this block.
    ''' </summary>
    Public Shared Property AG_Count As UShort
        Get
            Return PlcController.DT(DTSaveAddr + 300).U
        End Get
        Set(value As UShort)
            PlcController.DT(DTSaveAddr + 300).U = value
        End Set
    End Property

    Public Shared Property AG_Mode As AG_ModeType
        Get
            Return PlcController.DT(DTSaveAddr + 301).U
        End Get
        Set(value As AG_ModeType)
            PlcController.DT(DTSaveAddr + 301).U = value
        End Set
    End Property

    Public Shared Property AG_X(Num As UShort) As Double
        Get
            Return PlcController.DT(DTSaveAddr + 302 + Num * 8).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 302 + Num * 8).L = value * 1000
        End Set
    End Property

    Public Shared Property AG_Y(Num As UShort) As Double
        Get
            Return PlcController.DT(DTSaveAddr + 304 + Num * 8).L / 1000
        End Get
        Set(value As Double)
            PlcController.DT(DTSaveAddr + 304 + Num * 8).L = value * 1000
        End Set
    End Property

    ''' <summary>
    ''' Draws from live values, so every Width, Length or IC_X access inside reads the PLC buffer,
    ''' and Width and Length may rewrite it. IC and FPC coordinates are offset from Pos plus CenPos,
    ''' and everything is multiplied by scale to get pixels. The bitmap is drawn on in place, and a
    ''' fresh Graphics is created and disposed for each rectangle.
    ''' </summary>
    Public Shared Sub Draw_MK(scale As Double, Pos As PointF, CenPos As XYPosition, ByRef Bitmap As Bitmap, Optional State As PanelState = PanelState.有)

        ' State 无 draws nothing at all, not even margins or features.
        If State = PanelState.无 Then
            Return
        End If

        ' Rectangle holds Integer fields, so each scaled Double is rounded when assigned; for
        ' example, 12.6 pixels becomes 13.
        Dim _Rectangle As New Rectangle



        Dim gPoint As New PointF

        ' Example: scale 2, Pos (10,5), Width 50 and Length 30 give a body rectangle at (20,10)
        ' sized 100 by 60 pixels.
        _Rectangle.X = Pos.X * scale
        _Rectangle.Y = Pos.Y * scale
        _Rectangle.Width = Width * scale
        _Rectangle.Height = Length * scale
        ' Only the listed states fill the body. Any other PanelState value leaves the body
        ' unpainted, but the margin strips and features below are still drawn.
        Select Case State


            Case PanelState.有
                Using sb As New SolidBrush(Color.Black)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using

                End Using
            ' The four detection-finished states share royal blue, and the six completion states
            ' in the next case share powder blue.
            Case PanelState.检测完成, PanelState.背胶检测完成, PanelState.银胶检测完成, PanelState.正胶检测完成
                Using sb As New SolidBrush(Color.RoyalBlue)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using

                End Using
            Case PanelState.背胶完成, PanelState.背胶固化完成, PanelState.银胶完成, PanelState.银胶固化完成, PanelState.正胶完成, PanelState.正胶固化完成
                Using sb As New SolidBrush(Color.PowderBlue)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using

                End Using
            Case PanelState.NG
                Using sb As New SolidBrush(Color.Red)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using
                End Using
            Case PanelState.OK
                Using sb As New SolidBrush(Color.Orange)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using
                End Using
        End Select
        ' The margin strips are drawn after the body so they overlay its edges. The 1-pixel
        ' minimum applies only when the margin is positive: a margin of 0 leaves a zero-height
        ' rectangle, and FillRectangle paints nothing for it.
        _Rectangle.X = Pos.X * scale
        _Rectangle.Y = Pos.Y * scale
        _Rectangle.Width = Width * scale
        _Rectangle.Height = ITO_U * scale
        ' Example: ITO_U 0.2 at scale 2 gives 0.4, which rounds to 0 and is then raised to 1, so a
        ' thin margin stays visible.
        If _Rectangle.Width < 1 And ITO_U > 0 Then
            _Rectangle.Width = 1
        End If
        If _Rectangle.Height < 1 And ITO_U > 0 Then
            _Rectangle.Height = 1
        End If

        Using sb As New SolidBrush(Color.Blue)

            Using graphic As Graphics = Graphics.FromImage(Bitmap)
                graphic.FillRectangle(sb, _Rectangle)
            End Using
        End Using

        _Rectangle.X = Pos.X * scale
        _Rectangle.Y = Pos.Y * scale
        _Rectangle.Width = ITO_L * scale
        _Rectangle.Height = Length * scale
        If _Rectangle.Width < 1 And ITO_L > 0 Then
            _Rectangle.Width = 1
        End If
        If _Rectangle.Height < 1 And ITO_L > 0 Then
            _Rectangle.Height = 1
        End If
        Using sb As New SolidBrush(Color.Blue)

            Using graphic As Graphics = Graphics.FromImage(Bitmap)
                graphic.FillRectangle(sb, _Rectangle)
            End Using
        End Using

        _Rectangle.X = Pos.X * scale
        ' The bottom strip is anchored to the lower edge. With Pos.Y 5, Length 30, ITO_D 3 and
        ' scale 2, Y = (5+30-3)*2 = 64 and the height is 6, so it ends at 70, the body's bottom.
        _Rectangle.Y = (Pos.Y + Length - ITO_D) * scale
        _Rectangle.Width = Width * scale
        _Rectangle.Height = ITO_D * scale
        If _Rectangle.Width < 1 And ITO_D > 0 Then
            _Rectangle.Width = 1
        End If
        If _Rectangle.Height < 1 And ITO_D > 0 Then
            _Rectangle.Height = 1
        End If
        Using sb As New SolidBrush(Color.Blue)

            Using graphic As Graphics = Graphics.FromImage(Bitmap)
                graphic.FillRectangle(sb, _Rectangle)
            End Using
        End Using

        ' The right strip mirrors this horizontally, starting ITO_R before the body's right edge.
        _Rectangle.X = (Pos.X + Width - ITO_R) * scale
        _Rectangle.Y = Pos.Y * scale
        _Rectangle.Width = ITO_R * scale
        _Rectangle.Height = Length * scale
        If _Rectangle.Width < 1 And ITO_R > 0 Then
            _Rectangle.Width = 1
        End If
        If _Rectangle.Height < 1 And ITO_R > 0 Then
            _Rectangle.Height = 1
        End If
        Using sb As New SolidBrush(Color.Blue)

            Using graphic As Graphics = Graphics.FromImage(Bitmap)
                graphic.FillRectangle(sb, _Rectangle)
            End Using
        End Using


        ' IC and FPC coordinates are offsets from Pos plus CenPos, not from the body's top-left
        ' alone.
        gPoint.X = Pos.X + CenPos.X
        gPoint.Y = Pos.Y + CenPos.Y
        ' With IC_Count 0, no IC rectangles are drawn. Each iteration re-reads entry i from the
        ' PLC buffer.
        If IC_Count > 0 Then

            For i = 0 To IC_Count - 1
                _Rectangle.X = (gPoint.X + IC_X(i)) * scale
                _Rectangle.Y = (gPoint.Y + IC_Y(i)) * scale
                _Rectangle.Width = IC_Width(i) * scale
                _Rectangle.Height = IC_Height(i) * scale
                ' Unlike the margins, IC and FPC rectangles are always forced to at least 1 by 1
                ' pixel, so an entry with zero width or height still shows as a dot or a line.
                If _Rectangle.Width < 1 Then
                    _Rectangle.Width = 1
                End If
                If _Rectangle.Height < 1 Then
                    _Rectangle.Height = 1
                End If
                Using sb As New SolidBrush(Color.WhiteSmoke)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using
                End Using
            Next
        End If
        gPoint.X = Pos.X + CenPos.X
        gPoint.Y = Pos.Y + CenPos.Y
        If FPC_Count > 0 Then

            For i = 0 To FPC_Count - 1
                _Rectangle.X = (gPoint.X + FPC_X(i)) * scale
                ' Y subtracts the length so that FPC_Y marks the bottom edge. With gPoint.Y 15,
                ' FPC_Y 20, FPC_Length 5 and scale 2, Y is 60 and the height is 10, ending at 70.
                ' FPCs are drawn after ICs, so they cover any overlap.
                _Rectangle.Y = (gPoint.Y + FPC_Y(i) - FPC_Length(i)) * scale
                _Rectangle.Width = FPC_Width(i) * scale
                _Rectangle.Height = FPC_Length(i) * scale
                If _Rectangle.Width < 1 Then
                    _Rectangle.Width = 1
                End If
                If _Rectangle.Height < 1 Then
                    _Rectangle.Height = 1
                End If
                Using sb As New SolidBrush(Color.Yellow)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using
                End Using
            Next
        End If


    End Sub

    ''' <summary>
    ''' Renders the same picture from a snapshot, where DT_Temp(k) stands for the word at
    ''' DTSaveAddr+k, and writes nothing back, so no clamping occurs. The list must hold at least
    ''' 201 words because index 200 is always read, and 202+8n words when the FPC count is n; a
    ''' shorter list raises ArgumentOutOfRangeException. State 无 does not return early here: no case
    ''' matches, so the body is skipped but margins, ICs and FPCs are still painted.
    ''' </summary>
    Public Shared Sub Draw_MK(ByVal DT_Temp As List(Of Bit16_Base), scale As Double, Pos As PointF, CenPos As XYPosition, ByRef Bitmap As Bitmap, Optional State As PanelState = PanelState.有)

        Dim _Rectangle As New Rectangle


        Dim gPoint As New PointF


        Dim Bit16 As New Bit16_Base
        Dim Bit32 As New Bit32_Base
        Dim Len As Integer
        Dim gXY As New XYPosition
        Dim Xfl, Yfl As Double

        ' Each 32-bit value is rebuilt from two consecutive words, with the lower index going into
        ' S(0), and then scaled by 0.001. Width and length are not raised to 1 here, so a zero
        ' width yields an empty body.
        Bit32.S(0) = DT_Temp(0).S
        Bit32.S(1) = DT_Temp(1).S
        Dim DT_Width As Double = Bit32.L * 0.001

        Bit32.S(0) = DT_Temp(2).S
        Bit32.S(1) = DT_Temp(3).S
        Dim DT_Length As Double = Bit32.L * 0.001

        Bit32.S(0) = DT_Temp(20).S
        Bit32.S(1) = DT_Temp(21).S
        Dim DT_ITO_U As Double = Bit32.L * 0.001

        Bit32.S(0) = DT_Temp(22).S
        Bit32.S(1) = DT_Temp(23).S
        Dim DT_ITO_D As Double = Bit32.L * 0.001

        Bit32.S(0) = DT_Temp(24).S
        Bit32.S(1) = DT_Temp(25).S
        Dim DT_ITO_L As Double = Bit32.L * 0.001

        Bit32.S(0) = DT_Temp(26).S
        Bit32.S(1) = DT_Temp(27).S
        Dim DT_ITO_R As Double = Bit32.L * 0.001

        _Rectangle.X = Pos.X * scale
        _Rectangle.Y = Pos.Y * scale
        _Rectangle.Width = DT_Width * scale
        _Rectangle.Height = DT_Length * scale
        ' The body colors per state match the other overload.
        Select Case State


            Case PanelState.有
                Using sb As New SolidBrush(Color.Black)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using

                End Using
            Case PanelState.检测完成, PanelState.背胶检测完成, PanelState.银胶检测完成, PanelState.正胶检测完成
                Using sb As New SolidBrush(Color.RoyalBlue)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using

                End Using
            Case PanelState.背胶完成, PanelState.背胶固化完成, PanelState.银胶完成, PanelState.银胶固化完成, PanelState.正胶完成, PanelState.正胶固化完成
                Using sb As New SolidBrush(Color.PowderBlue)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using

                End Using
            Case PanelState.NG
                Using sb As New SolidBrush(Color.Red)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using
                End Using
            Case PanelState.OK
                Using sb As New SolidBrush(Color.Orange)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using
                End Using
        End Select
        _Rectangle.X = Pos.X * scale
        _Rectangle.Y = Pos.Y * scale
        _Rectangle.Width = DT_Width * scale
        _Rectangle.Height = DT_ITO_U * scale
        ' Here the 1-pixel minimum is unconditional, so a zero margin still produces a 1-pixel
        ' blue line along that edge.
        If _Rectangle.Width < 1 Then
            _Rectangle.Width = 1
        End If
        If _Rectangle.Height < 1 Then
            _Rectangle.Height = 1
        End If
        Using sb As New SolidBrush(Color.Blue)

            Using graphic As Graphics = Graphics.FromImage(Bitmap)
                graphic.FillRectangle(sb, _Rectangle)
            End Using
        End Using

        _Rectangle.X = Pos.X * scale
        ' The bottom strip is anchored at Pos.Y + DT_Length - DT_ITO_D, the same as the other
        ' overload.
        _Rectangle.Y = (Pos.Y + DT_Length - DT_ITO_D) * scale
        _Rectangle.Width = DT_Width * scale
        _Rectangle.Height = DT_ITO_D * scale
        If _Rectangle.Width < 1 Then
            _Rectangle.Width = 1
        End If
        If _Rectangle.Height < 1 Then
            _Rectangle.Height = 1
        End If
        Using sb As New SolidBrush(Color.Blue)

            Using graphic As Graphics = Graphics.FromImage(Bitmap)
                graphic.FillRectangle(sb, _Rectangle)
            End Using
        End Using

        _Rectangle.X = Pos.X * scale
        _Rectangle.Y = Pos.Y * scale
        _Rectangle.Width = DT_ITO_L * scale
        _Rectangle.Height = DT_Length * scale
        If _Rectangle.Width < 1 Then
            _Rectangle.Width = 1
        End If
        If _Rectangle.Height < 1 Then
            _Rectangle.Height = 1
        End If
        Using sb As New SolidBrush(Color.Blue)

            Using graphic As Graphics = Graphics.FromImage(Bitmap)
                graphic.FillRectangle(sb, _Rectangle)
            End Using
        End Using

        _Rectangle.X = (Pos.X + DT_Width - DT_ITO_R) * scale
        _Rectangle.Y = Pos.Y * scale
        _Rectangle.Width = DT_ITO_R * scale
        _Rectangle.Height = DT_Length * scale
        If _Rectangle.Width < 1 Then
            _Rectangle.Width = 1
        End If
        If _Rectangle.Height < 1 Then
            _Rectangle.Height = 1
        End If
        Using sb As New SolidBrush(Color.Blue)

            Using graphic As Graphics = Graphics.FromImage(Bitmap)
                graphic.FillRectangle(sb, _Rectangle)
            End Using
        End Using

        ' ICs and FPCs are offset from Pos plus CenPos, as in the other overload.
        gPoint.X = Pos.X + CenPos.X
        gPoint.Y = Pos.Y + CenPos.Y
        ' The IC count is a single word at index 100, reinterpreted as unsigned through Bit16.U;
        ' the Len - 1 >= 0 test skips the loop when the count is 0.
        Bit16.S = DT_Temp(100).S
        Len = Bit16.U
        If Len - 1 >= 0 Then

            For i = 0 To Len - 1
                ' Entry i spans indices 102+8i to 109+8i, holding X, Y, width (Xfl) and height
                ' (Yfl) as two words each. Example: i 2 reads X from indices 118 and 119.
                Bit32.S(0) = DT_Temp(102 + i * 8).S
                Bit32.S(1) = DT_Temp(103 + i * 8).S
                gXY.X = Bit32.L * 0.001

                Bit32.S(0) = DT_Temp(104 + i * 8).S
                Bit32.S(1) = DT_Temp(105 + i * 8).S
                gXY.Y = Bit32.L * 0.001

                Bit32.S(0) = DT_Temp(106 + i * 8).S
                Bit32.S(1) = DT_Temp(107 + i * 8).S
                Xfl = Bit32.L * 0.001

                Bit32.S(0) = DT_Temp(108 + i * 8).S
                Bit32.S(1) = DT_Temp(109 + i * 8).S
                Yfl = Bit32.L * 0.001


                _Rectangle.X = (gPoint.X + gXY.X) * scale
                _Rectangle.Y = (gPoint.Y + gXY.Y) * scale
                _Rectangle.Width = Xfl * scale
                _Rectangle.Height = Yfl * scale
                If _Rectangle.Width < 1 Then
                    _Rectangle.Width = 1
                End If
                If _Rectangle.Height < 1 Then
                    _Rectangle.Height = 1
                End If
                Using sb As New SolidBrush(Color.WhiteSmoke)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using
                End Using
            Next
        End If
        gPoint.X = Pos.X + CenPos.X
        gPoint.Y = Pos.Y + CenPos.Y

        ' The FPC count is at index 200, decoded the same way, with entries starting at 202+8i.
        Bit16.S = DT_Temp(200).S
        Len = Bit16.U
        If Len - 1 >= 0 Then

            For i = 0 To Len - 1
                Bit32.S(0) = DT_Temp(202 + i * 8).S
                Bit32.S(1) = DT_Temp(203 + i * 8).S
                gXY.X = Bit32.L * 0.001

                Bit32.S(0) = DT_Temp(204 + i * 8).S
                Bit32.S(1) = DT_Temp(205 + i * 8).S
                gXY.Y = Bit32.L * 0.001


                Bit32.S(0) = DT_Temp(206 + i * 8).S
                Bit32.S(1) = DT_Temp(207 + i * 8).S
                Xfl = Bit32.L * 0.001

                Bit32.S(0) = DT_Temp(208 + i * 8).S
                Bit32.S(1) = DT_Temp(209 + i * 8).S
                Yfl = Bit32.L * 0.001
                ' Moving Y up by the length makes the stored Y the bottom edge, matching how FPC_Y
                ' is handled when drawing from live values.
                gXY.Y = gXY.Y - Yfl

                _Rectangle.X = (gPoint.X + gXY.X) * scale
                _Rectangle.Y = (gPoint.Y + gXY.Y) * scale
                _Rectangle.Width = Xfl * scale
                _Rectangle.Height = Yfl * scale
                If _Rectangle.Width < 1 Then
                    _Rectangle.Width = 1
                End If
                If _Rectangle.Height < 1 Then
                    _Rectangle.Height = 1
                End If
                Using sb As New SolidBrush(Color.Yellow)

                    Using graphic As Graphics = Graphics.FromImage(Bitmap)
                        graphic.FillRectangle(sb, _Rectangle)
                    End Using
                End Using
            Next
        End If


    End Sub

    ''' <summary>
    ''' The enum is backed by UShort so a value fits the single mode word read and written through
    ''' .U by IC_Mode and FPC_Mode.
    ''' </summary>
    Public Enum ICFPC_ModeType As UShort
        喷阀 = 0
        针头 = 1
    End Enum

    ''' <summary>
    ''' This enum is stored the same way, through AG_Mode at +301.
    ''' </summary>
    Public Enum AG_ModeType As UShort
        点涂 = 0
        直线上起 = 1
        直线下起 = 2
        直线U型 = 3
    End Enum
#End Region

End Class
End Namespace
