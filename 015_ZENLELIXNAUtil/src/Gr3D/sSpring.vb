' Meshes a coil spring between two points. A helix forms the coils, and at each end a straight leg
' on the axis joins the coil through two pipe bends and two short cylinders. GetLocalMesh builds
' everything along local +Z from 0 and uses only the distance between the points. GetGlobalMesh
' then turns local Z onto the Pt1 to Pt2 direction and moves the result to Pt1.
Namespace Gr3D
    Public Structure sSpring
        Public Pitch As Double
        Public Radius As Double
        Public PipeDia As Double
        Public Pt1 As sPoint3D
        Public Pt2 As sPoint3D
        Public StartL As Double
        Public EndL As Double
        Public Offset1 As Double
        Public Offset2 As Double
        Public Params As ZENLELIX.NAUtil.Common.sParameterInTextSet
        Sub New(ByVal inRad As Double, ByVal inPitch As Double, ByVal inL1 As Double, ByVal inL2 As Double, ByVal inPipeDia As Double, ByVal inPt1 As sPoint3D, ByVal inPt2 As sPoint3D)
            Radius = inRad
            Pt1 = inPt1
            Pt2 = inPt2
            PipeDia = inPipeDia
            StartL = inL1
            EndL = inL2
            Pitch = inPitch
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
        Function GetGlobalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
            Dim mycmp As cGMEntities = GetLocalMesh(inMeshPref)
            Dim mymat As sMatrix = sMatrix.GetMatrixForGlobalZToVector(DirVector())
            mycmp.Transform(mymat)
            mycmp.Move(Pt1.X, Pt1.Y, Pt1.Z)
            Return mycmp
        End Function
        Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
            Dim cmp As New cGMEntities(0)

            Dim myLength As Double
            Dim myAngleS As Double
            Dim myAngleE As Double
            Dim mySpringElem As Double
            ''**************************
            '' Spring
            myLength = Length() - (Me.Offset1 + Me.Offset2 + Me.StartL + Me.EndL)
            myAngleS = 0.0
            myAngleE = 360.0 * myLength / Me.Pitch
            ''**************************
            '' Bends
            mySpringElem = Math.PI / 7.0
            ''*********************
            '' Spring body generation
            Dim myhelix As New sHelix(Me.Radius, New sPoint3D(0, 0, Me.Offset1 + Me.StartL), New sPoint3D(0, 0, Me.Offset1 + Me.StartL + myLength), Me.PipeDia, myAngleS, myAngleE)
            Dim myhelixcmp As cGMEntities = myhelix.GetGlobalMesh(inMeshPref)
            cmp.Add(myhelixcmp)
            ''*********************
            Dim pt(4) As sPoint3D
            Dim myPo(4) As sPoint3D
            ''*****************************
            ''LHS
            pt(1) = New sPoint3D(0, 0, Me.Offset1)
            pt(2) = New sPoint3D(0, 0, Me.Offset1 + 0.8 * Me.StartL)
            pt(3) = New sPoint3D(Me.Radius * Math.Cos(mySpringElem), Me.Radius * Math.Sin(mySpringElem), Me.Offset1 + Me.StartL)
            pt(4) = New sPoint3D(Me.Radius, 0, Me.Offset1 + Me.StartL)
            ''*****************************
            ''RHS
            myAngleE = myAngleE * Math.PI / 180.0
            myPo(4) = New sPoint3D(Me.Radius * Math.Cos(myAngleE), Me.Radius * Math.Sin(myAngleE), Me.Offset1 + Me.StartL + myLength)
            myPo(3) = New sPoint3D(Me.Radius * Math.Cos(myAngleE - mySpringElem), Me.Radius * Math.Sin(myAngleE - mySpringElem), Me.Offset1 + Me.StartL + myLength)
            myPo(2) = New sPoint3D(0, 0, Me.Offset1 + Me.StartL + myLength + 0.2 * Me.EndL)
            myPo(1) = New sPoint3D(0, 0, Me.Offset1 + Me.StartL + myLength + Me.EndL)
            Dim myLS(4) As Double
            Dim mySpring(4) As sPipeBend
            Dim mySpringEl(4) As cGMEntities
            ''*****************************
            '' Bends
            mySpring(1) = New sPipeBend(Me.PipeDia, Me.PipeDia * 2, 90.0, 180.0)
            myLS(1) = mySpring(1).GetStartPointDistance(pt(1), pt(2), pt(3))
            mySpringEl(1) = mySpring(1).GetGlobalMesh(pt(1), pt(2), pt(3), inMeshPref)
            cmp.Add(mySpringEl(1))
            mySpring(2) = New sPipeBend(Me.PipeDia, Me.PipeDia * 2, 90.0, 180.0)
            myLS(2) = mySpring(2).GetStartPointDistance(pt(2), pt(3), pt(4))
            mySpringEl(2) = mySpring(2).GetGlobalMesh(pt(2), pt(3), pt(4), inMeshPref)
            cmp.Add(mySpringEl(2))
            mySpring(3) = New sPipeBend(Me.PipeDia, Me.PipeDia * 2, 90.0, 180.0)
            mySpringEl(3) = mySpring(3).GetGlobalMesh(myPo(1), myPo(2), myPo(3), inMeshPref)
            myLS(3) = mySpring(3).GetStartPointDistance(myPo(1), myPo(2), myPo(3))
            cmp.Add(mySpringEl(3))
            mySpring(4) = New sPipeBend(Me.PipeDia, Me.PipeDia * 2, 90.0, 180.0)
            mySpringEl(4) = mySpring(4).GetGlobalMesh(myPo(2), myPo(3), myPo(4), inMeshPref)
            myLS(4) = mySpring(4).GetStartPointDistance(myPo(2), myPo(3), myPo(4))
            cmp.Add(mySpringEl(4))
            ''*********************
            '' Spring bends ends
            Dim mySpringE(4) As sCylinder
            ' The straight pieces follow the same legs as the bends. Pieces 2 and 4 start at the
            ' distance that the preceding bend gave.
            mySpringE(1) = New sCylinder(Me.PipeDia / 2.0, pt(1), pt(2), 0, myLS(1))
            mySpringE(2) = New sCylinder(Me.PipeDia / 2.0, pt(2), pt(3), myLS(1), myLS(2))
            mySpringE(3) = New sCylinder(Me.PipeDia / 2.0, myPo(1), myPo(2), 0, myLS(3))
            mySpringE(4) = New sCylinder(Me.PipeDia / 2.0, myPo(2), myPo(3), myLS(3), myLS(4))
            For ii = 1 To 4
                Dim myX As cGMEntities = mySpringE(ii).GetGlobalMesh(inMeshPref, 0, 0)
                cmp.Add(myX)
            Next
            Return cmp
        End Function

    End Structure
End Namespace
