' Models an axis-aligned box centred on the origin, with edge lengths Lx, Ly and Lz, and turns it
' into surface geometry. Both methods build the same eight corners: p0 to p3 lie on the y = -Ly/2
' side and p4 to p7 on the y = +Ly/2 side. They then emit the six faces, either as twelve
' triangles carrying a normal per face or as six four-point polygons. The inCW flag only reverses
' each face's vertex order; the faces and their sequence stay the same.
Option Strict On
Imports ZENLELIX.NAUtil.Common.xMath
Imports ZENLELIX.NAUtil.Common
Imports System.Math
Namespace Gr3D
  Public Structure sBlock
    ''' <summary>
    ''' Full edge length along X; corners sit at plus or minus half of it, so Lx = 4 puts them at x
    ''' = -2 and x = 2.
    ''' </summary>
    Public Lx As Double
    Public Ly As Double
    Public Lz As Double
    Public Params As sParameterInTextSet
#Region " Constructors"
    Public Sub New(inLx As Double, inLy As Double, inLz As Double)
      Me.Lx = inLx
      Me.Ly = inLy
      Me.Lz = inLz
    End Sub


#End Region
#Region "Methods"
    ''' <summary>
    ''' With inCW True each triangle runs clockwise seen from outside its face: for the +Z face,
    ''' (p6, p2, p3) goes (+,+) to (+,-) to (-,-) in x,y, and the z of the cross product of its
    ''' edges is -Lx*Ly. The other branch reverses each triangle to counter-clockwise. The two
    ''' triangles of a face share one diagonal.
    ''' </summary>
    Public Function GetTriangles(inCW As Boolean) As cGMEntities
      Dim cg As New cGMEntities(0)
      Dim p0 As New sPoint3D(-Lx / 2, -Ly / 2, -Lz / 2)
      Dim p1 As New sPoint3D(Lx / 2, -Ly / 2, -Lz / 2)
      Dim p2 As New sPoint3D(Lx / 2, -Ly / 2, Lz / 2)
      Dim p3 As New sPoint3D(-Lx / 2, -Ly / 2, Lz / 2)
      Dim p4 As New sPoint3D(-Lx / 2, Ly / 2, -Lz / 2)
      Dim p5 As New sPoint3D(Lx / 2, Ly / 2, -Lz / 2)
      Dim p6 As New sPoint3D(Lx / 2, Ly / 2, Lz / 2)
      Dim p7 As New sPoint3D(-Lx / 2, Ly / 2, Lz / 2)
      ' dc1 to dc6 are the outward unit normals of the +Z, +X, -Z, -X, +Y and -Y faces, and each
      ' is passed for all three vertices, so every vertex of a face carries the same normal.
      Dim dc1 As New sPoint3D(0, 0, 1)
      Dim dc2 As New sPoint3D(1, 0, 0)
      Dim dc3 As New sPoint3D(0, 0, -1)
      Dim dc4 As New sPoint3D(-1, 0, 0)
      Dim dc5 As New sPoint3D(0, 1, 0)
      Dim dc6 As New sPoint3D(0, -1, 0)

      If inCW Then
        cg.Add(New cGMTriangle(p6, p2, p3, dc1, dc1, dc1))
        cg.Add(New cGMTriangle(p7, p6, p3, dc1, dc1, dc1))
        cg.Add(New cGMTriangle(p5, p1, p2, dc2, dc2, dc2))
        cg.Add(New cGMTriangle(p6, p5, p2, dc2, dc2, dc2))
        cg.Add(New cGMTriangle(p4, p0, p1, dc3, dc3, dc3))
        cg.Add(New cGMTriangle(p5, p4, p1, dc3, dc3, dc3))
        cg.Add(New cGMTriangle(p7, p3, p0, dc4, dc4, dc4))
        cg.Add(New cGMTriangle(p4, p7, p0, dc4, dc4, dc4))
        cg.Add(New cGMTriangle(p5, p6, p7, dc5, dc5, dc5))
        cg.Add(New cGMTriangle(p4, p5, p7, dc5, dc5, dc5))
        cg.Add(New cGMTriangle(p0, p3, p2, dc6, dc6, dc6))
        cg.Add(New cGMTriangle(p1, p0, p2, dc6, dc6, dc6))
      Else
        ' The opposite winding passes the same dc1 to dc6 as the other branch, face by face.
        cg.Add(New cGMTriangle(p3, p2, p6, dc1, dc1, dc1))
        cg.Add(New cGMTriangle(p3, p6, p7, dc1, dc1, dc1))
        cg.Add(New cGMTriangle(p2, p1, p5, dc2, dc2, dc2))
        cg.Add(New cGMTriangle(p2, p5, p6, dc2, dc2, dc2))
        cg.Add(New cGMTriangle(p1, p0, p4, dc3, dc3, dc3))
        cg.Add(New cGMTriangle(p1, p4, p5, dc3, dc3, dc3))
        cg.Add(New cGMTriangle(p0, p3, p7, dc4, dc4, dc4))
        cg.Add(New cGMTriangle(p0, p7, p4, dc4, dc4, dc4))
        cg.Add(New cGMTriangle(p7, p6, p5, dc5, dc5, dc5))
        cg.Add(New cGMTriangle(p7, p5, p4, dc5, dc5, dc5))
        cg.Add(New cGMTriangle(p2, p3, p0, dc6, dc6, dc6))
        cg.Add(New cGMTriangle(p2, p0, p1, dc6, dc6, dc6))
      End If
      Return cg
    End Function
    ''' <summary>
    ''' Emits one four-corner polygon per face, with the same face order and the same winding rule
    ''' as GetTriangles; no normals are passed to the polygons.
    ''' </summary>
    Public Function GetQuads(inCW As Boolean) As cGMEntities
      Dim cg As New cGMEntities(0)
      Dim p0 As New sPoint3D(-Lx / 2, -Ly / 2, -Lz / 2)
      Dim p1 As New sPoint3D(Lx / 2, -Ly / 2, -Lz / 2)
      Dim p2 As New sPoint3D(Lx / 2, -Ly / 2, Lz / 2)
      Dim p3 As New sPoint3D(-Lx / 2, -Ly / 2, Lz / 2)
      Dim p4 As New sPoint3D(-Lx / 2, Ly / 2, -Lz / 2)
      Dim p5 As New sPoint3D(Lx / 2, Ly / 2, -Lz / 2)
      Dim p6 As New sPoint3D(Lx / 2, Ly / 2, Lz / 2)
      Dim p7 As New sPoint3D(-Lx / 2, Ly / 2, Lz / 2)
      Dim dc1 As New sPoint3D(0, 0, 1)
      Dim dc2 As New sPoint3D(1, 0, 1)
      Dim dc3 As New sPoint3D(0, 0, -1)
      Dim dc4 As New sPoint3D(-1, 0, 1)
      Dim dc5 As New sPoint3D(0, 1, 0)
      Dim dc6 As New sPoint3D(0, -1, 0)
      If inCW Then
        cg.Add(New cGMPolygon(p6, p2, p3, p7))
        cg.Add(New cGMPolygon(p5, p1, p2, p6))
        cg.Add(New cGMPolygon(p4, p0, p1, p5))
        cg.Add(New cGMPolygon(p7, p3, p0, p4))
        cg.Add(New cGMPolygon(p5, p6, p7, p4))
        cg.Add(New cGMPolygon(p0, p3, p2, p1))
      Else
        cg.Add(New cGMPolygon(p3, p2, p6, p7))
        cg.Add(New cGMPolygon(p2, p1, p5, p6))
        cg.Add(New cGMPolygon(p1, p0, p4, p5))
        cg.Add(New cGMPolygon(p0, p3, p7, p4))
        cg.Add(New cGMPolygon(p7, p6, p5, p4))
        cg.Add(New cGMPolygon(p2, p3, p0, p1))
      End If
      Return cg
    End Function
#End Region
  End Structure
End Namespace
