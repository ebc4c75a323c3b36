' Builds quadrilateral surface meshes (cGMEntities of polygons carrying a thickness) for plates,
' plates with holes, pipes, rectangular tubes and joints between them. Most pieces start as four
' boundary point paths, sampled on unit parameters from GenerateRegularInterval, which
' GenPointsInRegionFromBoundary fills and GenerateAreaMeshFromPointArray turns into quads.
' Cylindrical pieces are meshed flat, with X along the axis and Y as an angle or arc length, and
' are then bent by WrapMeshOnCylinder. Assemblies clone pieces, rotate them with a cosine/sine
' pair and move them into place, choosing division counts so the node rows of neighbouring pieces
' coincide. Out parameters such as the hole rim count from MeshSquareWithCircleHolePatch feed
' later pieces, so the order of calls inside an assembly matters. Point and parameter arrays are
' read from index 1, and angles are in degrees converted through conPI180.
Option Explicit On
Option Strict On

Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.xAPI

''' <summary>
''' Holds only Shared members, so it is used without an instance; the only class-level values are
''' the constant conPI180 and the field MaxMeshLength.
''' </summary>
Public Class xMeshing

    ''' <summary>
    ''' Degrees per radian: dividing an angle in degrees by it gives radians and multiplying radians
    ''' by it gives degrees, e.g. 90 / conPI180 = π/2.
    ''' </summary>
    Public Const conPI180 As Double = 180 / Math.PI

    ''' <summary>
    ''' Shared and public, so a single value is seen and can be changed by every caller in the
    ''' process.
    ''' </summary>
    Public Shared MaxMeshLength As Double = 24


    Public Shared Sub SetApproxLFactor()

        Select Case xApp.DBUnit
            Case eDBUnitLength.MM
            Case eDBUnitLength.CM
            Case eDBUnitLength.M
            Case eDBUnitLength.Inch
            Case eDBUnitLength.Ft
        End Select

    End Sub

    ''' <summary>
    ''' Members take the values 0 to 5 in declaration order, the codes that the inPlane switch in
    ''' GenPathCircleArc pairs up: 0 and 1 draw in XY, 2 and 3 in XZ, 4 and 5 in YZ.
    ''' </summary>
    Public Enum Planes
        plnXY
        plnYX
        plnZX
        plnXZ
        plnYZ
        plnZY
    End Enum

    ''' <summary>
    ''' Fills a full disc of radius inR with a structured quad grid by treating the circle as a
    ''' four-sided patch whose corners are the points at 270°, 0°, 90° and 180°. inNTheta is floored
    ''' to a multiple of four with Int, so 18 gives 4 segments per quarter and 16 round the rim; the
    ''' method never assigns inNTheta, so passing it ByRef leaves the caller's value as it was.
    ''' </summary>
    Public Shared Function MeshCircleInQuads(ByRef inR As Double,
                                          ByRef inNTheta As Integer,
                                          ByRef inTh As Double) As cGMEntities

        Dim w() As Double

        Dim pt1(), pt2(), pt3(), pt4() As sPoint3D

        Dim tmpInt As Integer

        ' Each quarter arc gets the same number of segments, because opposite sides of the patch
        ' must carry equal point counts.
        tmpInt = CType(Int(inNTheta / 4), Integer)
        w = GenerateRegularInterval(0, 1, tmpInt)
        ' The first two arcs are opposite sides running from the 270° and 180° corners toward 0°
        ' and 90°, and the last two are the other pair. They share end points (270° with 270°,
        ' 360° with 0°, 180° with 180°, 90° with 90°), the same corner order MeshRectangleInQuads
        ' uses for its bottom, top, left and right edges.
        pt1 = PathFromArcUsingUnitInterval(inR, inR, 270, 360, w)
        pt2 = PathFromArcUsingUnitInterval(inR, inR, 180, 90, w)
        pt3 = PathFromArcUsingUnitInterval(inR, inR, 270, 180, w)
        pt4 = PathFromArcUsingUnitInterval(inR, inR, 0, 90, w)
        Return GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(pt1, pt2, pt3, pt4, w, w), inTh)
    End Function
    ''' <summary>
    ''' Meshes a rectangle inW by inH centred on the origin in the XY plane, with inDivX columns and
    ''' inDivY rows of equal quads, each carrying thickness inTh. The boundary order is bottom and
    ''' top (both left to right, inDivX segments), then left and right (both bottom to top, inDivY
    ''' segments), the order the other boundary-filled meshes in this class follow.
    ''' </summary>
    Public Shared Function MeshRectangleInQuads(ByRef inW As Double,
                                                ByRef inH As Double,
                                                ByRef inDivX As Integer,
                                                ByRef inDivY As Integer,
                                                ByRef inTh As Double) As cGMEntities
        Dim w(), h() As Double
        Dim pt2(), pt1(), pt3(), pt4() As sPoint3D

        ' The same w serves bottom and top and the same h serves left and right, so opposite edges
        ' carry equal point counts.
        w = GenerateRegularInterval(0, 1, inDivX)
        h = GenerateRegularInterval(0, 1, inDivY)

        pt1 = PathFromLineUsingUnitInterval(New cGMLine(-inW / 2, -inH / 2, 0, inW / 2, -inH / 2, 0, ""), w)
        pt2 = PathFromLineUsingUnitInterval(New cGMLine(-inW / 2, inH / 2, 0, inW / 2, inH / 2, 0, ""), w)
        pt3 = PathFromLineUsingUnitInterval(New cGMLine(-inW / 2, -inH / 2, 0, -inW / 2, inH / 2, 0, ""), h)
        pt4 = PathFromLineUsingUnitInterval(New cGMLine(inW / 2, -inH / 2, 0, inW / 2, inH / 2, 0, ""), h)

        Return GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(pt1, pt2, pt3, pt4, w, h), inTh)

    End Function
    ''' <summary>
    ''' Meshes a square of side inW centred on a circular hole of radius inR by building one quarter
    ''' patch and turning copies of it a quarter turn about Z three times. inDivW is halved with Int
    ''' for the quarter, and MeshQuarterCircleHolePatch supports only 6, 7 or 8, so only values from
    ''' 12 to 17 give a mesh; e.g. 16 → 8 → 10 rim segments per quarter and outDivT = 40. outList
    ''' receives, for each of the outDivT + 1 rim points, the polygons and vertex numbers lying on
    ''' it.
    ''' </summary>
    Public Shared Function MeshSquareWithCircleHolePatch(ByRef inW As Double,
                                                  ByRef inR As Double,
                                                  ByRef inDivW As Integer,
                                                  ByRef outDivT As Integer,
                                                  ByRef outList() As udtPointAreaList,
                                                  ByRef inTh As Double) As cGMEntities

        Dim inT As Double
        Dim tmpDivT As Integer

        Dim tmpAr, finMesh As cGMEntities
        Dim calcList() As udtPointAreaList

        Dim pt1() As sPoint3D

        finMesh = New cGMEntities
        ReDim calcList(0)

        inT = inW / 2
        ' The quarter is inT = inW/2 on a side and gets Int(inDivW / 2) edge divisions; tmpDivT
        ' comes back as the quarter's rim segment count.
        tmpAr = MeshQuarterCircleHolePatch(inT, inR, CType(Conversion.Int(inDivW / 2), Integer), tmpDivT)
        finMesh.Add(tmpAr)

        ' Each clone is taken before rotating, so the quarter already added stays in place, and
        ' each further quarter is turned from the previous copy to give the four quadrants in
        ' turn.
        tmpAr = CType(tmpAr.Clone, cGMEntities)
        tmpAr.Rotate(eAxisDirections.eZaxis, 0, -1)
        finMesh.Add(tmpAr)

        tmpAr = CType(tmpAr.Clone, cGMEntities)
        tmpAr.Rotate(eAxisDirections.eZaxis, 0, -1)
        finMesh.Add(tmpAr)

        tmpAr = CType(tmpAr.Clone, cGMEntities)
        tmpAr.Rotate(eAxisDirections.eZaxis, 0, -1)
        finMesh.Add(tmpAr)

        ' Rim division count of the whole hole, four times the quarter count;
        ' MeshBigPipeTwoSmallPipesJoint uses it so the branch pipe gets the same number of
        ' circumferential nodes.
        outDivT = 4 * tmpDivT

        'Generate List
        pt1 = GenPathCircleArc(inR, 0, 360, outDivT, 0)
        ' The tolerance is a quarter of the chord between two neighbouring rim points, less than
        ' half the chord, so a mesh vertex can lie within range of at most one rim point; e.g. inR
        ' 6 with 40 segments gives a chord of about 0.94 and a tolerance of about 0.24.
        inT = 0.25 * (New cGMLine(pt1(1), pt1(2), "")).GetLength
        calcList = FindAreasConnectedToPath(finMesh, pt1, inT)

        'Assign thickness to the areas
        AssignThicknessToAreas(finMesh, inTh)

        outList = calcList
        Return finMesh

    End Function
    ''' <summary>
    ''' Meshes the quarter 0..inW by 0..inW of a square around a hole of radius inR centred at the
    ''' origin, working outward from the hole rim in rings. The table maps inDivW to the rim segment
    ''' count TDiv and the ring count offsetW (6 → 6 and 3, 7 → 8 and 3, 8 → 10 and 4); any other
    ''' inDivW returns an empty collection and leaves outDivT untouched. Each ring has two segments
    ''' fewer than the ring inside it, and the freed segments become cells that run out to the right
    ''' and top edges.
    ''' </summary>
    Public Shared Function MeshQuarterCircleHolePatch(ByRef inW As Double,
                                                  ByRef inR As Double,
                                                  ByRef inDivW As Integer,
                                                  ByRef outDivT As Integer) As cGMEntities

        Dim i, j, k, StInd As Integer
        Dim stArInd, endArInd As Integer
        Dim pt1End, pt2End As Integer
        Dim rad1, rad2, ang1, ang2 As Double
        Dim deltaAngle As Double
        Dim sqLenght As Double
        Dim offsetW, TDiv As Integer

        Dim finMesh As cGMEntities
        Dim w() As Double

        Dim pt3(), pt2(), pt1(), pt4() As sPoint3D

        finMesh = New cGMEntities

        w = GenerateRegularInterval(0, 1, inDivW)
        ' pt4 is the top edge y = inW and pt3 the right edge x = inW, each with inDivW segments
        ' running from the axis outward; the ring loop consumes their points two at a time through
        ' k.
        pt4 = PathFromLineUsingUnitInterval(New cGMLine(0, inW, 0, inW, inW, 0, ""), w)
        pt3 = PathFromLineUsingUnitInterval(New cGMLine(inW, 0, 0, inW, inW, 0, ""), w)

        ' Only these three edge counts are supported, and the table fixes how many rim segments
        ' and rings go with each.
        Select Case inDivW
            Case 6
                TDiv = 6
                offsetW = 3
            Case 7
                TDiv = 8
                offsetW = 3
            Case 8
                TDiv = 10
                offsetW = 4
            Case Else
                Return finMesh
        End Select

        ' Reported before the ring loop reduces TDiv, so outDivT is the rim count.
        outDivT = TDiv
        Dim pt(TDiv) As Object

        ang1 = 0
        ang2 = 90
        ' Hole rim from 0° to 90° with TDiv segments in XY (plane code 0).
        pt1 = GenPathCircleArc(inR, ang1, ang2, TDiv, 0)

        ' Radial step along the diagonal from the rim to the corner, split into offsetW and a half
        ' steps; e.g. inW 10, inR 4, offsetW 3 gives (14.142 − 4) / 3.5 ≈ 2.898.
        sqLenght = (Math.Sqrt(2 * inW ^ 2) - inR) / (offsetW + 0.5)
        StInd = 0
        endArInd = UBound(pt1)


        StInd = 4
        ' Four slots are preallocated and filled by index below; every later cell is appended with
        ' Add.
        finMesh = New cGMEntities(StInd)

        ' The first two cells join rim points 1 to 3, at 0°, to the first three points of the
        ' right edge, and the next two join the last three rim points, at 90°, to the top edge, so
        ' both rim ends are tied to the edges before the rings start.
        finMesh(1) = CType(GenerateMeshFrom4Points(pt1(1), pt3(1), pt1(2), pt3(2), True), iGeomEntity3D)
        finMesh(2) = CType(GenerateMeshFrom4Points(pt1(2), pt3(2), pt1(3), pt3(3), True), iGeomEntity3D)
        finMesh(3) = CType(GenerateMeshFrom4Points(pt1(endArInd), pt1(endArInd - 1), pt4(1), pt4(2), True), iGeomEntity3D)
        finMesh(4) = CType(GenerateMeshFrom4Points(pt1(endArInd - 1), pt1(endArInd - 2), pt4(2), pt4(3), True), iGeomEntity3D)

        k = 2
        For i = 2 To offsetW
            rad1 = inR + (i - 1) * sqLenght
            rad2 = inR + (i - 1) * sqLenght
            ' rad1 sits a tenth of a step inside the nominal ring radius and rad2 lands back on
            ' it; GenPathCircleArcZigZag alternates between them. With the example step of 2.898
            ' the first ring uses 6.608 and 6.898.
            rad1 = rad1 - 0.1 * sqLenght
            rad2 = rad1 + 0.1 * sqLenght
            ' Each ring has two segments fewer than the previous one, and those two are the ones
            ' handed to the edge cells below.
            TDiv -= 2
            ' When the ring radius is at most inW, the ring stays inside the square and spans the
            ' whole quarter from 0°.
            If inW / rad1 >= 1 Then
                ang1 = 0.0#
            Else
                ' Otherwise the ring crosses x = inW at acos(inW / rad1), e.g. 10 / 12 gives about
                ' 33.6°, and its start is moved further in by 1.6 steps on the first ring and 1.25
                ' on later ones to keep the ring ends clear of the edges. ArcCos2 returns radians,
                ' hence the conversion.
                ang1 = ArcCos2(CSng(inW / rad1)) * conPI180
                ang2 = 90 - ang1

                deltaAngle = (ang2 - ang1) / (TDiv)
                If i = 2 Then
                    ang1 = ang1 + 1.6 * deltaAngle
                Else
                    ang1 = ang1 + 1.25 * deltaAngle
                End If
            End If
            ' The ring is kept symmetric about 45°.
            ang2 = 90 - ang1

            ' TDiv − 2 segments give TDiv − 1 points, two fewer points than the ring inside it
            ' (four fewer than the rim for the first ring).
            pt2 = GenPathCircleArcZigZag(rad1, rad2, ang1, ang2, TDiv - 2, 0)

            ' The first ring starts two rim points in, because the corner cells already use rim
            ' points 1 and 2 and the last two. Later rings skip one point at each end of the
            ' previous ring, which the edge cells use.
            If i = 2 Then
                stArInd = 2
            Else
                stArInd = 1
            End If

            ' One quad per segment of the new ring, joining it to the matching segment of the ring
            ' inside (pt1).
            For j = 1 To UBound(pt2) - 1
                StInd += 1
                finMesh.Add(CType(GenerateMeshFrom4Points(pt1(stArInd + j + 1), pt1(stArInd + j), pt2(j + 1), pt2(j), True), iGeomEntity3D))
            Next

            pt1End = UBound(pt1)
            pt2End = UBound(pt2)

            StInd += 1
            ' k advances by two per ring, walking the edge points so that the last ring reaches
            ' index 2·offsetW + 1, which for inDivW 6 or 8 is the quarter's corner point (inW,
            ' inW).
            k += 1
            ' These four cells tie the ends of the previous ring and the new ring to two segments
            ' each of the right edge (pt3) and the top edge (pt4).
            finMesh.Add(CType(GenerateMeshFrom4Points(pt1(stArInd + 1), pt3(k), pt2(1), pt3(k + 1), True), iGeomEntity3D))

            StInd += 1
            finMesh.Add(CType(GenerateMeshFrom4Points(pt4(k), pt1(pt1End - stArInd), pt4(k + 1), pt2(pt2End), True), iGeomEntity3D))

            StInd += 1
            k += 1
            finMesh.Add(CType(GenerateMeshFrom4Points(pt2(1), pt3(k), pt2(2), pt3(k + 1), True), iGeomEntity3D))

            StInd += 1
            finMesh.Add(CType(GenerateMeshFrom4Points(pt4(k), pt2(pt2End), pt4(k + 1), pt2(pt2End - 1), True), iGeomEntity3D))

            ' The new ring becomes the inner ring for the next pass; Clone gives pt1 its own
            ' array.
            pt1 = CType(pt2.Clone, sPoint3D())
        Next


        Return finMesh


    End Function
    ''' <summary>
    ''' Meshes a pipe of radius inR along X from 0 to inL whose circumferential count is inTDiv1 at
    ''' x = 0 and inTDiv2 at x = inL, over inLDiv length divisions of which four form the graded
    ''' stretch at the end chosen by inGradedAtStart. It grades a unit square with
    ''' MeshRectangleGradedAlongH and wraps it over angles inT1 to inT2.
    ''' </summary>
    Public Shared Function MeshCircularPipeGraded(ByRef inR As Double,
                                        ByRef inL As Double,
                                        ByRef inTDiv1 As Integer,
                                        ByRef inTDiv2 As Integer,
                                        ByRef inLDiv As Integer,
                                        ByRef inGradedAtStart As Boolean,
                                        ByRef inTh As Double,
                                        Optional ByRef inT1 As Double = 0,
                                        Optional ByRef inT2 As Double = 360) As cGMEntities

        Dim finMesh, tmpAr As cGMEntities
        finMesh = New cGMEntities
        ' The unit size only sets proportions, because WrapMeshOnCylinder rescales the mesh bounds
        ' to length inL and to the angle range.
        tmpAr = MeshRectangleGradedAlongH(1, 1, inLDiv, inTDiv1, inTDiv2, inGradedAtStart, inTh)
        ' WrapMeshOnCylinder returns the same object it was given, already bent.
        tmpAr = WrapMeshOnCylinder(tmpAr, inR, inT1, inT2, 0, inL)
        Return tmpAr

    End Function
    ''' <summary>
    ''' Builds a centered rectangle inW by inH. A graded strip four divisions wide sits at one end
    ''' and steps between inDivH1 and inDivH2 across the height; a regular grid with the count of
    ''' the strip edge it meets fills the rest.
    ''' </summary>
    Public Shared Function MeshRectangleGradedAlongH(ByRef inW As Double,
                                              ByRef inH As Double,
                                              ByRef inDivW As Integer,
                                              ByRef inDivH1 As Integer,
                                              ByRef inDivH2 As Integer,
                                              ByRef inGradeAtStart As Boolean,
                                              ByRef inTh As Double) As cGMEntities

        Dim tmpX, tmpY, startGradOffset, offsetTrapDiv, rotCos As Double
        Dim cornDivsW, TotalDivLeft As Integer
        Dim areaUsingDivW As Integer

        Dim finMesh, tmpAr As cGMEntities

        finMesh = New cGMEntities

        ' The graded strip always spans four of the inDivW length divisions; the remaining
        ' TotalDivLeft go to the regular grid.
        cornDivsW = 4
        ' tmpY is half the strip width (two divisions) and tmpX the width left for the regular
        ' grid; e.g. inW 10 with inDivW 10 gives tmpY 2, a strip from −2 to 2, and tmpX 6.
        tmpY = 0.5 * cornDivsW * (inW / inDivW)
        tmpX = inW - 0.5 * cornDivsW * tmpY

        'divs left for the regular rect mesh
        TotalDivLeft = inDivW - cornDivsW


        ' MeshGradedStripAlongY expects the larger count first and grades from it at x = −tmpY
        ' down to the smaller count at +tmpY.
        If inDivH1 >= inDivH2 Then
            tmpAr = MeshGradedStripAlongY(-inH / 2, inH / 2,
                                            -tmpY, tmpY,
                                            inDivH1, inDivH2,
                                            cornDivsW, inTh)
        Else
            tmpAr = MeshGradedStripAlongY(-inH / 2, inH / 2,
                                            -tmpY, tmpY,
                                            inDivH2, inDivH1,
                                            cornDivsW, inTh)
        End If

        ' Across all four branches the count at the strip's −X end is inDivH1 and at its +X end
        ' inDivH2: the half turn about Z is applied when inDivH1 is the smaller count, and
        ' areaUsingDivW is the count on the strip edge the regular grid touches (inDivH2 at the
        ' start, inDivH1 at the end).
        If inGradeAtStart Then
            ' Graded at the start, the strip is moved to begin at −inW/2 and the grid is shifted
            ' right by tmpY; in the example the strip spans −5..−1 and the grid −1..5.
            startGradOffset = -(inW / 2 - tmpY)
            offsetTrapDiv = tmpY

            If inDivH1 > inDivH2 Then
                rotCos = 0
                areaUsingDivW = inDivH2
            Else
                rotCos = -1
                areaUsingDivW = inDivH2
            End If

        Else
            ' Graded at the end, the layout mirrors: in the example the grid spans −5..1 and the
            ' strip 1..5.
            startGradOffset = inW / 2 - tmpY
            offsetTrapDiv = -tmpY

            If inDivH1 > inDivH2 Then
                rotCos = 0
                areaUsingDivW = inDivH1
            Else
                rotCos = -1
                areaUsingDivW = inDivH1
            End If
        End If
        ' Cosine −1 with sine 0 is a half turn about Z, which swaps the strip's two ends.
        If rotCos <> 0 Then tmpAr.Rotate(eAxisDirections.eZaxis, rotCos, 0)
        tmpAr.Move(startGradOffset, 0, 0)
        finMesh.Add(tmpAr)

        ' With inDivW = 4 only the strip is produced, and it spans the full width;
        ' MeshTubeToPipeJoint relies on this by passing exactly four.
        If TotalDivLeft > 0 Then
            tmpAr = MeshRectangleInQuads(tmpX, inH, TotalDivLeft, areaUsingDivW, inTh)
            tmpAr.Move(offsetTrapDiv, 0, 0)
            finMesh.Add(tmpAr)
        End If

        Return finMesh

    End Function

    ''' <summary>
    ''' Meshes a strip from x = inX1 to inX2 and y = inY1 to inY2 as inNGrade columns whose vertical
    ''' division counts fall from inBigN on the inX1 side to inSmallN on the inX2 side. Each column
    ''' is a graded band from GenGradedMeshFromTwoNormalizedPaths between its left line, which has
    ''' more points, and its right line.
    ''' </summary>
    Private Shared Function MeshGradedStripAlongY(ByRef inY1 As Double, ByRef inY2 As Double,
                                                  ByRef inX1 As Double, ByRef inX2 As Double,
                                                  ByRef inBigN As Integer, ByRef inSmallN As Integer,
                                                  ByRef inNGrade As Integer, ByRef inTh As Double) As cGMEntities

        Dim i As Integer
        Dim tmpDivW1, tmpDivW2 As Integer
        Dim stepDivW As Integer
        Dim tmpX1, tmpX2, stepX As Double
        Dim VertDiv(), HorizDiv() As Double
        Dim pt1(), pt2() As sPoint3D
        Dim tmpAr, finalAr As cGMEntities


        finalAr = New cGMEntities

        ' The drop per column is the even share, rounded by CType (halves go to even), plus one,
        ' so inNGrade drops always exceed inBigN − inSmallN and the clamps below hold the last
        ' right line at exactly inSmallN. E.g. 12 to 4 over 4 columns steps by 3: 12→9, 9→6, 6→4,
        ' 4→4.
        stepDivW = CType((inBigN - inSmallN) / inNGrade, Integer)

        stepDivW = stepDivW + 1
        ' Every column has the same width.
        stepX = (inX2 - inX1) / inNGrade

        For i = 1 To inNGrade

            tmpDivW1 = inBigN - (i - 1) * stepDivW
            tmpDivW2 = inBigN - i * stepDivW

            ' Clamping keeps every line at or above inSmallN, so the strip's inX2 edge matches a
            ' neighbour mesh built with inSmallN.
            If tmpDivW1 < inSmallN Then
                tmpDivW1 = inSmallN
            End If
            If tmpDivW2 < inSmallN Then
                tmpDivW2 = inSmallN
            End If


            ' HorizDiv parametrises the left line and VertDiv the right one; both run from 0 to 1,
            ' and the grader pairs their nearest parameters.
            HorizDiv = GenerateRegularInterval(0, 1, tmpDivW1)
            VertDiv = GenerateRegularInterval(0, 1, tmpDivW2)

            ' Column i spans x from inX1 + (i − 1)·stepX to inX1 + i·stepX.
            tmpX1 = inX1 + stepX * (i - 1)
            tmpX2 = inX1 + stepX * i

            pt1 = PathFromLineUsingUnitInterval(New cGMLine(tmpX1, inY1, 0, tmpX1, inY2, 0, ""), HorizDiv)
            pt2 = PathFromLineUsingUnitInterval(New cGMLine(tmpX2, inY1, 0, tmpX2, inY2, 0, ""), VertDiv)

            ' The left line never has fewer points than the right, so it is the path the grader
            ' takes as the longer one and HorizDiv stays matched to it.
            tmpAr = GenGradedMeshFromTwoNormalizedPaths(pt1, HorizDiv, pt2, VertDiv, True)
            finalAr.Add(tmpAr)


        Next


        ' Thickness is set here because the graded cells are polygons built directly, not through
        ' GenerateAreaMeshFromPointArray.
        AssignThicknessToAreas(finalAr, inTh)
        Return finalAr

    End Function

    ''' <summary>
    ''' Meshes an inW by inH rectangle, centred on the origin, around a rectangular hole inW1 by
    ''' inH1 whose centre (inX0, inY0) is measured from the rectangle's lower-left corner. Four
    ''' graded trapezoid strips fill the margins, each grading from the outer edge count (inDivW or
    ''' inDivH) to the hole edge count (inDivW1 or inDivH1) over inDivT rows. If any margin is zero
    ''' or negative the result is empty.
    ''' </summary>
    Public Shared Function MeshRectangleWithRectHoleGraded(ByRef inW As Double,
                                                           ByRef inH As Double,
                                                           ByRef inDivW As Integer,
                                                           ByRef inDivH As Integer,
                                                           ByRef inDivT As Integer,
                                                           ByRef inW1 As Double,
                                                           ByRef inH1 As Double,
                                                           ByRef inX0 As Double,
                                                           ByRef inY0 As Double,
                                                           ByRef inDivW1 As Integer,
                                                           ByRef inDivH1 As Integer,
                                                           ByRef inTh As Double, Optional ByRef CloseHole As Boolean = False) As cGMEntities

        Dim tmpAr, finalAr As cGMEntities
        Dim w1, w2, h1, h2 As Double

        finalAr = New cGMEntities

        ' Margins: w1 left of the hole, w2 right, h1 below and h2 above; e.g. inW 20, inH 10 and a
        ' 6 by 4 hole at (10, 5) give w1 = w2 = 7 and h1 = h2 = 3.
        w1 = inX0 - 0.5 * inW1
        w2 = inW - (w1 + inW1)
        h1 = inY0 - 0.5 * inH1
        h2 = inH - (h1 + inH1)


        ' VB's And evaluates all four comparisons; every margin must be positive for any strip to
        ' be built.
        If h1 > 0 And h2 > 0 And w1 > 0 And w2 > 0 Then
            ' Bottom strip: base inW, height h1, narrowed by w1 and w2 at the hole edge, then
            ' moved down so its base lies on y = −inH/2 (centre −3.5 in the example, spanning
            ' −5..−2).
            tmpAr = MeshGradedTrapezoidStripAlongX(inW, h1, w1, w2, inDivW, inDivW1, inDivT, inTh)
            tmpAr.Move(0, -0.5 * (inH - h1), 0)
            finalAr.Add(tmpAr)

            ' Top strip: the insets are swapped because the half turn about Z reverses left and
            ' right.
            tmpAr = MeshGradedTrapezoidStripAlongX(inW, h2, w2, w1, inDivW, inDivW1, inDivT, inTh)
            tmpAr.Rotate(eAxisDirections.eZaxis, -1, 0)
            tmpAr.Move(0, 0.5 * (inH - h2), 0)
            finalAr.Add(tmpAr)

            ' Right strip: its base is the height inH and its insets are h1 and h2; it is turned a
            ' quarter turn and moved to x = (inW − w2)/2.
            tmpAr = MeshGradedTrapezoidStripAlongX(inH, w2, h1, h2, inDivH, inDivH1, inDivT, inTh)
            tmpAr.Rotate(eAxisDirections.eZaxis, 0, -1)
            tmpAr.Move(0.5 * (inW - w2), 0, 0)
            finalAr.Add(tmpAr)

            ' Left strip: insets swapped and the opposite quarter turn, so h1 and h2 fall on the
            ' same sides as for the right strip.
            tmpAr = MeshGradedTrapezoidStripAlongX(inH, w1, h2, h1, inDivH, inDivH1, inDivT, inTh)
            tmpAr.Rotate(eAxisDirections.eZaxis, 0, 1)
            tmpAr.Move(-0.5 * (inW - w1), 0, 0)
            finalAr.Add(tmpAr)


            If CloseHole = True Then
                ' The filler uses the hole-edge counts inDivW1 and inDivH1 so its border nodes
                ' meet the strips' inner edges; the move turns the corner-based centre into the
                ' origin-centred frame, (0, 0) in the example.
                tmpAr = MeshRectangleInQuads(inW1, inH1, inDivW1, inDivH1, inTh)
                tmpAr.Move(inX0 - 0.5 * inW, inY0 - 0.5 * inH, 0)
                finalAr.Add(tmpAr)
            End If

        End If

        Return finalAr

    End Function
    ''' <summary>
    ''' Meshes a trapezoid whose base runs from x = 0 to inWBot at y = 0 and whose top runs from
    ''' inTopW1 to inWBot − inTopW2 at y = inH, in inDivH rows whose horizontal counts change from
    ''' inDivBot at the base to inDivTop at the top, and finally centres it on the origin. Each row
    ''' joins an upper and a lower line of different counts: where one line overhangs the other,
    ''' triangles (quads with a repeated point) fan to the shorter line's end, and each segment of
    ''' the line with more points is paired with the nearest points of the other. The branch taken
    ''' depends on which end carries more divisions.
    ''' </summary>
    Public Shared Function MeshGradedTrapezoidStripAlongX(ByRef inWBot As Double,
                                                          ByRef inH As Double,
                                                          ByRef inTopW1 As Double,
                                                          ByRef inTopW2 As Double,
                                                          ByRef inDivBot As Integer,
                                                          ByRef inDivTop As Integer,
                                                          ByRef inDivH As Integer,
                                                          ByVal inTh As Double) As cGMEntities

        Dim i, j, sdiv, ldiv, areaCount As Integer
        Dim tmpj1, tmpj2, ldivs As Integer
        Dim dx1, dx2, dh, botw2 As Double
        Dim tmpY1, tmpY2 As Double
        Dim topw1, topw2 As Double
        Dim tol As Double

        Dim w(), h() As Double
        Dim pt1(), pt2() As sPoint3D
        Dim finalMesh As cGMEntities
        Dim dirFromTopToBot As Boolean

        finalMesh = New cGMEntities

        ' dx1 and dx2 are how far the left and right sides move per row, so after inDivH rows they
        ' have moved inTopW1 and inTopW2.
        dx1 = inTopW1 / inDivH
        dx2 = inTopW2 / inDivH

        'delta divisions along H
        dh = inH / inDivH

        'Calc the width of the botom corners. Only one line
        'needs to be created for the corners as thy are squares
        botw2 = inWBot - inTopW2

        ' Passed as the orientation flag of GenerateMeshFrom4Points; the fan cells of the second
        ' branch pass its negation.
        dirFromTopToBot = True


        ' Top-heavy case: rows are built from the top down, and the upper line pt1 has the larger
        ' count.
        If inDivTop >= inDivBot Then

            'find the delta divs step for width in the graded mesh
            ldivs = CType((inDivTop - inDivBot) / inDivH, Integer)
            'ldivs is number of extra horizontal mesh that need to be
            'created for a given divH

            'go from top to bottom
            ldivs = ldivs + 1

            'for every divisoin along H
            For i = 1 To inDivH
                'number of divisions at current step from top
                sdiv = inDivTop - (i - 1) * ldivs
                'number of divisions at next step
                ldiv = inDivTop - i * ldivs

                ' Row counts step down by the rounded even share plus one and are clamped at
                ' inDivBot, as in MeshGradedStripAlongY; e.g. inDivTop 12, inDivBot 4, inDivH 2
                ' gives rows 12→7 and 7→4.
                tmpj1 = 0
                If sdiv < inDivBot Then
                    sdiv = inDivBot
                End If
                If ldiv < inDivBot Then
                    ldiv = inDivBot
                End If
                ' w parametrises the upper line of the row and h the lower line.
                w = GenerateRegularInterval(0, 1, sdiv)
                h = GenerateRegularInterval(0, 1, ldiv)
                'length of horizontal mesh at current step from top
                tmpY1 = inH - dh * (i - 1)
                'distance to the current step from top
                tmpY2 = inH - dh * i

                'length of curr step from top, at top
                topw1 = inTopW1 - dx1 * (i - 1)
                'dist of twice the corners from left side
                topw2 = botw2 + dx2 * (i - 1)

                'construct the horizontal divisions at current step from top
                pt1 = PathFromLineUsingUnitInterval(New cGMLine(topw1, tmpY1, 0, topw2, tmpY1, 0, ""), w)

                'length of next step from top, at top
                topw1 = inTopW1 - dx1 * i
                'dist of twice the corners from left
                topw2 = botw2 + dx2 * i
                'construct the horizontal divisions at next step from top
                pt2 = PathFromLineUsingUnitInterval(New cGMLine(topw1, tmpY2, 0, topw2, tmpY2, 0, ""), h)
                'to generate the nodes or intersection points on both divisions
                'so we can create quads

                tmpj2 = 1
                'for the points of the longer horizontal div
                For j = 1 To UBound(pt2) - 1
                    'search down from top to bot
                    If pt2(j).X < pt1(tmpj2).X And pt2(j + 1).X <= pt1(tmpj2).X Then

                        ' A lower segment lying wholly left of the upper line's first point
                        ' becomes a triangle fanned to that point; tmpj1 remembers the right end
                        ' of the last such segment.
                        areaCount = areaCount + 1
                        finalMesh.Add(CType(GenerateMeshFrom4Points(pt2(j),
                                                            pt2(j + 1),
                                                            pt1(tmpj2),
                                                            pt1(tmpj2), dirFromTopToBot), iGeomEntity3D))
                        tmpj1 = j + 1

                    End If

                Next

                ' The search for lower points then starts one past the last fanned point (at least
                ' index 2), while the first upper segment starts at the fanned point itself (sdiv
                ' = tmpj1 − 1), so the fan and the first cell share that node.
                tmpj1 = tmpj1 + 1
                If tmpj1 < 2 Then tmpj1 = 2

                'for full trapz quad intersection opints
                'for the lower horiz
                'there will be one more for quads than for the bottom
                For tmpj2 = 1 To UBound(pt1) - 1
                    'look for a point on the left
                    If tmpj2 = 1 Then
                        sdiv = tmpj1 - 1
                    Else
                        ' For later segments the left end is the lower point nearest in X to the
                        ' upper point, searched down from the last index; with <= a tie keeps the
                        ' lowest index.
                        tol = CType(Single.MaxValue, Double)
                        'go thru the array of points for shorter horizontal div
                        For j = UBound(pt2) To tmpj1 Step -1
                            If Math.Abs(pt2(j).X - pt1(tmpj2).X) <= tol Then
                                tol = Math.Abs(pt2(j).X - pt1(tmpj2).X)
                                sdiv = j
                            End If
                        Next
                    End If

                    'look for a pt on the right
                    tol = CType(Single.MaxValue, Double)
                    'going thru the array or shorter horiz div pts
                    For j = UBound(pt2) To tmpj1 Step -1
                        If Math.Abs(pt2(j).X - pt1(tmpj2 + 1).X) <= tol Then
                            tol = Math.Abs(pt2(j).X - pt1(tmpj2 + 1).X)
                            ldiv = j
                        End If
                    Next

                    ' Zero or one lower segment between the ends gives one cell (a triangle when
                    ' both ends hit the same lower point); two segments give a triangle on the
                    ' left half plus a quad.
                    If sdiv = ldiv Then
                        areaCount = areaCount + 1
                        finalMesh.Add(CType(GenerateMeshFrom4Points(pt2(sdiv),
                                            pt2(ldiv),
                                            pt1(tmpj2),
                                            pt1(tmpj2 + 1), dirFromTopToBot), iGeomEntity3D))
                    ElseIf ldiv - sdiv = 1 Then
                        areaCount = areaCount + 1
                        finalMesh.Add(CType(GenerateMeshFrom4Points(pt2(sdiv),
                                                            pt2(ldiv),
                                                            pt1(tmpj2),
                                                            pt1(tmpj2 + 1), dirFromTopToBot), iGeomEntity3D))

                    ElseIf ldiv - sdiv = 2 Then
                        areaCount = areaCount + 2
                        finalMesh.Add(CType(GenerateMeshFrom4Points(pt2(sdiv),
                                                            pt2(sdiv + 1),
                                                            pt1(tmpj2),
                                                            pt1(tmpj2),
                                                            dirFromTopToBot), iGeomEntity3D))
                        finalMesh.Add(CType(GenerateMeshFrom4Points(pt2(sdiv + 1),
                                                            pt2(ldiv),
                                                            pt1(tmpj2),
                                                            pt1(tmpj2 + 1),
                                                            dirFromTopToBot), iGeomEntity3D))
                    End If

                Next

                ' Lower segments right of the last matched point are fanned to the upper line's
                ' last point, mirroring the left fan.
                If ldiv < UBound(pt2) Then

                    tmpj2 = UBound(pt1)
                    For j = ldiv To UBound(pt2) - 1

                        areaCount = areaCount + 1
                        finalMesh.Add(CType(GenerateMeshFrom4Points(pt2(j),
                                                            pt2(j + 1),
                                                            pt1(tmpj2),
                                                            pt1(tmpj2),
                                                            dirFromTopToBot), iGeomEntity3D))
                    Next
                End If


            Next

        Else

            'find the delta divs step for width in the graded mesh
            ldivs = CType((inDivBot - inDivTop) / inDivH, Integer)
            'ldivs is number of extra horizontal mesh that need to be
            'created for a given divH

            'go from bot to top
            ldivs = ldivs + 1

            'for every divisoin along H
            For i = 1 To inDivH
                'number of divisions at current step from bot
                sdiv = inDivBot - (i - 1) * ldivs
                'number of divisions at next step
                ldiv = inDivBot - i * ldivs

                ' Base-heavy case: rows are built from the bottom up, the lower line pt1 has the
                ' larger count and pt2 is the upper line, and counts step from inDivBot toward
                ' inDivTop as above.
                tmpj1 = 0
                If sdiv < inDivTop Then
                    sdiv = inDivTop
                End If
                If ldiv < inDivTop Then
                    ldiv = inDivTop
                End If
                w = GenerateRegularInterval(0, 1, sdiv)
                h = GenerateRegularInterval(0, 1, ldiv)
                'distance to the current step from bot
                tmpY1 = dh * (i - 1)
                'distance to the next step from bot
                tmpY2 = dh * i

                'start of curr step from left side
                topw1 = dx1 * (i - 1)
                'end of curr step from left side
                topw2 = inWBot - dx2 * (i - 1)

                'construct the horizontal divisions at current step from bot
                pt1 = PathFromLineUsingUnitInterval(New cGMLine(topw1, tmpY1, 0, topw2, tmpY1, 0, ""), w)

                'start of next step from left side
                topw1 = dx1 * i
                'end of next step from left side
                topw2 = inWBot - dx2 * i
                'construct the horizontal divisions at next step from bot
                pt2 = PathFromLineUsingUnitInterval(New cGMLine(topw1, tmpY2, 0, topw2, tmpY2, 0, ""), h)
                'to generate the nodes or intersection points on both divisions
                'so we can create quads

                tmpj2 = 1
                'for the points of the longer horizontal div
                For j = 1 To UBound(pt1) - 1
                    ' Lower segments wholly left of the upper line's first point are fanned to it;
                    ' tmpj1 is the right end of the last one, and the paired cells start there.
                    If pt1(j).X < pt2(tmpj2).X And pt1(j + 1).X <= pt2(tmpj2).X Then

                        areaCount = areaCount + 1
                        finalMesh.Add(CType(GenerateMeshFrom4Points(pt1(j),
                                            pt1(j + 1),
                                            pt2(tmpj2),
                                            pt2(tmpj2), Not dirFromTopToBot), iGeomEntity3D))
                        tmpj1 = j + 1

                    End If

                Next

                ' With no fan, pairing starts from the first lower segment.
                If tmpj1 < 1 Then tmpj1 = 1

                'for full trapz quad intersection opints
                'for the lower horiz
                'there will be one more for quads than for the bottom
                For tmpj2 = tmpj1 To UBound(pt1) - 1
                    ' The nearest upper points to both ends of the lower segment are searched over
                    ' the whole upper line; the left search keeps ties at the lowest index, while
                    ' the right search uses < and keeps them at the highest.
                    tol = CType(Single.MaxValue, Double)
                    'go thru the array of points for shorter horizontal div
                    For j = UBound(pt2) To 1 Step -1
                        If Math.Abs(pt1(tmpj2).X - pt2(j).X) <= tol Then
                            tol = Math.Abs(pt1(tmpj2).X - pt2(j).X)
                            sdiv = j
                        End If
                    Next
                    'look for a pt on the right
                    tol = CType(Single.MaxValue, Double)
                    'going thru the array or shorter horiz div pts
                    For j = UBound(pt2) To 1 Step -1
                        If Math.Abs(pt1(tmpj2 + 1).X - pt2(j).X) < tol Then
                            tol = Math.Abs(pt1(tmpj2 + 1).X - pt2(j).X)
                            ldiv = j
                        End If
                    Next

                    ' Cells follow the same gap rule as the top-heavy case, with the lower points
                    ' listed first.
                    If sdiv = ldiv Then
                        areaCount = areaCount + 1
                        finalMesh.Add(CType(GenerateMeshFrom4Points(pt1(tmpj2),
                                            pt1(tmpj2 + 1),
                                            pt2(sdiv),
                                            pt2(ldiv), dirFromTopToBot), iGeomEntity3D))
                    ElseIf ldiv - sdiv = 1 Then
                        areaCount = areaCount + 1
                        finalMesh.Add(CType(GenerateMeshFrom4Points(pt1(tmpj2),
                                            pt1(tmpj2 + 1),
                                            pt2(sdiv),
                                            pt2(ldiv), dirFromTopToBot), iGeomEntity3D))

                    ElseIf ldiv - sdiv = 2 Then
                        areaCount = areaCount + 2
                        finalMesh.Add(CType(GenerateMeshFrom4Points(pt1(tmpj2),
                                            pt1(tmpj2),
                                            pt2(sdiv),
                                            pt2(sdiv + 1), dirFromTopToBot), iGeomEntity3D))
                        finalMesh.Add(CType(GenerateMeshFrom4Points(pt1(tmpj2),
                                            pt1(tmpj2 + 1),
                                            pt2(sdiv + 1),
                                            pt2(ldiv), dirFromTopToBot), iGeomEntity3D))

                    End If

                Next

            Next
        End If

        ' The strip was built in the first quadrant; this centres its box of base inWBot and
        ' height inH on the origin.
        finalMesh.Move(-inWBot * 0.5, -0.5 * inH, 0)
        AssignThicknessToAreas(finalMesh, inTh)
        Return finalMesh


    End Function

    ''' <summary>
    ''' Meshes a pipe of radius inR along X from x = 0 to an end cut by a plane tilted by inAngle
    ''' degrees that crosses the axis at x = inL. The surface is built flat, with X along the axis
    ''' and Y as the angle 0..360, using the cut curve from PathFromCylinderCut as its right
    ''' boundary; it is then scaled and wrapped onto the cylinder.
    ''' </summary>
    Public Shared Function MeshPipeCutOnRightEnd(ByRef inR As Double,
                                          ByRef inL As Double,
                                          ByRef inAngle As Double,
                                          ByRef inDivT As Integer,
                                          ByRef inDivL As Integer,
                                          ByRef inTh As Double, Optional ByRef CloseEnds As Boolean = False, Optional ByRef inT1 As Double = 0, Optional ByRef inT2 As Double = 360) As cGMEntities


        Dim z, r, w As Double
        Dim ang(), pt1() As Double
        Dim divy, i As Integer
        Dim bound As cGMLine
        Dim bnod1(), bnod2(), bnod3(), bnod4() As sPoint3D
        Dim finMesh As cGMEntities

        bound = New cGMLine
        finMesh = New cGMEntities

        '**********************************

        w = 0
        z = 1
        ' inDivL segments along the length, and below, inDivT around.
        pt1 = GenerateRegularInterval(w, z, inDivL)


        w = 0
        z = 1
        ang = GenerateRegularInterval(w, z, inDivT)

        '**********************************

        r = inR * Math.Tan(inAngle / conPI180)
        ' The cut curve runs from X = 0 at 0° to 2·inR·tan(inAngle) at 180°; with r =
        ' inR·tan(inAngle) it is moved by inL − r so it spans inL − r to inL + r, e.g. inR 10, 30°
        ' and inL 50 give 44.23 to 55.77.
        bnod4 = PathFromCylinderCut(inR, inAngle, 0, 360, ang)


        divy = UBound(bnod4)
        For i = 1 To divy
            bnod4(i).Move(inL - r, 0, 0)
        Next

        ' The bottom (0°) and top (360°) boundaries are straight lines from x = 0 to the two ends
        ' of the cut curve, and the left boundary is x = 0 from 0° to 360°.
        bound.Pt2 = bnod4(1)
        bound.Pt1.X = 0.0#
        bound.Pt1.Y = bound.Pt2.Y
        bnod1 = PathFromLineUsingUnitInterval(bound, pt1)

        bound.Pt2 = bnod4(divy)
        bound.Pt1.X = 0.0#
        bound.Pt1.Y = bound.Pt2.Y
        bnod3 = PathFromLineUsingUnitInterval(bound, pt1)

        bound.Pt1.X = 0.0#
        bound.Pt1.Y = bnod4(1).Y
        bound.Pt2.X = 0.0#
        bound.Pt2.Y = bnod4(divy).Y
        bnod2 = PathFromLineUsingUnitInterval(bound, ang)
        ' The argument order keeps the convention: the two length-wise lines first, then the x = 0
        ' edge and the cut curve.
        finMesh = GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(bnod1, bnod3, bnod2, bnod4, pt1, ang), inTh)

        ' inR / conPI180 = inR·π/180 turns Y from degrees into arc length.
        z = inR / conPI180

        finMesh.Scale(1, z, 1)
        ' Mesh X runs from 0 to inL + r, so wrapping over 0..inL + r keeps X unscaled.
        r = inL + r

        finMesh = WrapMeshOnCylinder(finMesh, inR, 0, 360, 0, r)
        finMesh.Rotate(eAxisDirections.eXaxis, 0, -1)

        Return finMesh

    End Function

    ''' <summary>
    ''' Meshes a pipe of radius inR along X from 0 to inL as a unit square of inLDiv by inTDiv quads
    ''' wrapped over angles inT1 to inT2; with CloseEnd, disc caps with the same rim count are
    ''' placed at both ends.
    ''' </summary>
    Public Shared Function MeshCircularPipe(ByRef inR As Double,
                                            ByRef inL As Double,
                                            ByRef inTDiv As Integer,
                                            ByRef inLDiv As Integer,
                                            ByRef inTh As Double,
                                            Optional ByRef inT1 As Double = 0, Optional ByRef inT2 As Double = 360, Optional ByRef CloseEnd As Boolean = False) As cGMEntities

        Dim finalMesh, tmpMesh As cGMEntities
        finalMesh = New cGMEntities

        If CloseEnd = True Then

            ' The caps need a multiple of four rim segments, so inTDiv is floored to one (e.g. 18
            ' → 16) before both the cap and the wall use it; because it is ByRef, a variable
            ' passed by the caller is changed too.
            inTDiv = CType(4 * Int(inTDiv / 4), Integer)

            tmpMesh = MeshCircleInQuads(inR, inTDiv, inTh)
            ' The disc is built in XY; a quarter turn about Y stands it in the plane x = 0.
            tmpMesh.Rotate(eAxisDirections.eYaxis, 0, -1)
            finalMesh.Add(tmpMesh)

            ' A half turn about Y and a move of inL put it at the far end.
            tmpMesh.Rotate(eAxisDirections.eYaxis, -1, 0)
            tmpMesh.Move(inL, 0, 0)

            finalMesh.Add(tmpMesh)
        End If

        tmpMesh = MeshRectangleInQuads(1, 1, inLDiv, inTDiv, inTh)

        tmpMesh = WrapMeshOnCylinder(tmpMesh, inR, inT1, inT2, 0, inL)

        finalMesh.Add(tmpMesh)

        Return finalMesh


    End Function
    ''' <summary>
    ''' Meshes a pipe of radius inR bent along an arc of radius inRArc about Z, from angle inT1Arc
    ''' to inT2Arc in inArcDiv steps, rising by inOffset along Z over the whole sweep like a helix.
    ''' Each step copies one cross-section ring twice, turns the copies to the step's start and end
    ''' angles, and joins neighbouring points with quads.
    ''' </summary>
    Public Shared Function MeshCircularPipeInArc(ByRef inR As Double,
                                                 ByRef inTDiv As Integer,
                                                 ByRef inRArc As Double,
                                                 ByRef inT1Arc As Double,
                                                 ByRef inT2Arc As Double,
                                                 ByRef inArcDiv As Integer,
                                          ByVal inTh As Double, Optional ByRef inT1 As Double = 0, Optional ByRef inT2 As Double = 360, Optional ByRef inOffset As Double = 0) As cGMEntities
        Dim baseCirc(), pt2(), pt1() As sPoint3D
        Dim divp, pipeBound, i, j As Integer
        Dim angEnd, ang1, ang2, offset, loffset, deltaOffset As Double
        Dim finalMesh As New cGMEntities


        ' Plane code 3 draws the ring in XZ; moving it by inRArc puts its centre on the bend
        ' radius.
        baseCirc = GenPathCircleArc(inR, inT1, inT2, inTDiv, 3)

        pipeBound = UBound(baseCirc)

        For i = 1 To pipeBound
            baseCirc(i).Move(inRArc, 0, 0)
        Next


        divp = inArcDiv * (pipeBound - 1)

        ' ang2 is the sweep per step; e.g. 0° to 90° in 3 steps gives 30°, and inOffset 30 gives a
        ' rise of 10 per step.
        ang2 = (inT2Arc - inT1Arc) / inArcDiv

        deltaOffset = inOffset / inArcDiv

        For i = 1 To inArcDiv

            ang1 = inT1Arc + (i - 1) * ang2
            angEnd = ang1 + ang2

            ' Converted to radians; the rings are rotated by the negated angle, passed as a
            ' cosine/sine pair.
            ang1 = ang1 / (conPI180)
            angEnd = angEnd / (conPI180)

            pt1 = CType(baseCirc.Clone, sPoint3D())
            pt2 = CType(baseCirc.Clone, sPoint3D())

            For j = 1 To pt1.Count - 1
                pt1(j).Rotate(eAxisDirections.eZaxis, Math.Cos(-ang1), Math.Sin(-ang1))
            Next
            For j = 1 To pt2.Count - 1
                pt2(j).Rotate(eAxisDirections.eZaxis, Math.Cos(-angEnd), Math.Sin(-angEnd))
            Next

            offset = (i - 1) * deltaOffset
            loffset = offset + deltaOffset

            For j = 1 To pt1.Count - 1
                pt1(j).Move(0, 0, offset)
            Next
            For j = 1 To pt2.Count - 1
                pt2(j).Move(0, 0, loffset)
            Next



            ' inTDiv quads per step, so the pipe has inArcDiv × inTDiv cells.
            For j = 1 To pipeBound - 1
                divp += 1
                finalMesh.Add(CType(GenerateMeshFrom4Points(pt1(j + 1),
                                            pt1(j),
                                            pt2(j + 1),
                                            pt2(j), True), iGeomEntity3D))

            Next

        Next

        AssignThicknessToAreas(finalMesh, inTh)
        Return finalMesh

    End Function

    ''' <summary>
    ''' Meshes an annulus between radius inR1 and a hole of radius inR2 from four quarter sectors,
    ''' each with inDivT/4 (rounded) segments around and inDivR across, then gives it a half turn
    ''' about Y. With CloseHole the hole is filled by a disc whose rim has the same
    ''' four-times-quarter count.
    ''' </summary>
    Public Shared Function MeshCircleWithCircleHole(ByRef inR1 As Double,
                                                    ByRef inR2 As Double,
                                                    ByRef inDivT As Integer,
                                                    ByRef inDivR As Integer,
                                                    ByRef inTh As Double, Optional ByRef CloseHole As Boolean = False) As cGMEntities

        Dim tmpDiv As Integer
        Dim tmpMesh, finalMesh As cGMEntities


        finalMesh = New cGMEntities

        ' CType rounds halves to even: inDivT 18 → 4.5 → 4 and 22 → 5.5 → 6, so the rim count
        ' actually used is 4 × tmpDiv.
        tmpDiv = CType(inDivT / 4, Integer)
        tmpMesh = MeshCircleSegmentinQuads(inR1, inR2, 0, 90, tmpDiv, inDivR, inTh)
        finalMesh.Add(tmpMesh)

        tmpMesh = CType(tmpMesh.Clone, cGMEntities)
        tmpMesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        finalMesh.Add(tmpMesh)

        tmpMesh = CType(tmpMesh.Clone, cGMEntities)
        tmpMesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        finalMesh.Add(tmpMesh)

        tmpMesh = CType(tmpMesh.Clone, cGMEntities)
        tmpMesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        finalMesh.Add(tmpMesh)

        finalMesh.Rotate(eAxisDirections.eYaxis, -1, 0)


        If CloseHole = True Then
            ' MeshCircleInQuads splits the rim at 0°, 90°, 180° and 270°, the same angles that
            ' bound the sectors, and takes tmpDiv per quarter.
            tmpMesh = MeshCircleInQuads(inR2, tmpDiv * 4, inTh)
            finalMesh.Add(tmpMesh)
        End If

        AssignThicknessToAreas(finalMesh, inTh)
        Return finalMesh

    End Function

    ''' <summary>
    ''' Meshes the four walls of a rectangular tube, inXW across Y and inXH across Z, whose right
    ''' end is cut by a plane tilted by inAngle, so the +Y wall is shorter than the −Y wall by
    ''' inXW·tan(inAngle). Top and bottom are trapezoids and the sides rectangles, and the whole is
    ''' moved to start at x = 0.
    ''' </summary>
    Public Shared Function MeshTubeCutByPlane(ByRef inXW As Double,
                                              ByRef inXH As Double,
                                              ByRef inL As Double,
                                              ByRef inAngle As Double,
                                              ByRef inDivW As Integer,
                                              ByRef inDivH As Integer,
                                              ByRef inDivL As Integer, ByVal inTh As Double) As cGMEntities

        Dim finMesh, tmpMesh As cGMEntities
        Dim dif2, tmpW, tmpL, tmpH2, sideL As Double

        finMesh = New cGMEntities

        ' tmpH2 is the length difference across the width; e.g. inXW 10 at 45° gives 10.
        tmpH2 = inXW * Math.Tan(inAngle / (conPI180))

        'One top face

        tmpW = inL + 0.5 * tmpH2
        ' tmpW = inL + tmpH2/2 is the long wall's length (105 for inL 100), and tmpL = 0 is the
        ' inset at the left end, so only the right end is slanted.
        tmpL = 0
        tmpMesh = MeshTrepezoidInQuads(tmpW, inXW, tmpL, tmpH2, inDivL, inDivW, inTh)

        tmpMesh.Move(0, 0, 0.5 * inXH)
        finMesh.Add(tmpMesh)

        ' The bottom face uses swapped insets because the half turn about Y mirrors X.
        tmpMesh = MeshTrepezoidInQuads(tmpW, inXW, tmpH2, tmpL, inDivL, inDivW, inTh)
        tmpMesh.Rotate(eAxisDirections.eYaxis, -1, 0)
        tmpMesh.Move(0, 0, -0.5 * inXH)
        finMesh.Add(tmpMesh)

        tmpMesh = MeshRectangleInQuads(tmpW, inXH, inDivL, inDivH, inTh)
        tmpMesh.Rotate(eAxisDirections.eXaxis, 0, -1)
        tmpMesh.Rotate(eAxisDirections.eXaxis, -1, 0)
        tmpMesh.Move(0, -0.5 * inXW, 0)
        finMesh.Add(tmpMesh)

        ' The +Y wall is tmpH2 shorter (95 in the example), and dif2 = −tmpH2/2 shifts it so both
        ' walls start at the same x, −52.5; it then ends where the trapezoids' short edge ends, at
        ' 42.5.
        sideL = tmpW - (tmpL + tmpH2)
        tmpMesh = MeshRectangleInQuads(sideL, inXH, inDivL, inDivH, inTh)
        tmpMesh.Rotate(eAxisDirections.eXaxis, 0, 1)
        dif2 = (tmpL - tmpH2) / 2
        tmpMesh.Rotate(eAxisDirections.eXaxis, -1, 0)
        tmpMesh.Move(dif2, 0.5 * inXW, 0)
        finMesh.Add(tmpMesh)

        ' Shifts the tube so its square end sits at x = 0.
        finMesh.Move(0.5 * tmpW, 0, 0)

        Return finMesh

    End Function
    ''' <summary>
    ''' Meshes a trapezoid centred on the origin: base inW at y = −inH/2 and top edge at y = inH/2,
    ''' inset by inTopW1 on the left and inTopW2 on the right. Base and top both carry inDivX
    ''' segments, so the top cells are narrower, and the slanted sides carry inDivY.
    ''' </summary>
    Public Shared Function MeshTrepezoidInQuads(ByRef inW As Double,
                                                ByRef inH As Double,
                                                ByRef inTopW1 As Double,
                                                ByRef inTopW2 As Double,
                                                ByRef inDivX As Integer,
                                                ByRef inDivY As Integer, ByVal inTh As Double) As cGMEntities

        Dim w(), h() As Double
        Dim pt2(), pt1(), pt3(), pt4() As sPoint3D

        w = GenerateRegularInterval(0, 1, inDivX)
        h = GenerateRegularInterval(0, 1, inDivY)

        pt1 = PathFromLineUsingUnitInterval(New cGMLine(-inW / 2, -inH / 2, 0, inW / 2, -inH / 2, 0, ""), w)
        pt2 = PathFromLineUsingUnitInterval(New cGMLine(-inW / 2 + inTopW1, inH / 2, 0, inW / 2 - inTopW2, inH / 2, 0, ""), w)
        pt3 = PathFromLineUsingUnitInterval(New cGMLine(-inW / 2, -inH / 2, 0, -inW / 2 + inTopW1, inH / 2, 0, ""), h)
        pt4 = PathFromLineUsingUnitInterval(New cGMLine(inW / 2, -inH / 2, 0, inW / 2 - inTopW2, inH / 2, 0, ""), h)

        Return GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(pt1, pt2, pt3, pt4, w, h), inTh)

    End Function
    ''' <summary>
    ''' Meshes the annular sector between radii inR1 and inR2 from angle inT1 to inT2 as a grid of
    ''' inDivT segments along the arcs and inDivR along the straight radial edges, which join the
    ''' arcs' end points.
    ''' </summary>
    Public Shared Function MeshCircleSegmentinQuads(ByVal inR1 As Double,
                                            ByVal inR2 As Double,
                                            ByVal inT1 As Double,
                                            ByVal inT2 As Double,
                                            ByVal inDivT As Integer,
                                            ByVal inDivR As Integer, ByVal inTh As Double, Optional ByVal inDispTag As String = "") As cGMEntities


        Dim i As Integer
        Dim betaR(), betaT() As Double
        Dim boundline As cGMLine
        Dim finalMesh As cGMEntities
        Dim bound1(), bound2(), bound3(), bound4() As sPoint3D

        boundline = New cGMLine
        finalMesh = New cGMEntities

        betaR = GenerateRegularInterval(0, 1, inDivR)

        betaT = GenerateRegularInterval(0, 1, inDivT)

        bound3 = PathFromArcUsingUnitInterval(inR1, inR1, inT1, inT2, betaT)
        bound4 = PathFromArcUsingUnitInterval(inR2, inR2, inT1, inT2, betaT)
        ' i indexes the last arc point, the sector's inT2 end.
        i = UBound(bound3)

        boundline.Pt1 = bound3(1)
        boundline.Pt2 = bound4(1)
        bound1 = PathFromLineUsingUnitInterval(boundline, betaR)

        boundline.Pt1 = bound3(i)
        boundline.Pt2 = bound4(i)
        bound2 = PathFromLineUsingUnitInterval(boundline, betaR)

        finalMesh = GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(bound1, bound2, bound3, bound4, betaR, betaT), inTh)
        Return finalMesh

    End Function
    ''' <summary>
    ''' Like MeshCircleSegmentinQuads, but the inner arc (radius inR1) is replaced by its chord,
    ''' giving a region between a straight edge and the outer arc.
    ''' </summary>
    Public Shared Function MeshStraightCircleSegment(ByRef inR1 As Double, ByRef inR2 As Double, ByRef inT1 As Double, ByRef inT2 As Double, ByRef inDivT As Integer, ByRef inDivR As Integer, ByVal inTh As Double) As cGMEntities


        Dim i As Integer
        Dim betaR(), betaT() As Double
        Dim boundline As cGMLine
        Dim finalMesh As cGMEntities
        Dim bound1(), bound2(), bound3(), bound4() As sPoint3D

        boundline = New cGMLine
        finalMesh = New cGMEntities

        betaR = GenerateRegularInterval(0, 1, inDivR)

        betaT = GenerateRegularInterval(0, 1, inDivT)

        bound3 = PathFromArcUsingUnitInterval(inR1, inR1, inT1, inT2, betaT)
        bound4 = PathFromArcUsingUnitInterval(inR2, inR2, inT1, inT2, betaT)
        i = UBound(bound3)

        boundline.Pt1 = bound3(1)
        boundline.Pt2 = bound4(1)
        bound1 = PathFromLineUsingUnitInterval(boundline, betaR)

        boundline.Pt1 = bound3(i)
        boundline.Pt2 = bound4(i)
        bound2 = PathFromLineUsingUnitInterval(boundline, betaR)

        ' The chord is built after both radial edges, from the arc's first and last points, so its
        ' ends still meet those edges.
        boundline.Pt1 = bound3(1)
        boundline.Pt2 = bound3(i)
        bound3 = PathFromLineUsingUnitInterval(boundline, betaT)

        finalMesh = GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(bound1, bound2, bound3, bound4, betaR, betaT), inTh)
        Return finalMesh

    End Function
    ''' <summary>
    ''' Meshes an inW by inH frame around a centred inW1 by inH1 hole from four trapezoids whose
    ''' slanted sides meet at the frame corners. Each trapezoid's hole edge carries the same count,
    ''' inDivX or inDivY, as its outer edge, and inDivT runs across the frame.
    ''' </summary>
    Public Shared Function MeshRectangleWithRectHoleInCenter(ByRef inW As Double,
                                                             ByRef inH As Double,
                                                             ByRef inW1 As Double,
                                                             ByRef inH1 As Double,
                                                             ByRef inDivX As Integer,
                                                             ByRef inDivY As Integer,
                                                             ByRef inDivT As Integer,
                                                             Optional ByRef inTh As Double = 0, Optional ByRef CloseHole As Boolean = False) As cGMEntities

        Dim tmpMesh, finMesh As cGMEntities
        Dim dw, dh As Double

        finMesh = New cGMEntities

        ' dh and dw are the frame widths above/below and left/right of the hole; e.g. 20 by 10
        ' around 8 by 4 gives dh 3 and dw 6.
        dh = 0.5 * (inH - inH1)
        dw = 0.5 * (inW - inW1)

        ' Bottom piece: base inW, height dh and insets dw at both ends, so its top is the hole
        ' edge; it is moved so its base lies on y = −inH/2.
        tmpMesh = MeshTrepezoidInQuads(inW, dh, dw, dw, inDivX, inDivT, inTh)
        tmpMesh.Move(0, -0.5 * (inH - dh), 0)
        finMesh.Add(tmpMesh)

        ' The half-turn copy becomes the top piece.
        tmpMesh = CType(tmpMesh.Clone, cGMEntities)
        tmpMesh.Rotate(eAxisDirections.eZaxis, -1, 0)
        finMesh.Add(tmpMesh)

        ' Side piece built along X with base inH and height dw; a quarter turn stands it on the
        ' left, and its half-turn copy is the right side.
        tmpMesh = MeshTrepezoidInQuads(inH, dw, dh, dh, inDivY, inDivT, inTh)
        tmpMesh.Rotate(eAxisDirections.eZaxis, 0, 1)
        tmpMesh.Move(-0.5 * (inW - dw), 0, 0)
        finMesh.Add(tmpMesh)

        tmpMesh = CType(tmpMesh.Clone, cGMEntities)
        tmpMesh.Rotate(eAxisDirections.eZaxis, -1, 0)
        finMesh.Add(tmpMesh)

        If CloseHole = True Then
            ' The filler uses inDivX and inDivY, the counts on the trapezoids' inner edges, so the
            ' nodes line up.
            tmpMesh = MeshRectangleInQuads(inW1, inH1, inDivX, inDivY, inTh)
            finMesh.Add(tmpMesh)
        End If

        Return finMesh

    End Function
    ''' <summary>
    ''' Meshes an inW by inH rectangle around a centred circular hole of radius inR from four
    ''' pieces, each lying between an arc of the hole and one straight side of the rectangle.
    ''' </summary>
    Public Shared Function MeshRectangleWithCircleHoleInCenter(ByRef inW As Double,
                                                               ByRef inH As Double,
                                                               ByRef inR As Double,
                                                               ByRef inDivX As Integer,
                                                               ByRef inDivY As Integer,
                                                               ByRef inDivR As Integer,
                                                                ByVal inTh As Double, Optional ByRef CloseHole As Boolean = False) As cGMEntities


        Dim tmpMesh, finMesh As cGMEntities
        Dim l, w1, w2 As Double


        finMesh = New cGMEntities
        ' l is the half diagonal and w1 the corner's angle from the X axis, so the chord of a
        ' radius-l circle between −w1 and w1 is exactly the right side, x = inW/2 with y = ±inH/2;
        ' e.g. 20 by 10 gives l 11.18, w1 26.57° and w2 63.43°.
        l = Math.Sqrt((0.5 * inW) ^ 2 + (0.5 * inH) ^ 2)
        w1 = Math.Atan(inH / inW) * (conPI180)
        w2 = 90 - w1

        ' Right piece with inDivY along the side; its half-turn copy is the left piece.
        tmpMesh = MeshCircleStraightSegment(inR, l, -w1, w1, inDivY, inDivR, inTh)
        finMesh.Add(tmpMesh)

        tmpMesh = CType(tmpMesh.Clone, cGMEntities)
        tmpMesh.Rotate(eAxisDirections.eZaxis, -1, 0)
        finMesh.Add(tmpMesh)


        ' Between ±w2 the chord lies at x = inH/2 with y = ±inW/2, so a quarter turn makes it a
        ' top or bottom side, with inDivX along it.
        tmpMesh = MeshCircleStraightSegment(inR, l, -w2, w2, inDivX, inDivR, inTh)
        tmpMesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        finMesh.Add(tmpMesh)

        tmpMesh = CType(tmpMesh.Clone, cGMEntities)
        tmpMesh.Rotate(eAxisDirections.eZaxis, -1, 0)
        finMesh.Add(tmpMesh)


        If CloseHole = True Then
            ' 2·(inDivX + inDivY) equals the number of arc segments of the four pieces;
            ' MeshCircleInQuads floors it to four equal quarters.
            tmpMesh = MeshCircleInQuads(inR, 2 * (inDivX + inDivY), inTh)
            finMesh.Add(tmpMesh)
        End If

        Return finMesh

    End Function
    ''' <summary>
    ''' Like MeshCircleSegmentinQuads, but the outer arc (radius inR2) is replaced by its chord, so
    ''' the region lies between the inner arc and a straight edge; the chord is taken from the arc
    ''' ends after the radial edges are built.
    ''' </summary>
    Public Shared Function MeshCircleStraightSegment(ByRef inR1 As Double, ByRef inR2 As Double, ByRef inT1 As Double, ByRef inT2 As Double, ByRef inDivT As Integer, ByRef inDivR As Integer, ByVal inTh As Double) As cGMEntities


        Dim i As Integer
        Dim betaR(), betaT() As Double
        Dim boundline As cGMLine
        Dim finalMesh As cGMEntities
        Dim bound1(), bound2(), bound3(), bound4() As sPoint3D

        boundline = New cGMLine

        betaR = GenerateRegularInterval(0, 1, inDivR)

        betaT = GenerateRegularInterval(0, 1, inDivT)

        bound3 = PathFromArcUsingUnitInterval(inR1, inR1, inT1, inT2, betaT)
        bound4 = PathFromArcUsingUnitInterval(inR2, inR2, inT1, inT2, betaT)


        i = UBound(bound3)

        boundline.Pt1 = bound3(1)
        boundline.Pt2 = bound4(1)
        bound1 = PathFromLineUsingUnitInterval(boundline, betaR)

        boundline.Pt1 = bound3(i)
        boundline.Pt2 = bound4(i)
        bound2 = PathFromLineUsingUnitInterval(boundline, betaR)

        boundline.Pt1 = bound4(1)
        boundline.Pt2 = bound4(i)
        bound4 = PathFromLineUsingUnitInterval(boundline, betaT)

        finalMesh = GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(bound1, bound2, bound3, bound4, betaR, betaT), inTh)
        Return finalMesh

    End Function

    ''' <summary>
    ''' Meshes two coaxial pipes of radii inR1 and inR2, joined by a transition of length inLJoint,
    ''' along X. It always builds from the larger pipe: the big pipe, the junction, then the smaller
    ''' pipe with a graded stretch next to the junction and a plain pipe after it. When pipe 2 is
    ''' the larger, the assembly is turned about Z and shifted so that pipe 1 ends up on 0..inL1.
    ''' </summary>
    Public Shared Function MeshPipeToPipeJoint(ByRef inR1 As Double, ByRef inR2 As Double, ByRef inL1 As Double, ByRef inLJoint As Double, ByRef inL2 As Double, ByRef inMaxMeshLong As Double, ByVal inNMeshRad As Integer, ByRef inTh1 As Double, ByRef CloseEnds As Boolean) As cGMEntities

        Dim z, r, rI, lenEnd, cutLen As Double
        Dim divt As Integer
        Dim divL, tmpz As Integer
        Dim tmpm, tmpj As cGMEntities


        tmpm = New cGMEntities

        ' With equal radii the Else branch treats pipe 2 as the big one and no turn follows, so
        ' pipe 2's length comes first along X.
        If inR1 > inR2 Then
            r = inR1
            rI = inR2
            z = inL1
            cutLen = inL2
        Else
            r = inR2
            z = inL2
            rI = inR1
            cutLen = inL1
        End If

        'Create a section or whole circle of the pipe depending
        'on the orientation of the connection, always starting
        'from the bigger pipe

        divt = inNMeshRad
        ' Length divisions come from CalculateDivLForMeshSize for the maximum element length,
        ' while inNMeshRad is used around every piece so the rings meet node to node.
        divL = CType(CalculateDivLForMeshSize(z, inMaxMeshLong, 2, 1), Integer)
        tmpj = MeshCircularPipe(r, z, divt, divL, inTh1, 0, 360, False)
        tmpm.Add(tmpj)

        'Create the junction at the begining of the small pipe
        divL = CType(CalculateDivLForMeshSize(inLJoint, inMaxMeshLong, 2, 1), Integer)
        ' The junction starts where the big pipe ends, at x = z.
        tmpj = MeshPipeToPipeJunction(r, rI, inLJoint, divt, divL, inTh1)
        tmpj.Move(z, 0, 0)
        tmpm.Add(tmpj)

        'Mesh the cutLen of the small pipe
        'If this cutlen is big enough then we have to create the first
        'few divisions very dense, I will use Grade Mesh for that
        'and allocate the big length into 4 divisions with delta numbers
        'If it is small then just create lenEnd length of pipe


        If cutLen > 4 * inMaxMeshLong Then
            ' Example: cutLen 100 with inMaxMeshLong 10 grades the first 40 after the junction and
            ' makes the last 60 a plain pipe. With cutLen 30, all of it is graded.
            lenEnd = 4 * inMaxMeshLong
        Else
            lenEnd = cutLen
        End If

        ' A zero or negative small-pipe length adds no graded part.
        If lenEnd > 0 Then

            divL = CType(CalculateDivLForMeshSize(lenEnd, inMaxMeshLong, 4, 1), Integer)

            tmpz = inNMeshRad

            ' Both end counts are inNMeshRad here, so the grading keeps a constant ring count.
            tmpj = MeshCircularPipeGraded(rI, lenEnd, divt, tmpz, divL, True, inTh1)
            tmpj.Move(z + inLJoint, 0, 0)
            tmpm.Add(tmpj)
        End If

        If cutLen > lenEnd Then

            ' What is left after the graded stretch becomes a plain pipe with the same ring count.
            cutLen -= lenEnd
            If cutLen > 0 Then

                divL = CType(CalculateDivLForMeshSize(cutLen, inMaxMeshLong, 2, 1), Integer)
                tmpj = MeshCircularPipe(rI, cutLen, tmpz, divL, inTh1)

                tmpj.Move(z + inLJoint + lenEnd, 0, 0)
                tmpm.Add(tmpj)

            End If
        End If

        ' The half turn about Z maps x to −x; moving by the total length then puts pipe 1 back on
        ' 0..inL1.
        If inR2 > inR1 Then
            tmpm.Rotate(eAxisDirections.eZaxis, -1, 0)
            tmpm.Move(inL1 + inLJoint + inL2, 0, 0)
        End If


        Return tmpm

    End Function

    ''' <summary>
    ''' Meshes the conical transition between a circle of radius inR1 at x = 0 and a circle of
    ''' radius inR2 at x = inL from one 0°–90° quarter and three copies, each turned a further
    ''' quarter turn about X. inDivT is the full ring count; each quarter gets inDivT/4 rounded, so
    ''' a count that is not a multiple of four yields a different ring count (e.g. 18 gives 16).
    ''' </summary>
    Public Shared Function MeshPipeToPipeJunction(ByRef inR1 As Double,
                                                  ByRef inR2 As Double,
                                                  ByRef inL As Double,
                                                  ByRef inDivT As Integer,
                                                  ByRef inDivL As Integer, ByRef inTh As Double) As cGMEntities

        Dim finMesh, tmpAr As cGMEntities
        Dim divT As Integer

        finMesh = New cGMEntities
        divT = CType(inDivT / 4, Integer)

        'create first segment of this surface
        tmpAr = MeshSurfaceFromArcToArc(inR1, inR2, inL, divT, inDivL, 0, 90, inTh)

        finMesh.Add(tmpAr)

        'Create consequtive segments through cloning and rotating others
        tmpAr = CType(tmpAr.Clone, cGMEntities)
        tmpAr.Rotate(eAxisDirections.eXaxis, 0, -1)
        finMesh.Add(tmpAr)

        tmpAr = CType(tmpAr.Clone, cGMEntities)
        tmpAr.Rotate(eAxisDirections.eXaxis, 0, -1)
        finMesh.Add(tmpAr)

        tmpAr = CType(tmpAr.Clone, cGMEntities)
        tmpAr.Rotate(eAxisDirections.eXaxis, 0, -1)
        finMesh.Add(tmpAr)

        Return finMesh

    End Function


    ''' <summary>
    ''' Meshes a ruled surface between an arc of radius inR1 in the plane x = 0 and an arc of radius
    ''' inR2 in the plane x = inL, both spanning inT1 to inT2; straight generators with inDivL
    ''' segments join their end points.
    ''' </summary>
    Public Shared Function MeshSurfaceFromArcToArc(ByRef inR1 As Double,
                                                   ByRef inR2 As Double,
                                                   ByRef inL As Double,
                                                   ByRef inDivT As Integer,
                                                   ByRef inDivL As Integer,
                                                   ByRef inT1 As Double, ByRef inT2 As Double, ByRef inTh As Double) As cGMEntities

        Dim i, lastInd As Integer
        Dim stdx(), tmpr() As Double
        Dim tmpbl As cGMLine
        Dim tmpm As cGMEntities
        Dim bnd1(), bnd2(), bnd3(), bnd4() As sPoint3D

        tmpbl = New cGMLine

        stdx = GenerateRegularInterval(0, 1, inDivL)

        tmpr = GenerateRegularInterval(0, 1, inDivT)

        bnd3 = GenPathCircleArc(inR2, inT1, inT2, inDivT, 0)

        lastInd = UBound(bnd3)
        For i = 1 To bnd3.Count - 1
            ' The arcs are drawn in XY; a quarter turn about Y puts them in planes normal to X,
            ' and the second arc is moved to x = inL.
            bnd3(i).Rotate(eAxisDirections.eYaxis, 0, -1)
            bnd3(i).Move(inL, 0, 0)
        Next

        bnd2 = GenPathCircleArc(inR1, inT1, inT2, inDivT, 0)
        For i = 1 To bnd2.Count - 1
            bnd2(i).Rotate(eAxisDirections.eYaxis, 0, -1)
        Next

        tmpbl.Pt1 = bnd2(1)
        tmpbl.Pt2 = bnd3(1)
        bnd1 = PathFromLineUsingUnitInterval(tmpbl, stdx)

        tmpbl.Pt1 = bnd2(lastInd)
        tmpbl.Pt2 = bnd3(lastInd)

        bnd4 = PathFromLineUsingUnitInterval(tmpbl, stdx)

        ' Boundary order: the two generators first, then the two arcs.
        tmpm = GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(bnd1, bnd4, bnd2, bnd3, stdx, tmpr), inTh)

        Return tmpm

    End Function

    ''' <summary>
    ''' Meshes the ring between ellipse (inRx1, inRy1), the hole CloseHole fills, and ellipse
    ''' (inRx2, inRy2) from four sectors bounded at ±45° and ±135°.
    ''' </summary>
    Public Shared Function MeshEllipseWithEllipseHole(ByRef inRx1 As Double,
                                                      ByRef inRy1 As Double,
                                                      ByRef inRx2 As Double,
                                                      ByRef inRy2 As Double,
                                                      ByRef inDivT As Integer,
                                                      ByRef inDivR As Integer,
                                                      ByRef inTh As Double, Optional ByRef CloseHole As Boolean = False) As cGMEntities


        Dim angS As Double
        Dim tmpDiv As Integer

        Dim tmpMesh, finalMesh As cGMEntities

        finalMesh = New cGMEntities

        angS = 45
        ' Rounded per quarter as in MeshCircleWithCircleHole.
        tmpDiv = CType(inDivT / 4, Integer)

        ' Right sector from −45° to 45°; its half-turn copy is the left sector.
        tmpMesh = MeshEllipticalSegment(inRx1, inRy1, inRx2, inRy2, -angS, angS, tmpDiv, inDivR, inTh)
        finalMesh.Add(tmpMesh)

        tmpMesh = CType(tmpMesh.Clone, cGMEntities)
        tmpMesh.Rotate(eAxisDirections.eZaxis, -1, 0)
        finalMesh.Add(tmpMesh)

        ' The top and bottom sectors are built with the semi-axes swapped, so after the quarter
        ' turn about Z they lie on the same two ellipses as the side sectors.
        tmpMesh = MeshEllipticalSegment(inRy1, inRx1, inRy2, inRx2, -angS, angS, tmpDiv, inDivR, inTh)
        tmpMesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        finalMesh.Add(tmpMesh)

        tmpMesh = CType(tmpMesh.Clone, cGMEntities)
        tmpMesh.Rotate(eAxisDirections.eZaxis, -1, 0)
        finalMesh.Add(tmpMesh)

        If CloseHole = True Then
            ' MeshElipseInQuads puts its corners at 45°, 135°, 225° and 315°, the angles bounding
            ' the sectors, with tmpDiv per side.
            tmpMesh = MeshElipseInQuads(inRx1, inRy1, tmpDiv * 4, inTh)
            finalMesh.Add(tmpMesh)
        End If

        Return finalMesh

    End Function

    ''' <summary>
    ''' Meshes the region between two elliptical arcs over inT1..inT2, joined by straight edges
    ''' between their end points, as an inDivR by inDivT grid.
    ''' </summary>
    Public Shared Function MeshEllipticalSegment(ByRef inRx1 As Double, ByRef inRy1 As Double, ByRef inRx2 As Double, ByRef inRy2 As Double, ByRef inT1 As Double, ByRef inT2 As Double, ByRef inDivT As Integer, ByRef inDivR As Integer, ByVal inTh As Double) As cGMEntities


        Dim i As Integer
        Dim betaR(), betaT() As Double
        Dim boundline As cGMLine
        Dim finalMesh As cGMEntities
        Dim bound1(), bound2(), bound3(), bound4() As sPoint3D

        boundline = New cGMLine
        finalMesh = New cGMEntities

        betaR = GenerateRegularInterval(0, 1, inDivR)

        betaT = GenerateRegularInterval(0, 1, inDivT)

        bound3 = PathFromArcUsingUnitInterval(inRx1, inRy1, inT1, inT2, betaT)
        bound4 = PathFromArcUsingUnitInterval(inRx2, inRy2, inT1, inT2, betaT)
        i = UBound(bound3)

        boundline.Pt1 = bound3(1)
        boundline.Pt2 = bound4(1)
        bound1 = PathFromLineUsingUnitInterval(boundline, betaR)

        boundline.Pt1 = bound3(i)
        boundline.Pt2 = bound4(i)
        bound2 = PathFromLineUsingUnitInterval(boundline, betaR)

        finalMesh = GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(bound1, bound2, bound3, bound4, betaR,
                                       betaT), inTh)
        Return finalMesh

    End Function

    ''' <summary>
    ''' Fills an ellipse with a structured quad grid, as MeshCircleInQuads does for a circle, but
    ''' with its four corners on the diagonals at 225°, 315°, 45° and 135°. inNTheta/4 is rounded
    ''' with CType (halves to even: 18 → 4, 22 → 6) rather than floored as for the circle.
    ''' </summary>
    Public Shared Function MeshElipseInQuads(ByRef inRx As Double,
                                             ByRef inRy As Double,
                                             ByRef inNTheta As Integer,
                                             ByRef inTh As Double) As cGMEntities

        Dim w() As Double

        Dim pt1(), pt2(), pt3(), pt4() As sPoint3D

        Dim tmpInt As Integer

        tmpInt = CType(inNTheta / 4, Integer)
        w = GenerateRegularInterval(0, 1, tmpInt)
        pt1 = PathFromArcUsingUnitInterval(inRx, inRy, 225, 315, w)
        pt2 = PathFromArcUsingUnitInterval(inRx, inRy, 135, 45, w)
        pt3 = PathFromArcUsingUnitInterval(inRx, inRy, 225, 135, w)
        pt4 = PathFromArcUsingUnitInterval(inRx, inRy, -45, 45, w)
        Return GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(pt1, pt2, pt3, pt4, w, w), inTh)

    End Function

    ''' <summary>
    ''' Meshes a big pipe along Y with two smaller branch pipes entering it, the second at inAngleY2
    ''' around the big pipe. Around each branch a square patch with a round hole is wrapped onto the
    ''' big pipe, filler sectors close the ring between the patches, and two runs of four sectors
    ''' each extend the big pipe by inL1Big and inL2Big. The branch meshes take their ring count
    ''' from the patch hole, and vertices near the intersection curve are then snapped onto it.
    ''' Nothing is built unless inRSmall is at most 0.9·inRBig.
    ''' </summary>
    Public Shared Function MeshBigPipeTwoSmallPipesJoint(ByRef inRBig As Double, ByRef inRSmall As Double, ByRef inL1Big As Double, ByRef inL2Big As Double, ByRef inL1Small As Double, ByRef inL2Small As Double, ByRef inAngleY1 As Double, ByRef inAngleY2 As Double, ByVal inNRdialMesh As Integer, ByRef inMaxMeshSizeLong As Double, ByRef inTh1 As Double, ByRef inTh2 As Double) As cGMEntities

        Dim f, t, tmpt As Double
        Dim tmpL, offset, topcos, tantY As Double
        Dim prVal, thel1, tmphor As Double
        Dim outPt(0) As udtPointAreaList
        Dim darr() As Double
        Dim pos1() As sPoint3D
        Dim yar1, yar2, earc, i As Integer
        Dim tmpDiv, tmpdiv2 As Integer
        Dim tmpmesh, finmesh As cGMEntities


        finmesh = New cGMEntities

        If inRSmall <= inRBig * 0.9 Then

            'Calculate the square length in the patch we can
            'create around the hole
            tmphor = 0
            ' The patch is the branch diameter plus a 5% margin on each side; e.g. inRBig 10 and
            ' inRSmall 6 give offset 0.3 and tmpL 12.6.
            offset = inRSmall * 0.05
            tmpL = 2 * (inRSmall + offset)
            ' topcos is the distance from the big pipe's axis to where the branch's outermost
            ' generator meets the big pipe: 8 in the example.
            topcos = Math.Sqrt(inRBig ^ 2 - inRSmall ^ 2)

            'With the angle of the cos at the top, calculate the
            'starting location of the square and patch hole locatino
            'on the top of the big pipe
            tmpt = Math.Atan(inRSmall / topcos)
            ' tmpt is the patch's half angle around the big pipe, the angle the branch radius
            ' subtends plus the margin converted to degrees: 36.87° + 1.72° = 38.59° in the
            ' example.
            tmpt = tmpt * conPI180
            tmpt = tmpt + conPI180 * (offset / inRBig)

            'With tmpl lengt of the square find out how long it must
            'be around the pipe
            tmpDiv = 16
            ' The first patch spans −tmpt − 90 to tmpt − 90 degrees, centred on −90°; the example
            ' gives f = −128.59 and t = −51.41.
            f = -tmpt - 90
            t = tmpt - 90
            ' tmpDiv 16 gives 8 per quarter, 10 rim segments per quarter and tmpdiv2 = 40. This
            ' call writes tmpdiv2 and outPt, so the patches must be built before the branches and
            ' the intersection path that read tmpdiv2.
            tmpmesh = MeshSquareWithCircleHolePatch(tmpL, inRSmall, tmpDiv, tmpdiv2, outPt, inTh1)
            tmpmesh = WrapMeshOnCylinder(tmpmesh, inRBig, f, t, 0, tmpL)
            tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
            ' The move by −tmpL/2, half the patch width, sets the band of width tmpL symmetric
            ' about the origin along the pipe axis.
            tmpmesh.Move(0, -tmpL / 2, 0)
            finmesh.Add(tmpmesh)

            'Created the other patch opposite to the one before based
            'on the branch angle
            tantY = (inAngleY2 - tmpt) - 90
            ' The second patch spans inAngleY2 ± tmpt, offset by −90 like the first, with tantY
            ' and topcos reused as its start and end angles; with inAngleY2 180 the example gives
            ' 51.41 to 128.59.
            topcos = (inAngleY2 + tmpt) - 90
            tmpmesh = MeshSquareWithCircleHolePatch(tmpL, inRSmall, tmpDiv, tmpdiv2, outPt, inTh1)
            tmpmesh = WrapMeshOnCylinder(tmpmesh, inRBig, tantY, topcos, 0, tmpL)
            tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
            tmpmesh.Move(0, -tmpL / 2, 0)
            finmesh.Add(tmpmesh)

            'mesh the two remaining sides of the big pipe next to the patches

            yar1 = CType((Math.Abs(t - tantY) * inNRdialMesh) / 360, Integer)
            ' Each filler count is the sector's share of inNRdialMesh, rounded and at least 1;
            ' e.g. 102.82° of 360 with 32 gives 9.
            If yar1 < 1 Then yar1 = 1
            ' Filler between the patches: yar1 around and tmpDiv along the length, matching the 16
            ' segments of the patch side.
            tmpmesh = MeshCircularPipe(inRBig, tmpL, yar1, tmpDiv, inTh1, t, tantY, False)
            tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
            tmpmesh.Move(0, -tmpL / 2, 0)
            finmesh.Add(tmpmesh)

            ' Second filler, from the end of patch 2 round to the start of patch 1, written as 360
            ' + f to keep the range increasing.
            yar2 = CType((Math.Abs(topcos - (360 + f)) * inNRdialMesh) / 360, Integer)
            If yar2 < 1 Then yar2 = 1
            tmpmesh = MeshCircularPipe(inRBig, tmpL, yar2, tmpDiv, inTh1, topcos, 360 + f, False)
            tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
            tmpmesh.Move(0, -tmpL / 2, 0)
            finmesh.Add(tmpmesh)

            'Create small pipes coming into the top side
            earc = GetLinearMeshNumber(inL1Small, inMaxMeshSizeLong, 2, 100000)
            ' Branch length divisions are the length over inMaxMeshSizeLong, at least 2, and the
            ' ring count tmpdiv2 equals the patch hole's rim count.
            tmpmesh = MeshPipeLeftEndIntoBigPipe(inRBig, inRSmall, tmphor, prVal, inL1Small, tmpdiv2, earc, inTh2)
            ' Each branch is turned about Y by its angle, passed as the cosine and sine of the
            ' negated angle in radians.
            tmpmesh.Rotate(eAxisDirections.eYaxis, Math.Cos(-inAngleY1 / (conPI180)), Math.Sin(-inAngleY1 / (conPI180)))
            finmesh.Add(tmpmesh)

            earc = GetLinearMeshNumber(inL2Small, inMaxMeshSizeLong, 2, 100000)
            tmpmesh = MeshPipeLeftEndIntoBigPipe(inRBig, inRSmall, tmphor, prVal, inL2Small, tmpdiv2, earc, inTh2)
            tmpmesh.Rotate(eAxisDirections.eYaxis, Math.Cos(-inAngleY2 / (conPI180)), Math.Sin(-inAngleY2 / (conPI180)))
            finmesh.Add(tmpmesh)

            'This is for the areas associated with the small pipe ends
            darr = GenerateRegularInterval(0, 1, tmpdiv2)

            ' Intersection curve in 3D (isDeveloped False) with tmpdiv2 segments; the snap
            ' tolerance thel1 is a quarter of the spacing of its first two points.
            pos1 = PathFromCylinderIntersect(inRBig, inRSmall, tmphor, 0, -180, 180, darr, False)
            thel1 = pos1(1).DistanceFromPoint(pos1(2)) / 4

            ' Vertices of all pieces added so far that lie within the tolerance are moved onto the
            ' curve so patch and branch share exact nodes; the curve is then turned by inAngleY2
            ' for the second branch.
            ZipAreaPointsToPath(finmesh, pos1, thel1)
            For i = 1 To pos1.Count - 1
                pos1(i).Rotate(eAxisDirections.eYaxis, Math.Cos(-inAngleY2 / (conPI180)), Math.Sin(-inAngleY2 / (conPI180)))
            Next
            ZipAreaPointsToPath(finmesh, pos1, thel1)

            'Create the big pipe segments for the first length
            thel1 = inL1Big - tmpL / 2
            ' thel1 now holds the run length. Each run uses 16 segments over f..t and over
            ' tantY..topcos, and yar1 or yar2 over the filler ranges, the counts of the band
            ' pieces it touches.
            earc = GetLinearMeshNumber(thel1, inMaxMeshSizeLong, 2, 100000)
            tmpmesh = MeshCircularPipe(inRBig, thel1, tmpDiv, earc, inTh1, f, t, False)
            tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
            ' With length inL1Big − tmpL/2 and a move of −inL1Big, this run ends at −tmpL/2, the
            ' edge of the patch band.
            tmpmesh.Move(0, -inL1Big, 0)
            finmesh.Add(tmpmesh)

            tmpmesh = MeshCircularPipe(inRBig, thel1, yar1, earc, inTh1, t, tantY, False)
            tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
            tmpmesh.Move(0, -inL1Big, 0)
            finmesh.Add(tmpmesh)
            tmpmesh = MeshCircularPipe(inRBig, thel1, tmpDiv, earc, inTh1, tantY, topcos, False)
            tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
            tmpmesh.Move(0, -inL1Big, 0)
            finmesh.Add(tmpmesh)

            tmpmesh = MeshCircularPipe(inRBig, thel1, yar2, earc, inTh1, topcos, 360 + f, False)
            tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
            tmpmesh.Move(0, -inL1Big, 0)
            finmesh.Add(tmpmesh)

            'Create the big pipe segments for the second length
            thel1 = inL2Big - tmpL / 2
            earc = GetLinearMeshNumber(thel1, inMaxMeshSizeLong, 2, 100000)
            tmpmesh = MeshCircularPipe(inRBig, thel1, tmpDiv, earc, inTh1, f, t, False)
            tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
            ' The second run starts at tmpL/2, the band's other edge.
            tmpmesh.Move(0, tmpL / 2, 0)
            finmesh.Add(tmpmesh)


            tmpmesh = MeshCircularPipe(inRBig, thel1, yar1, earc, inTh1, t, tantY, False)
            tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
            tmpmesh.Move(0, tmpL / 2, 0)
            finmesh.Add(tmpmesh)
            tmpmesh = MeshCircularPipe(inRBig, thel1, tmpDiv, earc, inTh1, tantY, topcos, False)
            tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
            tmpmesh.Move(0, tmpL / 2, 0)
            finmesh.Add(tmpmesh)

            tmpmesh = MeshCircularPipe(inRBig, thel1, yar2, earc, inTh1, topcos, 360 + f, False)
            tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
            tmpmesh.Move(0, tmpL / 2, 0)
            finmesh.Add(tmpmesh)


        End If

        Return finmesh

    End Function
    ''' <summary>
    ''' Meshes a branch pipe of radius inR and length inL whose start follows its intersection with
    ''' a big pipe of radius inRBig. As in MeshPipeCutOnRightEnd it is built flat (X along the
    ''' branch, Y the angle) with the developed intersection curve as its left boundary, then
    ''' scaled, wrapped onto radius inR and shifted along X.
    ''' </summary>
    Public Shared Function MeshPipeLeftEndIntoBigPipe(ByRef inRBig As Double, ByRef inR As Double, ByRef inAngle As Double, ByRef inOffsetZ As Double, ByRef inL As Double, ByRef inDivT As Integer, ByRef inDivL As Integer, ByVal inTh As Double) As cGMEntities

        Dim z, w, t As Double
        Dim divL(), divT() As Double
        Dim divy As Integer
        Dim bound As cGMLine
        Dim bnod1(), bnod2(), bnod3(), bnod4() As sPoint3D
        Dim finMesh As cGMEntities

        bound = New cGMLine
        finMesh = New cGMEntities

        '**********************************

        w = 0
        z = 1
        divL = GenerateRegularInterval(w, z, inDivL)


        w = 0
        z = 1
        divT = GenerateRegularInterval(w, z, inDivT)

        '**********************************

        bnod4 = PathFromCylinderIntersect(inRBig, inR, inAngle, inOffsetZ, 0, 360, divT, True)

        divy = UBound(bnod4)

        ' The bottom and top boundaries run from the curve's 0° and 360° points to x = inL, and
        ' the right boundary is the line x = inL.
        bound.Pt1 = bnod4(1)
        bound.Pt2.X = inL
        bound.Pt2.Y = bound.Pt1.Y
        bnod1 = PathFromLineUsingUnitInterval(bound, divL)

        bound.Pt1 = bnod4(divy)
        bound.Pt2.X = inL
        bound.Pt2.Y = bound.Pt1.Y
        bnod3 = PathFromLineUsingUnitInterval(bound, divL)

        bound.Pt1.X = inL
        bound.Pt1.Y = bnod4(1).Y
        bound.Pt2.X = inL
        bound.Pt2.Y = bnod4(divy).Y
        bnod2 = PathFromLineUsingUnitInterval(bound, divT)


        finMesh = GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(bnod1, bnod3, bnod4, bnod2, divL, divT), inTh)

        ' Y goes from degrees to arc length, as in MeshPipeCutOnRightEnd.
        z = inR / conPI180

        finMesh.Scale(1, z, 1)

        ' sqrt(inRBig² − inR²) is where the branch's side at lateral offset inR meets the big
        ' pipe; e.g. 10 and 6 give 8.
        t = Math.Sqrt(inRBig ^ 2 - inR ^ 2)

        finMesh = WrapMeshOnCylinder(finMesh, inR, 0, 360, 0, inL)
        ' The wrapped mesh spans X from 0 to inL before this shift.
        finMesh.Move(t, 0, 0)

        Return finMesh

    End Function
    ''' <summary>
    ''' Samples the curve where a branch cylinder of radius inR2Branch, offset sideways by
    ''' inOffsetZ2, meets a main cylinder of radius inR1Main, at angles inT1 + (inT2 −
    ''' inT1)·inDiv(i) degrees. The branch must fit inside the main pipe (inR1Main &gt; inR2Branch +
    ''' inOffsetZ2); otherwise the result is an array with only element 0 and no sampled points.
    ''' </summary>
    Public Shared Function PathFromCylinderIntersect(ByRef inR1Main As Double,
                                                     ByRef inR2Branch As Double,
                                                     ByRef inAngle As Double,
                                                     ByRef inOffsetZ2 As Double,
                                                     ByRef inT1 As Double,
                                                     ByRef inT2 As Double,
                                                     ByRef inDiv() As Double,
                                                     Optional ByRef isDeveloped As Boolean = True) As sPoint3D()

        Dim t, z, b1, x, f As Double
        Dim i As Integer
        Dim outar() As sPoint3D

        If inR1Main > inR2Branch + inOffsetZ2 Then
            i = UBound(inDiv)
            ReDim outar(i)
            f = inT2 - inT1
            For i = 1 To UBound(inDiv)
                t = inT1 + f * inDiv(i)
                If inAngle = 0 Then
                    ' x is the point's sideways position across the main pipe and z how far the
                    ' main surface there lies below its top, inR1Main − sqrt(inR1Main² − x²); e.g.
                    ' main 10, branch 6 and t = 90° give x 6 and z 2.
                    x = inOffsetZ2 + inR2Branch * Math.Sin(t / (conPI180))
                    z = inR1Main - Math.Sqrt(inR1Main ^ 2 - x ^ 2)
                Else
                    x = inOffsetZ2 + inR2Branch * Math.Sin(t / (conPI180))
                    z = inR1Main - Math.Sqrt(inR1Main ^ 2 - x ^ 2)
                    ' A tilt adds inR2Branch·(1 − cos t)·tan(inAngle), which is zero at t = 0 and
                    ' largest at 180°.
                    b1 = inR2Branch - inR2Branch * Math.Cos(t / (conPI180))
                    z = z + b1 * Math.Tan(inAngle / (conPI180))
                End If

                ' The developed form stores the depth as X and the angle in degrees as Y, for flat
                ' meshing; the 3D form puts the point at height inR1Main − z on the branch's
                ' circle (8 in the example at 90°).
                If isDeveloped = True Then
                    outar(i).X = z
                    outar(i).Y = t
                    outar(i).Z = 0
                Else
                    outar(i).X = inR1Main - z
                    outar(i).Y = inR2Branch * Math.Cos(t / (conPI180))
                    outar(i).Z = inR2Branch * Math.Sin(t / (conPI180))
                End If



            Next
        Else
            ReDim outar(0)


        End If

        Return outar

    End Function
    ''' <summary>
    ''' Meshes a big pipe with two rectangular tubes of width inXW and height inXH entering it, the
    ''' second at inAngleY2 around the pipe. A band of length inXH along the pipe is meshed only
    ''' between the two tube openings, each tube is cut by the cylinder and placed on the pipe, and
    ''' four sectors extend the pipe by inL1Big and inL2Big on either side; the assembly ends with a
    ''' quarter turn about Y.
    ''' </summary>
    Public Shared Function MeshBigPipeTwoSmallTubeJoint(ByRef inRBig As Double, ByRef inXW As Double, ByRef inXH As Double, ByRef inAngleX As Double, ByRef inL1Big As Double, ByRef inL2Big As Double, ByRef inL1Small As Double, ByRef inL2Small As Double, ByRef inAngleY1 As Double, ByRef inAngleY2 As Double, ByRef inMaxMeshSize As Double, ByRef inTh1 As Double, ByRef inTh2 As Double) As cGMEntities


        Dim tmpL As Double

        Dim wid, heig, ang1, botmang, topang, topcos, angt As Double
        Dim divx, divy, elca As Integer
        Dim divd, divy1, tmpelay As Integer
        Dim tmpmesh, finmesh As cGMEntities


        finmesh = New cGMEntities

        wid = inXW
        heig = inXH

        ' topcos is first the distance from the pipe axis to where a tube side at inXW/2 meets the
        ' pipe, and ang1 the half angle the tube width subtends; later topcos is reused as the end
        ' angle of the second opening.
        topcos = Math.Sqrt(inRBig ^ 2 - (0.5 * wid) ^ 2)
        ang1 = conPI180 * (Math.Atan((0.5 * wid) / topcos))
        'number of divisions across the tube width
        tmpelay = CType((2 * ang1 * inRBig) / (conPI180) / inMaxMeshSize, Integer)
        'divy tube length/max mesh
        divy1 = CType(heig / inMaxMeshSize, Integer)


        ' The first opening spans −ang1..ang1 and the second inAngleY2 ± ang1; on the band only
        ' the sectors between them are meshed.
        botmang = -ang1
        topang = ang1

        'top branch
        angt = inAngleY2 - ang1
        topcos = inAngleY2 + ang1
        'in big pipe numbers
        divx = CalculateDivTForMeshSize(inRBig, topang, angt, inMaxMeshSize, 2, 1)
        ' Band filler between the openings, inXH long with divy1 length segments, matching the
        ' height count of the tube walls.
        tmpmesh = MeshCircularPipe(inRBig, heig, divx, divy1, inTh1, topang, angt, False)
        tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        tmpmesh.Move(0, -heig / 2, 0)
        finmesh.Add(tmpmesh)

        'bot branch
        divy = CalculateDivTForMeshSize(inRBig, topcos, 360 + botmang, inMaxMeshSize, 2, 1)
        tmpmesh = MeshCircularPipe(inRBig, heig, divy, divy1, inTh1, topcos, 360 + botmang, False)
        tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        tmpmesh.Move(0, -heig / 2, 0)
        finmesh.Add(tmpmesh)

        'Create tube entry into the surface

        elca = CType(inL1Small / inMaxMeshSize, Integer)

        'tmpL is the distance from the center of the
        'pipe where the tube coming in can be connected
        tmpL = Math.Sqrt(inRBig ^ 2 - (0.5 * inXW) ^ 2)

        ' The tube walls get tmpelay across the width, matching the pipe sectors under the
        ' openings, and divy1 across the height; the move by inL1Small + tmpL offsets the tube
        ' from the pipe axis by tmpL, the distance computed above.
        tmpmesh = MeshTubeCutByCylinder(inRBig, inXW, inXH, inL1Small, tmpelay, divy1, elca, inTh2)
        tmpmesh.Rotate(eAxisDirections.eXaxis, 0, 1)
        tmpmesh.Rotate(eAxisDirections.eYaxis, -1, 0)
        tmpmesh.Move(inL1Small + tmpL, 0, 0)
        tmpmesh.Rotate(eAxisDirections.eYaxis, 0, -1)
        finmesh.Add(tmpmesh)

        ' The second tube is the same mesh turned by inAngleY2 about Y.
        tmpmesh.Rotate(eAxisDirections.eYaxis, Math.Cos(-inAngleY2 / (conPI180)), Math.Sin(-inAngleY2 / (conPI180)))
        finmesh.Add(tmpmesh)

        'meshing of rest of circular segments

        tmpL = inL1Big - heig / 2
        ' The remaining runs use the same angular counts as the band and openings: tmpelay for the
        ' two opening sectors, divx and divy for the fillers.
        divd = CalculateDivLForMeshSize(tmpL, inMaxMeshSize, 2, 1)
        tmpmesh = MeshCircularPipe(inRBig, tmpL, tmpelay, divd, inTh1, botmang, topang, False)
        tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        ' With length inL1Big − inXH/2 and a move of −inL1Big, this run ends at −inXH/2, the
        ' band's edge.
        tmpmesh.Move(0, -inL1Big, 0)
        finmesh.Add(tmpmesh)

        tmpmesh = MeshCircularPipe(inRBig, tmpL, divx, divd, inTh1, topang, angt, False)
        tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        tmpmesh.Move(0, -inL1Big, 0)
        finmesh.Add(tmpmesh)

        tmpmesh = MeshCircularPipe(inRBig, tmpL, tmpelay, divd, inTh1, angt, topcos, False)
        tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        tmpmesh.Move(0, -inL1Big, 0)
        finmesh.Add(tmpmesh)

        tmpmesh = MeshCircularPipe(inRBig, tmpL, divy, divd, inTh1, topcos, 360 + botmang, False)
        tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        tmpmesh.Move(0, -inL1Big, 0)
        finmesh.Add(tmpmesh)


        tmpL = inL2Big - heig / 2
        divd = CalculateDivLForMeshSize(tmpL, inMaxMeshSize, 2, 1)
        tmpmesh = MeshCircularPipe(inRBig, tmpL, tmpelay, divd, inTh1, botmang, topang, False)
        tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        ' The second run starts at inXH/2, the band's other edge.
        tmpmesh.Move(0, heig / 2, 0)
        finmesh.Add(tmpmesh)

        tmpmesh = MeshCircularPipe(inRBig, tmpL, divx, divd, inTh1, topang, angt, False)
        tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        tmpmesh.Move(0, heig / 2, 0)
        finmesh.Add(tmpmesh)

        tmpmesh = MeshCircularPipe(inRBig, tmpL, tmpelay, divd, inTh1, angt, topcos, False)
        tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        tmpmesh.Move(0, heig / 2, 0)
        finmesh.Add(tmpmesh)

        tmpmesh = MeshCircularPipe(inRBig, tmpL, divy, divd, inTh1, topcos, 360 + botmang, False)
        tmpmesh.Rotate(eAxisDirections.eZaxis, 0, -1)
        tmpmesh.Move(0, heig / 2, 0)
        finmesh.Add(tmpmesh)

        ' A final quarter turn about Y reorients the whole joint.
        finmesh.Rotate(eAxisDirections.eYaxis, 0, 1)

        Return finmesh

    End Function

    ''' <summary>
    ''' Meshes the four walls of a rectangular tube of length inL, width inW and height inH whose
    ''' end is cut by a cylinder of radius inR. The walls at z = ±inH/2 get an arc-cut end from
    ''' MeshRectangleCutByArc, the side walls are plain rectangles, and the tube is moved to start
    ''' at x = 0.
    ''' </summary>
    Public Shared Function MeshTubeCutByCylinder(ByRef inR As Double,
                                                 ByRef inW As Double,
                                                 ByRef inH As Double,
                                                 ByRef inL As Double,
                                                 ByRef inDivW As Integer,
                                                 ByRef inDivH As Integer,
                                                 ByRef inDivL As Integer, ByRef inTh As Double) As cGMEntities


        Dim finmesh, litmesh As cGMEntities

        finmesh = New cGMEntities

        litmesh = MeshRectangleCutByArc(inL, inW, inR, inDivL, inDivW, inTh)
        litmesh.Move(0, 0, 0.5 * inH)
        finmesh.Add(litmesh)

        litmesh = MeshRectangleCutByArc(inL, inW, inR, inDivL, inDivW, inTh)
        litmesh.Rotate(eAxisDirections.eXaxis, -1, 0)
        litmesh.Move(0, 0, -0.5 * inH)
        finmesh.Add(litmesh)

        litmesh = MeshRectangleInQuads(inL, inH, inDivL, inDivH, inTh)
        litmesh.Rotate(eAxisDirections.eXaxis, 0, -1)
        litmesh.Move(0, 0.5 * inW, 0)
        finmesh.Add(litmesh)

        litmesh = MeshRectangleInQuads(inL, inH, inDivL, inDivH, inTh)
        litmesh.Rotate(eAxisDirections.eXaxis, 0, 1)
        litmesh.Move(0, -0.5 * inW, 0)
        finmesh.Add(litmesh)

        finmesh.Move(0.5 * inL, 0, 0)

        AssignThicknessToAreas(finmesh, inTh)

        Return finmesh

    End Function

    ''' <summary>
    ''' Meshes an inW by inH rectangle whose left edge is replaced by an arc of radius inArcR
    ''' bulging into it, then turns it half a turn about Z. The arc and the right edge carry inDivH
    ''' segments, the top and bottom inDivW.
    ''' </summary>
    Public Shared Function MeshRectangleCutByArc(ByRef inW As Double, ByRef inH As Double, ByRef inArcR As Double, ByRef inDivW As Integer, ByRef inDivH As Integer, ByRef inTh As Double) As cGMEntities


        Dim t, angt As Double
        Dim i As Integer
        Dim divx(), divy() As Double
        Dim pt1(), pt2(), pt3(), pt4() As sPoint3D
        Dim finmesh As cGMEntities


        divx = GenerateRegularInterval(0, 1, inDivW)
        divy = GenerateRegularInterval(0, 1, inDivH)

        pt1 = PathFromLineUsingUnitInterval(New cGMLine(-inW / 2, -inH / 2, 0, inW / 2, -inH / 2, 0, ""), divx)
        pt2 = PathFromLineUsingUnitInterval(New cGMLine(-inW / 2, inH / 2, 0, inW / 2, inH / 2, 0, ""), divx)


        ' A radius no larger than half the height is raised to exactly half, giving a half circle;
        ' inArcR is ByRef, so a variable passed by the caller receives the new value.
        If inArcR <= 0.5 * inH Then
            angt = 90
            inArcR = 0.5 * inH
            t = inArcR
        Else
            ' Otherwise t is the sagitta R − sqrt(R² − (inH/2)²) and angt the arc's half angle;
            ' e.g. R 10 and inH 12 give t 2 and angt 36.87°.
            t = (2 * inArcR - Math.Sqrt(4 * inArcR ^ 2 - inH ^ 2)) / 2
            angt = Math.Atan((0.5 * inH) / (inArcR - t))
            angt = angt * conPI180
        End If

        pt4 = PathFromArcUsingUnitInterval(inArcR, inArcR, -angt, angt,
                                                        divy)

        For i = 1 To pt4.Count - 1
            ' With t as the sagitta, the arc ends land on x = -inW/2 and its middle lies t
            ' inside the rectangle.
            pt4(i).Move(-(0.5 * inW + inArcR - t), 0, 0)
        Next

        pt3 = PathFromLineUsingUnitInterval(New cGMLine(inW / 2, -inH / 2, 0, inW / 2, inH / 2, 0, ""), divy)


        ' Boundary order: bottom, top, arc, right edge.
        finmesh = GenerateMeshFromPointArray(GenPointsInRegionFromBoundary(pt1, pt2, pt4, pt3, divx, divy), True, "")

        finmesh.Rotate(eAxisDirections.eZaxis, -1, 0)
        AssignThicknessToAreas(finmesh, inTh)


        Return finmesh


    End Function
    ''' <summary>
    ''' Meshes a pipe of radius inR along X, of total length inL1 + inL2, with a rectangular hole
    ''' inW1 along the axis by inH1 around it, centred at x = inL1. Everything is built flat, with X
    ''' along the pipe and Y as arc length over one circumference: a graded patch around the hole,
    ''' plain pipe lengths on either side and two strips completing the ring around the patch, all
    ''' then wrapped onto the cylinder. Nothing is built unless inR exceeds 1.1 times half the hole
    ''' height.
    ''' </summary>
    Public Shared Function MeshPipeWithRectHole(ByRef inR As Double,
                                          ByRef inW1 As Double,
                                          ByRef inH1 As Double,
                                          ByRef inL1 As Double,
                                          ByRef inL2 As Double,
                                          ByRef inMaxMesh As Double,
                                          ByRef inTh As Double,
                                          ByRef CloseHole As Boolean, ByRef CloseEnd As Boolean) As cGMEntities


        Dim divx, divy, cornDiv, numx, GradeDiv As Integer

        Dim cornw, tmpL, tmpT, cornH, circum, delx, meshy, cornh1, extradist, patchLen As Double
        Dim cutdist, tmpCutAng As Double

        Dim tmpmesh, finmesh As cGMEntities

        finmesh = New cGMEntities


        ' Inside, cornH becomes the arc length the hole height subtends, 2·inR·atan((inH1/2) /
        ' sqrt(inR² − (inH1/2)²)); e.g. inR 10 and inH1 12 give 12.87.
        If inR > 1.1 * (0.5 * inH1) Then

            'internal radius of the pipe given the small gap tolerance
            tmpT = Math.Sqrt(inR ^ 2 - (0.5 * inH1) ^ 2)


            'here we calc the delta y anchor for the arc
            tmpCutAng = Math.Atan((0.5 * inH1) / tmpT)
            'this is y given top on x axis
            cornh1 = inR * tmpCutAng / (0.5 * inH1)
            'length of Y mesh at the corner
            cornH = inH1 * cornh1

            'DIVISIONS
            'decide overall divs for the whole thing
            'based on which of the length is shorter
            If inL1 < inL2 Then
                ' tmpT, which held sqrt(inR² − (inH1/2)²), is reused as the shorter of inL1 and
                ' inL2.
                tmpT = inL1
            Else
                tmpT = inL2
            End If
            'divide by max mesh size to find how many short mesh can be fit in the given length
            divy = CType(tmpT / inMaxMesh, Integer)
            'if less than 8 short mesh can be made, then you need to make the
            'mesh smaller else as many as possible
            If divy < 8 Then
                ' At least eight axial elements must fit the shorter length: 100 with inMaxMesh 5
                ' gives delx 5, while 30 gives 6, fewer than 8, and so delx 3.75.
                delx = tmpT / 8
            Else
                delx = tmpT / divy
            End If
            'decide corner division based on first pass
            circum = 2 * inR * Math.PI
            ' meshy is one circumference divided by the ring count that CalculateDivLForMeshSize
            ' returns when given a minimum of 16 and a multiple of 8.
            cornDiv = CalculateDivLForMeshSize(circum, inMaxMesh, 16, 8)
            meshy = circum / cornDiv

            ' GradeDiv = 2 adds two divisions on each side of the hole; numx is the hole width in
            ' delx steps plus four, rounded, and cornw = numx·delx is the patch width.
            GradeDiv = 2
            'for these divs how wide is the hole
            cornw = inW1
            'how many divs will make up this width, throw in extra for the ends
            numx = CType(cornw / delx + 2 * GradeDiv, Integer)
            'the width of the patch around the hole
            cornw = numx * delx
            'just the half of this
            tmpL = cornw / 2

            ' Patch height in meshy units: the divisions of the hole's arc length plus four.
            cornDiv = CalculateDivLForMeshSize(cornH, meshy, 4, 2)
            cornDiv += 2 * GradeDiv ' plus 2 for the extra small divs
            patchLen = cornDiv * meshy

            ' What the patch leaves of the circumference is split evenly into two strips trimmed
            ' to whole meshy steps, and patchLen takes up the rest, so the strips and the patch
            ' fill the circumference exactly.
            extradist = (circum - patchLen) / 2
            extradist = meshy * Int(extradist / meshy)
            patchLen = circum - 2 * extradist
            'this is half this height
            cornh1 = patchLen / 2
            'refine div for this patch
            cornDiv = CalculateDivLForMeshSize(patchLen, meshy, 4, 2)

            divx = CalculateDivLForMeshSize(inW1, inMaxMesh, 2, 1)
            divy = CalculateDivLForMeshSize(inH1, inMaxMesh, 2, 1)


            ' The hole is centred in the patch (tmpL and cornh1 are half the patch sizes), with
            ' inDivT = 4 rows grading from the outer counts numx and cornDiv to the hole counts
            ' divx and divy.
            tmpmesh = MeshRectangleWithRectHoleGraded(cornw, patchLen, numx, cornDiv, GradeDiv * 2, inW1, inH1, tmpL, cornh1, divx, divy, inTh, CloseHole)

            ' The patch is centred on the origin, so this centres it at x = inL1.
            tmpmesh.Move(inL1, 0, 0)

            finmesh.Add(tmpmesh)
            'Stich the pipe nicely
            circum = 2 * inR * Math.PI
            tmpL = inL1 - 0.5 * cornw
            ' If the hole patch reaches past a pipe end, the length on that side is set to a tenth
            ' of the patch width.
            If tmpL <= 0 Then tmpL = 0.1 * cornw
            divx = CalculateDivLForMeshSize(circum, meshy, 16, 4)
            divy = CalculateDivLForMeshSize(tmpL, inMaxMesh, 2, 1)
            tmpmesh = MeshRectangleInQuads(tmpL, circum, divy, divx, inTh)
            ' Spans 0..inL1 − cornw/2, ending at the patch's left edge.
            tmpmesh.Move(0.5 * tmpL, 0, 0)
            'mesh the length of the pipe between the patch and the L1 end
            finmesh.Add(tmpmesh)
            tmpL = inL2 - 0.5 * cornw
            If tmpL <= 0 Then tmpL = 0.1 * cornw
            divy = CalculateDivLForMeshSize(tmpL, inMaxMesh, 2, 1)
            tmpmesh = MeshRectangleInQuads(tmpL, circum, divy, divx, inTh)
            ' Starts at the patch's right edge and ends at inL1 + inL2.
            tmpmesh.Move(inL1 + 0.5 * (cornw + tmpL), 0, 0)
            'mesh the length of the pipe between the patch and the L2 end
            finmesh.Add(tmpmesh)
            'mesh the remaining parts around the patch
            circum = (circum - patchLen) / 2
            tmpL = cornw
            divy = CalculateDivLForMeshSize(tmpL, inMaxMesh, 2, 1)
            divx = CalculateDivLForMeshSize(circum, meshy, 2, 1)
            ' Strip of width cornw with numx segments, matching the patch's outer count along X.
            tmpmesh = MeshRectangleInQuads(tmpL, circum, numx, divx, inTh)
            ' Placed just below the patch; the move by patchLen + circum then puts the same mesh
            ' just above it.
            tmpmesh.Move(inL1, -0.5 * (patchLen + circum), 0)
            finmesh.Add(tmpmesh)
            tmpmesh.Move(0, patchLen + circum, 0)
            finmesh.Add(tmpmesh)

            cutdist = inL1 + inL2
            ' When both plain lengths are positive, mesh X spans 0..inL1 + inL2 and Y one
            ' circumference, so the wrap keeps X unscaled and maps Y onto 0°..360°.
            finmesh = WrapMeshOnCylinder(finmesh, inR, 0.0#, 360.0#, 0, cutdist)
            finmesh.Rotate(eAxisDirections.eXaxis, -1, 0)

        End If
        Return finmesh
    End Function

    Public Shared Function MeshTubeToPipeJoint(ByRef inW As Double,
                                               ByRef inH As Double,
                                               ByRef inR As Double,
                                               ByRef inLTube As Double,
                                               ByRef inLJoint As Double,
                                               ByRef inLPipe As Double,
                                               ByRef inMaxMesh As Double,
                                               ByRef inTh1 As Double, ByRef CloseEnds As Boolean) As cGMEntities

        Dim yArcDiv, lDiv, zDiv, xDiv, div4, arcDiv4 As Integer
        Dim GradeSpace As Double
        Dim tmpmesh, finmeth As cGMEntities

        finmeth = New cGMEntities

        'Division determination

        yArcDiv = CalculateDivTForMeshSize(inR, 0, 360, inMaxMesh, 16, 8)

        'Mesh the entire circular pipe Length in 2 steps
        lDiv = CalculateDivLForMeshSize(inLJoint, inMaxMesh, 2, 1)

        tmpmesh = MeshTubeToPipeJunction(inW, inH, inR, inLJoint, yArcDiv, lDiv, inTh1)
        tmpmesh.Move(inLTube, 0, 0)
        finmeth.Add(tmpmesh)


        If inLPipe > 0 Then
            lDiv = CalculateDivLForMeshSize(inLPipe, inMaxMesh, 2, 1)
            tmpmesh = MeshCircularPipe(inR, inLPipe, yArcDiv, lDiv, inTh1, 0, 360, False)
            tmpmesh.Move(inLJoint + inLTube, 0, 0)
            finmeth.Add(tmpmesh)
        End If

        If inLTube > 0 Then
            'Mesh the tube
            'Tube Divisions
            zDiv = CalculateDivLForMeshSize(inH, inMaxMesh, 2, 1)
            xDiv = CalculateDivLForMeshSize(inW, inMaxMesh, 2, 1)
            div4 = 4

            If inLTube > div4 * inMaxMesh Then
                GradeSpace = div4 * inMaxMesh
            Else
                GradeSpace = inLTube
            End If

            arcDiv4 = CType(yArcDiv / 4, Integer)
            tmpmesh = MeshRectangleGradedAlongH(GradeSpace, inH, div4, zDiv, arcDiv4, True, inTh1)
            tmpmesh.Move(inLTube - 0.5 * GradeSpace, 0, inW / 2)
            finmeth.Add(tmpmesh)

            tmpmesh = CType(tmpmesh.Clone, cGMEntities)
            tmpmesh.Rotate(eAxisDirections.eXaxis, -1, 0)
            finmeth.Add(tmpmesh)

            'Mesh the other surfaces not connected to joint or the
            'join surfaces
            tmpmesh = MeshRectangleGradedAlongH(GradeSpace, inW, div4, xDiv, arcDiv4, True, inTh1)
            tmpmesh.Rotate(eAxisDirections.eXaxis, 0, -1)
            tmpmesh.Move(inLTube - 0.5 * GradeSpace, inH / 2, 0)
            finmeth.Add(tmpmesh)

            tmpmesh = CType(tmpmesh.Clone, cGMEntities)
            tmpmesh.Rotate(eAxisDirections.eXaxis, -1, 0)
            finmeth.Add(tmpmesh)

            If inLTube > GradeSpace Then
                GradeSpace = inLTube - GradeSpace
                lDiv = CalculateDivLForMeshSize(GradeSpace, inMaxMesh, 2, 1)

                tmpmesh = MeshRectangularTube(inH, inW, GradeSpace, zDiv, xDiv, lDiv, inTh1, CloseEnds)

                finmeth.Add(tmpmesh)

            End If
        End If

        Return finmeth

    End Function

    Public Shared Function MeshTubeToPipeJunction(ByRef inW As Double,
                                                  ByRef inH As Double,
                                                  ByRef inR As Double,
                                                  ByRef inL As Double,
                                                  ByRef inDivT As Integer,
                                                  ByRef inDivL As Integer, ByRef inTh As Double) As cGMEntities


        Dim div4 As Integer
        Dim tmpmesh, finmesh As cGMEntities

        finmesh = New cGMEntities
        div4 = CType(inDivT / 4, Integer)

        tmpmesh = MeshSurfaceFromLineToArc(inH, inW / 2, inR, inL, div4, inDivL, 0, -45, 45, inTh)


        finmesh.Add(tmpmesh)

        tmpmesh = CType(tmpmesh.Clone, cGMEntities)
        tmpmesh.Rotate(eAxisDirections.eXaxis, -1, 0)
        finmesh.Add(tmpmesh)


        tmpmesh = MeshSurfaceFromLineToArc(inW, inH / 2, inR, inL, div4, inDivL, 0, -45, 45, inTh)
        tmpmesh.Rotate(eAxisDirections.eXaxis, 0, -1)
        finmesh.Add(tmpmesh)

        tmpmesh = CType(tmpmesh.Clone, cGMEntities)
        tmpmesh.Rotate(eAxisDirections.eXaxis, -1, 0)
        finmesh.Add(tmpmesh)

        Return finmesh


    End Function

    Public Shared Function MeshSurfaceFromLineToArc(ByRef inHy As Double,
                                                    ByRef inZ0 As Double,
                                                    ByRef inR As Double,
                                                    ByRef inL As Double,
                                                    ByRef inDivH As Integer,
                                                    ByRef inDivL As Integer,
                                                    ByRef inY0 As Double, ByRef inT1 As Double, ByRef inT2 As Double, ByRef inTh As Double) As cGMEntities


        Dim i, j As Integer
        Dim stdx(), stdz() As Double
        Dim tmpbl As cGMLine
        Dim tmpm As cGMEntities
        Dim bnd1(), bnd2(), bnd3(), bnd4() As sPoint3D

        tmpbl = New cGMLine
        tmpm = New cGMEntities

        stdx = GenerateRegularInterval(0, 1, inDivL)

        stdz = GenerateRegularInterval(0, 1, inDivH)

        bnd3 = GenPathCircleArc(inR, inT1, inT2, inDivH, 0)

        For j = 1 To bnd3.Count - 1
            bnd3(j).Rotate(eAxisDirections.eYaxis, 0, -1)
            bnd3(j).Move(inL, 0, 0)
        Next

        i = UBound(bnd3)

        tmpbl.Pt1.X = 0
        tmpbl.Pt1.Y = -inHy / 2
        tmpbl.Pt1.Z = inZ0

        tmpbl.Pt2 = bnd3(1)
        bnd1 = PathFromLineUsingUnitInterval(tmpbl, stdx)

        tmpbl.Pt1.Y = inHy / 2
        tmpbl.Pt2 = bnd3(i)
        bnd2 = PathFromLineUsingUnitInterval(tmpbl, stdx)

        tmpbl = New cGMLine(0, -inHy / 2, inZ0, 0, inHy / 2, inZ0, "")

        bnd4 = PathFromLineUsingUnitInterval(tmpbl, stdz)

        tmpm = GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(bnd1, bnd2, bnd4, bnd3, stdx, stdz), inTh)

        Return tmpm

    End Function

    Public Shared Function MeshRectangularTube(ByRef inW As Double,
                                               ByRef inH As Double,
                                               ByRef inL As Double,
                                               ByRef inDivW As Integer,
                                               ByRef inDivH As Integer,
                                               ByRef inDivL As Integer, ByRef inTh As Double, ByRef CloseEnds As Boolean) As cGMEntities

        Dim tmpMesh, finmesh As cGMEntities

        finmesh = New cGMEntities

        tmpMesh = MeshRectangleInQuads(inL, inW, inDivL, inDivW, inTh)
        tmpMesh.Move(0, 0, 0.5 * inH)
        finmesh.Add(tmpMesh)

        tmpMesh = MeshRectangleInQuads(inL, inW, inDivL, inDivW, inTh)
        tmpMesh.Rotate(eAxisDirections.eXaxis, -1, 0)
        tmpMesh.Move(0, 0, -0.5 * inH)
        finmesh.Add(tmpMesh)

        tmpMesh = MeshRectangleInQuads(inL, inH, inDivL, inDivH, inTh)
        tmpMesh.Rotate(eAxisDirections.eXaxis, 0, -1)
        tmpMesh.Move(0, 0.5 * inW, 0)
        finmesh.Add(tmpMesh)

        tmpMesh = MeshRectangleInQuads(inL, inH, inDivL, inDivH, inTh)
        tmpMesh.Rotate(eAxisDirections.eXaxis, 0, 1)
        tmpMesh.Move(0, -0.5 * inW, 0)
        finmesh.Add(tmpMesh)

        finmesh.Move(0.5 * inL, 0, 0)

        If CloseEnds = True Then
            tmpMesh = MeshRectangleInQuads(inH, inW, inDivH, inDivW, inTh)
            tmpMesh.Rotate(eAxisDirections.eYaxis, 0, -1)
            finmesh.Add(tmpMesh)

            tmpMesh.Rotate(eAxisDirections.eYaxis, -1, 0)
            tmpMesh.Move(inL, 0, 0)
            finmesh.Add(tmpMesh)
        End If


        Return finmesh


    End Function
    Public Shared Function MeshTubeToTubeJoint(ByRef inW1 As Double,
                                               ByRef inH1 As Double,
                                               ByRef inW2 As Double,
                                               ByRef inH2 As Double,
                                               ByRef inL1 As Double,
                                               ByRef inLJoint As Double,
                                               ByRef inL2 As Double,
                                               ByRef inMaxMesh As Double,
                                               ByRef inTh1 As Double, ByRef CloseEnds As Boolean) As cGMEntities

        Dim wDivJoint, hDivJoint, LDivJoint, LDiv1, LDiv2, wDiv1, wDiv2, hDiv1, hDiv2 As Integer
        Dim tmpmesh, finmesh As cGMEntities

        finmesh = New cGMEntities


        If inW1 > inW2 Then
            wDivJoint = CalculateDivLForMeshSize(inW1, inMaxMesh, 2, 1)
        Else
            wDivJoint = CalculateDivLForMeshSize(inW2, inMaxMesh, 2, 1)
        End If
        If inH1 > inH2 Then
            hDivJoint = CalculateDivLForMeshSize(inH1, inMaxMesh, 2, 1)
        Else
            hDivJoint = CalculateDivLForMeshSize(inH2, inMaxMesh, 2, 1)
        End If
        LDivJoint = CalculateDivLForMeshSize(inLJoint, inMaxMesh, 2, 1)

        tmpmesh = MeshTubeToTubeJunction(inW1, inH1, inW2, inH2, inLJoint, wDivJoint, hDivJoint, LDivJoint, inTh1)
        tmpmesh.Move(inL1, 0, 0)
        finmesh.Add(tmpmesh)

        If inL1 > 0 Then
            LDiv1 = CalculateDivLForMeshSize(inL1, inMaxMesh, 2, 1)
            wDiv1 = CalculateDivLForMeshSize(inW1, inMaxMesh, 2, 1)
            hDiv1 = CalculateDivLForMeshSize(inH1, inMaxMesh, 2, 1)

            tmpmesh = MeshRectangularTubeGraded(inW1, inH1, inL1, wDivJoint, hDivJoint, LDiv1, wDiv1, hDiv1, True, inTh1, CloseEnds)
            tmpmesh.Rotate(eAxisDirections.eXaxis, 0, 1)
            tmpmesh.Rotate(eAxisDirections.eZaxis, -1, 0)
            tmpmesh.Move(inL1, 0, 0)
            finmesh.Add(tmpmesh)

        End If

        If inL2 > 0 Then
            LDiv2 = CalculateDivLForMeshSize(inL2, inMaxMesh, 2, 1)
            wDiv2 = CalculateDivLForMeshSize(inW2, inMaxMesh, 2, 1)
            hDiv2 = CalculateDivLForMeshSize(inH2, inMaxMesh, 2, 1)

            tmpmesh = MeshRectangularTubeGraded(inW2, inH2, inL2, wDivJoint, hDivJoint, LDiv2, wDiv2, hDiv2, True, inTh1, CloseEnds)
            tmpmesh.Rotate(eAxisDirections.eXaxis, 0, 1)
            tmpmesh.Move(inL1 + inLJoint, 0, 0)
            finmesh.Add(tmpmesh)
        End If


        Return finmesh


    End Function

    Public Shared Function MeshRectangularTubeGraded(ByRef inW As Double,
                                          ByRef inH As Double,
                                          ByRef inL As Double,
                                          ByRef inDivW As Integer,
                                          ByRef inDivH As Integer,
                                          ByRef inDivL As Integer,
                                          ByRef inDivW2 As Integer,
                                          ByRef inDivH2 As Integer,
                                          ByRef inGradedAtStart As Boolean,
                                          ByRef inTh As Double, ByRef CloseEnds As Boolean) As cGMEntities

        Dim finmesh, tmpmesh As cGMEntities

        finmesh = New cGMEntities


        tmpmesh = MeshRectangleGradedAlongH(inL, inW, inDivL, inDivW, inDivW2, inGradedAtStart, inTh)
        tmpmesh.Move(0, 0, 0.5 * inH)
        finmesh.Add(tmpmesh)

        tmpmesh = CType(tmpmesh.Clone, cGMEntities)
        tmpmesh.Rotate(eAxisDirections.eXaxis, -1, 0)
        finmesh.Add(tmpmesh)

        tmpmesh = MeshRectangleInQuads(inL, inH, inDivL, inDivH, inTh)

        tmpmesh = MeshRectangleGradedAlongH(inL, inH, inDivL, inDivH, inDivH2, inGradedAtStart, inTh)
        tmpmesh.Rotate(eAxisDirections.eXaxis, 0, -1)
        tmpmesh.Move(0, 0.5 * inW, 0)
        finmesh.Add(tmpmesh)

        tmpmesh = CType(tmpmesh.Clone, cGMEntities)
        tmpmesh.Rotate(eAxisDirections.eXaxis, -1, 0)
        finmesh.Add(tmpmesh)

        finmesh.Move(0.5 * inL, 0, 0)


        Return finmesh


    End Function
    Public Shared Function MeshTubeToTubeJunction(ByRef inW1 As Double,
                                                  ByRef inH1 As Double,
                                                  ByRef inW2 As Double,
                                                  ByRef inH2 As Double,
                                                  ByRef inL As Double,
                                                  ByRef inDivW As Integer,
                                                  ByRef inDivH As Integer,
                                                  ByRef inDivL As Integer,
                                                  ByRef inTh As Double) As cGMEntities


        Dim tmpline1, tmpline2 As New cGMLine
        Dim tmpmesh As cGMEntities
        Dim finmesh As New cGMEntities


        tmpline1 = New cGMLine(0, -0.5 * inH1, 0.5 * inW1, 0, 0.5 * inH1, 0.5 * inW1, "")
        tmpline2 = New cGMLine(inL, -0.5 * inH2, 0.5 * inW2, inL, 0.5 * inH2, 0.5 * inW2, "")
        tmpmesh = MeshSurfaceFromLineToLine(tmpline1, tmpline2, inDivL, inDivH, inTh)
        finmesh.Add(tmpmesh)

        tmpline1 = New cGMLine(0, 0.5 * inH1, -0.5 * inW1, 0, -0.5 * inH1, -0.5 * inW1, "")
        tmpline2 = New cGMLine(inL, 0.5 * inH2, -0.5 * inW2, inL, -0.5 * inH2, -0.5 * inW2, "")
        tmpmesh = MeshSurfaceFromLineToLine(tmpline1, tmpline2, inDivL, inDivH, inTh)
        finmesh.Add(tmpmesh)

        tmpline1 = New cGMLine(0, 0.5 * inH1, 0.5 * inW1, 0, 0.5 * inH1, -0.5 * inW1, "")
        tmpline2 = New cGMLine(inL, 0.5 * inH2, 0.5 * inW2, inL, 0.5 * inH2, -0.5 * inW2, "")
        tmpmesh = MeshSurfaceFromLineToLine(tmpline1, tmpline2, inDivL, inDivW, inTh)
        finmesh.Add(tmpmesh)

        tmpline1 = New cGMLine(0, -0.5 * inH1, -0.5 * inW1, 0, -0.5 * inH1, 0.5 * inW1, "")
        tmpline2 = New cGMLine(inL, -0.5 * inH2, -0.5 * inW2, inL, -0.5 * inH2, 0.5 * inW2, "")
        tmpmesh = MeshSurfaceFromLineToLine(tmpline1, tmpline2, inDivL, inDivW, inTh)
        finmesh.Add(tmpmesh)

        Return finmesh

    End Function

    Public Shared Function MeshSurfaceFromLineToLine(ByRef inLine1 As cGMLine,
                                                  ByRef inLine2 As cGMLine,
                                                  ByRef inDivX As Integer,
                                                  ByRef inDivY As Integer, ByRef inTh As Double) As cGMEntities

        Dim divx(), divy() As Double
        Dim pt1(), pt2(), pt3(), pt4() As sPoint3D

        Dim tmpLine As New cGMLine

        Dim w, h As Double

        w = 0
        h = 1
        divx = GenerateRegularInterval(w, h, inDivX)
        h = 0
        w = 1
        divy = GenerateRegularInterval(h, w, inDivY)

        tmpLine.Pt1 = inLine1.Pt1
        tmpLine.Pt2 = inLine2.Pt1
        pt1 = PathFromLineUsingUnitInterval(tmpLine, divx)
        tmpLine.Pt1 = inLine1.Pt2
        tmpLine.Pt2 = inLine2.Pt2
        pt2 = PathFromLineUsingUnitInterval(tmpLine, divx)
        pt3 = PathFromLineUsingUnitInterval(inLine1, divy)
        pt4 = PathFromLineUsingUnitInterval(inLine2, divy)
        Return GenerateAreaMeshFromPointArray(GenPointsInRegionFromBoundary(pt1, pt2, pt3, pt4, divx, divy), inTh)


    End Function

    Public Shared Function GenerateAreaMeshFromPointArray(ByVal inPts(,) As sPoint3D, ByVal inTh As Double) As cGMEntities

        Dim tmpAr As cGMEntities
        Dim tmpPoly As cGMPolygon
        Dim IndU, IndV, xi, yi As Integer

        tmpAr = New cGMEntities(0)
        xi = UBound(inPts, 1)
        yi = UBound(inPts, 2)

        For IndU = 1 To xi - 1
            For IndV = 1 To yi - 1

                tmpPoly = New cGMPolygon(inPts(IndU, IndV),
                                              inPts(IndU + 1, IndV),
                                              inPts(IndU + 1, IndV + 1),
                                              inPts(IndU, IndV + 1))

                tmpPoly.Thickness = inTh
                tmpAr.Add(tmpPoly)

            Next
        Next

        Return tmpAr

    End Function
    Public Shared Function WrapMeshOnCylinder(ByRef inMesh As cGMEntities,
                                              ByRef inR As Double,
                                              ByRef inT1 As Double,
                                              ByRef inT2 As Double,
                                              ByRef inX1 As Double,
                                              ByRef inX2 As Double) As cGMEntities

        'This function deforms the input mesh on the cylinder described by radius and theta angles (INPUT in degres)
        'on the yz plane, and lenght (INPUT) along the x axis

        Dim i, j As Integer
        Dim scz, sct, deftemp As Double
        Dim imBox As New sBounds3D(0)

        Dim tmpPoly As cGMPolygon
        Dim tmpTri As cGMTriangle


        'Find box around the mesh
        inMesh.UpdateBounds(imBox)
        scz = Math.Abs(inX2 - inX1) / Math.Abs(imBox.MaxX - imBox.MinX)
        sct = Math.Abs(inT2 - inT1) / Math.Abs(imBox.MaxY - imBox.MinY)
        inMesh.Move(-imBox.MinX, -imBox.MinY, 0.0#)
        'scale to the length and the theta range
        inMesh.Scale(scz, sct, 1)

        'Map the mesh vertices on the circles

        For i = 1 To inMesh.Count
            Select Case inMesh(i).EntityType
                Case eGeomEntityTypes.ePolygon
                    tmpPoly = CType(inMesh(i), cGMPolygon)
                    For j = 1 To tmpPoly.Points.Count - 1
                        With tmpPoly.Points(j)
                            deftemp = (inT1 + .Y) / (conPI180)
                            .X = inX1 + .X
                            .Y = inR * Math.Sin(deftemp)
                            .Z = inR * Math.Cos(deftemp)
                        End With
                    Next
                Case eGeomEntityTypes.eTriangle
                    tmpTri = CType(inMesh(i), cGMTriangle)
                    With tmpTri.Pt1
                        deftemp = (inT1 + .Y) / (conPI180)
                        .X = inX1 + .X
                        .Y = inR * Math.Sin(deftemp)
                        .Z = inR * Math.Cos(deftemp)
                    End With
                    With tmpTri.Pt2
                        deftemp = (inT1 + .Y) / (conPI180)
                        .X = inX1 + .X
                        .Y = inR * Math.Sin(deftemp)
                        .Z = inR * Math.Cos(deftemp)
                    End With
                    With tmpTri.Pt3
                        deftemp = (inT1 + .Y) / (conPI180)
                        .X = inX1 + .X
                        .Y = inR * Math.Sin(deftemp)
                        .Z = inR * Math.Cos(deftemp)
                    End With
            End Select
        Next

        Return inMesh

    End Function

    Private Shared Function GenGradedMeshFromTwoNormalizedPaths(ByRef inPath1() As sPoint3D,
                                                         ByRef uDiv() As Double,
                                                         ByRef inPath2() As sPoint3D,
                                                         ByRef vDiv() As Double, Optional ByRef isCCW As Boolean = True) As cGMEntities


        Dim Ind, Indu, Indv, ixb, iyb As Integer
        Dim tmpPoly As cGMPolygon
        Dim genMesh As cGMEntities
        Dim tmpPth1(), tmpPth2() As sPoint3D
        genMesh = New cGMEntities

        'Sorting the input
        If UBound(inPath1) >= UBound(inPath2) Then
            tmpPth1 = CType(inPath1.Clone, sPoint3D())
            tmpPth2 = CType(inPath2.Clone, sPoint3D())
        Else
            tmpPth1 = CType(inPath2.Clone, sPoint3D())
            tmpPth2 = CType(inPath1.Clone, sPoint3D())
        End If

        ixb = UBound(tmpPth1)
        iyb = UBound(tmpPth2)


        For Indu = 1 To ixb - 1

            Indv = FindPointIndexForValueInArray(uDiv(Indu), vDiv)
            Ind = FindPointIndexForValueInArray(uDiv(Indu + 1), vDiv)

            tmpPoly = New cGMPolygon(4)


            If isCCW = True Then
                tmpPoly.Points(1) = tmpPth1(Indu)
                tmpPoly.Points(2) = tmpPth2(Indv)
                tmpPoly.Points(3) = tmpPth2(Ind)
                tmpPoly.Points(4) = tmpPth1(Indu + 1)
            Else

                tmpPoly.Points(1) = tmpPth1(Indu + 1)
                tmpPoly.Points(2) = tmpPth2(Ind)
                tmpPoly.Points(3) = tmpPth2(Indv)
                tmpPoly.Points(4) = tmpPth1(Indu)
            End If

            genMesh.Add(tmpPoly)

        Next

        Return genMesh

    End Function

    Public Shared Function GenPathCircleArc(ByRef inR As Double,
                                            ByRef inStartAng As Double,
                                            ByRef inEndAng As Double,
                                            ByRef inNdiv As Integer, ByRef inPlane As Integer) As sPoint3D()

        Dim i As Integer
        Dim curAng, deltAng As Double
        Dim outPts() As sPoint3D

        ReDim outPts(inNdiv + 1)

        deltAng = (inEndAng - inStartAng) / inNdiv

        For i = 1 To inNdiv + 1
            curAng = inStartAng + (i - 1) * deltAng
            curAng = curAng / conPI180
            Select Case inPlane
                Case 0, 1
                    outPts(i).X = inR * Math.Cos(curAng)
                    outPts(i).Y = inR * Math.Sin(curAng)
                Case 2, 3
                    outPts(i).X = inR * Math.Cos(curAng)
                    outPts(i).Z = inR * Math.Sin(curAng)
                Case 4, 5
                    outPts(i).Y = inR * Math.Cos(curAng)
                    outPts(i).Z = inR * Math.Sin(curAng)
            End Select

        Next

        Return outPts

    End Function
    Public Shared Function GenPathCircleArcZigZag(ByRef inR1 As Double,
                                                  ByVal inR2 As Double,
                                                  ByRef inStartAng As Double,
                                                  ByRef inEndAng As Double,
                                                  ByRef inNdiv As Integer, ByRef inPlane As Integer) As sPoint3D()

        Dim i As Integer
        Dim curAng, deltAng As Double
        Dim curR As Double
        Dim outPts() As sPoint3D

        ReDim outPts(inNdiv + 1)

        deltAng = (inEndAng - inStartAng) / inNdiv

        For i = 1 To inNdiv + 1
            curAng = inStartAng + (i - 1) * deltAng
            curAng = curAng / conPI180
            curR = inR1
            If i / 2 = i \ 2 Then
                curR = inR2
            End If
            Select Case inPlane
                Case 0, 1
                    outPts(i).X = curR * Math.Cos(curAng)
                    outPts(i).Y = curR * Math.Sin(curAng)
                Case 2, 3
                    outPts(i).X = curR * Math.Cos(curAng)
                    outPts(i).Z = curR * Math.Sin(curAng)
                Case 4, 5
                    outPts(i).Y = curR * Math.Cos(curAng)
                    outPts(i).Z = curR * Math.Sin(curAng)
            End Select

        Next

        Return outPts
    End Function

    Public Shared Function FindAreasConnectedToPath(ByRef inArea As cGMEntities,
                                                    ByRef InPath() As sPoint3D, ByRef inTol As Double) As udtPointAreaList()


        Dim Numar As Integer
        Dim j, i, k As Integer
        Dim tmpln As cGMLine
        Dim tmppag() As udtPointAreaList
        Dim tmpar As cGMPolygon
        Dim tmpent As iGeomEntity3D

        Numar = inArea.Count
        k = UBound(InPath)
        ReDim tmppag(k)

        'start from the first area to the end 
        For i = 1 To Numar
            tmpent = inArea(i)
            tmpar = CType(tmpent, cGMPolygon)
            j = UBound(tmpar.Points)
            'for every point of that area
            For Ind = 1 To j
                'for every point along the path
                For IndPath = 1 To k
                    'draw the line between the point and each point along the path
                    tmpln = New cGMLine(InPath(IndPath), tmpar.Points(Ind), "")
                    'if the distance from current point to the path point is
                    'less than the tolerance then these points make a connection
                    If tmpln.GetLength <= inTol Then
                        With tmppag(IndPath)
                            'so if there is a connection then add the area and its point to the list of this path point
                            .AreaCount += 1
                            j = .AreaCount
                            ReDim Preserve .AreaID(j)
                            ReDim Preserve .AreaPtID(j)
                            .AreaID(j) = i
                            .AreaPtID(j) = Ind
                        End With
                    End If


                Next
            Next

        Next
        Return tmppag
    End Function

    Public Shared Function PathFromCylinderCut(ByRef inR As Double,
                                               ByRef inAngle As Double,
                                               ByRef inT1 As Double,
                                               ByRef inT2 As Double,
                                               ByRef inDiv() As Double) As sPoint3D()

        Dim i As Integer
        Dim r, angT, angB, y, range As Double
        Dim cutmidpt() As sPoint3D

        range = inT2 - inT1
        ReDim cutmidpt(UBound(inDiv))
        For i = 1 To UBound(inDiv)
            angT = inT1 + range * inDiv(i)
            r = inR * (1.0# - Math.Cos(angT / (conPI180)))
            angB = inAngle / (conPI180)
            y = r * Math.Tan(angB)
            cutmidpt(i).X = y
            cutmidpt(i).Y = angT
        Next
        Return cutmidpt

    End Function

    Private Shared Function FindPointIndexForValueInArray(ByRef inVal As Double, ByRef InArray() As Double) As Integer

        Dim i, k As Integer
        Dim tmpInd As Integer
        Dim tol As Double
        k = UBound(InArray)
        tol = CType(Single.MaxValue, Double)
        For i = k To 1 Step -1
            If Math.Abs(InArray(i) - inVal) <= tol Then
                tol = Math.Abs(InArray(i) - inVal)
                tmpInd = i
            End If
        Next
        Return tmpInd

    End Function
    Public Shared Function GenerateRegularInterval(ByRef inT1 As Double, ByRef inT2 As Double,
                                                   ByRef inNdiv As Integer) As Double()

        Dim i As Integer
        Dim deltT, tmpDat() As Double

        ReDim tmpDat(inNdiv + 1)

        deltT = (inT2 - inT1) / inNdiv
        For i = 1 To inNdiv + 1
            tmpDat(i) = inT1 + (i - 1) * deltT
        Next
        Return CType(tmpDat.Clone, Double())

    End Function
    Public Shared Sub AssignThicknessToAreas(ByRef tmpAr As cGMEntities,
                                             ByVal inTh As Double)

        Dim countAr, j As Integer


        countAr = tmpAr.Count
        For j = 1 To countAr

            CType(tmpAr(j), cGMPolygon).Thickness = inTh
        Next j

    End Sub

    Public Shared Sub UpdateMeshNormals(ByRef tmpAr As cGMEntities)

    End Sub
    Private Shared Sub ZipAreaPointsToPath(ByRef inArea As cGMEntities,
                                           ByRef InPath() As sPoint3D,
                                           ByRef inTol As Double)

        Dim i, countar, countpath, j, k As Integer
        Dim tmpar As cGMPolygon
        Dim tmpDis As Double

        countar = inArea.Count
        countpath = UBound(InPath)

        For i = 1 To countar

            tmpar = CType(inArea(i), cGMPolygon)

            For j = 1 To UBound(tmpar.Points)

                For k = 1 To countpath
                    tmpDis = InPath(k).DistanceFromPoint(tmpar.Points(j))
                    If tmpDis <= inTol Then
                        tmpar.Points(j) = InPath(k)
                    End If
                Next

            Next
            tmpar = Nothing
        Next


    End Sub

    Public Shared Function GetAngularMeshNumber(ByVal inDia As Double,
                                                ByVal inUserNumber As Integer) As Integer

        If inUserNumber < 5 Then
            Return 5
        ElseIf inUserNumber > 64 Then
            Return 64
        Else
            Return inUserNumber
        End If


    End Function

    Public Shared Function GetLinearMeshNumber(ByVal inLength As Double,
                                               ByVal inMeshLength As Double,
                                               Optional ByVal inMin As Integer = 1, Optional ByVal inMax As Integer = 100000) As Integer


        Dim inOrAuto As Integer = 0
        Dim outLenNum As Integer = 1

        If inOrAuto <> 0 Then
            If inMeshLength > 100 Then inMeshLength = 100
            outLenNum = CType(100 / inMeshLength, Integer)
        Else
            outLenNum = CType(inLength / inMeshLength, Integer)
        End If
        If outLenNum < inMin Then outLenNum = inMin
        If outLenNum > inMax Then outLenNum = inMax
        Return outLenNum


    End Function
    Public Shared Function CalculateDivTForMeshSize(ByRef inR As Double,
                                                    ByRef inT1 As Double,
                                                    ByRef inT2 As Double,
                                                    ByRef inMeshSize As Double,
                                                    ByRef inMinDiv As Integer, Optional ByRef MultipleOf As Integer = 1) As Integer

        Return CalculateDivLForMeshSize(inR * Math.Abs(inT2 - inT1) / (conPI180),
                                 inMeshSize,
                                 inMinDiv, MultipleOf)

    End Function

    Public Shared Function ArcCos2(ByRef X1 As Double) As Double

        If X1 * X1 = 1 Then
            ArcCos2 = 0
        Else
            If (X1 * X1 > 1) Or (X1 * X1 < -1) Then
                ArcCos2 = -1
            Else
                ArcCos2 = Math.Atan(-X1 / Math.Sqrt(-X1 * X1 + 1)) + 2 * Math.Atan(1)
            End If
        End If


    End Function


End Class
