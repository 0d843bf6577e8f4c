' Holds a fixed number of per-point coordinates, an XYC position and a vision calculation mode,
' all as public fields. The constructors size the seven coordinate arrays from Count. Init resets
' every value to zero and Mode to 不定位. Copy pushes values into another instance and Read pulls
' them from one. All loops run over this instance's Count.
Namespace PLCAP
Public Class CCDPosition
    Public X() As Double
    Public Y() As Double
    Public Z() As Double
    Public XPrime() As Double
    Public YPrime() As Double
    Public ZPrime() As Double
    Public CPrime() As Double
    Public XYC As Module1.XYCPosition
    Public Mode As Dispensing.VisionCalculateMode
    ''' <summary>
    ''' Count is set only in a constructor, and every loop in Init, Copy and Read runs from 0 to
    ''' Count - 1.
    ''' </summary>
    Public ReadOnly Count As Integer
    ''' <summary>
    ''' Leaves Count at 0 and the arrays Nothing, so Init, Copy and Read skip their loops and touch
    ''' only XYC and Mode.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(Count As Integer)
        Me.Count = Count
        ' ReDim to Count - 1 gives Count elements: Count 4 gives indices 0 to 3, and Count 0 gives
        ' empty arrays.
        ReDim X(Count - 1)
        ReDim Y(Count - 1)
        ReDim Z(Count - 1)
        ReDim XPrime(Count - 1)
        ReDim YPrime(Count - 1)
        ReDim ZPrime(Count - 1)
        ReDim CPrime(Count - 1)
        XYC.X = 0
        XYC.Y = 0
        XYC.C = 0
        Mode = Dispensing.VisionCalculateMode.不定位
    End Sub
    Public Sub New(Count As Integer, Mode As Dispensing.VisionCalculateMode)
        Me.Count = Count
        ReDim X(Count - 1)
        ReDim Y(Count - 1)
        ReDim Z(Count - 1)
        ReDim XPrime(Count - 1)
        ReDim YPrime(Count - 1)
        ReDim ZPrime(Count - 1)
        ReDim CPrime(Count - 1)
        XYC.X = 0
        XYC.Y = 0
        XYC.C = 0
        Me.Mode = Mode
    End Sub
    Public Sub Init()
        Dim i As Integer
        For i = 0 To Count - 1
            X(i) = 0
            Y(i) = 0
            Z(i) = 0
            XPrime(i) = 0
            YPrime(i) = 0
            ZPrime(i) = 0
            CPrime(i) = 0
        Next
        XYC.X = 0
        XYC.Y = 0
        XYC.C = 0
        Mode = Dispensing.VisionCalculateMode.不定位
    End Sub
    ''' <summary>
    ''' Writes into Data's existing arrays rather than replacing them, so Data's arrays need at
    ''' least Count elements or indexing throws.
    ''' </summary>
    Public Sub Copy(ByRef Data As CCDPosition)
        Dim i As Integer
        For i = 0 To Count - 1
            Data.X(i) = X(i)
            Data.Y(i) = Y(i)
            Data.Z(i) = Z(i)
            Data.XPrime(i) = XPrime(i)
            Data.YPrime(i) = YPrime(i)
            Data.ZPrime(i) = ZPrime(i)
            Data.CPrime(i) = CPrime(i)
        Next
        Data.XYC.X = XYC.X
        Data.XYC.Y = XYC.Y
        Data.XYC.C = XYC.C
        Data.Mode = Mode
    End Sub

    ''' <summary>
    ''' Works in the reverse direction to Copy, and Data's arrays likewise need at least this
    ''' instance's Count elements.
    ''' </summary>
    Public Sub Read(Data As CCDPosition)
        Dim i As Integer
        For i = 0 To Count - 1
            X(i) = Data.X(i)
            Y(i) = Data.Y(i)
            Z(i) = Data.Z(i)
            XPrime(i) = Data.XPrime(i)
            YPrime(i) = Data.YPrime(i)
            ZPrime(i) = Data.ZPrime(i)
            CPrime(i) = Data.CPrime(i)
        Next
        XYC.X = Data.XYC.X
        XYC.Y = Data.XYC.Y
        XYC.C = Data.XYC.C
        Mode = Data.Mode
    End Sub
End Class
End Namespace
