Namespace PLCAP
''' <summary>
''' A button bound to a bit of the soft-PLC memory (PlcController.Bit). A press writes the bit
''' WType/WAddr as SetType says: 设为ON sets it, 设为OFF clears it, 切换开关 toggles it, 复归型 holds
''' it on while the button is pressed (the jog buttons: Axis_JOG_P/N/Fast write PlcController.JogP/
''' N/Fast of axis WAddr). Its look follows the bit RType/RAddr (inverted by Reverse): OnColor/
''' OffColor, OnShowText/OffShowText and, with an ImageList, image ImageKeyNum (off) or the one
''' after it (on). Pressing needs the user level, EEnabled and manual mode (PLCForm.Allowed).
''' </summary>
Public Class PLCButton
    Inherits Button

    Public Property RType As Bit_Type
    Public Property RAddr As Double
    Public Property WType As Bit_Type
    Public Property WAddr As Double
    Public Property SetType As _SetType
    Public Property Reverse As Boolean
    Public Property OnColor As Color = SystemColors.Control
    Public Property OffColor As Color = SystemColors.Control
    Public Property OnShowText As String = ""
    Public Property OffShowText As String = ""
    Public Property ImageKeyNum As Integer
    Public Property StickHeight As Integer
    ''' <summary>Asks AffirmStr (Yes/No) before a write.</summary>
    Public Property Affirm As Boolean
    Public Property AffirmStr As String = ""
    Public Property StrDatabaseEN As Boolean
    Public Property Door As Boolean
    Public Property DoorNum As Integer
    Public Property EEnabled As Boolean = True
    Public Property Manual As Boolean
    Public Property ManualNum As Integer
    Public Property UserNum As _User

    Private ReadOnly Ticker As New ControlTicker(Me, AddressOf UpdateLook)
    Private Pressed As Boolean

    ''' <summary>The bit the look follows, with Reverse applied.</summary>
    Private ReadOnly Property BitOn As Boolean
        Get
            Return PlcController.Bit(RType, RAddr) Xor Reverse
        End Get
    End Property

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        Release()
        MyBase.OnHandleDestroyed(e)
    End Sub

    ''' <summary>Shows the state of the read bit and applies the gate.</summary>
    Private Sub UpdateLook()
        If Not PLCForm.Gate(Me, EEnabled, UserNum, Manual, ManualNum) Then Release()
        Dim IsOn As Boolean = BitOn
        Dim Back As Color = If(IsOn, OnColor, OffColor)
        If BackColor <> Back Then BackColor = Back
        Dim Shown As String = If(IsOn, OnShowText, OffShowText)
        If Not String.IsNullOrEmpty(Shown) AndAlso Text <> Shown Then Text = Shown
        If ImageList IsNot Nothing Then
            Dim Index As Integer = ImageKeyNum + If(IsOn AndAlso ImageKeyNum + 1 < ImageList.Images.Count, 1, 0)
            If ImageIndex <> Index Then ImageIndex = Index
        End If
    End Sub

    Private Function Confirmed() As Boolean
        Return Not Affirm OrElse MsgBox(AffirmStr, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes
    End Function

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Left AndAlso SetType = _SetType.复归型 AndAlso Enabled AndAlso Confirmed() Then
            Pressed = True
            PlcController.Bit(WType, WAddr) = True
            UpdateLook()
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Release()
    End Sub

    Protected Overrides Sub OnLostFocus(e As EventArgs)
        MyBase.OnLostFocus(e)
        Release()
    End Sub

    ''' <summary>Ends a momentary press: the bit goes off again.</summary>
    Private Sub Release()
        If Pressed Then
            Pressed = False
            PlcController.Bit(WType, WAddr) = False
            UpdateLook()
        End If
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        If Not Enabled Then Return
        Select Case SetType
            Case _SetType.设为ON
                If Confirmed() Then PlcController.Bit(WType, WAddr) = True
            Case _SetType.设为OFF
                If Confirmed() Then PlcController.Bit(WType, WAddr) = False
            Case _SetType.切换开关
                If Confirmed() Then PlcController.Bit(WType, WAddr) = Not PlcController.Bit(WType, WAddr)
        End Select
        UpdateLook()
    End Sub

End Class
End Namespace
