Imports System.Math
Imports ZENLELIX.NAUtil.Gr3D.mPipingMeshing
Imports ZENLELIX.NAUtil.Gr3D.cGeom3DWrite
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.NAUtil.Common

Namespace Gr3D

  ''' <summary>
  ''' Variable spring hanger. It uses the rigid rod and clamp layout, plus a spring body at mid rod
  ''' on long rods.
  ''' </summary>
  Public Structure sHangerSpring
#Region "Fields"
    Public PipeDia As Double
    Public RodDia As Double
    Public SpringDia As Double
    Public SpringLength As Double
    Public SpringStart As Double
    Public ClampWidth As Double
    Public ClampTh As Double
    Public ShowClamp As Boolean
    Public Pt1 As sPoint3D
    Public Pt2 As sPoint3D
    Public Pt3 As sPoint3D
    Public Offset1 As Double
    Public Offset2 As Double
    Public Params As sParameterInTextSet

#End Region

#Region "Constructor"
    Sub New(inRodDia As Double, inPipeDia As Double, inSpringDia As Double, inSpringStart As Double, inSpringLength As Double,
            inClampW As Double, inClampT As Double,
                 inPt1 As sPoint3D, inPt2 As sPoint3D, inPt3 As sPoint3D)
      RodDia = inRodDia
      Pt1 = inPt1
      Pt2 = inPt2
      Pt3 = inPt3
      PipeDia = inPipeDia
      ClampWidth = inClampW
      ClampTh = inClampT
      SpringDia = inSpringDia
      SpringLength = inSpringLength
      SpringStart = inSpringStart
      ShowClamp = True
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
    ''' GetLocalMesh already places every part, so the mesh is returned unchanged.
    ''' </summary>
    Public Function GetGlobalMesh(inMeshPref As cMeshPreferences) As cGMEntities
      Return Me.GetLocalMesh(inMeshPref)
    End Function

    Public Function GetLocalMesh(inMeshPref As cMeshPreferences) As cGMEntities
      ' Length is easy                                              2 clamp widths
      Dim ClampW As Double = (Me.ClampWidth) * (0.75)
      Dim Gm As New cGMEntities(0)
      Dim LenRod As Double
      ' Used only to choose the branch. A rod longer than the pipe diameter gets the clamp
      ' extension, a ring bolt and the spring; a shorter one gets none of these. Example: Length
      ' 1000, no offsets, PipeDia 200 gives 900.
      LenRod = Me.Length - (Me.Offset1 + Me.Offset2 + Me.PipeDia / 2.0)
      ' !!!! A3 gives the vertical distance of the hanger from point of attachment.
      ' Add "style" test for above and below. As of 2018.01 only top mounted.
      ' !!!! A2
      Dim Ang As Double
      ' this creates the rod + clamp + spring (optional)
      'the clamp basically sits between structure and pipe.
      Dim Pt As sPoint3D = Me.Pt1
      Dim SavedPt2 As sPoint3D = Me.Pt2
      If LenRod > Me.PipeDia Then
        '---all this just to get the Angle
        Dim LRod As New cLine2D(Pt1.ToPoint2D, Pt3.ToPoint2D)
        Ang = LRod.AngleRad 'works
        Dim Rot As sMatrix = sMatrix.RotationZ(-Ang) ' does not work!!!!!!
        If Me.ShowClamp Then
          Dim Vec As sVector3 = sVector3.Subtract(Me.Pt3.ToVector3, Me.Pt1.ToVector3)
          Vec.Normalize()
          Dim PipeClamp As New sPipeClamp(Me.PipeDia, Me.ClampWidth, Me.ClampTh, ClampW, 0.0,
                                            New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 100))
          Dim Gm1 As cGMEntities = PipeClamp.GetLocalMesh(inMeshPref)
          ' Clamp top, e.g. PipeDia 200, ClampW 30, ClampTh 10 gives 125 along the clamp axis. The
          ' rod starts here.
          Pt = New sPoint3D(0, Me.PipeDia / 2 + ClampW / 2.0 + ClampTh, 0)
          Dim M1 As sMatrix = sMatrix.GetMatrixForGlobalZToVector(Vec)
          Pt.Transform(M1)
          Gm1.Transform(M1)
          Gm1.Move(Me.Pt1.X, Me.Pt1.Y, Me.Pt1.Z)
          Pt.Move(Me.Pt1.X, Me.Pt1.Y, Me.Pt1.Z)
          Gm.Add(Gm1)
        End If
        ' Shortens the rod by the height of the clamp top above Pt1 and writes the field Pt2, which
        ' is restored before returning. With no clamp there is no shift.
        Me.Pt2.Move(0.0, 0.0, -(Pt.Z - Me.Pt1.Z))
        ' this makes the actual rod  + spring
        Dim Hanger As New sHangerRod(Me.RodDia, Me.Pt1, Me.Pt2, Me.Pt3, 0.0)
        Hanger.HasRing = Me.ShowClamp
        Dim Gm2 As cGMEntities = Hanger.GetLocalMesh(inMeshPref)
        ' Spring: get the part in terms of the local system that does not move.
        Dim T As Double = Me.Pt1.DistanceFromPoint(Me.Pt2)
        Dim Spring As New sPlateDisk(Me.RodDia, Me.SpringDia, Me.SpringLength, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 10), 0.0)
        Dim Gm3 As cGMEntities = Spring.GetLocalMesh(inMeshPref)
        Gm3.Move(0, 0, 0.5 * T)

        ' The spring joins the rod mesh before the transforms, so it gets the same spin, alignment
        ' and move.
        Gm2.Add(Gm3)


        ' The spin about the rod axis must come before aligning local Z with the rod direction.
        Gm2.Transform(Rot)
        Gm2.Transform(sMatrix.GetMatrixForGlobalZToVector(Me.DirVector))
        Gm2.Move(Pt.X, Pt.Y, Pt.Z)
        Gm.Add(Gm2)

      Else
        Dim LRod As New cLine2D(Pt1.ToPoint2D, Pt3.ToPoint2D)
        Ang = LRod.AngleRad
        Dim Rot As sMatrix = sMatrix.RotationZ(-Ang)
        If Me.ShowClamp Then
          Dim Vec As sVector3 = sVector3.Subtract(Me.Pt3.ToVector3, Me.Pt1.ToVector3)
          Vec.Normalize()
          Dim PipeClamp As New sPipeClamp(Me.PipeDia, Me.ClampWidth, Me.ClampTh, 0.0, 0.0,
                                            New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 100))
          Dim Gm1 As cGMEntities = PipeClamp.GetLocalMesh(inMeshPref)
          Pt = New sPoint3D(0, Me.PipeDia / 2 + 0.0 / 2.0 + ClampTh, 0)
          Dim M1 As sMatrix = sMatrix.GetMatrixForGlobalZToVector(Vec)
          Pt.Transform(M1)
          Gm1.Transform(M1)
          Gm1.Move(Me.Pt1.X, Me.Pt1.Y, Me.Pt1.Z)
          Pt.Move(Me.Pt1.X, Me.Pt1.Y, Me.Pt1.Z)
          Gm.Add(Gm1)
        End If
        Me.Pt2.Move(0.0, 0.0, -(Pt.Z - Me.Pt1.Z))
        ' this makes the actual rod 
        Dim Hanger As New sHangerRod(Me.RodDia, Me.Pt1, Me.Pt2, Me.Pt3, 0.0)
        ' Short rods get neither a ring bolt nor a spring.
        Hanger.HasRing = False
        Dim Gm2 As cGMEntities = Hanger.GetLocalMesh(inMeshPref)
        Gm2.Transform(Rot)
        Gm2.Transform(sMatrix.GetMatrixForGlobalZToVector(Me.DirVector))
        Gm2.Move(Pt.X, Pt.Y, Pt.Z)
        Gm.Add(Gm2)
      End If

      Me.Pt2 = SavedPt2
      Return Gm
    End Function


#End Region


  End Structure

End Namespace
