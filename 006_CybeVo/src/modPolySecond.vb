''' <summary>
''' Triangles of a second polygon, kept beside PolyTriangle (the first polygon's) for the
''' two-polygon cookie cut.
''' </summary>
Partial Module modPoly

    Friend SecondPolyTriangle() As TYTriangles
    Friend NumberSecondPolyTriangles As Integer

    ''' <summary>
    ''' Ear-clips the polygon px, PY (np vertices) into SecondPolyTriangle, leaving PolyTriangle
    ''' as it was.
    ''' </summary>
    Friend Sub SecondPolyTrianglesxy(ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer)
        Dim firstTriangles() As TYTriangles = PolyTriangle
        Dim firstNumber As Integer = NumberPolyTriangles
        PolyTrianglesxy(px, PY, np)
        SecondPolyTriangle = PolyTriangle
        NumberSecondPolyTriangles = NumberPolyTriangles
        PolyTriangle = firstTriangles
        NumberPolyTriangles = firstNumber
    End Sub

End Module
