Module modD_ANGLE
    '------------------------------------------------------------------------------
    Const pi As Double = 3.14159265358979
    ''' <summary>
    ''' Angle at (x1,y1), measured counterclockwise from the ray to (x2,y2) to the ray to (x3,y3),
    ''' in [0, 2*pi). For example, (0,0),(1,0),(0,1) gives pi/2, and swapping the last two points
    ''' gives 3*pi/2. A zero-length ray returns 0.
    ''' </summary>
    Public Function d_angle(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double) As Double
        '------------------------------------------------------------------------------
        Dim c As Double, a As Double, b As Double, z As Double
        '------------------------------------------------------------------------------
        b = Hypot(x2 - x1, y2 - y1) : c = Hypot(x3 - x1, y3 - y1)
        If (c = 0 Or b = 0) Then
            d_angle = 0
        Else
            'Currently, as they are computed in the order shown, z can be differently rounded-off than a.
            'Therefore, if z is 1 + 21 bits, then also a is 1 + 21 bits. Incidentally, VB shows acos(1) = 1.5708 if
            'the sum (z +/- 1) is computed, but acos(z) = 1.5707963 if z = 1, just by a single bit.
            'Therefore d_angle has been modified accordingly:
            a = ((x2 - x1) * (y3 - y1) - (x3 - x1) * (y2 - y1)) / b / c
            z = ((x2 - x1) * (x3 - x1) + (y3 - y1) * (y2 - y1)) / b / c
            ' Rounding can push the cosine slightly above 1, and this keeps it inside the domain
            ' of Acos.
            If (z > 1) Then
                z = 1
            ElseIf (z < -1) Then
                z = -1
            End If
            ' a is the sine (cross product over lengths), so a negative value means the angle is
            ' past pi.
            If a >= 0 Then
                d_angle = Acos(z)
            Else
                d_angle = 2 * Math.PI - Acos(z)
            End If
        End If
    End Function
    Public Function Acos(ByRef x As Double) As Double
        '------------------------------------------------------------------------------
        If Math.Abs(x - (-1)) < 0.000000000000001 Then
            Acos = pi
        ElseIf Math.Abs(x - (+1)) < 0.000000000000001 Then
            Acos = 0
        Else
            ' Uses acos(x) = pi/2 - atan(x / sqrt(1 - x^2)), because 2*Atan(1) = pi/2.
            Acos = Math.Atan(-x / Math.Sqrt(-x * x + 1)) + 2 * Math.Atan(1)
        End If
    End Function
    ''' <summary>
    ''' Result is in (-pi, pi], with arguments in (y, x) order. Any |x| &lt; 1.0E-7 counts as zero
    ''' and gives +-pi/2, or 0 when y is also that small.
    ''' </summary>
    Public Function Atan2(ByVal y As Double, ByVal x As Double) As Double
        '------------------------------------------------------------------------------
        Dim d As Double
        '------------------------------------------------------------------------------
        If (Math.Abs(x) < 0.0000001) Then
            If (Math.Abs(y) < 0.0000001) Then
                d = 0
            ElseIf (y > 0) Then
                d = 1.5707963267949
            Else
                d = -1.5707963267949
            End If
        Else
            d = Math.Atan(y / x)
            ' Fixes the quadrant for x < 0, e.g. y = 1, x = -1 gives -pi/4 + pi = 3*pi/4, and y =
            ' 0 gives pi.
            If (x < 0) Then
                If (y >= 0) Then
                    d = pi + d
                Else
                    d = d - pi
                End If
            End If
        End If
        Atan2 = d
    End Function
End Module
