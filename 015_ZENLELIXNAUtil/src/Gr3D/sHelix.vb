Imports System.Math
Imports ZENLELIX.NAUtil.Gr3D.mPipingMeshing
Imports ZENLELIX.NAUtil.Common

Namespace Gr3D

  ''' <summary>
  ''' Ring swept about local Z from StartAng to EndAng, rising by Len. Its radius and section
  ''' diameter can taper from Radius1 and PipeDia1 to Radius2 and PipeDia2; the constructor sets
  ''' both ends equal.
  ''' </summary>
  Public Structure sHelix
#Region "Fields"
    Public Radius1 As Double
    Public Radius2 As Double
    Public StartAng As Double
    Public EndAng As Double
    Public PipeDia1 As Double
    Public PipeDia2 As Double
    Public Pt1 As sPoint3D
    Public Pt2 As sPoint3D
    Public Offset1 As Double
    Public Offset2 As Double
    Public Params As sParameterInTextSet

#End Region

#Region "Constructor"
    Sub New(inRad As Double, inPt1 As sPoint3D, inPt2 As sPoint3D, inRingDia As Double, inStartAng As Double, inEndAng As Double)
      Radius1 = inRad
      Radius2 = inRad
      Pt1 = inPt1
      Pt2 = inPt2
      PipeDia1 = inRingDia
      PipeDia2 = inRingDia
      StartAng = inStartAng
      EndAng = inEndAng
    End Sub

#End Region


#Region "Properties"
    Function DirVector() As sVector3
      Dim vTmp As sVector3 = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
      vTmp.Normalize()
      Return vTmp
    End Function

    Function Length() As Double
      Return sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3).Length
    End Function
#End Region

#Region "Functions"
    ''' <summary>
    ''' Aligns local Z with the direction from Pt1 to Pt2, then moves to Pt1.
    ''' </summary>
    Public Function GetGlobalMesh(inMeshPref As cMeshPreferences) As cGMEntities
      Dim Gm As cGMEntities = Me.GetLocalMesh(inMeshPref)
      Dim M As sMatrix = sMatrix.GetMatrixForGlobalZToVector(Me.DirVector)
      Gm.Transform(M)
      Gm.Move(Me.Pt1.X, Me.Pt1.Y, Me.Pt1.Z)
      Return Gm
    End Function

    Public Function GetLocalMesh(inMeshPref As cMeshPreferences) As cGMEntities
      ' This method creates a helical mesh. The big ring, right now the suspending ring at the support.
      ' It generates the cross sections, one as big, other as small as Npts, the number of points on the cross sections depends on NCROSS
      ' After that  it interpolates between the staning and the ending position 
      ' At the end it creates triangles joining every three cross sections,(two at the same precise location). The edge being the path, at the edge of a pie, or washer, piece.
      Dim Gm As New cGMEntities(0)
      ' Total rise along the helix axis.
      Dim Len As Double = Length - (Offset1 + Offset2)
      Dim IY, IX As Integer
      Dim Ang, Ang1 As Double
      ' One section per 10 degrees, e.g. 0 to 360 gives 36. A span of 5 degrees or less, or a
      ' negative span, gives 0 or fewer. The step sizes below are then infinite or NaN, but the
      ' loop does not run and the mesh is empty.
      Dim NCrossSections As Integer = CInt((EndAng - StartAng) / 10.0) ' I use 36 cross sections for 360 degrees

      Dim Ncross As Integer = 16
      Dim PathBig As sPoint3D() = mPipingMeshing.GenPathCircleArcXZ(PipeDia1 / 2.0, 0.0, 360, Ncross) ' we use only x,z
      ' The loops run from 1 to Npts, so element 0 of each path is never read.
      Dim Npts As Integer = PathBig.GetUpperBound(0)
      Dim NCor1 As Integer = NCrossSections
      Dim CorAng As Double = (EndAng - StartAng) / NCrossSections
      Dim CorZ As Double = (Len) / NCrossSections
      Dim CorR As Double = (PipeDia2 - PipeDia1) / NCrossSections
      Dim CorW As Double = (Radius2 - Radius1) / NCrossSections
      'create the 1st half circular section by do scaling " stretching"
      Dim PathSmall(Npts) As sPoint3D
      For Ipt As Integer = 1 To Npts
        PathSmall(Ipt).X = PathBig(Ipt).X
        PathSmall(Ipt).Z = PathBig(Ipt).Z
      Next Ipt

      ' IMeshStyle 0:quads, 1:Triangles
      'go generate the cross sections
      Select Case inMeshPref.MeshEtityType
        Case eMeshEnitityTypes.Quads
        ' do nothing, right now

        Case eMeshEnitityTypes.Triangles
          'lets try and see, with triangles
          Dim P0Big(), P0Sma(), P1Big(), P1Sma() As sPoint3D '4 vectors to keep track of two corresponding cross sections.
          Dim Xr0, Yr0, Xr1, Yr1, Xz0, Xz1 As Double
          For IY = 1 To NCor1
            ' Create new smaller circles for next cross figure
            Ang = StartAng + (IY - 1) * CorAng
            Ang1 = StartAng + (IY - 0) * CorAng
            ' Section scale relative to PipeDia1. Example: PipeDia1 20, PipeDia2 30, 36 sections
            ' gives 1.0 at the first section and about 1.028 at the next.
            Xr0 = (PipeDia1 + (IY - 1) * CorR) / PipeDia1
            Xr1 = (PipeDia1 + (IY - 0) * CorR) / PipeDia1
            Yr0 = Radius1 + (IY - 1) * CorW
            Yr1 = Radius1 + (IY - 0) * CorW
            Xz0 = (IY - 1) * CorZ
            Xz1 = (IY - 0) * CorZ
            ' Fresh copies on each pass. The point transforms below change array elements in place
            ' and would otherwise build up across sections.
            P0Big = CType(PathBig.Clone, sPoint3D())
            P0Sma = CType(PathBig.Clone, sPoint3D())
            P1Big = CType(PathSmall.Clone, sPoint3D())
            P1Sma = CType(PathSmall.Clone, sPoint3D())
            For IX = 1 To Npts
              P0Big(IX).Scale(Xr0, 1.0, Xr0)
              P0Sma(IX).Scale(Xr1, 1.0, Xr1)
            Next
            ' The order matters. Each section is scaled at the origin, moved out to radius Yr and
            ' up to height Xz, then rotated, so it orbits the axis instead of spinning in place.
            For IX = 1 To Npts
              P0Big(IX).Move(Yr0, 0, Xz0)
              P0Sma(IX).Move(Yr1, 0, Xz1)
            Next
            For IX = 1 To Npts
              P0Big(IX).RotateAboutZ(Ang)
              P0Sma(IX).RotateAboutZ(Ang1)
            Next
            Dim Rc0, Rc1 As Double
            Rc0 = PipeDia1 / 2.0
            Rc1 = PipeDia1 / 2.0
            For IX = 1 To Npts
              ' Normals come from the unmoved section points, rotated with the section but not
              ' shifted.
              P1Big(IX).X = PathBig(IX).X / Rc0
              P1Big(IX).Z = PathBig(IX).Z / Rc0
              P1Sma(IX).X = PathBig(IX).X / Rc1
              P1Sma(IX).Z = PathBig(IX).Z / Rc1
              P1Big(IX).RotateAboutZ(Ang)
              P1Sma(IX).RotateAboutZ(Ang1)
            Next
            'create the triangles strips, make them fars away from the original plane
            For IX = 1 To Npts - 1
              Dim Tri As New cGMTriangle(P0Sma(IX + 1), P0Big(IX + 1), P0Big(IX),
                                         inMeshPref.ParentType, inMeshPref.ParentID)
              Tri.N1.X = P1Sma(IX + 1).X
              Tri.N1.Y = P1Sma(IX + 1).Y
              Tri.N1.Z = P1Sma(IX + 1).Z
              Tri.N2.X = P1Big(IX + 1).X
              Tri.N2.Y = P1Big(IX + 1).Y
              Tri.N2.Z = P1Big(IX + 1).Z
              Tri.N3.X = P1Big(IX).X
              Tri.N3.Y = P1Big(IX).Y
              Tri.N3.Z = P1Big(IX).Z
              Gm.Add(Tri)
              Dim Tr As New cGMTriangle(P0Sma(IX), P0Sma(IX + 1), P0Big(IX),
                                        inMeshPref.ParentType, inMeshPref.ParentID)
              Tr.N1.X = P1Sma(IX).X
              Tr.N1.Y = P1Sma(IX).Y
              Tr.N1.Z = P1Sma(IX).Z
              Tr.N2.X = P1Sma(IX + 1).X
              Tr.N2.Y = P1Sma(IX + 1).Y
              Tr.N2.Z = P1Sma(IX + 1).Z
              Tr.N3.X = P1Big(IX).X
              Tr.N3.Y = P1Big(IX).Y
              Tr.N3.Z = P1Big(IX).Z
              Gm.Add(Tr)
            Next
          Next

      End Select

      Return Gm
    End Function


#End Region


  End Structure


End Namespace
