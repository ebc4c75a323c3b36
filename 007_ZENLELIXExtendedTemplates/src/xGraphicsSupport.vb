' Packs cGMTriangle and cGMLine geometry into flat parallel arrays of Single positions, Int32
' colours and, for triangles, normals. The caller owns a shared write cursor K1, passed ByRef, and
' each call advances it by the number of vertices written. The caller must size the arrays
' beforehand, because nothing here grows them.
Imports ZENLELIX.NAUtil.Gr3D
Imports SharpDX

Public Class xGraphicsSupport

    ''' <summary>
    ''' Writes three vertices at K1, K1+1 and K1+2; for example, K1=6 fills slots 6 to 8 and leaves
    ''' K1=9. Unlike lines, triangle coordinates are not divided by CordFactor.
    ''' </summary>
    Public Shared Sub AddTrinagleToArrays(ByVal tTri As cGMTriangle, ByVal inColor As Int32, ByRef K1 As Integer,
                                     ByRef tClr() As Int32, ByRef tX() As Single, ByRef ty() As Single, ByRef tz() As Single,
                                           ByRef tNX() As Single, ByRef tNy() As Single, ByRef tNz() As Single, Optional inUsePointColor As Boolean = False)

        tX(K1) = CSng(tTri.Pt1.X)
        ty(K1) = CSng(tTri.Pt1.Y)
        tz(K1) = CSng(tTri.Pt1.Z)

        tX(K1 + 1) = CSng(tTri.Pt2.X)
        ty(K1 + 1) = CSng(tTri.Pt2.Y)
        tz(K1 + 1) = CSng(tTri.Pt2.Z)

        tX(K1 + 2) = CSng(tTri.Pt3.X)
        ty(K1 + 2) = CSng(tTri.Pt3.Y)
        tz(K1 + 2) = CSng(tTri.Pt3.Z)

        ' When the flag is set, each vertex keeps its own point colour. Otherwise all three
        ' vertices get inColor.
        If inUsePointColor = True Then
            tClr(K1) = tTri.Pt1.Color
            tClr(K1 + 1) = tTri.Pt2.Color
            tClr(K1 + 2) = tTri.Pt3.Color
        Else
            tClr(K1) = inColor
            tClr(K1 + 1) = inColor
            tClr(K1 + 2) = inColor
        End If

        ' The normals pass through SharpDX.Vector3, whose components are Single, so they land in
        ' the arrays at single precision.
        Dim tN1 As New SharpDX.Vector3(tTri.N1.X, tTri.N1.Y, tTri.N1.Z)
        Dim tN2 As New SharpDX.Vector3(tTri.N2.X, tTri.N2.Y, tTri.N2.Z)
        Dim tN3 As New SharpDX.Vector3(tTri.N3.X, tTri.N3.Y, tTri.N3.Z)


        tNX(K1) = tN1.X
        tNy(K1) = tN1.Y
        tNz(K1) = tN1.Z

        tNX(K1 + 1) = tN2.X
        tNy(K1 + 1) = tN2.Y
        tNz(K1 + 1) = tN2.Z

        tNX(K1 + 2) = tN3.X
        tNy(K1 + 2) = tN3.Y
        tNz(K1 + 2) = tN3.Z


        K1 += 3

    End Sub
    ''' <summary>
    ''' Lines write two vertices and no normals, and advance K1 by 2. Coordinates are divided by
    ''' xApp.CordFactor: with a factor of 1000, an X of 2500 is stored as 2.5.
    ''' </summary>
    Public Shared Sub AddLineToArrays(ByVal tTri As cGMLine, inColor As Integer,
                                      ByRef K1 As Integer, ByRef tClr() As Int32, ByRef tX() As Single, ByRef ty() As Single, ByRef tz() As Single)


        Dim tFac As Double = 1.0 / xApp.CordFactor

        tX(K1) = CSng(tTri.Pt1.X * tFac)
        ty(K1) = CSng(tTri.Pt1.Y * tFac)
        tz(K1) = CSng(tTri.Pt1.Z * tFac)

        tX(K1 + 1) = CSng(tTri.Pt2.X * tFac)
        ty(K1 + 1) = CSng(tTri.Pt2.Y * tFac)
        tz(K1 + 1) = CSng(tTri.Pt2.Z * tFac)

        tClr(K1) = inColor
        tClr(K1 + 1) = inColor

        K1 += 2


    End Sub


End Class
