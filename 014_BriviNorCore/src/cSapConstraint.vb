' Collects the points of one constraint, dropping any point that lies within a tolerance of a
' point already stored. It also mirrors, scales, rotates or moves every stored point, and its type
' starts as Body.
Option Explicit On

Imports ZENLELIX.NAUtil.Gr3D

Public Class cSAPConstraint
  Public Points As List(Of sPoint3D)
  Public Type As eContraintTypes
  Public Sub New()
    Points = New List(Of sPoint3D)
    Type = eContraintTypes.Body
  End Sub

  ''' <summary>
  ''' With a tolerance of 0.01 and (0,0,0) already stored, (0.005,0,0) is skipped, while (0.02,0,0)
  ''' is appended. A tolerance of 0 skips only points at zero distance.
  ''' </summary>
  Public Sub AddToPoints(inPt As sPoint3D, inTol As Double)
    Dim lAdded As Boolean = False
    For i = 0 To Points.Count - 1
      If inPt.DistanceFromPoint(Points(i)) <= inTol Then
        lAdded = True : Exit For
      End If
    Next
    If lAdded = False Then
      Points.Add(inPt)
    End If
  End Sub

  ''' <summary>
  ''' Each point is checked against those already accepted, including earlier points from the same
  ''' input list.
  ''' </summary>
  Public Sub AddToPoints(inPts As List(Of sPoint3D), inTol As Double)
    For i = 0 To inPts.Count - 1
      AddToPoints(inPts(i), inTol)
    Next
  End Sub

  ''' <summary>
  ''' Each point is copied out, changed and written back to the list, so the change holds even when
  ''' the element type is a structure whose indexer returns a copy. The inFlipAsGroup argument is
  ''' not read.
  ''' </summary>
  Public Sub MirrorAboutAxis(inAxis As eMirrorPlaneTypes, inFlipAsGroup As Boolean)
    For i = 0 To Points.Count - 1
      Dim lP As sPoint3D = Points(i)
      lP.MirrorAboutAxis(inAxis)
      Points(i) = lP
    Next
  End Sub

  Public Sub Scale(inSx As Double, inSy As Double, inSz As Double) 'cSapConstraint
    For i = 0 To Points.Count - 1
      Dim lP As sPoint3D = Points(i)
      lP.Scale(inSx, inSy, inSz)
      Points(i) = lP
    Next
  End Sub

  Public Sub Rotate(inAxis As eAxisDirections, inAngle As Double) 'cSapConstraint
    For i = 0 To Points.Count - 1
      Dim lP As sPoint3D = Points(i)
      lP.Rotate(inAxis, inAngle)
      Points(i) = lP
    Next
  End Sub

  Public Sub Move(inDx As Double, inDy As Double, inDz As Double) 'cSapConstraint
    For i = 0 To Points.Count - 1
      Dim lP As sPoint3D = Points(i)
      lP.Move(inDx, inDy, inDz)
      Points(i) = lP
    Next
  End Sub

End Class
