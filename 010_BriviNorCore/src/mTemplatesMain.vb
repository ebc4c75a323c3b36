' Flattens triangles and line segments into parallel single-precision arrays of positions, colors
' and, for triangles, normals. Both helpers write at index K1 and advance it through ByRef (3 per
' triangle, 2 per line), so repeated calls append one after another into arrays that the caller
' has already sized.
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr3D
Module mTemplatesMain

#Region "Creating geom for reg template and doest need"
    ''' <summary>
    ''' Triangle coordinates are copied unscaled. With inUsePointColor each corner keeps its point's
    ''' color; otherwise all three get inColor. The arrays must reach index K1+2.
    ''' </summary>
    Public Sub AddTrinagleToArrays(ByVal tTri As cGMTriangle, ByVal inColor As Integer, ByRef K1 As Integer, ByRef tClr() As Integer, ByRef tX() As Single, ByRef ty() As Single, ByRef tz() As Single, ByRef tNX() As Single, ByRef tNy() As Single, ByRef tNz() As Single, Optional ByVal inUsePointColor As Boolean = False)
        'Make this more efficient to expand
        tX(K1) = CSng(tTri.Pt1.X)
        ty(K1) = CSng(tTri.Pt1.Y)
        tz(K1) = CSng(tTri.Pt1.Z)
        tX(K1 + 1) = CSng(tTri.Pt2.X)
        ty(K1 + 1) = CSng(tTri.Pt2.Y)
        tz(K1 + 1) = CSng(tTri.Pt2.Z)
        tX(K1 + 2) = CSng(tTri.Pt3.X)
        ty(K1 + 2) = CSng(tTri.Pt3.Y)
        tz(K1 + 2) = CSng(tTri.Pt3.Z)
        If inUsePointColor Then
            tClr(K1) = tTri.Pt1.Color
            tClr(K1 + 1) = tTri.Pt2.Color
            tClr(K1 + 2) = tTri.Pt3.Color
        Else
            tClr(K1) = inColor
            tClr(K1 + 1) = inColor
            tClr(K1 + 2) = inColor
        End If
        Dim n1 As New sVector3(CSng(tTri.N1.X), CSng(tTri.N1.Y), CSng(tTri.N1.Z))
        Dim n2 As New sVector3(CSng(tTri.N2.X), CSng(tTri.N2.Y), CSng(tTri.N2.Z))
        Dim n3 As New sVector3(CSng(tTri.N3.X), CSng(tTri.N3.Y), CSng(tTri.N3.Z))
        tNX(K1) = n1.X
        tNy(K1) = n1.Y
        tNz(K1) = n1.Z
        tNX(K1 + 1) = n2.X
        tNy(K1 + 1) = n2.Y
        tNz(K1 + 1) = n2.Z
        tNX(K1 + 2) = n3.X
        tNy(K1 + 2) = n3.Y
        tNz(K1 + 2) = n3.Z
        K1 += 3

    End Sub
    Public Sub AddLineToArrays(ByVal tTri As cGMLine, ByVal inColor As Integer, ByRef K1 As Integer, ByRef tClr() As Integer, ByRef tX() As Single, ByRef ty() As Single, ByRef tz() As Single)
        'Make this more efficient to expand

        Dim tfac As Double = 1 / xApp.CordFactor
        tX(K1) = CSng(tTri.Pt1.X * tfac)
        ty(K1) = CSng(tTri.Pt1.Y * tfac)
        tz(K1) = CSng(tTri.Pt1.Z * tfac)
        tX(K1 + 1) = CSng(tTri.Pt2.X * tfac)
        ty(K1 + 1) = CSng(tTri.Pt2.Y * tfac)
        tz(K1 + 1) = CSng(tTri.Pt2.Z * tfac)
        tClr(K1) = inColor
        tClr(K1 + 1) = inColor

        K1 += 2

    End Sub

#End Region

End Module
