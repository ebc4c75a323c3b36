''' <summary>
''' Small maths helpers of the mesher: angle conventions, machine precision, and the plane
''' point-in-triangle, point-on-line and sort routines that the geometry modules share.
''' </summary>
Module myMath

    ''' <summary>Radians per degree: an angle in degrees times RADIAN is in radians.</summary>
    Public Const RADIAN As Double = Math.PI / 180.0#

    ''' <summary>Machine epsilon of Double.</summary>
    Public Const MACHEPS As Double = DBL_EPSILON

    ''' <summary>Direction of the vector (dx, dy) in radians, from 0 up to 2*Pi.</summary>
    Public Function Atn3(ByVal dy As Double, ByVal dx As Double) As Double
        Dim a As Double = Math.Atan2(dy, dx)
        If a < 0 Then a += 2.0# * Math.PI
        Return a
    End Function

    ''' <summary>Four-quadrant arc tangent of y/x in radians, from -Pi to Pi.</summary>
    Public Function ATN2(ByVal y As Double, ByVal x As Double) As Double
        Return Math.Atan2(y, x)
    End Function

    ''' <summary>Arc cosine in radians; arguments a rounding step outside [-1, 1] are clipped.</summary>
    Public Function Arccos(ByVal x As Double) As Double
        If x > 1.0# Then x = 1.0#
        If x < -1.0# Then x = -1.0#
        Return Math.Acos(x)
    End Function

    ''' <summary>Dot product of two vectors held in slots 1 to 3.</summary>
    Public Function DotProduct(ByRef a() As Double, ByRef b() As Double) As Double
        Return a(1) * b(1) + a(2) * b(2) + a(3) * b(3)
    End Function

    ''' <summary>
    ''' Twice the signed area of the triangle (x, y), (x1, y1), (x2, y2): positive when the point
    ''' lies to the left of the edge 1-2, negative to the right, 0 on its line.
    ''' </summary>
    Public Function GetAreaCross(ByVal x As Double, ByVal y As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return (x2 - x1) * (y - y1) - (y2 - y1) * (x - x1)
    End Function

    ''' <summary>
    ''' True when (px, py) lies inside the triangle 1-2-3 (either winding) or within the distance
    ''' whose square is tolsq of one of its sides.
    ''' </summary>
    Public Function PointInTriangle(ByVal px As Double, ByVal py As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal tolsq As Double) As Boolean
        Dim c1 As Double = GetAreaCross(px, py, x1, y1, x2, y2)
        Dim c2 As Double = GetAreaCross(px, py, x2, y2, x3, y3)
        Dim c3 As Double = GetAreaCross(px, py, x3, y3, x1, y1)
        If (c1 > 0 AndAlso c2 > 0 AndAlso c3 > 0) OrElse (c1 < 0 AndAlso c2 < 0 AndAlso c3 < 0) Then Return True
        Return SegmentDistanceSquared(px, py, x1, y1, x2, y2) <= tolsq OrElse
               SegmentDistanceSquared(px, py, x2, y2, x3, y3) <= tolsq OrElse
               SegmentDistanceSquared(px, py, x3, y3, x1, y1) <= tolsq
    End Function

    Private Function SegmentDistanceSquared(px As Double, py As Double, x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Double
        Dim dx As Double = x2 - x1, dy As Double = y2 - y1
        Dim l2 As Double = dx * dx + dy * dy
        Dim t As Double = 0
        If l2 > 0 Then t = Math.Max(0.0#, Math.Min(1.0#, ((px - x1) * dx + (py - y1) * dy) / l2))
        Return (x1 + t * dx - px) ^ 2 + (y1 + t * dy - py) ^ 2
    End Function

    ''' <summary>
    ''' True when point (x, y, z) lies on the segment 1-2, ends included, within the length
    ''' tolerance (Dimensions.LengthTol) of it; r is then its relative position along the segment,
    ''' 0 at point 1 and 1 at point 2 (callers that split lines drop the ends by r).
    ''' </summary>
    Public Function PointOnLineOld(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByRef r As Double) As Boolean
        Dim dx As Double = x2 - x1, dy As Double = y2 - y1, dz As Double = z2 - z1
        Dim l2 As Double = dx * dx + dy * dy + dz * dz
        r = 0
        If l2 <= 0 Then Return False
        Dim tol As Double = modMesh.Dimensions.LengthTol
        Dim t As Double = ((x - x1) * dx + (y - y1) * dy + (z - z1) * dz) / l2
        Dim L As Double = Math.Sqrt(l2)
        If t * L < -tol OrElse (t - 1.0#) * L > tol Then Return False
        t = Math.Max(0.0#, Math.Min(1.0#, t))
        Dim d2 As Double = (x1 + t * dx - x) ^ 2 + (y1 + t * dy - y) ^ 2 + (z1 + t * dz - z) ^ 2
        If d2 > tol * tol Then Return False
        r = t
        Return True
    End Function

    ''' <summary>
    ''' Index sort: reorders idx(1..n) so that values(idx(1)) <= values(idx(2)) <= ...; values
    ''' itself is left as it is.
    ''' </summary>
    Public Sub Sorter2(ByRef values() As Double, ByRef idx() As Integer, ByVal n As Integer)
        For i = 2 To n
            Dim k As Integer = idx(i)
            Dim j As Integer = i - 1
            Do While j >= 1 AndAlso values(idx(j)) > values(k)
                idx(j + 1) = idx(j)
                j -= 1
            Loop
            idx(j + 1) = k
        Next
    End Sub

End Module
