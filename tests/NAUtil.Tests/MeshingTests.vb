''' <summary>3D shape meshing (GetLocalMesh / GetGlobalMesh into cGMEntities), sMatrix and 3D geometry.</summary>
Public Class MeshingTests

    <Fact>
    Public Sub CylinderMeshLiesOnItsSurfaceAroundTheAxis()
        ' A tube of radius 2 from (0,0,0) to (10,0,0): 8 facets round, 2 bands along.
        Dim cyl As New sCylinder(2, New sPoint3D(0, 0, 0), New sPoint3D(10, 0, 0))
        Dim pref As New cMeshPreferences(8, 2, 32, 16, 32) With {.ParentType = "Pipe", .ParentID = "P1"}
        Dim mesh As cGMEntities = cyl.GetGlobalMesh(pref)
        Assert.Equal(2 * 8 * 2, mesh.Count)
        For i As Integer = 1 To mesh.Count
            Dim t As cGMTriangle = Assert.IsType(Of cGMTriangle)(mesh(i))
            Assert.Equal("P1", t.ParentID)
            For Each p As sPoint3D In {t.Pt1, t.Pt2, t.Pt3}
                Assert.InRange(p.X, -0.0001, 10.0001)
                Assert.Equal(2.0, Math.Sqrt(p.Y * p.Y + p.Z * p.Z), 4)
            Next
        Next
    End Sub

    <Fact>
    Public Sub BlockHasTwelveTrianglesAndQuadsMeshAsPolygons()
        Dim tris As cGMEntities = New sBlock(2, 4, 6).GetTriangles(True)
        Assert.Equal(12, tris.Count)
        Dim b As New sBounds3D(0)
        tris.UpdateBounds(b)
        Assert.Equal(New Double() {-1, -2, -3, 1, 2, 3}, {b.MinX, b.MinY, b.MinZ, b.MaxX, b.MaxY, b.MaxZ})
        ' A quad mesh of a cylinder gives four-point polygons, one a facet and band.
        Dim pref As New cMeshPreferences(6, 1, 32, 16, 32) With {.MeshEtityType = eMeshEnitityTypes.Quads}
        Dim quads As cGMEntities = New sCylinder(1, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 5)).GetGlobalMesh(pref)
        Assert.Equal(6, quads.Count)
        Assert.All(Enumerable.Range(1, quads.Count), Sub(i) Assert.Equal(4, DirectCast(quads(i), cGMPolygon).Points.GetUpperBound(0)))
    End Sub

    <Fact>
    Public Sub ClonedModelMirrorsApartFromTheOriginal()
        Dim m As New cGeomModel("Deck")
        m.Entities.Add(New cGMTriangle(New sPoint3D(0, 0, 0), New sPoint3D(2, 0, 0), New sPoint3D(0, 1, 0)))
        Dim c As cGeomModel = DirectCast(m.Clone, cGeomModel)
        Assert.Equal("Deck", c.IDName)
        ' Mirrored about the global YZ plane through its largest X.
        c.MirrorAboutAxis(eMirrorPlaneTypes.GlobalYZ)
        Assert.Equal(New Double() {2, 4}, {c.GetBounds.MinX, c.GetBounds.MaxX})
        Assert.Equal(New Double() {0, 2}, {m.GetBounds.MinX, m.GetBounds.MaxX})
    End Sub

    <Fact>
    Public Sub MeshNormalsPointOutOfTheSolid()
        ' The other winding of a block keeps the unit face normals.
        Dim tris As cGMEntities = New sBlock(2, 4, 6).GetTriangles(False)
        For i As Integer = 1 To tris.Count
            Dim t As cGMTriangle = DirectCast(tris(i), cGMTriangle)
            Dim c As New sPoint3D((t.Pt1.X + t.Pt2.X + t.Pt3.X) / 3, (t.Pt1.Y + t.Pt2.Y + t.Pt3.Y) / 3, (t.Pt1.Z + t.Pt2.Z + t.Pt3.Z) / 3)
            Assert.Equal(1.0, t.N1.DistanceFromPoint(New sPoint3D(0, 0, 0)), 6)
            Assert.True(t.N1.X * c.X + t.N1.Y * c.Y + t.N1.Z * c.Z > 0)
        Next
        ' A plate disk's bore faces the axis and its rim faces away from it.
        Dim disk As cGMEntities = New sPlateDisk(2, 6, 1).GetLocalMesh(New cMeshPreferences(8, 1, 32, 16, 8))
        Dim rings As Integer = 0
        For i As Integer = 1 To disk.Count
            Dim t As cGMTriangle = DirectCast(disk(i), cGMTriangle)
            Dim r As Double = Math.Sqrt(t.Pt1.X ^ 2 + t.Pt1.Y ^ 2)
            If Math.Abs(Math.Sqrt(t.Pt2.X ^ 2 + t.Pt2.Y ^ 2) - r) + Math.Abs(Math.Sqrt(t.Pt3.X ^ 2 + t.Pt3.Y ^ 2) - r) < 0.0001 Then
                rings += 1
                Assert.Equal(r > 2, t.N1.X * t.Pt1.X + t.N1.Y * t.Pt1.Y > 0)
            End If
        Next
        Assert.True(rings > 0)
    End Sub

    <Fact>
    Public Sub MatrixTransformsAndGeometry()
        ' Turning global Z to a unit direction and back leaves a point where it was.
        Dim p As New sPoint3D(1, 2, 3)
        Dim dirV As New sVector3(0.6, 0.8, 0)
        p.Transform(sMatrix.GetMatrixForGlobalZToVector(dirV))
        p.Transform(sMatrix.GetMatrixForVectorToGlobalZ(dirV))
        Assert.Equal(1.0, p.X, 4) : Assert.Equal(2.0, p.Y, 4) : Assert.Equal(3.0, p.Z, 4)
        ' Global Z sent to a vector along X lands on X.
        Dim z As New sPoint3D(0, 0, 5)
        z.Transform(sMatrix.GetMatrixForGlobalZToVector(New sVector3(1, 0, 0)))
        Assert.Equal(5.0, Math.Abs(z.X), 4)
        ' A plane through three points has the unit normal of their cross product.
        Dim n As sVector3 = New sPlane(New sPoint3D(0, 0, 0), New sPoint3D(100, 0, 0), New sPoint3D(0, 100, 0)).ComputeNormal
        Assert.Equal(1.0, Math.Abs(n.Z), 5)
        Dim ln As New sLine3D(0, 0, 0, 3, 4, 0)
        Assert.Equal(5.0, ln.Length, 6)
        Assert.Equal(5.0, New sPoint3D(3, 4, 0).DistanceFromPoint(New sPoint3D(0, 0, 0)), 6)
        ' A point before the start projects to before the start; crossing lines meet where they cross.
        Dim onLn As sPoint3D
        Assert.True(New sLine3D(0, 0, 0, 10, 0, 0).IsPointOnLine(New sPoint3D(-2, 0, 0), 0.001, onLn))
        Assert.Equal(-2.0, onLn.X, 6)
        Dim cross As sPoint3D = New sLine3D(0, 0, 0, 1, 0, 1).GetIntersection(New sLine3D(1, 0, 0, 0, 0, 1))
        Assert.Equal({0.5, 0.0, 0.5}, {cross.X, cross.Y, cross.Z})
        ' Global X sent to the X axis itself leaves a point where it was; a standard plane has its normal.
        Dim x As New sPoint3D(5, 5, 0)
        x.Transform(sMatrix.GetMatrixForGlobalXToVector(New sVector3(1, 0, 0)))
        Assert.Equal(5.0, x.X, 4) : Assert.Equal(5.0, x.Y, 4)
        Assert.Equal(1.0, Math.Abs(New sPlane(eStandardPlaneTypes.XY).UnitNormal.Z), 5)
        ' Setting a point past the end stores it.
        Dim pts As New sPoints3D(2)
        pts(3) = New sPoint3D(7, 8, 9)
        Assert.Equal(7.0, pts(3).X)
    End Sub

    <Fact>
    Public Sub HangersKeepTheirEndPointWhenMeshed()
        ' A rod from a pipe running along X up to Z 1000: meshing lowers the rod's end only for the mesh.
        Dim p1 As New sPoint3D(0, 0, 0), p2 As New sPoint3D(0, 0, 1000), p3 As New sPoint3D(100, 0, 0)
        Dim pref As New cMeshPreferences(8, 2, 32, 16, 32)
        Dim rigid As New sHangerRigid(20, 100, 30, 10, p1, p2, p3) : rigid.GetLocalMesh(pref)
        Dim spring As New sHangerSpring(20, 100, 60, 0, 200, 30, 10, p1, p2, p3) : spring.GetLocalMesh(pref)
        Dim constant As New sHangerSpringConstant(20, 100, 200, 10, 500, 30, 10, p1, p2, p3) : constant.GetLocalMesh(pref)
        Dim snubber As New sHangerSnubber(20, 100, 60, 200, 30, 200, 30, 10, p1, p2, p3) : snubber.GetLocalMesh(pref)
        Dim can As New sSpringCan(20, 100, 30, 10, p1, p2, p3) : can.GetLocalMesh(pref)
        Assert.Equal({1000.0, 1000.0, 1000.0, 1000.0, 1000.0}, {rigid.Pt2.Z, spring.Pt2.Z, constant.Pt2.Z, snubber.Pt2.Z, can.Pt2.Z})
    End Sub

    <Fact>
    Public Sub ElevationViewsTakeThePlanesAxes()
        ' A face standing in the XZ plane, and a point, seen in elevation.
        Dim m As New cGeomModel("Wall")
        m.Entities.Add(New cGMPolygon(New sPoint3D(0, 0, 0), New sPoint3D(4, 0, 0), New sPoint3D(4, 0, 3), New sPoint3D(0, 0, 3)))
        Dim pt As sPoint2D = m.ToView2D(ViewPlanes.XZ).Areas(0).Points(3)
        Assert.Equal({4.0, 3.0}, {pt.X, pt.Y})
        pt = DirectCast(New cGMPoint(1, 2, 3).ToGraphicEnt2D(ViewPlanes.YZ), sPoint2D)
        Assert.Equal({2.0, 3.0}, {pt.X, pt.Y})
    End Sub

End Class
