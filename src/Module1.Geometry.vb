Namespace PLCAP
''' <summary>
''' Module1's geometry helpers that the program editor uses: the direction of a vector and the
''' circle through three points.
''' </summary>
Public Partial Module Module1

    ''' <summary>Centre and radius of the circle through three points (GetCenter).</summary>
    Structure ArcPass
        Public Center As XYPosition
        Public Radius As Double
    End Structure

    ''' <summary>
    ''' Direction of the vector V (of length Length) in radians, 0 to 2π, counted from the +X axis
    ''' towards +Y.
    ''' </summary>
    Public Function Angle(V As XYPosition, Length As Double) As Double
        Dim c As Double = Math.Max(-1.0, Math.Min(1.0, V.X / Length))
        Dim a As Double = Math.Acos(c)
        If V.Y < 0 Then a = 2 * Math.PI - a
        Return a
    End Function

    ''' <summary>
    ''' The circle through S, P and E. False when the three points lie on one line (or two of them
    ''' coincide), where no circle passes through them.
    ''' </summary>
    Public Function GetCenter(S As XYPosition, P As XYPosition, E As XYPosition, ByRef Result As ArcPass) As Boolean
        Dim d As Double = 2 * (S.X * (P.Y - E.Y) + P.X * (E.Y - S.Y) + E.X * (S.Y - P.Y))
        If Math.Abs(d) < 0.000001 Then Return False
        Dim s2 As Double = S.X * S.X + S.Y * S.Y
        Dim p2 As Double = P.X * P.X + P.Y * P.Y
        Dim e2 As Double = E.X * E.X + E.Y * E.Y
        Result.Center.X = (s2 * (P.Y - E.Y) + p2 * (E.Y - S.Y) + e2 * (S.Y - P.Y)) / d
        Result.Center.Y = (s2 * (E.X - P.X) + p2 * (S.X - E.X) + e2 * (P.X - S.X)) / d
        Result.Radius = Math.Sqrt((S.X - Result.Center.X) ^ 2 + (S.Y - Result.Center.Y) ^ 2)
        Return True
    End Function

End Module
End Namespace
