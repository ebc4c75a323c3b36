' Turns a 2-D cross-section polygon into a triangle mesh of its side walls, either as a straight
' prism or as an extrusion that is scaled, shifted and tilted station by station. GetLocalMesh
' builds the walls along local +Z, from 0 up to the axis length less Offset1 and Offset2.
' GetGlobalMesh then lifts that mesh by Offset1, turns local Z onto the Pt1-to-Pt2 direction and
' moves it to Pt1. Points is read from index 1 to its upper bound, and index 0 is never used by
' the mesh builders. Each call builds a fresh cGMEntities holding its triangles at Items(1) to
' Items(count).
Imports ZENLELIX.NAUtil.Gr3D

Public Class sPolygonXS
    ''' <summary>
    ''' Section vertices in local X/Y. The simple mesh replaces each Z with 0 for the bottom ring or
    ''' the wall height for the top ring.
    ''' </summary>
    Public Points() As sPoint3D

    'These are the points used to orient the polygon
    'pt0 = center 
    'pt1 = start of orientation vector 
    'pt2 = end of orientation vector

    Public Pt0 As sPoint3D
    Public Pt1 As sPoint3D
    Public Pt2 As sPoint3D

    ''' <summary>
    ''' Both meshes shorten their length by both offsets and are shifted by Offset1.
    ''' </summary>
    Public Offset1 As Double
    ''' <summary>
    ''' Taken off the far end only: it shortens the wall but, unlike Offset1, causes no shift.
    ''' </summary>
    Public Offset2 As Double

    ''' <summary>
    ''' Stores the caller's array reference and points as given, with no copy or check, so later
    ''' changes to that array show up in later meshes.
    ''' </summary>
    Sub New(ByVal inPts() As sPoint3D, ByVal inPtCenter As sPoint3D, ByVal inP1 As sPoint3D, ByVal inP2 As sPoint3D)
        Points = inPts
        Pt0 = inPtCenter
        Pt1 = inP1
        Pt2 = inP2
    End Sub

    ''' <summary>
    ''' Unit vector from Pt1 to Pt2; GetGlobalMesh maps local +Z onto it.
    ''' </summary>
    Function DirVector() As sVector3
        DirVector = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)

        DirVector.Normalize()
    End Function
    ''' <summary>
    ''' Distance from Pt1 to Pt2, before Offset1 and Offset2 are taken off.
    ''' </summary>
    Function Length() As Double
        Length = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3).Length

    End Function

    ''' <summary>
    ''' Worked case: Pt1 = (0,0,0), Pt2 = (0,0,10), Offset1 = 1, Offset2 = 2. The local wall runs
    ''' from z = 0 to 7, is lifted to 1..8, and so stops 2 short of Pt2.
    ''' </summary>
    Public Function GetGlobalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
        Dim tEnts As cGMEntities
        Dim tVec As sVector3
        Dim tMat As sMatrix

        tEnts = Me.GetLocalMesh(inMeshPref)

        ' The Offset1 lift must come before the rotation so that it runs along the axis rather
        ' than along global Z.
        tEnts.Move(0, 0, Offset1)

        'Transform
        'get direction vector 
        tVec = Me.DirVector
        'get xform matrix
        tMat = sMatrix.GetMatrixForGlobalZToVector(tVec)
        'transform
        tEnts.Transform(tMat)
        ' Translation comes last so Pt1 itself is not rotated by tMat.
        tEnts.Move(Pt1.X, Pt1.Y, Pt1.Z)
        Return tEnts
    End Function

    ''' <summary>
    ''' Same placement as the other overload, but for the station-based extrusion, with an extra
    ''' quarter turn about local Z applied before the lift.
    ''' </summary>
    Public Function GetGlobalMesh(ByVal inMeshPref As cMeshPreferences, ByVal inExtParams As sExtrudeParams) As cGMEntities
        Dim tEnts As cGMEntities
        Dim tVec As sVector3
        Dim tMat, tRotate As sMatrix

        tEnts = Me.GetLocalMesh(inMeshPref, inExtParams)

        'Transform
        'get direction vector 
        tVec = Me.DirVector
        'rotates pi/2 about z so the positive z is at the midpoint of each cross section

        tRotate = sMatrix.RotationZ((System.Math.PI) / 2)

        tEnts.Transform(tRotate)

        tEnts.Move(0, 0, Offset1)
        'get xform matrix
        tMat = sMatrix.GetMatrixForGlobalZToVector(tVec)
        'transform
        tEnts.Transform(tMat)
        tEnts.Move(Pt1.X, Pt1.Y, Pt1.Z)
        Return tEnts
    End Function
    ''' <summary>
    ''' Builds only the side walls, without end caps: two triangles per edge K to K+1, between z = 0
    ''' and z = |Pt2 - Pt1| less Offset1 and Offset2. The wall closes only if the last point repeats
    ''' the first.
    ''' </summary>
    Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
        Dim K As Integer
        Dim tEnts As cGMEntities

        tEnts = New cGMEntities(0)

        Dim tPointsLoc(), tPointsGlob() As sPoint3D
        Dim tNormalsLoc(), tNormalsGlob() As sPoint3D
        Dim tUB As Integer

        Dim tTris() As cGMTriangle
        Dim KTris As Integer
        Dim tThickness As Double

        ' tPointsLoc becomes the bottom ring at z = 0 and tPointsGlob the top ring at the wall
        ' height; both start from the same X/Y.
        tPointsLoc = DirectCast(Points.Clone, sPoint3D())
        tPointsGlob = DirectCast(Points.Clone, sPoint3D())
        tUB = Points.GetUpperBound(0)
        ReDim tNormalsLoc(tUB - 1)
        ReDim tNormalsGlob(tUB - 1)


        ' The normal of edge K is the edge direction turned a quarter turn clockwise in X/Y, (dy,
        ' -dx)/length: edge (0,0)->(1,0) gives (0,-1,0), which points outward for a
        ' counter-clockwise polygon.
        For K = 1 To tUB - 1
            Dim x As Double
            Dim y As Double
            Dim mag As Double
            x = Points(K + 1).X - Points(K).X
            y = Points(K + 1).Y - Points(K).Y
            ' Consecutive points must differ; equal ones make mag 0 and leave 0/0 in the normal.
            mag = System.Math.Sqrt(x * x + (y * y))
            tNormalsLoc(K).X = y / mag
            tNormalsLoc(K).Y = -x / mag
            tNormalsLoc(K).Z = 0
        Next K


        ' Room for more than the 2*(tUB-1) triangles written; for example, tUB = 5 writes 8 into
        ' an array of 21, and index 0 stays unused.
        ReDim tTris(tUB * 2 + tUB * 2)
        KTris = 0
        ' Wall height: an axis length of 10 with offsets 1 and 2 gives 7.
        tThickness = New sLine3D(Pt1, Pt2).Length - (Offset1 + Offset2)
        For K = 1 To tUB
            tPointsLoc(K).Z = 0
            tPointsGlob(K).Z = tThickness

        Next K

        For K = 1 To tUB - 1
            KTris += 1
            ' Both triangles of the quad over edge K take that edge's normal at all three corners,
            ' so each side face shades flat.
            tTris(KTris) = New cGMTriangle(tPointsGlob(K + 1), tPointsLoc(K + 1), tPointsLoc(K), inMeshPref.ParentType, inMeshPref.ParentID)
            tTris(KTris).N1 = tNormalsLoc(K)
            tTris(KTris).N2 = tNormalsLoc(K)
            tTris(KTris).N3 = tNormalsLoc(K)

            KTris += 1
            tTris(KTris) = New cGMTriangle(tPointsGlob(K), tPointsGlob(K + 1), tPointsLoc(K), inMeshPref.ParentType, inMeshPref.ParentID)
            tTris(KTris).N1 = tNormalsLoc(K)
            tTris(KTris).N2 = tNormalsLoc(K)
            tTris(KTris).N3 = tNormalsLoc(K)

        Next K
        ' Only the KTris triangles actually built are copied, into Items 1 to KTris.
        tEnts = New cGMEntities(KTris)
        For K = 1 To KTris
            tEnts.Items(K) = tTris(K)
        Next K

        Return tEnts
    End Function

    ''' <summary>
    ''' Extrudes the section through inParams.Points(1..NPoints). Station is a fraction of the wall
    ''' height and Offset1 adds to that height; Offset2 and Offset3 shift the ring in X and Y;
    ''' Scale2 and Scale3 go to the ring's Scale call with 1 for Z. Each pair of neighbouring
    ''' stations yields one band of 2*(tUB-1) triangles, so NPoints below 2 gives an empty mesh.
    ''' </summary>
    Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences, ByVal inParams As sExtrudeParams) As cGMEntities
        Dim tThickness As Double

        Dim K As Integer

        Dim tPointsBase(), tPointsLoc(), tPointsGlob() As sPoint3D

        Dim tNormalsLocFlat(), tNormalsGlob() As sPoint3D
        Dim tUB As Integer

        Dim tTris() As cGMTriangle
        Dim KTris As Integer

        Dim tMatLocalCorner As sMatrix
        Dim tMatGlobalCorner, tMatNextCorner, tMatNextCornerGlob As sMatrix

        Dim tScale2, tScale3 As Double
        Dim K2 As Integer

        Dim tOffsetY As Single
        Dim tOffsetZ As Single
        Dim R As Single

        Dim tNPts As Integer
        Dim tNSegs As Integer

        ' The height that stations are fractions of; for example, Length 10 less offsets 1 and 2
        ' is 7.
        tThickness = Me.Length - (Offset1 + Offset2)

        tPointsBase = DirectCast(Points.Clone, sPoint3D())

        tUB = Points.GetUpperBound(0)
        tNPts = inParams.NPoints
        ' Sized to tUB so the wrap-around copy at index tUB fits.
        ReDim tNormalsLocFlat(tUB)
        ReDim tNormalsGlob(tUB)


        tNSegs = (tUB - 1) * tNPts

        KTris = 0
        Dim tEnts As New cGMEntities(KTris)

        ' tNSegs*2 covers the 2*(tUB-1)*(NPoints-1) triangles actually built; for example, 5
        ' points and 3 stations build 16, with room for 24.
        ReDim tTris(tNSegs * 2)

        For K = 1 To tNPts - 1

            Dim tStep1 As Double
            Dim tStep2 As Double

            ' Ring heights: with height 7, stations 0 and 0.5 and zero Offset1 give z = 0 and 3.5.
            tStep1 = inParams.Points(K).Station * tThickness
            tStep2 = inParams.Points(K + 1).Station * tThickness


            tStep1 += inParams.Points(K).Offset1
            tStep2 += inParams.Points(K + 1).Offset1


            tPointsLoc = DirectCast(tPointsBase.Clone, sPoint3D())
            tPointsGlob = DirectCast(tPointsBase.Clone, sPoint3D())

            ' (R, tOffsetY, tOffsetZ) is the band's own axis: the change in X shift, Y shift and
            ' height from station K to K+1.
            R = (inParams.Points(K + 1).Offset2 - inParams.Points(K).Offset2)
            tOffsetY = (inParams.Points(K + 1).Offset3 - inParams.Points(K).Offset3)

            tOffsetZ = tStep2 - tStep1


            Dim tCornerLoc = New sVector3(R, tOffsetY, tOffsetZ)
            Dim tCornerLoc2 = New sVector3(R, tOffsetY, tOffsetZ)

            tCornerLoc.Normalize()
            tCornerLoc2.Normalize()

            ' The bottom ring is turned so that its normal lies along this band axis.
            tMatLocalCorner = sMatrix.GetMatrixForGlobalZToVector(tCornerLoc)
            'make sure the orientation vector is not vertical
            tMatNextCorner = sMatrix.Identity
            ' A band axis with X above 1e-5 adds a +90° turn about Z, one below -1e-5 adds a -90°
            ' turn, and anything between adds none.
            If tCornerLoc.X > 0.00001 Then
                tMatNextCorner = sMatrix.RotationZ(System.Math.PI / 2)
            ElseIf tCornerLoc.X < -0.00001 Then
                tMatNextCorner = sMatrix.RotationZ(-System.Math.PI / 2)
            End If

            ' The top ring is tilted by the next band's offset changes over that band's Z gap.
            If K < tNPts - 1 Then
                R = (inParams.Points(K + 2).Offset2 - inParams.Points(K + 1).Offset2)
                tOffsetY = (inParams.Points(K + 2).Offset3 - inParams.Points(K + 1).Offset3)


                ' Z gap of the next band: the height of station K+2 less this band's top height.
                tOffsetZ = inParams.Points(K + 2).Station * tThickness + inParams.Points(K + 2).Offset1 - tStep2
                tCornerLoc2 = New sVector3(R, tOffsetY, tOffsetZ)
                tCornerLoc2.Normalize()
                tMatGlobalCorner = sMatrix.GetMatrixForGlobalZToVector(tCornerLoc2)
                tMatNextCornerGlob = sMatrix.Identity
                If tCornerLoc2.X > 0.00001 Then
                    tMatNextCornerGlob = sMatrix.RotationZ(System.Math.PI / 2)
                ElseIf tCornerLoc2.X < -0.00001 Then
                    tMatNextCornerGlob = sMatrix.RotationZ(-System.Math.PI / 2)
                End If
            Else

                ' The last band's top ring uses the offset changes and Z gap from point NPoints-1
                ' to NPoints.
                R = (inParams.Points(tNPts).Offset2 - inParams.Points(tNPts - 1).Offset2)
                ' Here K = NPoints-1, so these are this band's own changes, and both rings of the
                ' last band get the same tilt.
                tOffsetY = (inParams.Points(tNPts).Offset3 - inParams.Points(tNPts - 1).Offset3)


                tOffsetZ = tStep2 - tStep1
                tCornerLoc2 = New sVector3(R, tOffsetY, tOffsetZ)
                tCornerLoc2.Normalize()
                tMatGlobalCorner = sMatrix.GetMatrixForGlobalZToVector(tCornerLoc2)
                tMatNextCornerGlob = sMatrix.Identity
                If tCornerLoc2.X > 0.00001 Then
                    tMatNextCornerGlob = sMatrix.RotationZ(System.Math.PI / 2)
                ElseIf tCornerLoc2.X < -0.00001 Then
                    tMatNextCornerGlob = sMatrix.RotationZ(-System.Math.PI / 2)
                End If
            End If


            ' For each ring point the order is scale, tilt, quarter turn, X/Y shift, then the
            ' height move below. Scaling after the tilt would stretch along tilted axes instead of
            ' the section's own X and Y.
            For K2 = 1 To tUB
                tScale2 = inParams.Points(K).Scale2
                tScale3 = inParams.Points(K).Scale3

                ' Colors are looked up by point index; when station K has Colors, station K+1 must
                ' have them too, with at least tUB entries.
                If inParams.Points(K).Colors IsNot Nothing Then
                    tPointsLoc(K2).Color = inParams.Points(K).Colors(K2)
                    tPointsGlob(K2).Color = inParams.Points(K + 1).Colors(K2)

                End If


                ' The bottom ring uses station K's scales; the top ring uses station K+1's.
                tPointsLoc(K2).Scale(tScale2, tScale3, 1)
                tPointsGlob(K2).Scale(inParams.Points(K + 1).Scale2, inParams.Points(K + 1).Scale3, 1)

                tPointsLoc(K2).Transform(tMatLocalCorner)

                'rotate section corner 
                tPointsLoc(K2).Transform(tMatNextCorner)


                tPointsGlob(K2).Transform(tMatGlobalCorner)
                tPointsGlob(K2).Transform(tMatNextCornerGlob)
                'Move section correctly to reflect initial section skew
                tPointsLoc(K2).Move(inParams.Points(K).Offset2, inParams.Points(K).Offset3, 0)
                tPointsGlob(K2).Move(inParams.Points(K + 1).Offset2, inParams.Points(K + 1).Offset3, 0)

            Next K2

            'to handle the case of the movement in z
            For K2 = 1 To tUB
                ' Heights are added after the tilt, so the tilt turns each ring about the local
                ' origin rather than about a point up the axis.
                tPointsLoc(K2).Move(0, 0, tStep1)
                tPointsGlob(K2).Move(0, 0, tStep2)
            Next K2


            For K2 = 1 To tUB - 1
                Dim x As Double
                Dim y As Double
                Dim mag As Double

                ' Edge normals come from the already transformed rings' X/Y as (dy, -dx)/length
                ' with Z = 0. They then pass through the same tilt and quarter turn as their ring.
                x = tPointsLoc(K2 + 1).X - tPointsLoc(K2).X
                y = tPointsLoc(K2 + 1).Y - tPointsLoc(K2).Y
                mag = System.Math.Sqrt(x * x + (y * y))
                tNormalsLocFlat(K2).X = y / mag
                tNormalsLocFlat(K2).Y = -x / mag
                tNormalsLocFlat(K2).Z = 0

                Dim x2 As Double
                Dim y2 As Double
                Dim mag2 As Double
                x2 = tPointsGlob(K2 + 1).X - tPointsGlob(K2).X
                y2 = tPointsGlob(K2 + 1).Y - tPointsGlob(K2).Y
                mag2 = System.Math.Sqrt(x2 * x2 + (y2 * y2))
                tNormalsGlob(K2).X = y2 / mag2
                tNormalsGlob(K2).Y = -x2 / mag2
                tNormalsGlob(K2).Z = 0

                tNormalsLocFlat(K2).Transform(tMatLocalCorner)
                tNormalsLocFlat(K2).Transform(tMatNextCorner)
                tNormalsGlob(K2).Transform(tMatGlobalCorner)
                tNormalsGlob(K2).Transform(tMatNextCornerGlob)

            Next K2

            'fill out the end
            tNormalsLocFlat(tUB) = tNormalsLocFlat(1)
            tNormalsGlob(tUB) = tNormalsGlob(1)


            ' Same quad split as the simple mesh, but each corner gets the normal of the edge that
            ' starts at its point (index tUB holds edge 1's copy), and top corners take top-ring
            ' normals, so shading blends across edges.
            For K2 = 1 To tUB - 1
                KTris += 1
                tTris(KTris) = New cGMTriangle(tPointsGlob(K2 + 1), tPointsLoc(K2 + 1), tPointsLoc(K2), inMeshPref.ParentType, inMeshPref.ParentID)
                tTris(KTris).N1.X = tNormalsGlob(K2 + 1).X
                tTris(KTris).N1.Y = tNormalsGlob(K2 + 1).Y
                tTris(KTris).N1.Z = tNormalsGlob(K2 + 1).Z
                tTris(KTris).N2.X = tNormalsLocFlat(K2 + 1).X
                tTris(KTris).N2.Y = tNormalsLocFlat(K2 + 1).Y
                tTris(KTris).N2.Z = tNormalsLocFlat(K2 + 1).Z
                tTris(KTris).N3.X = tNormalsLocFlat(K2).X
                tTris(KTris).N3.Y = tNormalsLocFlat(K2).Y
                tTris(KTris).N3.Z = tNormalsLocFlat(K2).Z

                KTris += 1
                tTris(KTris) = New cGMTriangle(tPointsGlob(K2), tPointsGlob(K2 + 1), tPointsLoc(K2), inMeshPref.ParentType, inMeshPref.ParentID)
                tTris(KTris).N1.X = tNormalsGlob(K2).X
                tTris(KTris).N1.Y = tNormalsGlob(K2).Y
                tTris(KTris).N1.Z = tNormalsGlob(K2).Z
                tTris(KTris).N2.X = tNormalsGlob(K2 + 1).X
                tTris(KTris).N2.Y = tNormalsGlob(K2 + 1).Y
                tTris(KTris).N2.Z = tNormalsGlob(K2 + 1).Z
                tTris(KTris).N3.X = tNormalsLocFlat(K2).X
                tTris(KTris).N3.Y = tNormalsLocFlat(K2).Y
                tTris(KTris).N3.Z = tNormalsLocFlat(K2).Z
            Next K2

        Next K

        ' Replaces the empty placeholder from the start with exactly KTris triangles.
        tEnts = New cGMEntities(KTris)

        For K = 1 To KTris
            tEnts.Items(K) = tTris(K)
        Next K


        GetLocalMesh = tEnts
    End Function
End Class
