Namespace PLCAP
''' <summary>
''' The declaration part of PLCNumInput1, the number box bound to one value of the soft-PLC
''' memory: Type (area), Addr, DTType (view of the word) and DecimalPlaces (the stored number is
''' the shown one times 10 ^ DecimalPlaces, but for F, DF and MaxMin). A refresh (when the box
''' is shown, then every 100 ms while the operator is not in it) loads the stored value into the
''' box under MyChange; an entry goes to memory through PLCNumericUpDown_ValueChanged
''' (PLCNumInput1.vb). ShowMode picks the base: hexadecimal is edited in hex, binary and
''' characters are only shown. Editing needs the user level UserNum (and manual mode with
''' Manual). IOForm's register and timer rows are this control.
''' </summary>
Partial Public Class PLCNumInput1
    Inherits NumericUpDown

    ''' <summary>True while code loads Value: the change handler then writes nothing.</summary>
    Friend MyChange As Boolean
    Friend MyType As Data_Type
    Friend MyDtType As DT_Type
    Private MyAddr As Integer
    Private MyShowMode As ShowModeEnum = ShowModeEnum.十进制
    ''' <summary>Step limit in shown units: a larger change is refused. 0: no limit.</summary>
    Public MyMaxDifferent As Double
    ''' <summary>The name of the value in the operation log.</summary>
    Public Property ShowText As String = ""
    Public Property Manual As Boolean
    Public Property UserNum As _User

    Private ReadOnly Ticker As New ControlTicker(Me, AddressOf RefreshFromMemory)

    Public Sub New()
        AddHandler ValueChanged, AddressOf PLCNumericUpDown_ValueChanged
        AddHandler MouseDown, AddressOf PLCNumInput1_MouseDown
    End Sub

    Public Property Type As Data_Type
        Get
            Return MyType
        End Get
        Set(value As Data_Type)
            MyType = value
        End Set
    End Property

    Public Property DTType As DT_Type
        Get
            Return MyDtType
        End Get
        Set(value As DT_Type)
            MyDtType = value
        End Set
    End Property

    Public Property Addr As Integer
        Get
            Return MyAddr
        End Get
        Set(value As Integer)
            MyAddr = value
        End Set
    End Property

    Public Property ShowMode As ShowModeEnum
        Get
            Return MyShowMode
        End Get
        Set(value As ShowModeEnum)
            If MyShowMode = value Then Return
            MyShowMode = value
            MyChange = True
            Hexadecimal = (value = ShowModeEnum.十六进制)
            UpdateEditText()
            MyChange = False
        End Set
    End Property

    ''' <summary>The least value (Minimum, within the range of Decimal).</summary>
    Public Property MinNum As Double
        Get
            Return Minimum
        End Get
        Set(value As Double)
            MyChange = True
            Minimum = ToDecimal(value)
            MyChange = False
        End Set
    End Property

    ''' <summary>The greatest value (Maximum, within the range of Decimal).</summary>
    Public Property MaxNum As Double
        Get
            Return Maximum
        End Get
        Set(value As Double)
            MyChange = True
            Maximum = ToDecimal(value)
            MyChange = False
        End Set
    End Property

    Private Shared Function ToDecimal(Value As Double) As Decimal
        If Value >= 7.9E+28 Then Return Decimal.MaxValue
        If Value <= -7.9E+28 Then Return Decimal.MinValue
        Return CDec(Value)
    End Function

    ''' <summary>The word area of a register type; Nothing for the others.</summary>
    Private Shared Function WordArea(Type As Data_Type) As Bit16_Base()
        Select Case Type
            Case Data_Type.InputWord : Return PlcController.WX
            Case Data_Type.OutputWord : Return PlcController.WY
            Case Data_Type.InternalRelayWord : Return PlcController.WR
            Case Data_Type.HoldingRegisterWord : Return PlcController.WHR
            Case Data_Type.SystemWord : Return PlcController.WS
            Case Data_Type.LinkRelayWord : Return PlcController.WL
            Case Data_Type.DataRegister : Return PlcController.DT
            Case Data_Type.LinkRegisterWord : Return PlcController.LW
        End Select
        Return Nothing
    End Function

    ''' <summary>The stored value in shown units, as the change handler scales it.</summary>
    Private Function StoredValue() As Double
        Dim Scale As Double = 10 ^ DecimalPlaces
        Dim Area() As Bit16_Base = WordArea(MyType)
        If Area IsNot Nothing Then
            Dim W As Bit16_Base = Area(Addr)
            Select Case MyDtType
                Case DT_Type.U : Return W.U / Scale
                Case DT_Type.S : Return W.S / Scale
                Case DT_Type.D : Return W.D / Scale
                Case DT_Type.L : Return W.L / Scale
                Case DT_Type.F : Return W.F
                Case DT_Type.DF : Return W.DF
                Case DT_Type.ULng : Return W.ULng / Scale
                Case DT_Type.Lng : Return W.Lng / Scale
            End Select
        End If
        Select Case MyType
            Case Data_Type.TimerSetValue : Return PlcController.T(Addr).SV / Scale
            Case Data_Type.T_SV1 : Return PlcController.T(Addr).SV1 / Scale
            Case Data_Type.TimerElapsedValue : Return PlcController.T(Addr).EV / Scale
            Case Data_Type.CounterSetValue : Return PlcController.C(Addr).SV / Scale
            Case Data_Type.CounterElapsedValue : Return PlcController.C(Addr).EV / Scale
            Case Data_Type.MaxMin : Return PlcController.SaveBase.ReadDouble(SaveBase.MaxMin_No + Addr * 8)
        End Select
        Return Value
    End Function

    ''' <summary>Loads the stored value into the box (kept within Minimum and Maximum) under MyChange.</summary>
    Private Sub LoadValue()
        Dim Stored As Decimal = ToDecimal(StoredValue())
        If Stored < Minimum Then Stored = Minimum
        If Stored > Maximum Then Stored = Maximum
        MyChange = True
        Try
            If Value <> Stored Then Value = Stored
        Finally
            MyChange = False
        End Try
    End Sub

    ''' <summary>
    ''' Shows the value: in binary and character mode as PlcController.DataShowText renders it.
    ''' ChangingText is cleared afterwards: text that comes out unchanged raises no TextChanged to
    ''' clear it, and the operator's next entry would not count as an edit (Mono).
    ''' </summary>
    Protected Overrides Sub UpdateEditText()
        If MyShowMode = ShowModeEnum.二进制 OrElse MyShowMode = ShowModeEnum.字符 Then
            ChangingText = True
            Text = PlcController.DataShowText(MyType, MyShowMode, MyDtType, DecimalPlaces, Addr)
        Else
            MyBase.UpdateEditText()
        End If
        ChangingText = False
    End Sub

    Private ReadOnly Property EditAllowed As Boolean
        Get
            Return PLCForm.Allowed(Me, True, UserNum, Manual, 0) AndAlso
                   MyShowMode <> ShowModeEnum.二进制 AndAlso MyShowMode <> ShowModeEnum.字符
        End Get
    End Property

    Public Overrides Sub UpButton()
        If EditAllowed Then MyBase.UpButton()
    End Sub

    Public Overrides Sub DownButton()
        If EditAllowed Then MyBase.DownButton()
    End Sub

    ''' <summary>Applies the gate and, while the operator is not editing here, loads the stored value.</summary>
    Private Sub RefreshFromMemory()
        Dim Locked As Boolean = Not EditAllowed
        If Me.ReadOnly <> Locked Then Me.ReadOnly = Locked
        If Not ContainsFocus Then LoadValue()
    End Sub

End Class
End Namespace
