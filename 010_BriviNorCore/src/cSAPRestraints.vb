' List of cSAPRestraint that applies a matrix transform or a translation to each item in turn,
' leaving the geometry to each restraint.
Imports SharpDX

Public Class cSAPRestraints : Inherits List(Of cSAPRestraint)

    Public Sub Transform(ByVal inMat As ZENLELIX.NAUtil.Gr3D.sMatrix)

        For i = 0 To Me.Count - 1
            Me(i).Transform(inMat)
        Next

    End Sub

    Public Sub Move(inDx As Double, ByVal inDy As Double, ByVal inDz As Double)

        For i = 0 To Me.Count - 1
            Me(i).Move(inDx, inDy, inDz)
        Next

    End Sub

End Class
