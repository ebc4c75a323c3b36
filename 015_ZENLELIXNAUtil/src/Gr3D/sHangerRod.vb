' Builds the mesh of a straight hanger rod in a local frame whose Z axis runs from Pt1 toward Pt2,
' stacked as an optional ring bolt at the top end, the rod, a pin disk and a square washer.
' GetLocalMesh places each part along local Z. GetGlobalMesh turns that frame onto the Pt1 to Pt2
' direction and moves it to Pt1. Ring, pin and washer sizes are all multiples of RodDia.
Imports System.Math
Imports ZENLELIX.NAUtil.Gr3D.mPipingMeshing
Imports ZENLELIX.NAUtil.Common


Namespace Gr3D

  Public Structure sHangerRod
#Region "Fields"
    Public RodDia As Double
    Public Pt1 As sPoint3D
    Public Pt2 As sPoint3D
    Public Pt3 As sPoint3D
    Public Offset1 As Double
    Public Offset2 As Double
    Public HasRing As Boolean
    Public RingAngle As Double
    Public Params As sParameterInTextSet

#End Region

#Region "Constructor"
    Sub New(inRodDia As Double, inPt1 As sPoint3D, inPt2 As sPoint3D, inPt3 As sPoint3D, inOffset1 As Double)
      RodDia = inRodDia
      Pt1 = inPt1
      Pt2 = inPt2
      Pt3 = inPt3
      Offset1 = inOffset1
      ' Offset2 is not set here and stays zero unless assigned afterwards.
      HasRing = True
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
    Public Function GetGlobalMesh(inMeshPref As cMeshPreferences) As cGMEntities
      Dim Gm As cGMEntities = Me.GetLocalMesh(inMeshPref)
      ' Only the direction is used, so the mesh runs from Pt1 along the rod axis.
      Dim M As sMatrix = sMatrix.GetMatrixForGlobalZToVector(Me.DirVector)
      Gm.Transform(M)
      Gm.Move(Me.Pt1.X, Me.Pt1.Y, Me.Pt1.Z)
      Return Gm
    End Function

    Public Function GetLocalMesh(inMeshPref As cMeshPreferences) As cGMEntities
      ' With no ring, the rod starts right at Offset1 and takes the whole length.
      Dim RingBoltH As Double = 4 * Me.RodDia
      If Me.HasRing = False Then RingBoltH = 0
      Dim Gm As New cGMEntities(0)
      Dim RodLength As Double
      ' Example: Length 1000, RodDia 10, offsets 0, ring on gives RingBoltH 40 and RodLength 960,
      ' so the rod spans Z 40 to 1000.
      RodLength = Me.Length - (Me.Offset1 + Me.Offset2 + RingBoltH)
      'ring bolt
      'its 4*roddia high.
      ' rod 
      Dim Rod As New sCylinder(Me.RodDia / 2.0, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, RodLength))
      Dim RodMesh As cGMEntities = Rod.GetLocalMesh(inMeshPref, 0, 0)
      RodMesh.Move(0, 0, Me.Offset1 + RingBoltH)
      Gm.Add(RodMesh)
      'Pin  below ring bolt , w/ nut
      ' pin is 1/3 of w, but 1/2 of H
      Dim Pin As New sPlateDisk(Me.RodDia, 2 * Me.RodDia, 2 * Me.RodDia, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 10), 0.0)
      Dim PinMesh As cGMEntities = Pin.GetLocalMesh(inMeshPref)
      ' Starts the pin one RodDia before the rod end, at Z 990 in the example.
      PinMesh.Move(0, 0, RodLength + Me.Offset1 - Me.RodDia + RingBoltH)
      Gm.Add(PinMesh)
      ' substitute for too small washer
      ' w 6*roddia, h roddia/2
      Dim Washer As New sPlateRectangle(6 * Me.RodDia, 6 * Me.RodDia, Me.RodDia / 2.0, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), 0.0)
      Dim WashMesh As cGMEntities = Washer.GetLocalMesh(inMeshPref)
      ' Places the washer at the rod end, at Z 1000 in the example.
      WashMesh.Move(0, 0, RodLength + Me.Offset1 + RingBoltH)
      Gm.Add(WashMesh)
      ' the ring bolt part at the top 
      ' its centered on Z = OFFSET1.
      If Me.HasRing = True Then
        Dim Ring2 As New sPipeBend(Me.RodDia / 2.0, RingBoltH / 2, 0, 360)
        ' we want the sumbesh to be rotated ? if ringangle is <>0 
        Dim SubMesh As cGMEntities = Ring2.GetLocalMesh(inMeshPref, inMeshPref.NCurveDiv, inMeshPref.NPipeXSDiv)
        SubMesh.Transform(sMatrix.RotationY(PI / 2.0))
        ' RingAngle is in degrees, and zero skips this turn about the rod axis.
        If Me.RingAngle <> 0 Then SubMesh.Transform(sMatrix.RotationZ(Me.RingAngle * PI / 180))
        ' Centres the ring halfway up the ring-bolt height, at Z 20 in the example.
        SubMesh.Move(0, 0, Me.Offset1 + RingBoltH / 2)
        Gm.Add(SubMesh)
      End If

      Return Gm
    End Function

#End Region


  End Structure

End Namespace
