Imports System.IO

Namespace PLCAP
''' <summary>
''' The soft-PLC memory that the rest of PlcController and the screens read and write: the word
''' areas, timers, counters, the retentive store, the user level, the run state and the
''' operation log.
''' </summary>
Partial Public Class PlcController

    Public Shared WX() As Bit16_Base = Bit16_Base.Area(250)
    Public Shared WY() As Bit16_Base = Bit16_Base.Area(250)
    Public Shared WR() As Bit16_Base = Bit16_Base.Area(1000)
    Public Shared WHR() As Bit16_Base = Bit16_Base.Area(1000)
    Public Shared WS() As Bit16_Base = Bit16_Base.Area(1000)
    Public Shared WL() As Bit16_Base = Bit16_Base.Area(1000)
    Public Shared DT() As Bit16_Base = Bit16_Base.Area(65536)
    Public Shared LW() As Bit16_Base = Bit16_Base.Area(1000)
    Public Shared T() As Timer = NewArray(Of Timer)(4000)
    Public Shared C() As Counter = NewArray(Of Counter)(4000)

    ''' <summary>Jog bits per axis number, written by the jog buttons, read by the motion part.</summary>
    Public Shared JogP(63) As Boolean, JogN(63) As Boolean, JogFast(63) As Boolean

    ''' <summary>The retentive store (language, MaxMin values).</summary>
    Public Shared SaveBase As SaveBase
    ''' <summary>The current user level, which gates the screens' controls.</summary>
    Public Shared User As _User = _User.操作员
    Public Shared LoginName As String = ""
    ''' <summary>True while the soft-PLC and the motion controller run.</summary>
    Public Shared PLCRun As Boolean
    ''' <summary>Per program number: True while that program may be edited by hand.</summary>
    Public Shared Manual() As Boolean = Enumerable.Repeat(True, 16).ToArray
    Private Shared ManualControl(15) As Control

    ''' <summary>User levels of the other version of this class.</summary>
    Public Enum UserType As Byte
        来宾 = 0
        操作 = 1
        工程师 = 2
        管理员 = 3
    End Enum

    Public Class Timer
        Public SV As Integer
        Public SV1 As Integer
        Public EV As Integer
    End Class

    Public Class Counter
        Public SV As Integer
        Public EV As Integer
    End Class

    Private Shared Function NewArray(Of TItem As New)(Count As Integer) As TItem()
        Dim Items(Count - 1) As TItem
        For i As Integer = 0 To Count - 1
            Items(i) = New TItem
        Next
        Return Items
    End Function

    ''' <summary>Marks program Num as edited by hand from Ctrl.</summary>
    Public Shared Sub SetManualNum(Ctrl As Control, Num As Integer)
        ManualControl(Num) = Ctrl
        Manual(Num) = True
    End Sub

    ''' <summary>One bit of an area: word Int(Addr), bit (Addr - word) * 100, as in "X0.03".</summary>
    Public Shared Property Bit(Type As Bit_Type, Addr As Double) As Boolean
        Get
            Select Case Type
                Case Bit_Type.Axis_JOG_P : Return JogP(CInt(Int(Addr)))
                Case Bit_Type.Axis_JOG_N : Return JogN(CInt(Int(Addr)))
                Case Bit_Type.Axis_JOG_Fast : Return JogFast(CInt(Int(Addr)))
                Case Bit_Type.T, Bit_Type.TS, Bit_Type.TE
                    Dim Tm As Timer = T(CInt(Int(Addr)))
                    Return Tm.SV > 0 AndAlso Tm.EV >= Tm.SV
                Case Bit_Type.CT, Bit_Type.CS, Bit_Type.CE
                    Dim Ct As Counter = C(CInt(Int(Addr)))
                    Return Ct.SV > 0 AndAlso Ct.EV >= Ct.SV
            End Select
            Dim Word As Bit16_Base = Area(Type)(CInt(Int(Addr)))
            Return (Word.U And (1 << BitNo(Addr))) <> 0
        End Get
        Set(value As Boolean)
            Select Case Type
                Case Bit_Type.Axis_JOG_P : JogP(CInt(Int(Addr))) = value : Return
                Case Bit_Type.Axis_JOG_N : JogN(CInt(Int(Addr))) = value : Return
                Case Bit_Type.Axis_JOG_Fast : JogFast(CInt(Int(Addr))) = value : Return
                Case Bit_Type.T, Bit_Type.TS, Bit_Type.TE, Bit_Type.CT, Bit_Type.CS, Bit_Type.CE : Return
            End Select
            Dim Word As Bit16_Base = Area(Type)(CInt(Int(Addr)))
            Dim Mask As Integer = 1 << BitNo(Addr)
            Word.U = CUShort(If(value, Word.U Or Mask, Word.U And Not Mask))
        End Set
    End Property

    Private Shared Function BitNo(Addr As Double) As Integer
        Return CInt(Math.Round((Addr - Int(Addr)) * 100))
    End Function

    ''' <summary>The word area of a bit type.</summary>
    Public Shared Function Area(Type As Bit_Type) As Bit16_Base()
        Select Case Type
            Case Bit_Type.X : Return WX
            Case Bit_Type.Y : Return WY
            Case Bit_Type.R : Return WR
            Case Bit_Type.HR : Return WHR
            Case Bit_Type.S : Return WS
            Case Bit_Type.L : Return WL
            Case Bit_Type.DT : Return DT
            Case Else : Return LW
        End Select
    End Function

    ''' <summary>Binary text of an integer view, one digit per bit of its width.</summary>
    Public Shared Function DEC_to_BIN(Value As ULong, Optional Width As Integer = 64) As String
        Dim Text As String = ""
        For i As Integer = Width - 1 To 0 Step -1
            Text &= If(((Value >> i) And 1UL) = 1UL, "1", "0")
        Next
        Return Text
    End Function
    Public Shared Function DEC_to_BIN(Value As UShort) As String
        Return DEC_to_BIN(CULng(Value), 16)
    End Function
    Public Shared Function DEC_to_BIN(Value As Short) As String
        Return DEC_to_BIN(CULng(CUShort(Value And &HFFFF)), 16)
    End Function
    Public Shared Function DEC_to_BIN(Value As UInteger) As String
        Return DEC_to_BIN(CULng(Value), 32)
    End Function
    Public Shared Function DEC_to_BIN(Value As Integer) As String
        Return DEC_to_BIN(CULng(CUInt(Value And &HFFFFFFFFL)), 32)
    End Function
    Public Shared Function DEC_to_BIN(Value As Long) As String
        Return DEC_to_BIN(BitConverter.ToUInt64(BitConverter.GetBytes(Value), 0), 64)
    End Function

    ''' <summary>Adds a line to the operation log (Sys_Dir\Log\yyyyMMdd.log).</summary>
    Public Shared Sub AddLog(Text As String)
        Dim Folder As String = Path.Combine(Sys_Dir, "Log")
        SyncLock LogLock
            If Not Directory.Exists(Folder) Then Directory.CreateDirectory(Folder)
            File.AppendAllText(Path.Combine(Folder, Now.ToString("yyyyMMdd") & ".log"), Now.ToString("HH:mm:ss ") & Text & Environment.NewLine)
        End SyncLock
    End Sub
    Private Shared ReadOnly LogLock As New Object

End Class

''' <summary>
''' One 16-bit word of a PLC area. The views U/S (16 bit), D/L/F (32 bit over this word and the
''' next), DF/ULng/Lng (64 bit over four words) and Char(0/1) (the low and high byte) share the
''' area's word store, so a wide write changes the following words.
''' </summary>
Public Class Bit16_Base
    Private ReadOnly Words() As UShort
    Private ReadOnly Index As Integer

    ''' <summary>A free-standing word with room for the widest view.</summary>
    Public Sub New()
        Me.New(New UShort(3) {}, 0)
    End Sub

    Private Sub New(Words() As UShort, Index As Integer)
        Me.Words = Words
        Me.Index = Index
    End Sub

    ''' <summary>An area of Count words over one store (padded so wide views at the end stay in range).</summary>
    Public Shared Function Area(Count As Integer) As Bit16_Base()
        Dim Store(Count + 3) As UShort
        Dim Items(Count - 1) As Bit16_Base
        For i As Integer = 0 To Count - 1
            Items(i) = New Bit16_Base(Store, i)
        Next
        Return Items
    End Function

    Private Function Read(Count As Integer) As Byte()
        Dim Bytes(7) As Byte
        For i As Integer = 0 To Count - 1
            Bytes(2 * i) = CByte(Words(Index + i) And &HFF)
            Bytes(2 * i + 1) = CByte(Words(Index + i) >> 8)
        Next
        Return Bytes
    End Function

    Private Sub Write(Bytes() As Byte, Count As Integer)
        For i As Integer = 0 To Count - 1
            Words(Index + i) = CUShort(Bytes(2 * i) Or (CInt(Bytes(2 * i + 1)) << 8))
        Next
    End Sub

    Private Sub Write(Bytes() As Byte)
        Write(Bytes, Bytes.Length \ 2)
    End Sub

    Public Property U As UShort
        Get
            Return Words(Index)
        End Get
        Set(value As UShort)
            Words(Index) = value
        End Set
    End Property

    Public Property S As Short
        Get
            Return BitConverter.ToInt16(Read(1), 0)
        End Get
        Set(value As Short)
            Write(BitConverter.GetBytes(value))
        End Set
    End Property

    Public Property D As UInteger
        Get
            Return BitConverter.ToUInt32(Read(2), 0)
        End Get
        Set(value As UInteger)
            Write(BitConverter.GetBytes(value))
        End Set
    End Property

    Public Property L As Integer
        Get
            Return BitConverter.ToInt32(Read(2), 0)
        End Get
        Set(value As Integer)
            Write(BitConverter.GetBytes(value))
        End Set
    End Property

    Public Property F As Single
        Get
            Return BitConverter.ToSingle(Read(2), 0)
        End Get
        Set(value As Single)
            Write(BitConverter.GetBytes(value))
        End Set
    End Property

    Public Property DF As Double
        Get
            Return BitConverter.ToDouble(Read(4), 0)
        End Get
        Set(value As Double)
            Write(BitConverter.GetBytes(value))
        End Set
    End Property

    Public Property ULng As ULong
        Get
            Return BitConverter.ToUInt64(Read(4), 0)
        End Get
        Set(value As ULong)
            Write(BitConverter.GetBytes(value))
        End Set
    End Property

    Public Property Lng As Long
        Get
            Return BitConverter.ToInt64(Read(4), 0)
        End Get
        Set(value As Long)
            Write(BitConverter.GetBytes(value))
        End Set
    End Property

    ''' <summary>Char(0) is the low byte of the word, Char(1) the high byte, as characters.</summary>
    Public Property [Char](i As Integer) As String
        Get
            Return ChrW((Words(Index) >> (8 * i)) And &HFF)
        End Get
        Set(value As String)
            Dim Code As Integer = If(String.IsNullOrEmpty(value), 0, AscW(value) And &HFF)
            Dim Keep As Integer = Words(Index) And If(i = 0, &HFF00, &HFF)
            Words(Index) = CUShort(Keep Or (Code << (8 * i)))
        End Set
    End Property
End Class

''' <summary>A 32-bit value made of two 16-bit words: S(0) the lower, S(1) the higher.</summary>
Public Class Bit32_Base
    Public S(1) As Short

    Public Property L As Integer
        Get
            Return (CInt(S(1)) << 16) Or (CInt(S(0)) And &HFFFF)
        End Get
        Set(value As Integer)
            S(0) = CShort(If((value And &HFFFF) > &H7FFF, (value And &HFFFF) - &H10000, value And &HFFFF))
            S(1) = CShort(value >> 16)
        End Set
    End Property
End Class

Public Enum Save_Type As Byte
    Bit
    [Byte]
    [Double]
End Enum

''' <summary>
''' The retentive store: a byte image kept in Sys_Dir\SaveBase.bin, so that what is written
''' lasts across a restart. Byte Language_No holds the UI language; the Doubles from MaxMin_No
''' on hold the MaxMin values, 8 bytes each.
''' </summary>
Public Class SaveBase
    Public Const Language_No As Integer = 0
    Public Const MaxMin_No As Integer = 1024
    Public Const Size As Integer = 65536

    Private ReadOnly Bytes(Size - 1) As Byte
    Private ReadOnly FileName As String

    Public Sub New()
        FileName = Path.Combine(Sys_Dir, "SaveBase.bin")
        If File.Exists(FileName) Then
            Dim Stored() As Byte = File.ReadAllBytes(FileName)
            Array.Copy(Stored, Bytes, Math.Min(Stored.Length, Size))
        End If
    End Sub

    Public Function ReadByte(Addr As Integer) As Byte
        Return Bytes(Addr)
    End Function

    Public Function ReadDouble(Addr As Integer) As Double
        Return BitConverter.ToDouble(Bytes, Addr)
    End Function

    Public Sub Write(Addr As Integer, Value As Byte)
        Bytes(Addr) = Value
        Save(Addr, 1)
    End Sub

    Public Sub Write(Addr As Integer, Value As Double)
        BitConverter.GetBytes(Value).CopyTo(Bytes, Addr)
        Save(Addr, 8)
    End Sub

    ''' <summary>Writes one bit (Save_Type.Bit: Addr is a bit address) or one byte.</summary>
    Public Sub Write(Addr As Integer, Type As Save_Type, Value As Boolean)
        If Type = Save_Type.Bit Then
            Dim Mask As Byte = CByte(1 << (Addr Mod 8))
            Bytes(Addr \ 8) = If(Value, Bytes(Addr \ 8) Or Mask, Bytes(Addr \ 8) And Not Mask)
            Save(Addr \ 8, 1)
        Else
            Write(Addr, CByte(If(Value, 1, 0)))
        End If
    End Sub

    Private Sub Save(Addr As Integer, Count As Integer)
        Dim Folder As String = Path.GetDirectoryName(FileName)
        If Not Directory.Exists(Folder) Then Directory.CreateDirectory(Folder)
        Using Stream As New FileStream(FileName, FileMode.OpenOrCreate, FileAccess.Write)
            If Stream.Length < Size Then Stream.SetLength(Size)
            Stream.Position = Addr
            Stream.Write(Bytes, Addr, Count)
        End Using
    End Sub
End Class
End Namespace
