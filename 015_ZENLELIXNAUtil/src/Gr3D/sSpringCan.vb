' Meshes a hanger of the can type: an optional clamp round the pipe at Pt1, a rod toward Pt2, and
' a spring, snubber or constant-load body on the rod, depending on SpringType. GetLocalMesh
' already places everything in model coordinates, so GetGlobalMesh just returns it. GetLocalMesh
' also changes fields of the instance while it runs: SpringLength may be capped, and Pt2 is moved
' for a time, so DirVector and Length read the moved Pt2 until it is put back near the end.
Namespace Gr3D

    Public Structure sSpringCan
        Public PipeDia As Double
        Public RodDia As Double
        Public ClampWidth As Double
        Public ClampTh As Double
        Public ShowClamp As Boolean
        Public SpringDia As Double
        Public SpringLength As Double
        Public SpringCenter As Double
        Public Pt1 As sPoint3D
        Public Pt2 As sPoint3D
        Public Pt3 As sPoint3D
        Public SpringType As eCanSpringType

        ''' <summary>
        ''' Builds a rigid hanger with the clamp shown; the spring size fields stay at zero.
        ''' </summary>
        Sub New(ByVal inRodDia As Double, ByVal inPipeDia As Double, ByVal inClampW As Double, ByVal inClampT As Double, ByVal inPt1 As sPoint3D, ByVal inPt2 As sPoint3D, ByVal inPt3 As sPoint3D)
            RodDia = inRodDia
            Pt1 = inPt1
            Pt2 = inPt2
            Pt3 = inPt3
            PipeDia = inPipeDia
            ClampWidth = inClampW
            ClampTh = inClampT
            ShowClamp = True
            SpringType = eCanSpringType.Rigid
        End Sub
        Sub New(ByVal inRodDia As Double, ByVal inPipeDia As Double, ByVal inSpringHeight As Double, ByVal inSpringThick As Double, ByVal inSpringCenter As Double, _
                         ByVal inClampW As Double, ByVal inClampT As Double, ByVal inPt1 As sPoint3D, ByVal inPt2 As sPoint3D, ByVal inPt3 As sPoint3D, ByVal inType As eCanSpringType)
            RodDia = inRodDia
            Pt1 = inPt1
            Pt2 = inPt2
            Pt3 = inPt3
            PipeDia = inPipeDia
            ClampWidth = inClampW
            ClampTh = inClampT
            SpringDia = inSpringThick
            SpringLength = inSpringHeight
            SpringCenter = inSpringCenter
            SpringType = inType
            ShowClamp = True
        End Sub
        Function DirVector() As sVector3
            Dim myvec As sVector3
            myvec = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
            myvec.Normalize()
            Return myvec
        End Function
        Function Length() As Double
            Dim myvec As sVector3
            myvec = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
            Return myvec.Length
        End Function
        ''' <summary>
        ''' Returns the local mesh unchanged, because that mesh is already built at the hanger's
        ''' points.
        ''' </summary>
        Function GetGlobalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
            Return GetLocalMesh(inMeshPref)
        End Function
        Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
            Dim cmp As New cGMEntities(0)

            ' Caps the spring at three quarters of the length left after half the pipe diameter,
            ' and the cap stays in the field. For a hanger 400 long on a pipe of 100, the limit is
            ' 0.75 × 350 = 262.5.
            Dim myLength As Double = Length() - (PipeDia / 2)
            Dim myCanInsertion As sPoint3D = Pt1
            If SpringLength > (0.75 * myLength) Then
                SpringLength = 0.75 * myLength
            End If

            ' Plan angle of the Pt1 to Pt3 line; the rod mesh is turned by its negative about Z
            ' before it is aligned with DirVector.
            Dim myl2d As New Gr2D.cLine2D(Pt1.ToPoint2D, Pt3.ToPoint2D)
            Dim myrotang As Double = myl2d.AngleRad
            Dim myRotateMat As sMatrix = sMatrix.RotationZ(-myrotang)


            If ShowClamp Then

                Dim mydirvector As sVector3 = sVector3.Subtract(Pt3.ToVector3(), Pt1.ToVector3)
                mydirvector.Normalize()

                ' The clamp is built along local Z and aligned with Pt1 to Pt3. The point (0,
                ' -PipeDia/2, 0) goes through the same matrix and move, so the rod starts on the
                ' pipe surface and not at its centre. Without the clamp the rod starts at Pt1.
                Dim myclamp As New sPipeClamp(Me.PipeDia, Me.ClampWidth, Me.ClampTh, 0, 0, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 100))
                Dim myclmpcmp As cGMEntities = myclamp.GetLocalMesh(inMeshPref)
                myCanInsertion = New sPoint3D(0, -Me.PipeDia / 2, 0)

                Dim mymat As sMatrix = sMatrix.GetMatrixForGlobalZToVector(mydirvector)
                myCanInsertion.Transform(mymat)
                myclmpcmp.Transform(mymat)
                myclmpcmp.Move(Me.Pt1.X, Me.Pt1.Y, Me.Pt1.Z)
                myCanInsertion.Move(Me.Pt1.X, Me.Pt1.Y, Me.Pt1.Z)
                cmp.Add(myclmpcmp)

            End If

            ' Lowers Pt2 by the insertion's Z drop. The stored Pt2 is put back before the mesh
            ' is returned.
            Dim myOrigPt2 As New sPoint3D(Me.Pt2.X, Me.Pt2.Y, Me.Pt2.Z)
            ' The shift equals Pt1.Z minus the insertion Z, so an insertion 50 below Pt1 moves Pt2
            ' up by 50.
            Me.Pt2.Move(0, 0, -(myCanInsertion.Z - Me.Pt1.Z))
            Dim myRod As New sHangerRod(Me.RodDia, Me.Pt1, Me.Pt2, Me.Pt3, 0.0)
            myRod.HasRing = False
            Dim myRodCmp As cGMEntities = myRod.GetLocalMesh(inMeshPref)
            ' Each body is placed along the rod's local Z using the distance from Pt1 to the moved
            ' Pt2. Constant and Spring put their body at half that distance, and Rigid adds
            ' nothing beyond the rod.
            Select Case SpringType
                Case eCanSpringType.Constant
                    Dim myTotalDist As Double = Me.Pt1.DistanceFromPoint(Me.Pt2)
                    Dim mySpring As New sPlateCircular(6, Me.SpringLength, Me.SpringDia, New sPoint3D(0, 0, 0), New sPoint3D(120.0, 0, 0), 0.0)
                    Dim mySpringCmp As cGMEntities = mySpring.GetGlobalMesh(inMeshPref, 0)
                    mySpringCmp.Move(0, 0, 0.5 * myTotalDist)
                    myRodCmp.Add(mySpringCmp)
                Case eCanSpringType.Snubber
                    Dim myTotalDist As Double = Me.Pt1.DistanceFromPoint(Me.Pt2)
                    ' The snubber body spans SpringLength and is moved so it ends PipeDia/10 short
                    ' of the rod distance. With a distance of 300, SpringLength 100 and a pipe of
                    ' 100, it runs from 190 to 290.
                    Dim mySpring1 As New sCylinder((Me.SpringDia / 2), New sPoint3D(0, 0, 0), New sPoint3D(0, 0, SpringLength))
                    Dim mySpringCmp1 As cGMEntities = mySpring1.GetLocalMesh(inMeshPref, 0, 0)
                    mySpringCmp1.Move(0, 0, myTotalDist - SpringLength - (PipeDia / 10))
                    myRodCmp.Add(mySpringCmp1)
                    Dim mySpring2 As New sCylinder(SpringDia / 3, New sPoint3D(0, 0, myTotalDist - SpringLength - (SpringLength * 0.5)), New sPoint3D(0, 0, myTotalDist - (SpringLength * 0.5)))
                    Dim mySpringCmp2 As cGMEntities = mySpring2.GetLocalMesh(inMeshPref, 0, 0)
                    mySpringCmp2.Move(0, 0, myTotalDist - SpringLength - SpringLength * 0.5 - (PipeDia / 10))
                    myRodCmp.Add(mySpringCmp2)
                Case eCanSpringType.Spring
                    Dim myTotalDist As Double = Me.Pt1.DistanceFromPoint(Me.Pt2)
                    Dim mySpring As New sPlateDisk(Me.RodDia, Me.SpringDia, Me.SpringLength, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 10.0), 0.0)
                    Dim mySpringCmp As cGMEntities = mySpring.GetLocalMesh(inMeshPref)
                    mySpringCmp.Move(0, 0, 0.5 * myTotalDist)
                    myRodCmp.Add(mySpringCmp)
                Case eCanSpringType.Rigid

            End Select
            ' Order matters here. The plan turn comes first, then DirVector aligns local Z while
            ' still using the moved Pt2, and only after that is the mesh moved to the insertion
            ' point and Pt2 put back.
            myRodCmp.Transform(myRotateMat)
            myRodCmp.Transform(sMatrix.GetMatrixForGlobalZToVector(DirVector))
            myRodCmp.Move(myCanInsertion.X, myCanInsertion.Y, myCanInsertion.Z)
            Me.Pt2 = myOrigPt2
            cmp.Add(myRodCmp)
            Return cmp
        End Function
    End Structure
End Namespace
