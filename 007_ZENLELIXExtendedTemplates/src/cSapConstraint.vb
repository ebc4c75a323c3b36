' Collects the points of one constraint while skipping near-duplicates, and applies mirror, scale,
' rotate and move operations to every stored point in place.
Imports ZENLELIX.NAUtil.Gr3D

Public Class cSAPConstraint
    Public Points As New List(Of sPoint3D)
    Public Type As eContraintTypes = eContraintTypes.Body

    Sub New()

    End Sub

    ''' <summary>
    ''' A point is skipped if DistanceFromPoint to any stored point is at most inTol. The first of
    ''' several close points is therefore kept, the result depends on insertion order, and each call
    ''' scans the whole list.
    ''' </summary>
    Public Sub AddToPoints(ByVal inPt As sPoint3D, ByVal inTol As Double)
        Dim bFound As Boolean = False
        For ii As Integer = 0 To Points.Count - 1
            If inPt.DistanceFromPoint(Points(ii)) <= inTol Then
                bFound = True
                Exit For
            End If
        Next ii
        If Not bFound Then
            Points.Add(inPt)
        End If
    End Sub
    Public Sub AddToPoints(ByVal inPts As List(Of sPoint3D), ByVal inTol As Double)
        For ii As Integer = 0 To inPts.Count - 1
            Me.AddToPoints(inPts(ii), inTol)
        Next ii
    End Sub


    Public Sub MirrorAboutAxis(ByVal inAxis As eMirrorPlaneTypes, ByVal inFlipAsGroup As Boolean)
        For ii As Integer = 0 To Points.Count - 1
            ' Each point is copied out, changed and written back. If sPoint3D is a value type, the
            ' List indexer returns a copy, so leaving out the write-back would lose the change.
            ' Scale, Rotate and Move follow the same pattern.
            Dim Pt As sPoint3D = Points(ii)
            Pt.MirrorAboutAxis(inAxis)
            Points(ii) = Pt
        Next ii
    End Sub

    Public Sub Scale(ByVal inSx As Double, ByVal inSy As Double, ByVal inSz As Double)
        For ii As Integer = 0 To Points.Count - 1
            Dim Pt As sPoint3D = Points(ii)
            Pt.Scale(inSx, inSy, inSz)
            Points(ii) = Pt
        Next
    End Sub

    Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inAngle As Double)
        For ii As Integer = 0 To Points.Count - 1
            Dim Pt As sPoint3D = Points(ii)
            Pt.Rotate(inAxis, inAngle)
            Points(ii) = Pt
        Next
    End Sub

    Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double)
        For ii As Integer = 0 To Points.Count - 1
            Dim Pt As sPoint3D = Points(ii)
            Pt.Move(inDx, inDy, inDz)
            Points(ii) = Pt
        Next
    End Sub
End Class
