''' <summary>
''' Plane geometry helpers: Angle gives the direction, in radians, of the vector from A to B, and
''' Distance gives the Euclidean length between the two points.
''' </summary>
Public Class Trigo
    Public Shared Function Angle(ByVal Xa As Double, ByVal Ya As Double, ByVal Xb As Double, ByVal Yb As Double) As Double
        Dim a, b, c, d As Double
        a = Xb - Xa
        b = Yb - Ya
        d = Math.Sqrt(a * a + b * b)
        ' Acos serves a > b and Asin the rest, so results are not folded into one range: a = -2, b
        ' = -1 gives about 3.61 rather than -2.68. Equal points give d = 0 and a NaN result.
        If a > b Then
            '  X > Y
            Angle = System.Math.Acos(a / d)
            If b < 0 Then
                '  X pos. and Y neg.
                Angle = -Angle
            End If
        Else
            '  X < Y
            Angle = System.Math.Asin(b / d)
            If a < 0 Then
                '  X neg. and Y pos.
                Angle = System.Math.PI - Angle
            End If
        End If
    End Function
    Public Shared Function Distance(ByVal Xa As Double, ByVal Ya As Double, ByVal Xb As Double, ByVal Yb As Double) As Double
        Distance = Math.Sqrt((Xb - Xa) * (Xb - Xa) + (Yb - Ya) * (Yb - Ya))
    End Function
End Class
