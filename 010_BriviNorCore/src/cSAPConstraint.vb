' Collects constraint points, of type Body by default, skipping any new point within a tolerance
' of one already stored. Move, Scale, Rotate and mirror apply each point's own operation to every
' stored point.
#Region "Imports statements"
Imports ZENLELIX.NAUtil.Gr3D
#End Region

Public Class cSAPConstraint
	Public Points As List(Of sPoint3D)
	Public Type As eContraintTypes
	Public Sub New()
		Points = New List(Of sPoint3D)
		Type = eContraintTypes.Body
	End Sub
	''' <summary>
	''' Skips the point if any stored point lies within inTol, so the first one kept wins; with
	''' inTol 0.01, a point 0.005 away is dropped.
	''' </summary>
	Public Sub AddToPoints(inPt As sPoint3D, inTol As Double)
		Dim Match As Boolean = False
		For i = 0 To Points.Count - 1
			If inPt.DistanceFromPoint(Points(i)) <= inTol Then
				Match = True
				Exit For
			End If
		Next
		If Match = False Then
			Points.Add(inPt)
		End If
	End Sub
	Public Sub AddToPoints(inPts As List(Of sPoint3D), inTol As Double)
		For i = 0 To inPts.Count - 1
			AddToPoints(inPts(i), inTol)
		Next
	End Sub
	Public Sub MirrorAboutAxis(inAxis As eMirrorPlaneTypes, inFlipAsGroup As Boolean)
		For i = 0 To Points.Count - 1
			' The changed copy is stored back into the list.
			Dim xPt = Points(i)
			xPt.MirrorAboutAxis(inAxis)
			Points(i) = xPt
		Next
	End Sub

	Public Sub Scale(inSx As Double, inSy As Double, inSz As Double)
		For i = 0 To Points.Count - 1
			Dim xPt = Points(i)
			xPt.Scale(inSx, inSy, inSz)
			Points(i) = xPt
		Next
	End Sub

	Public Sub Rotate(inAxis As eAxisDirections, inAngle As Double)
		For i = 0 To Points.Count - 1
			Dim xPt = Points(i)
			xPt.Rotate(inAxis, inAngle)
			Points(i) = xPt
		Next
	End Sub
	Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
		For i = 0 To Points.Count - 1
			Dim xPt = Points(i)
			xPt.Move(inDx, inDy, inDz)
			Points(i) = xPt
		Next
	End Sub
End Class
