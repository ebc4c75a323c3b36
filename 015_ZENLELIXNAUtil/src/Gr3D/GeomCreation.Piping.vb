' Builds local-coordinate triangle meshes for three piping parts: an equal tee, an unequal
' four-way cross and a half clamp. Each GetLocalMesh makes a few basic patches, such as straight
' half-pipe strips, swept bend strips, corner fillers and flat plates. It then clones these,
' places the copies with half-turn rotations and translations, and appends everything into one
' cGMEntities. Straight and bend strips start from a half-circle profile made by
' mPipingMeshing.GenPathCircleArcXZ, which is cloned to a start and an end station per strip. Two
' triangles are stitched per profile segment.
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D
Namespace Gr3D
''' <summary>
''' Equal tee of a single pipe diameter whose run and branch are joined by bends of radius
''' BendRadius.
''' </summary>
Public Structure sPipeTee
#Region "Geom Params"
    Public PipeDia As Double
    Public BendRadius As Double

    Public L1 As Double
    Public L2 As Double
    Public L3 As Double
    Public Params As sParameterInTextSet
#End Region

#Region "Constructor"
    Sub New(inDia As Double, inRad As Double)
        PipeDia = inDia
        BendRadius = inRad
    End Sub
#End Region

#Region "Local Mesh"
    ''' <summary>
    ''' Builds, in order, a straight half-pipe strip spanning x from -R to R, an upper and a lower
    ''' quarter bend, and a half-turn about X of all of these. Four corner fillers at z = ±Radius
    ''' and up to three leg cylinders follow. inMeshPref only selects the entity type here and is
    ''' passed on to the corners and cylinders.
    ''' </summary>
    Function GetLocalMesh(inMeshPref As cMeshPreferences, inL1 As Double, inL2 As Double, inL3 As Double) As cGMEntities
        Dim Radius As Double = Me.PipeDia / 2.0#
        Dim R As Double = Me.BendRadius
        Dim A As Double = 90.0#
        Dim RadA As Double = mPipingMeshing.DegToRad(A)
        Dim DChord As Double = 2.0# * R
        ' Both counts are fixed here, so the strip count (NSeg - 1 = 6 per section) and the
        ' profile resolution do not follow the mesh preferences.
        Dim NSeg As Integer = 7
        Dim NBend As Integer = 16

        Dim nPts As Integer = 0
        '########### Horizontal Mesh
        Dim Profile As New cGMEntities(nPts)
        Dim PathStart As sPoint3D()
        Dim PathEnd As sPoint3D()
        ' Shared cross-section profile; every strip clones it twice so the transforms of one strip
        ' do not move the next strip's points.
        Dim Path As sPoint3D() = mPipingMeshing.GenPathCircleArcXZ(Radius, 90, 270, NBend)
        Dim nPtof As Integer = Path.GetUpperBound(0)

        Dim RotateAboutX As sMatrix
        Dim CornerCW As cGMEntities
        Dim RotateAboutY As sMatrix
        Dim tE As cGMEntities
        Dim tCyl1 As sCylinder
        Dim tCyl2 As sCylinder
        Dim tCyl3 As sCylinder

        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Quads
            Case eMeshEnitityTypes.Triangles
                Dim Tri(nPtof * NSeg * 2) As cGMTriangle
                ' Stations are evenly spaced over 2R. For example, R = 60 gives DChord = 120 and
                ' dL = 20, so the strips cover x from -60 to -40, then -40 to -20, and so on up to
                ' 40 to 60.
                Dim dL As Double = DChord / (NSeg - 1)

                For I As Integer = 1 To NSeg - 1
                    Dim xStart As Double = -0.5 * DChord + (I - 1) * dL
                    Dim xEnd As Double = -0.5 * DChord + I * dL

                    PathStart = DirectCast(Path.Clone(), sPoint3D())
                    PathEnd = DirectCast(Path.Clone(), sPoint3D())
                    ' The profile is turned a quarter about Z before the x offset, so the
                    ' half-circle stands across the X axis and the strip runs along X.
                    For J As Integer = 1 To nPtof
                        PathStart(J).RotateAboutZ(90)
                        PathEnd(J).RotateAboutZ(90)
                    Next
                    For J As Integer = 1 To nPtof
                        PathStart(J).Move(xStart, 0, 0)
                        PathEnd(J).Move(xEnd, 0, 0)
                    Next
                    ' Two triangles per profile segment; with nPtof profile points a strip yields
                    ' 2*(nPtof - 1) triangles. nPts runs on across strips and indexes Tri from 1.
                    For J As Integer = 1 To nPtof - 1
                        nPts = nPts + 1
                        Tri(nPts) = New cGMTriangle(PathStart(J), PathStart(J + 1), PathEnd(J + 1))
                        Tri(nPts).UpdateNormals(True)
                        nPts = nPts + 1
                        Tri(nPts) = New cGMTriangle(PathStart(J), PathEnd(J + 1), PathEnd(J))
                        Tri(nPts).UpdateNormals(True)
                    Next
                Next
                ' Profile is replaced by a collection sized to the triangle count and filled
                ' through 1-based Items, so the sections below append with Add instead.
                Profile = New cGMEntities(nPts)
                For I As Integer = 1 To nPts
                    Profile.Items(I) = Tri(I)
                Next
        End Select

        '########### Upper Bend
        nPts = 0
        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Quads
            Case eMeshEnitityTypes.Triangles
                Dim Tri(nPtof * NSeg * 2) As cGMTriangle
                ' The quarter turn is split evenly: 90 / 6 = 15 degrees, giving sweeps of -90 to
                ' -75, -75 to -60, and so on up to -15 to 0.
                Dim dA As Double = 90.0# / (NSeg - 1)

                For I As Integer = 1 To NSeg - 1
                    Dim StartAngle As Double = -90.0# + (I - 1) * dA
                    Dim EndAngle As Double = -90.0# + I * dA

                    PathStart = DirectCast(Path.Clone(), sPoint3D())
                    PathEnd = DirectCast(Path.Clone(), sPoint3D())

                    ' Offsetting by R, rotating about the origin and then shifting by (-R, -R)
                    ' keeps the profile centre at distance R from (-R, -R). The strip therefore
                    ' follows an arc of radius R about that point.
                    For J As Integer = 1 To nPtof
                        PathStart(J).Move(R, 0, 0)
                        PathEnd(J).Move(R, 0, 0)
                    Next
                    For J As Integer = 1 To nPtof
                        PathStart(J).RotateAboutZ(StartAngle)
                        PathEnd(J).RotateAboutZ(EndAngle)
                    Next
                    For J As Integer = 1 To nPtof
                        PathStart(J).Move(-R, -R, 0)
                        PathEnd(J).Move(-R, -R, 0)
                    Next
                    For J As Integer = 1 To nPtof - 1
                        nPts = nPts + 1
                        ' Bend triangles list their vertices in the reverse order of the straight
                        ' strip's triangles before UpdateNormals is called.
                        Tri(nPts) = New cGMTriangle(PathEnd(J + 1), PathStart(J + 1), PathStart(J))
                        Tri(nPts).UpdateNormals(True)
                        nPts = nPts + 1
                        Tri(nPts) = New cGMTriangle(PathEnd(J), PathEnd(J + 1), PathStart(J))
                        Tri(nPts).UpdateNormals(True)
                    Next
                Next
                For I As Integer = 1 To nPts
                    Profile.Add(Tri(I))
                Next
        End Select

        '########### Lower Bend
        nPts = 0
        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Quads
            Case eMeshEnitityTypes.Triangles
                Dim Tri(nPtof * NSeg * 2) As cGMTriangle
                Dim dA As Double = 90.0# / (NSeg - 1)

                For I As Integer = 1 To NSeg - 1
                    ' The same 15-degree steps, here from 180 to 270 degrees; the shift by (R, -R)
                    ' below puts this arc's centre at (R, -R), mirroring the upper bend across the
                    ' Y axis.
                    Dim StartAngle As Double = 180 + (I - 1) * dA
                    Dim EndAngle As Double = 180 + I * dA

                    PathStart = DirectCast(Path.Clone(), sPoint3D())
                    PathEnd = DirectCast(Path.Clone(), sPoint3D())

                    For J As Integer = 1 To nPtof
                        PathStart(J).Move(R, 0, 0)
                        PathEnd(J).Move(R, 0, 0)
                    Next
                    For J As Integer = 1 To nPtof
                        PathStart(J).RotateAboutZ(StartAngle)
                        PathEnd(J).RotateAboutZ(EndAngle)
                    Next
                    For J As Integer = 1 To nPtof
                        PathStart(J).Move(R, -R, 0)
                        PathEnd(J).Move(R, -R, 0)
                    Next
                    For J As Integer = 1 To nPtof - 1
                        nPts = nPts + 1
                        Tri(nPts) = New cGMTriangle(PathEnd(J + 1), PathStart(J + 1), PathStart(J))
                        Tri(nPts).UpdateNormals(True)
                        nPts = nPts + 1
                        Tri(nPts) = New cGMTriangle(PathEnd(J), PathEnd(J + 1), PathStart(J))
                        Tri(nPts).UpdateNormals(True)
                    Next
                Next
                For I As Integer = 1 To nPts
                    Profile.Add(Tri(I))
                Next
        End Select

        ' A half-turn about X maps (x, y, z) to (x, -y, -z). It is applied before the corners and
        ' cylinders are added, so only the strips and bends are flipped.
        RotateAboutX = sMatrix.RotationX(Math.PI)
        Profile.Transform(RotateAboutX)

        '###########  Corners
        CornerCW = GetMeshFor90DegArcCorner6Points(R, inMeshPref, True)
        Dim CornerCCW As cGMEntities = GetMeshFor90DegArcCorner6Points(R, inMeshPref, False)
        RotateAboutY = sMatrix.RotationY(Math.PI)

        tE = New cGMEntities(0)
        ' Four placements: CW raised to z = +Radius; CCW turned a half about Y (x and z negated)
        ' then raised; CCW lowered to z = -Radius; and CW turned then lowered. This gives one
        ' filler per side of the branch on both faces.
        tE = DirectCast(CornerCW.Clone, cGMEntities)
        tE.Move(0, 0, Radius)
        Profile.Add(tE)
        tE = DirectCast(CornerCCW.Clone, cGMEntities)
        tE.Transform(RotateAboutY)
        tE.Move(0, 0, Radius)
        Profile.Add(tE)
        tE = DirectCast(CornerCCW.Clone, cGMEntities)
        tE.Move(0, 0, -Radius)
        Profile.Add(tE)
        tE = DirectCast(CornerCW.Clone, cGMEntities)
        tE.Transform(RotateAboutY)
        tE.Move(0, 0, -Radius)
        Profile.Add(tE)

        ' Each leg runs from the origin along its axis: leg 1 to -inL1 on X, leg 2 to +inL2 on X
        ' and leg 3 to +inL3 on Y.
        tCyl1 = New sCylinder(Me.PipeDia / 2.0#, New sPoint3D(0, 0, 0), New sPoint3D(-inL1, 0, 0), R, 0)
        tCyl2 = New sCylinder(Me.PipeDia / 2.0#, New sPoint3D(0, 0, 0), New sPoint3D(inL2, 0, 0), R, 0)
        tCyl3 = New sCylinder(Me.PipeDia / 2.0#, New sPoint3D(0, 0, 0), New sPoint3D(0, inL3, 0), R, 0)

        ' A leg is meshed only for a positive length, so a zero or negative length leaves that
        ' side open.
        If inL1 > 0 Then Profile.Add(tCyl1.GetGlobalMesh(inMeshPref, 0, 0))
        If inL2 > 0 Then Profile.Add(tCyl2.GetGlobalMesh(inMeshPref, 0, 0))
        If inL3 > 0 Then Profile.Add(tCyl3.GetGlobalMesh(inMeshPref, 0, 0))

        Return Profile
    End Function
    ''' <summary>
    ''' Meshes a flat filler of ten quads between two straight edges of length inR along X and Y
    ''' from the origin and two arc paths shifted by (inR, inR). Each quad is split into two
    ''' triangles whose winding follows inUseCW.
    ''' </summary>
    Private Function GetMeshFor90DegArcCorner6Points(inR As Double, inMeshPref As cMeshPreferences, inUseCW As Boolean) _
          As cGMEntities
        Dim Ents As New cGMEntities(0)
        ' Three divisions give four points per path, and the code indexes them 1 to 4.
        Dim CurveZ As Integer = 3
        Dim AllPathL1 As sPoint3D() = mPipingMeshing.GetPathLinear(New sPoint3D(0, 0, 0), New sPoint3D(inR, 0, 0), CurveZ)
        Dim AllPathL3 As sPoint3D() = mPipingMeshing.GetPathLinear(New sPoint3D(0, 0, 0), New sPoint3D(0, inR, 0), CurveZ)
        Dim AllPathCurve3 As sPoint3D() = mPipingMeshing.GenPathCircleArcXY(inR, 225, 180, CurveZ)
        Dim AllPathCurve4 As sPoint3D() = mPipingMeshing.GenPathCircleArcXY(inR, 225, 270, CurveZ)

        ' The loop covers all four arc points, so both arcs are shifted by (inR, inR).
        For I As Integer = 1 To CurveZ + 1
            AllPathCurve3(I).Move(inR, inR, 0)
            AllPathCurve4(I).Move(inR, inR, 0)
        Next

        Dim MidPointsL(3) As sPoint3D
        Dim MidPointsCurve(3) As sPoint3D

        ' MidPointsL(1) and MidPointsCurve(1) use the same two points, so the quads on both sides
        ' of the diagonal share that vertex and the two halves stay joined.
        MidPointsL(1) = New sLine3D(AllPathL3(1), AllPathCurve3(1)).GetMidPoint
        MidPointsL(3) = New sLine3D(AllPathL3(3), AllPathCurve3(2)).GetMidPoint
        MidPointsL(2) = New sLine3D(MidPointsL(1), MidPointsL(3)).GetMidPoint

        MidPointsCurve(1) = New sLine3D(AllPathL3(1), AllPathCurve3(1)).GetMidPoint
        MidPointsCurve(3) = New sLine3D(AllPathL1(3), AllPathCurve4(2)).GetMidPoint
        MidPointsCurve(2) = New sLine3D(MidPointsCurve(1), MidPointsCurve(3)).GetMidPoint

        Dim Q(10) As cGMPolygon

        ' Q(1) to Q(5) fill the band between the X edge (AllPathL1) and arc 4; Q(6) to Q(10) fill
        ' the band between the Y edge (AllPathL3) and arc 3.
        Q(1) = New cGMPolygon(AllPathL1(3), AllPathL1(4), AllPathCurve4(3), MidPointsCurve(3))
        Q(2) = New cGMPolygon(AllPathL1(2), AllPathL1(3), MidPointsCurve(3), MidPointsCurve(2))
        Q(3) = New cGMPolygon(MidPointsCurve(3), AllPathCurve4(3), AllPathCurve4(2), MidPointsCurve(2))
        Q(4) = New cGMPolygon(AllPathL1(1), AllPathL1(2), MidPointsCurve(2), MidPointsCurve(1))
        Q(5) = New cGMPolygon(MidPointsCurve(1), MidPointsCurve(2), AllPathCurve4(2), AllPathCurve4(1))

        Q(6) = New cGMPolygon(AllPathL3(1), MidPointsL(1), MidPointsL(2), AllPathL3(2))
        Q(7) = New cGMPolygon(MidPointsL(1), AllPathCurve3(1), AllPathCurve3(2), MidPointsL(2))
        Q(8) = New cGMPolygon(AllPathL3(2), MidPointsL(2), MidPointsL(3), AllPathL3(3))
        Q(9) = New cGMPolygon(MidPointsL(2), AllPathCurve3(2), AllPathCurve3(3), MidPointsL(3))
        Q(10) = New cGMPolygon(AllPathL3(3), MidPointsL(3), AllPathCurve3(3), AllPathCurve3(4))

        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Quads
            Case eMeshEnitityTypes.Triangles
                ' GetTriangles returns its pair at indices 1 and 2, so each corner adds 2 * 10 =
                ' 20 triangles.
                For I As Integer = 1 To 10
                    Dim Tri() As cGMTriangle = Q(I).GetTriangles(inUseCW)
                    Ents.Add(Tri(1))
                    Ents.Add(Tri(2))
                Next
        End Select
        Return Ents
    End Function
#End Region
End Structure
''' <summary>
''' Four-way cross whose branch diameter BranchDia tapers into the run diameter PipeDia through
''' curved transitions of radius BendRadius.
''' </summary>
Public Structure sPipeCrossUnEqual
#Region "Geom Params"
    Public PipeDia As Double
    Public BranchDia As Double
    Public BendRadius As Double
    Public Params As sParameterInTextSet

#End Region

#Region "Constructor"
    Sub New(inDia1 As Double, inDia2 As Double, inRad As Double)
        PipeDia = inDia1
        BranchDia = inDia2
        BendRadius = inRad
    End Sub
#End Region

#Region "Local Mesh"
    ''' <summary>
    ''' One curved half pipe is built and mirrored with a half-turn about Y, and the mid bands are
    ''' added. The whole set is then copied with a half-turn about X, giving four symmetric
    ''' quadrants. inL1 and inL2 are not read.
    ''' </summary>
    Function GetLocalMesh(inMeshPref As cMeshPreferences, inL1 As Double, inL2 As Double) As cGMEntities

        ' Curve stations come from the preference divisions for 90 degrees, plus one. Half of
        ' NPipeXSDiv goes to each half pipe; CInt rounds halves to even, so 9 gives 4 and 10 gives
        ' 5.
        Dim CurveZ As Integer = inMeshPref.GetNCurveDiv(90) + 1
        Dim TDiv As Integer = CInt(inMeshPref.NPipeXSDiv / 2)
        '########### Horizontal Mesh
        Dim ProfileUpper As New cGMEntities(0)

        Dim PipeTee1 As New sPipeTeeUnEqual(Me.PipeDia, Me.BranchDia, Me.BendRadius)
        ' The branch diameter is passed first, so the taper starts at the branch radius and ends
        ' at the run radius.
        Dim MeshHalfPipe As cGMEntities = PipeTee1.GetMeshForCurvedHalfPipe(Me.BranchDia, Me.PipeDia, Me.BendRadius, TDiv, CurveZ, inMeshPref)
        ProfileUpper.Add(MeshHalfPipe)
        Dim LeftHalfCylShifted As cGMEntities
        LeftHalfCylShifted = DirectCast(MeshHalfPipe.Clone, cGMEntities)
        LeftHalfCylShifted.Transform(sMatrix.RotationY(Math.PI))
        ProfileUpper.Add(LeftHalfCylShifted)

        Dim MeshUpper As cGMEntities = PipeTee1.GetMeshForMidParts(Me.BranchDia, Me.PipeDia, Me.BendRadius, TDiv, CurveZ, inMeshPref)
        ProfileUpper.Add(MeshUpper)

        ' The clone is taken after all three pieces are added, so the half-turn about X copies the
        ' full upper half, mapping (x, y, z) to (x, -y, -z).
        Dim RightCombined As cGMEntities = DirectCast(ProfileUpper.Clone, cGMEntities)
        RightCombined.Transform(sMatrix.RotationX(Math.PI))
        ProfileUpper.Add(RightCombined)

        Return ProfileUpper
    End Function
    ''' <summary>
    ''' Sweeps the half-circle profile through a quarter turn about (-R, -R) while scaling its
    ''' radius linearly from Radius1 to Radius2. The finished patch is then turned a quarter about
    ''' Z. inNSegCurve must be at least 2, or DRad and dA divide by zero.
    ''' </summary>
    Private Function GetMeshForCurvedHalfPipe(inDia1 As Double, inDia2 As Double, inRadCurve As Double, _
                            inNSegPipe As Integer, inNSegCurve As Integer, inMeshPref As cMeshPreferences) As cGMEntities

        Dim CurveZ As Integer = inNSegCurve
        Dim TDiv As Integer = inNSegPipe
        Dim Radius1 As Double = inDia1 / 2.0#
        Dim Radius2 As Double = inDia2 / 2.0#

        Dim R As Double = inRadCurve
        ' Radius step per station. For example, Radius1 = 25, Radius2 = 50 and CurveZ = 6 give
        ' DRad = 5, dA = 18, and strip 1 scaling from 1.0 to 1.2 while sweeping -90 to -72.
        Dim DRad As Double = (Radius2 - Radius1) / (CurveZ - 1)

        '########### Horizontal Mesh
        Dim Path As sPoint3D() = mPipingMeshing.GenPathCircleArcXZ(Radius1, 90, 270, TDiv)
        Dim nPtof As Integer = Path.GetUpperBound(0)
        Dim nPts As Integer = 0
        Dim Profile As New cGMEntities(nPts)

        Dim PathStart As sPoint3D()
        Dim PathEnd As sPoint3D()
        Dim RotationMatrix As sMatrix

        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Quads
            Case eMeshEnitityTypes.Triangles
                Dim Tri(nPtof * CurveZ * 2) As cGMTriangle
                Dim dA As Double = 90.0# / (CurveZ - 1)

                For I As Integer = 1 To CurveZ - 1
                    Dim StartAngle As Double = -90 + (I - 1) * dA
                    Dim EndAngle As Double = -90 + (I - 0) * dA

                    PathStart = DirectCast(Path.Clone(), sPoint3D())
                    PathEnd = DirectCast(Path.Clone(), sPoint3D())

                    Dim ScaleStart As Double = (Radius1 + DRad * (I - 1)) / Radius1
                    Dim ScaleEnd As Double = (Radius1 + DRad * (I - 0)) / Radius1

                    ' Scaling comes first, while the profile still sits around the origin, so the
                    ' scale changes only its radius and not its position on the arc.
                    For J As Integer = 1 To nPtof
                        PathStart(J).Scale(ScaleStart, ScaleStart, ScaleStart)
                        PathEnd(J).Scale(ScaleEnd, ScaleEnd, ScaleEnd)
                    Next
                    For J As Integer = 1 To nPtof
                        PathStart(J).Move(R, 0, 0)
                        PathEnd(J).Move(R, 0, 0)
                    Next
                    For J As Integer = 1 To nPtof
                        PathStart(J).RotateAboutZ(StartAngle)
                        PathEnd(J).RotateAboutZ(EndAngle)
                    Next
                    For J As Integer = 1 To nPtof
                        PathStart(J).Move(-R, -R, 0)
                        PathEnd(J).Move(-R, -R, 0)
                    Next
                    For J As Integer = 1 To nPtof - 1
                        nPts = nPts + 1
                        Tri(nPts) = New cGMTriangle(PathEnd(J + 1), PathStart(J + 1), PathStart(J))
                        Tri(nPts).UpdateNormals(True)
                        nPts = nPts + 1
                        Tri(nPts) = New cGMTriangle(PathEnd(J), PathEnd(J + 1), PathStart(J))
                        Tri(nPts).UpdateNormals(True)
                    Next
                Next
                For I As Integer = 1 To nPts
                    Profile.Add(Tri(I))
                Next
        End Select

        ' The closing quarter-turn about Z carries the swept patch from the base bend frame into
        ' the cross's frame.
        RotationMatrix = sMatrix.RotationZ(Math.PI / 2)
        Profile.Transform(RotationMatrix)
        Return Profile
    End Function
    ''' <summary>
    ''' With CurveZ = 2 there is a single strip, so the result is one straight half-cylinder of
    ''' PipeDia spanning x from -BendRadius to +BendRadius.
    ''' </summary>
    Private Function GetMeshForHalfPipe(inTDiv As Integer) As cGMEntities
        Dim Radius As Double = Me.PipeDia / 2.0#
        Dim R As Double = Me.BendRadius
        Dim DChord As Double = 2.0# * R
        Dim CurveZ As Integer = 2
        Dim TDiv As Integer = inTDiv

        Dim nPts As Integer = 0
        '########### Horizontal Mesh
        Dim Profile As New cGMEntities(nPts)
        Dim Path As sPoint3D() = mPipingMeshing.GenPathCircleArcXZ(Radius, 90, 270, TDiv)

        '############################################
        Dim Tri(Path.GetUpperBound(0) * CurveZ * 2) As cGMTriangle
        ' CurveZ - 1 = 1, so dL equals the full chord and the strip covers x from -R to R.
        Dim dL As Double = DChord / (CurveZ - 1)

        For I As Integer = 1 To CurveZ - 1
            Dim xStart As Double = -0.5 * DChord + (I - 1) * dL
            Dim xEnd As Double = -0.5 * DChord + I * dL

            Dim PathStart As sPoint3D() = DirectCast(Path.Clone(), sPoint3D())
            Dim PathEnd As sPoint3D() = DirectCast(Path.Clone(), sPoint3D())
            For J As Integer = 1 To Path.GetUpperBound(0)
                PathStart(J).RotateAboutZ(90)
                PathEnd(J).RotateAboutZ(90)
            Next
            For J As Integer = 1 To Path.GetUpperBound(0)
                PathStart(J).Move(xStart, 0, 0)
                PathEnd(J).Move(xEnd, 0, 0)
            Next
            For J As Integer = 1 To Path.GetUpperBound(0) - 1
                nPts = nPts + 1
                Tri(nPts) = New cGMTriangle(PathStart(J), PathStart(J + 1), PathEnd(J + 1))
                Tri(nPts).UpdateNormals(True)
                nPts = nPts + 1
                Tri(nPts) = New cGMTriangle(PathStart(J), PathEnd(J + 1), PathEnd(J))
                Tri(nPts).UpdateNormals(True)
            Next
        Next
        Profile = New cGMEntities(nPts)
        For I As Integer = 1 To nPts
            Profile.Items(I) = Tri(I)
        Next
        Return Profile
    End Function
#End Region

#Region "MidParts"
    ''' <summary>
    ''' Builds a ruled band between two arc edges, mirrored across x = 0, whose height z grows
    ''' station by station with the taper. A half-turn copy about Y then supplies the band on the
    ''' opposite face.
    ''' </summary>
    Private Function GetMeshForMidParts(inDia1 As Double, inDia2 As Double, inRadCurve As Double, inNSegPipe As Integer, inNSegCurve As Integer, inMeshPref As cMeshPreferences) As cGMEntities
        Dim CurveZ As Integer = inNSegCurve
        Dim Radius1 As Double = inDia1 / 2.0#

        Dim Radius2 As Double = inDia2 / 2.0#
        Dim R As Double = inRadCurve

        Dim DRad As Double = (Radius2 - Radius1) / (CurveZ - 1)
        Dim TotalAngle As Double = 90
        Dim DAngle As Double = TotalAngle / (CurveZ - 1)

        Dim nPts As Integer = 0
        Dim Profile As New cGMEntities(nPts)
        '########### Horizontal Mesh
        Dim Path As sPoint3D() = mPipingMeshing.GenPathCircleArcXY(R, 180, 270, (CurveZ - 1))
        Dim nPtof As Integer = Path.GetUpperBound(0)

        Dim profL(nPtof) As sPoint3D
        Dim profR(nPtof) As sPoint3D

        For Jth As Integer = 1 To nPtof
            ' z rises by DRad per arc point from Radius1; with Radius1 = 25 and DRad = 5, point 1
            ' sits at z = 25 and point 3 at z = 35.
            Dim Rad1 As Double = Radius1 + DRad * (Jth - 1)
            profL(Jth).X = Path(Jth).X + R
            profL(Jth).Y = Path(Jth).Y + R
            profL(Jth).Z = Rad1
            ' The right edge mirrors the left in x at the same y and z, so each band strip spans
            ' straight across the Y axis.
            profR(Jth).X = -profL(Jth).X
            profR(Jth).Y = profL(Jth).Y
            profR(Jth).Z = Rad1
        Next

        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Quads
            Case eMeshEnitityTypes.Triangles
                Dim Tri(CurveZ * 2) As cGMTriangle
                ' Each pair of neighbouring arc points forms one quad between the left and right
                ' edges, split into two triangles.
                For I As Integer = 1 To nPtof - 1
                    nPts = nPts + 1
                    Tri(nPts) = New cGMTriangle(profL(I + 1), profR(I + 1), profR(I))
                    Tri(nPts).UpdateNormals(True)
                    nPts = nPts + 1
                    Tri(nPts) = New cGMTriangle(profL(I), profL(I + 1), profR(I))
                    Tri(nPts).UpdateNormals(True)
                Next

                For I As Integer = 1 To nPts
                    Profile.Add(Tri(I))
                Next
        End Select

        ' The half-turn about Y maps (x, y, z) to (-x, y, -z), so the copy is the band at negative
        ' z.
        Dim ProfileUpper As cGMEntities = DirectCast(Profile.Clone, cGMEntities)
        ProfileUpper.Transform(sMatrix.RotationY(Math.PI))
        Profile.Add(ProfileUpper)
        Return Profile

    End Function
#End Region
End Structure

''' <summary>
''' Half clamp made of a thick half-pipe saddle of width ClampWidth, plus a flap plate and a base
''' plate on each side of the pipe.
''' </summary>
Public Structure sPipeHalfClamp

#Region "Geom Params"
    Public PipeDia As Double
    Public ClampWidth As Double
    Public ClampTh As Double
    Public FlapBase As Double
    Public FlapL As Double
    Public Params As sParameterInTextSet
#End Region

#Region "Constructor"
    Sub New(inPipeDia As Double, inClampW As Double, inClampT As Double, inFlapBase As Double, inFlapLength As Double)
        PipeDia = inPipeDia
        ClampWidth = inClampW
        ClampTh = inClampT
        FlapBase = inFlapBase
        FlapL = inFlapLength
    End Sub
#End Region

#Region "LocalMesh"
    ''' <summary>
    ''' Each piece is built only when its driving size is positive: the saddle for ClampWidth, the
    ''' base plates for FlapBase and the flap plates for FlapL. Each pair of plates is placed
    ''' symmetrically at ±x.
    ''' </summary>
    Function GetLocalMesh(inMeshPref As cMeshPreferences) As cGMEntities
        Dim Result As New cGMEntities(0)
        If Me.ClampWidth > 0 Then

            ' The saddle uses 8 profile divisions; the quarter-turn about Y sets its length along
            ' Z.
            Dim MeshHalfPipe As cGMEntities = GetMeshForHalfPipe(8, Me.ClampWidth)
            MeshHalfPipe.Transform(sMatrix.RotationY(Math.PI / 2))
            Result.Add(MeshHalfPipe)
        End If
        If Me.FlapBase > 0 Then
            Dim tPlate As New sPlateRectangle(Me.ClampWidth, Me.FlapBase, Me.ClampTh, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 10), 0)
            Dim tE As cGMEntities = tPlate.GetLocalMesh(inMeshPref)
            tE.Transform(sMatrix.RotationX(Math.PI / 2))
            ' Base plates are centred just outside the clamp wall. For example, PipeDia = 100,
            ' FlapBase = 30 and ClampTh = 4 give x = ±(50 + 15 + 2) = ±67, with the plates dropped
            ' to y = -FlapL.
            tE.Move(Me.PipeDia / 2 + Me.FlapBase / 2 + Me.ClampTh / 2, -Me.FlapL, 0)
            Result.Add(tE)
            tE = tPlate.GetLocalMesh(inMeshPref)
            tE.Transform(sMatrix.RotationX(Math.PI / 2))
            tE.Move(-(Me.PipeDia / 2 + Me.FlapBase / 2 + Me.ClampTh / 2), -Me.FlapL, 0)
            Result.Add(tE)
        End If
        If Me.FlapL > 0 Then
            ' With OH = -ClampTh / 4 the flap centre sits at y = ClampTh / 8 - FlapL / 2. For
            ' example, ClampTh = 4 and FlapL = 20 give y = -(-0.5 + 10) = -9.5.
            Dim OH As Double = -Me.ClampTh / 4
            Dim tPlate As New sPlateRectangle(Me.ClampWidth, Me.FlapL, Me.ClampTh, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 10), 0)
            Dim tE As cGMEntities = tPlate.GetLocalMesh(inMeshPref)
            ' The flap plates are turned about Y, unlike the base plates, which are turned about
            ' X. Their centres sit at x = ±PipeDia / 2.
            tE.Transform(sMatrix.RotationY(Math.PI / 2))
            tE.Move(Me.PipeDia / 2, -(OH / 2 + Me.FlapL / 2), 0)
            Result.Add(tE)
            tE = tPlate.GetLocalMesh(inMeshPref)
            tE.Transform(sMatrix.RotationY(Math.PI / 2))
            tE.Move(-Me.PipeDia / 2, -(OH / 2 + Me.FlapL / 2), 0)
            Result.Add(tE)
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Builds one straight half-cylinder strip of radius ClampTh + PipeDia / 2 spanning x from
    ''' -inLength / 2 to +inLength / 2. Unlike the other strips, it sets its vertex normals
    ''' explicitly to the radial direction of each profile point instead of calling UpdateNormals.
    ''' </summary>
    Function GetMeshForHalfPipe(inTDiv As Integer, inLength As Double) As cGMEntities
        Dim intRad As Double = Me.ClampTh + Me.PipeDia / 2.0#
        Dim nCurveZ As Integer = 2
        Dim nTcuts As Integer = inTDiv

        Dim nPts As Integer = 0
        Dim profile As New cGMEntities(nPts)
        Dim allPts As sPoint3D()
        Dim pathTrans As sPoint3D()
        Dim pathU As sPoint3D()

        pathU = mPipingMeshing.GenPathCircleArcXZ(intRad, 90, 270, nTcuts)
        Dim nPtsOfUpperProf As Integer = pathU.GetUpperBound(0)
        Dim Tri(nPtsOfUpperProf * nCurveZ * 2) As cGMTriangle
        ' nCurveZ = 2 gives a single strip, so Incr equals inLength; for inLength = 40 the strip
        ' spans x from -20 to 20.
        Dim Incr As Double = inLength / (nCurveZ - 1)

        Dim pathNormal(nPtsOfUpperProf) As sPoint3D
        Dim allPtsNormal_Upper As sPoint3D()
        Dim allPtsNormal_Lower As sPoint3D()
        ' Dividing by the profile radius turns each profile point into a unit radial normal. Y is
        ' not assigned, so it keeps the new array's default.
        For J As Integer = 1 To nPtsOfUpperProf
            pathNormal(J).X = pathU(J).X / intRad
            pathNormal(J).Z = pathU(J).Z / intRad
        Next
        For I As Integer = 1 To nCurveZ - 1
            Dim xStart As Double = -0.5 * inLength + (I - 1) * Incr
            Dim xEnd As Double = -0.5 * inLength + I * Incr

            allPts = DirectCast(pathU.Clone(), sPoint3D())
            pathTrans = DirectCast(pathU.Clone(), sPoint3D())

            For J As Integer = 1 To nPtsOfUpperProf
                allPts(J).RotateAboutZ(90)
                pathTrans(J).RotateAboutZ(90)
            Next

            ' The normals get the same quarter-turn about Z as the points, but no translation,
            ' since moving a surface does not change its normal direction.
            allPtsNormal_Upper = DirectCast(pathNormal.Clone(), sPoint3D())
            allPtsNormal_Lower = DirectCast(pathNormal.Clone(), sPoint3D())
            For J As Integer = 1 To nPtsOfUpperProf
                allPtsNormal_Upper(J).RotateAboutZ(90)
                allPtsNormal_Lower(J).RotateAboutZ(90)
            Next

            For J As Integer = 1 To nPtsOfUpperProf
                allPts(J).Move(xStart, 0.0, 0.0)
                pathTrans(J).Move(xEnd, 0.0, 0.0)
            Next

            For J As Integer = 1 To nPtsOfUpperProf - 1
                nPts = nPts + 1
                Tri(nPts) = New cGMTriangle(allPts(J), allPts(J + 1), pathTrans(J + 1))
                ' Each vertex takes the normal of the profile point it came from, so adjacent
                ' triangles share normals along their edges and the surface shades as a smooth
                ' cylinder.
                Tri(nPts).N1 = allPtsNormal_Upper(J)
                Tri(nPts).N2 = allPtsNormal_Upper(J + 1)
                Tri(nPts).N3 = allPtsNormal_Lower(J + 1)
                nPts = nPts + 1
                Tri(nPts) = New cGMTriangle(allPts(J), pathTrans(J + 1), pathTrans(J))
                Tri(nPts).N1 = allPtsNormal_Upper(J)
                Tri(nPts).N2 = allPtsNormal_Lower(J + 1)
                Tri(nPts).N3 = allPtsNormal_Lower(J)
            Next
        Next

        profile = New cGMEntities(nPts)
        For I As Integer = 1 To nPts
            profile.Items(I) = Tri(I)
        Next
        Return profile
    End Function
#End Region

End Structure
End Namespace
