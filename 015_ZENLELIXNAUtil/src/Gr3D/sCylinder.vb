' Models a circular cylinder of radius Radius whose axis runs from Pt1 to Pt2, with Offset1 and
' Offset2 cut from the ends. Each GetGlobalMesh overload calls its matching GetLocalMesh, which
' builds the surface along +Z from the origin. The result is then shifted by Offset1, rotated so Z
' lies on the axis, and moved to Pt1. The plain local mesh makes straight rings as triangles or
' quads. The sExtrudeParams version places each ring by its own station, scale, rotation and
' offset, so the body can taper, twist or shift and carry colours per point.
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Common.xApp
Imports ZENLELIX.NAUtil.Common.xMath
Imports System.Drawing
Imports System.Math
Namespace Gr3D
  Public Structure sCylinder
    Public Radius As Double
    Public Pt1, Pt2 As sPoint3D
    Public Offset1 As Double
    Public Offset2 As Double
    Public Params As sParameterInTextSet
#Region " Constructors"
    Public Sub New(inRad As Double, inPt1 As sPoint3D, inPt2 As sPoint3D)
      Radius = inRad
      Pt1 = inPt1
      Pt2 = inPt2
    End Sub
    Public Sub New(inRad As Double, inPt1 As sPoint3D, inPt2 As sPoint3D, inOffset1 As Double, inOffset2 As Double)
      Radius = inRad
      Pt1 = inPt1
      Pt2 = inPt2
      Offset1 = inOffset1
      Offset2 = inOffset2
    End Sub
#End Region
#Region "Methods"
    Public Function DirVector() As sVector3
      DirVector = sVector3.Subtract(Pt2.ToVector3(), Pt1.ToVector3())
      DirVector.Normalize()
    End Function
    Public Function Length() As Double
      Length = (sVector3.Subtract(Pt2.ToVector3(), Pt1.ToVector3())).Length()
    End Function
    Public Function GetGlobalMesh(inMeshPref As cMeshPreferences, Optional inTdiv As Integer = 0, Optional inLDiv As Integer = 0) As cGMEntities
      Dim ToRet As cGMEntities
      ToRet = GetLocalMesh(inMeshPref, inTdiv, inLDiv)
      ' Offset1 is applied along local Z before the rotation so it lands on the axis; the move to
      ' Pt1 comes last so the rotation acts about the local origin.
      ToRet.Move(0, 0, Offset1)
      Dim xDir As sVector3 = DirVector()
      Dim mx As sMatrix = sMatrix.GetMatrixForGlobalZToVector(xDir)
      ToRet.Transform(mx)
      ToRet.Move(Pt1.X, Pt1.Y, Pt1.Z)
      Return ToRet
    End Function
    ''' <summary>
    ''' Same placement steps as the overload above, applied to the mesh built from the extrusion
    ''' parameters.
    ''' </summary>
    Public Function GetGlobalMesh(inMeshPref As cMeshPreferences, inExtParams As sExtrudeParams) As cGMEntities
      Dim ToRet As cGMEntities
      ToRet = GetLocalMesh(inMeshPref, inExtParams)
      Dim xDir As sVector3 = DirVector()
      ToRet.Move(0, 0, Offset1)
      Dim mx As sMatrix = sMatrix.GetMatrixForGlobalZToVector(xDir)
      ToRet.Transform(mx)
      ToRet.Move(Pt1.X, Pt1.Y, Pt1.Z)
      Return ToRet
    End Function
    ''' <summary>
    ''' A positive inTdiv or inLDiv replaces the preference count for points round the ring or for
    ''' segments along the axis; zero or a negative value keeps the preference.
    ''' </summary>
    Function GetLocalMesh(inMeshPref As cMeshPreferences, Optional inTdiv As Integer = 0, Optional inLDiv As Integer = 0) As cGMEntities
      Dim R As Double = Radius
      Dim ValidLen As Double = Length() - (Offset1 + Offset2)
      Dim nL As Integer = inMeshPref.NLineDiv
      Dim nPy As Integer = inMeshPref.NPipeXSDiv
      If inTdiv > 0 Then
        nPy = inTdiv
      End If
      If inLDiv > 0 Then
        nL = inLDiv
      End If

      Dim Po(), Pol1(), Pol2() As sPoint3D
      Po = mPipingMeshing.GenPathCircleArcXY(R, 0, 360, nPy)
      Dim uy As Integer = Po.GetUpperBound(0)
      ' nL segments need nL + 1 rings; with ValidLen = 12 and nL = 3, DL = 4 and the rings sit at
      ' z 0, 4, 8 and 12.
      Dim nPx As Integer = nL + 1
      Dim DL As Double = ValidLen / nL
      Dim ubA As Integer = (uy - 1) * nPx
      Dim ToRet As New cGMEntities()
      Select Case inMeshPref.MeshEtityType
        Case eMeshEnitityTypes.Triangles
          ' Pol1 is the lower ring and Pol2 the upper ring of segment ix, both built from copies
          ' of Po.
          For ix As Integer = 1 To nPx - 1
            Pol1 = DirectCast(Po.Clone, sPoint3D())
            Pol2 = DirectCast(Po.Clone, sPoint3D())
            For iy As Integer = 1 To uy
              Pol1(iy).Move(0, 0, (ix - 1) * DL)
              Pol2(iy).Move(0, 0, ix * DL)
            Next
            ' Two triangles per pair of neighbouring ring points cover one quad of the side wall.
            ' Normals get X and Y only, the point coordinates over R, which gives the unit radial
            ' direction because the ring is centred on the axis: point (2, 0) with R = 2 gives (1,
            ' 0).
            For iy As Integer = 1 To uy - 1
              Dim Tri As New cGMTriangle(Pol2(iy + 1), Pol1(iy + 1), Pol1(iy),
                                          inMeshPref.ParentType, inMeshPref.ParentID)
              With Tri
                .N1.X = Pol2(iy + 1).X / R
                .N1.Y = Pol2(iy + 1).Y / R
                .N2.X = Pol1(iy + 1).X / R
                .N2.Y = Pol1(iy + 1).Y / R
                .N3.X = Pol1(iy).X / R
                .N3.Y = Pol1(iy).Y / R
              End With
              ToRet.Items.Add(Tri)
              Tri = New cGMTriangle(Pol2(iy), Pol2(iy + 1), Pol1(iy),
                                          inMeshPref.ParentType, inMeshPref.ParentID)
              With Tri
                .N1.X = Pol2(iy).X / R
                .N1.Y = Pol2(iy).Y / R
                .N2.X = Pol2(iy + 1).X / R
                .N2.Y = Pol2(iy + 1).Y / R
                .N3.X = Pol1(iy).X / R
                .N3.Y = Pol1(iy).Y / R
              End With
              ToRet.Items.Add(Tri)
            Next
          Next
        Case eMeshEnitityTypes.Quads
          ' Starting ix at 2 gives the z ranges (ix - 2)*DL to (ix - 1)*DL, the same spans as the
          ' triangle branch; each neighbouring pair of points becomes one entry from
          ' GenerateMeshFrom4Points.
          For ix As Integer = 2 To nPx
            Pol1 = DirectCast(Po.Clone, sPoint3D())
            Pol2 = DirectCast(Po.Clone, sPoint3D())
            For iy As Integer = 1 To uy
              Pol1(iy).Move(0, 0, (ix - 2) * DL)
              Pol2(iy).Move(0, 0, (ix - 1) * DL)
            Next
            For iy As Integer = 1 To uy - 1
              ToRet.Items.Add(mPipingMeshing.GenerateMeshFrom4Points(Pol1(iy), Pol1(iy + 1), Pol2(iy), Pol2(iy + 1), True))
            Next
          Next
        ' TriangleMesh, like any type not listed, produces no items.
        Case eMeshEnitityTypes.TriangleMesh
      End Select
      Return ToRet
    End Function
    ''' <summary>
    ''' Points is read from index 1, one ring per point, so NPoints = 5 gives four segments.
    ''' </summary>
    Function GetLocalMesh(inMeshPref As cMeshPreferences, inParams As sExtrudeParams) As cGMEntities
      Dim R As Double = Radius
      Dim ValidLen As Double = Length() - (Offset1 + Offset2)
      Dim nL As Integer = inParams.NPoints - 1
      Dim nPy As Integer = inMeshPref.NPipeXSDiv

      Dim Po(), Pol1(), Pol2() As sPoint3D
      Po = mPipingMeshing.GenPathCircleArcXY(R, 0, 360, nPy)
      Dim uy As Integer = Po.GetUpperBound(0)
      Dim nPx As Integer = nL + 1
      Dim Nrm1(uy), Nrm2(uy) As sPoint3D
      Dim DL As Double = ValidLen / nL
      Dim ubA As Integer = (uy - 1) * nPx
      Dim ToRet As New cGMEntities()
      Select Case inMeshPref.MeshEtityType
        ' Quads and any type other than Triangles return an empty collection.
        Case eMeshEnitityTypes.Quads
        Case eMeshEnitityTypes.Triangles
          For ix As Integer = 1 To nPx - 1
            ' Station is scaled by the valid length and Offset1 adds an absolute shift: Station
            ' 0.5, ValidLen 10 and Offset1 0.2 put the ring at z = 5.2.
            Dim Z1 As Double = inParams.Points(ix).Station * ValidLen
            Dim Z2 As Double = inParams.Points(ix + 1).Station * ValidLen
            Z1 += inParams.Points(ix).Offset1
            Z2 += inParams.Points(ix + 1).Offset1
            Pol1 = DirectCast(Po.Clone, sPoint3D())
            Pol2 = DirectCast(Po.Clone, sPoint3D())
            For iy As Integer = 1 To uy
              ' Ring point iy takes colour iy of its station when the station at ix has a colour
              ' array.
              If inParams.Points(ix).Colors IsNot Nothing Then
                Pol1(iy).Color = inParams.Points(ix).Colors(iy)
                Pol2(iy).Color = inParams.Points(ix + 1).Colors(iy)
              End If
              ' For each ring point the steps are: scale X and Y, rotate about Z by Rot1, about X
              ' by Rot2 and about Y by Rot3, then shift in X and Y by Offset2 and Offset3.
              ' Rotations do not commute, so reordering them changes the shape. Rotating before
              ' the Z move keeps each rotation centred on the local origin.
              Pol1(iy).Scale(inParams.Points(ix).Scale2, inParams.Points(ix).Scale3, 1)
              Pol2(iy).Scale(inParams.Points(ix + 1).Scale2, inParams.Points(ix + 1).Scale3, 1)
              Dim mx As sMatrix = sMatrix.Identity()
              mx = sMatrix.RotationZ(inParams.Points(ix).Rot1)
              Pol1(iy).Transform(mx)
              mx = sMatrix.RotationX(inParams.Points(ix).Rot2)
              Pol1(iy).Transform(mx)
              mx = sMatrix.RotationY(inParams.Points(ix).Rot3)
              Pol1(iy).Transform(mx)
              mx = sMatrix.RotationZ(inParams.Points(ix + 1).Rot1)
              Pol2(iy).Transform(mx)
              mx = sMatrix.RotationX(inParams.Points(ix + 1).Rot2)
              Pol2(iy).Transform(mx)
              mx = sMatrix.RotationY(inParams.Points(ix + 1).Rot3)
              Pol2(iy).Transform(mx)
              Pol1(iy).Move(inParams.Points(ix).Offset2, inParams.Points(ix).Offset3, 0)
              Pol2(iy).Move(inParams.Points(ix + 1).Offset2, inParams.Points(ix + 1).Offset3, 0)
            Next
            For iy As Integer = 1 To uy
              Pol1(iy).Move(0, 0, Z1)
              Pol2(iy).Move(0, 0, Z2)
            Next
            ' Each normal is the edge from point iy to iy + 1 turned a quarter turn in the XY
            ' plane, (dy, -dx) over the edge length: the edge (1, 0) to (0, 1) gives (0.707,
            ' 0.707). They are computed after the transforms, so they follow the scaled and
            ' rotated ring.
            For iy As Integer = 1 To uy - 1
              Dim dx1 As Double = Pol1(iy + 1).X - Pol1(iy).X
              Dim dy1 As Double = Pol1(iy + 1).Y - Pol1(iy).Y
              Dim d1 As Double = Sqrt(dx1 * dx1 + dy1 * dy1)
              Nrm1(iy).X = dy1 / d1
              Nrm1(iy).Y = -dx1 / d1
              Nrm1(iy).Z = 0
              Dim dx2 As Double = Pol2(iy + 1).X - Pol2(iy).X
              Dim dy2 As Double = Pol2(iy + 1).Y - Pol2(iy).Y
              Dim d2 As Double = Sqrt(dx2 * dx2 + dy2 * dy2)
              Nrm2(iy).X = dy2 / d2
              Nrm2(iy).Y = -dx2 / d2
              Nrm2(iy).Z = 0
            Next
            ' The last ring point takes the first point's normal, so the closing edge reuses it.
            Nrm1(uy) = Nrm1(1)
            Nrm2(uy) = Nrm2(1)
            ' Same triangle pattern as the plain mesh, but all three normal components come from
            ' the edge normals of the matching points.
            For iy As Integer = 1 To uy - 1
              Dim Tri As New cGMTriangle(Pol2(iy + 1), Pol1(iy + 1), Pol1(iy),
                                          inMeshPref.ParentType, inMeshPref.ParentID)
              With Tri
                .N1.X = Nrm2(iy + 1).X
                .N1.Y = Nrm2(iy + 1).Y
                .N1.Z = Nrm2(iy + 1).Z
                .N2.X = Nrm1(iy + 1).X
                .N2.Y = Nrm1(iy + 1).Y
                .N2.Z = Nrm1(iy + 1).Z
                .N3.X = Nrm1(iy).X
                .N3.Y = Nrm1(iy).Y
                .N3.Z = Nrm1(iy).Z
              End With
              ToRet.Items.Add(Tri)
              Tri = New cGMTriangle(Pol2(iy), Pol2(iy + 1), Pol1(iy),
                                          inMeshPref.ParentType, inMeshPref.ParentID)
              With Tri
                .N1.X = Nrm2(iy).X
                .N1.Y = Nrm2(iy).Y
                .N1.Z = Nrm2(iy).Z
                .N2.X = Nrm2(iy + 1).X
                .N2.Y = Nrm2(iy + 1).Y
                .N2.Z = Nrm2(iy + 1).Z
                .N3.X = Nrm1(iy).X
                .N3.Y = Nrm1(iy).Y
                .N3.Z = Nrm1(iy).Z
              End With
              ToRet.Items.Add(Tri)
            Next
          Next
      End Select
      Return ToRet
    End Function
#End Region
  End Structure
End Namespace
