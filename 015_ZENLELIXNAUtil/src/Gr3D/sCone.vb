' Models a truncated cone whose axis runs from Pt1 to Pt2, with radius Rad1 at the Pt1 end and
' Rad2 at the Pt2 end, and with Offset1 and Offset2 trimmed off the ends. GetLocalMesh builds a
' triangle mesh along +Z starting at the origin. GetGlobalMesh places it by shifting it by Offset1
' along Z, rotating Z onto the axis direction, then translating it to Pt1.
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Common.xApp
Imports ZENLELIX.NAUtil.Common.xMath
Imports System.Drawing
Imports System.Math
Namespace Gr3D
  Public Structure sCone
    Public Rad1 As Double
    Public Rad2 As Double
    Public Pt1, Pt2 As sPoint3D
    Public Offset1 As Double
    Public Offset2 As Double
    Public Params As sParameterInTextSet
#Region " Constructors"
    Public Sub New(inRad1 As Double, inRad2 As Double, inPt1 As sPoint3D, inPt2 As sPoint3D)
      Rad1 = inRad1
      Rad2 = inRad2
      Pt1 = inPt1
      Pt2 = inPt2
    End Sub
    Public Sub New(inRad1 As Double, inRad2 As Double, inPt1 As sPoint3D, inPt2 As sPoint3D, inOffset1 As Double, inOffset2 As Double)
      Rad1 = inRad1
      Rad2 = inRad2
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
    Public Function GetGlobalMesh(inMeshPref As cMeshPreferences) As cGMEntities
      Dim ToRet As cGMEntities
      ToRet = GetLocalMesh(inMeshPref)
      ' The offset is applied before rotating so that it ends up along the axis, and the move to
      ' Pt1 comes last so the rotation acts about the local origin.
      ToRet.Move(0, 0, Offset1)
      Dim xDir As sVector3 = DirVector()
      Dim mx As sMatrix = sMatrix.GetMatrixForGlobalZToVector(xDir)
      ToRet.Transform(mx)
      ToRet.Move(Pt1.X, Pt1.Y, Pt1.Z)
      Return ToRet
    End Function
    Function GetLocalMesh(inMeshPref As cMeshPreferences, Optional inReverseDirCos As Boolean = False) As cGMEntities
      ' A zero start radius would make the scale factors below divide by zero, so it is replaced
      ' by a hundredth of Rad2; since this runs on the structure itself, the field stays changed
      ' after the call.
      If Rad1 = 0 Then Rad1 = Rad2 / 100
      Dim validLen As Double = Length() - (Offset1 + Offset2)
      ' Fixed at two axial segments. Example: Rad1 = 1, Rad2 = 3 and validLen = 10 give DRD = 1
      ' and DL = 5, so segment 1 spans radii 1 to 2 at z 0 to 5 and segment 2 spans radii 2 to 3
      ' at z 5 to 10.
      Dim Ncirc As Integer = 2
      Dim nPy As Integer = inMeshPref.NPipeXSDiv
      Dim Po(), Pol1(), Pol2() As sPoint3D
      ' Po is one ring of radius Rad1, used from index 1 to uy; each segment scales copies of it,
      ' which is why the factors SC and SC1 are taken relative to Rad1.
      Po = mPipingMeshing.GenPathCircleArcXY(Rad1, 0, 360, nPy)
      Dim uy As Integer = Po.GetUpperBound(0)
      Dim nPx As Integer = Ncirc + 1
      Dim DL As Double = validLen / Ncirc
      Dim DRD As Double = (Rad2 - Rad1) / Ncirc
      Dim ubA As Integer = (uy - 1) * nPx
      Dim iCount As Integer = 0
      Dim ToRet As New cGMEntities(iCount)
      Dim Dir As Double = 1
      If inReverseDirCos Then Dir = -1
      ' Only the Triangles type builds anything; for any other type the empty collection created
      ' above is returned.
      Select Case inMeshPref.MeshEtityType
        Case eMeshEnitityTypes.Triangles
          ' Sized for more triangles than are made; it is filled from index 1 and copied into a
          ' collection of exactly iCount items afterwards.
          Dim A(ubA * 2) As cGMTriangle
          For ix As Integer = 1 To nPx - 1
            Pol1 = DirectCast(Po.Clone, sPoint3D())
            Pol2 = DirectCast(Po.Clone, sPoint3D())
            Dim R As Double = Rad1 + (ix - 1) * DRD
            Dim RR As Double = Rad1 + ix * DRD
            Dim SC As Double = R / Rad1
            Dim SC1 As Double = RR / Rad1
            Dim Rbot As Double = Rad1 * SC
            Dim Rtop As Double = Rad1 * SC1
            For iy As Integer = 1 To uy
              Pol1(iy).Scale(SC, SC, 1)
              Pol2(iy).Scale(SC1, SC1, 1)
            Next
            For iy As Integer = 1 To uy
              Pol1(iy).Move(0, 0, (ix - 1) * DL)
              Pol2(iy).Move(0, 0, ix * DL)
            Next
            ' Each pair of neighbouring ring points yields two triangles between the lower ring
            ' Pol1 and the upper ring Pol2. Only X and Y of the normals are set: the point's
            ' coordinates over its ring radius give a unit radial direction, negated when
            ' inReverseDirCos is True.
            For iy As Integer = 1 To uy - 1
              iCount += 1
              A(iCount) = New cGMTriangle(Pol2(iy + 1), Pol1(iy + 1), Pol1(iy),
                                          inMeshPref.ParentType, inMeshPref.ParentID)
              A(iCount).N1.X = Dir * Pol2(iy + 1).X / Rtop
              A(iCount).N1.Y = Dir * Pol2(iy + 1).Y / Rtop
              A(iCount).N2.X = Dir * Pol1(iy + 1).X / Rbot
              A(iCount).N2.Y = Dir * Pol1(iy + 1).Y / Rbot
              A(iCount).N3.X = Dir * Pol1(iy).X / Rbot
              A(iCount).N3.Y = Dir * Pol1(iy).Y / Rbot
              iCount += 1
              A(iCount) = New cGMTriangle(Pol2(iy), Pol2(iy + 1), Pol1(iy),
                                          inMeshPref.ParentType, inMeshPref.ParentID)
              A(iCount).N1.X = Dir * Pol2(iy).X / Rtop
              A(iCount).N1.Y = Dir * Pol2(iy).Y / Rtop
              A(iCount).N2.X = Dir * Pol2(iy + 1).X / Rtop
              A(iCount).N2.Y = Dir * Pol2(iy + 1).Y / Rtop
              A(iCount).N3.X = Dir * Pol1(iy).X / Rbot
              A(iCount).N3.Y = Dir * Pol1(iy).Y / Rbot
            Next
          Next
          ToRet = New cGMEntities(iCount)
          For icx As Integer = 1 To iCount
            ToRet.Items(icx) = A(icx)
          Next
      End Select
      Return ToRet
    End Function
#End Region
  End Structure
End Namespace
