' Meshes a pedestal as a ring of rectangular plates set round the X axis plus a plate disk. The
' whole mesh is then shifted by -H1 along X and given a quarter turn about Y.
Namespace Gr3D
    Public Structure sSphericalPedestal
        Public H1, W1, Ang1, T1, T2, R1, R2, R3, DMesh As Double
        Public Params As ZENLELIX.NAUtil.Common.sParameterInTextSet
        Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences, Optional ByVal inReverseDirCos As Boolean = False) As cGMEntities

            ' The plate count is 360 / Ang1: with Ang1 45, num is 9 and the loop places eight
            ' plates at 0, 45 and so on up to 315 degrees.
            Dim num As Integer = CInt(360.0 / Me.Ang1) + 1
            Dim a As Double
            Dim mycmp As cGMEntities
            Dim cmp As New cGMEntities(0)


            For i = 1 To num - 1
                a = (i - 1) * Me.Ang1 / ZENLELIX.NAUtil.Common.xApp.PI180
                Dim myRect As New sPlateRectangle(Me.H1, Me.W1, Me.T1, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), 0.0)
                mycmp = myRect.GetLocalMesh(inMeshPref)
                mycmp.Move(Me.H1 / 2, Me.R2, 0)
                ' Each plate is moved H1/2 along X and R2 out along Y before it is rotated about
                ' X, so the plates stand round the axis at distance R2.
                mycmp.Transform(sMatrix.RotationX(CSng(a)))
                cmp.Add(mycmp)
            Next

            'Add disk
            Dim myPdsk As New sPlateDisk(Me.R3 * 2.0, (Me.R2 - (Me.W1 * 0.6)) * 2.0, Me.T2, New sPoint3D(0, 0, 0), New sPoint3D(Me.R1, 0, 0), Me.H1)
            Dim myPDiskCmp As cGMEntities = myPdsk.GetGlobalMesh(inMeshPref)
            cmp.Add(myPDiskCmp)

            cmp.Move(-H1, 0, 0)
            Dim mymat As sMatrix = sMatrix.RotationY(-(Math.PI / 2))
            cmp.Transform(mymat)
            Return cmp
        End Function
    End Structure
End Namespace
