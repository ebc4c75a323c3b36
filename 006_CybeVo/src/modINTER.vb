''' <summary>
''' Tests whether two line segments cross and returns the crossing point, accepting parameters up to
''' 1.0E-07 beyond either segment's ends.
''' </summary>
Module modINTER
    Public Function inter(ByRef start_1 As modDataStructures.Type_Point, ByRef end_1 As modDataStructures.Type_Point,
                          ByRef start_2 As modDataStructures.Type_Point, ByRef end_2 As modDataStructures.Type_Point,
                          ByRef point_mutual As modDataStructures.Type_Point) As Boolean
        Dim linearly_independent As Double, a1a2b1b2 As Double, epsilon1 As Double
        Dim a1_a2 As modDataStructures.Type_Point, b1_b2 As modDataStructures.Type_Point, xc As Double
        Dim mutual_found As Boolean
        'Computation of total tange
        a1_a2.x = end_1.x - start_1.x
        a1_a2.y = end_1.y - start_1.y
        b1_b2.x = end_2.x - start_2.x
        b1_b2.y = end_2.y - start_2.y
        'Computation of the parameters
        epsilon1 = -1.0E+32
        If (epsilon1 < Math.Abs(a1_a2.x)) Then epsilon1 = Math.Abs(a1_a2.x)
        If (epsilon1 < Math.Abs(a1_a2.y)) Then epsilon1 = Math.Abs(a1_a2.y)
        If (epsilon1 < Math.Abs(b1_b2.x)) Then epsilon1 = Math.Abs(b1_b2.x)
        If (epsilon1 < Math.Abs(b1_b2.y)) Then epsilon1 = Math.Abs(b1_b2.y)
        ' The parallel threshold scales with the largest absolute direction component, so the test
        ' does not depend on segment size; two zero-length segments give threshold 0 and
        ' determinant 0, so the result is False.
        linearly_independent = epsilon1 * 1.0E-07
        a1a2b1b2 = a1_a2.y * b1_b2.x - a1_a2.x * b1_b2.y
        If Math.Abs(a1a2b1b2) <= linearly_independent Then
            mutual_found = False
            GoTo 10
        End If
7:      xc = (a1_a2.y * (start_1.x - start_2.x) - a1_a2.x * (start_1.y - start_2.y)) / a1a2b1b2
        ' xc is the parameter along segment 2: for (0,0)-(2,0) against (1,-1)-(1,1), the
        ' determinant is -4 and xc=(-2)/(-4)=0.5, giving point_mutual (1,0) and a parameter of 0.5
        ' along segment 1, so the result is True.
        If xc < -1.0E-07 Then
            mutual_found = False
            GoTo 10
        Else
            If xc > 1.0000001 Then
                mutual_found = False
                GoTo 10
            Else
                point_mutual.x = start_2.x + xc * b1_b2.x
                point_mutual.y = start_2.y + xc * b1_b2.y
                ' The parameter along segment 1 uses its larger direction component, which avoids
                ' dividing by zero on axis-aligned segments.
                If Math.Abs(a1_a2.x) >= Math.Abs(a1_a2.y) Then
                    xc = (point_mutual.x - start_1.x) / a1_a2.x
                Else
                    xc = (point_mutual.y - start_1.y) / a1_a2.y
                End If
                If xc <= 1.0000001 And xc >= -1.0E-07 Then
                    mutual_found = True
                Else
                    mutual_found = False
                End If
            End If
        End If
10:     Return mutual_found
    End Function
End Module
