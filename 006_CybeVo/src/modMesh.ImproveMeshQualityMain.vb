' Improves a polygonal mesh in place and provides helpers for line sets. The mesh pass splits
' quads with an over-large corner, collapses or flips sliver and obtuse triangles, and
' re-triangulates a triangle with a neighbouring quad. It then merges suitable triangle pairs into
' quads. The line helpers split lines where they cross, then re-split each line at every point
' lying on it, appending pieces and compacting the array. They also derive an outer boundary from
' areas by cancelling edges that occur twice. Arrays are 1-based, with counts passed ByRef and
' growth through ReDim Preserve. The shared MeshingDisplayFormShowing flag gates the display
' helpers.
Imports CybeVo.modQB
Imports CybeVo.modDataStructures

Imports CybeVo.modStrRalladorUtil

Partial Module modMesh

    ''' <summary>
    ''' Edits Mesh and totalMesh in place and always returns True. Pts1 is indexed by point number
    ''' n, and the second pass reads coordinates and tags from it.
    ''' </summary>
    Private Function ImproveMeshQualityMain(ByRef totalMesh As Integer, ByRef Mesh() As udtSpArea, ByVal totPts As Integer, ByVal Pts1() As udtSpPoint) As Boolean
        ' Threshold in degrees for corners of untagged quads and for obtuse triangle corners.
        ' Quads tagged as adjacent to a column or wall use 160 instead.
        Dim TotalAngleAllowed As Integer = 140

        Dim m As Integer
        ' Every alive area is oriented first, because the later neighbour lookups expect a shared
        ' edge to run in opposite directions in the two areas.
        For m = 1 To totalMesh
            If Mesh(m).alive Then
                Mesh(m).MakeCounterClockWise()
            End If
        Next m

        ' The flag is cleared before and after each display call in this function.
        ' DisplayLinesAreasForTesting returns False at once while the flag is False.
        MeshingDisplayFormShowing = False

        Dim DisplayAreas As New udtSpArea
        DisplayAreas.Initialize()
        DisplayMeshForMergedAreas5OrModeNodes(0, Mesh, DisplayAreas)
        MeshingDisplayFormShowing = False

        Dim j As Integer

        ' VB evaluates the For bound once, so areas appended during this pass are not visited in
        ' it.
        For m = 1 To totalMesh
            If Mesh(m).alive Then
                Dim ss As String = Mesh(m).MatTag
                If Mesh(m).TotalPoints = 4 Then
                    Dim ang() As Double = Mesh(m).InnerAngles(True)
                    For j = 1 To 4
                        Dim InLargeAngle As Boolean = False
                        ' Example: a 150° corner splits an untagged quad (over 140) but not one
                        ' tagged ADJACENT TO WALL (not over 160).
                        If Mesh(m).Tag = "ADJACENT TO COLUMN" Then
                            InLargeAngle = ang(j) > 160.0#
                        ElseIf Mesh(m).Tag = "ADJACENT TO WALL" Then
                            InLargeAngle = ang(j) > 160.0#
                        Else
                            InLargeAngle = ang(j) > TotalAngleAllowed
                        End If
                        If InLargeAngle Then
                            ' This snapshot is taken before the split overwrites Mesh(m), and it
                            ' is used only for the display call. It lists the corners in the order
                            ' 1, 2, 4, 3.
                            Dim Pts(4) As udtSpPoint
                            Pts(1) = Mesh(m).Points(1).Clone
                            Pts(2) = Mesh(m).Points(2).Clone
                            Pts(3) = Mesh(m).Points(4).Clone
                            Pts(4) = Mesh(m).Points(3).Clone
                            Dim Area1 As udtSpArea
                            Dim Area2 As udtSpArea
                            ' Area1 replaces the quad and Area2 is appended. Exit For stops after
                            ' the first split because ang describes the old shape.
                            Dim BrokeUp As Boolean = BearkAreaIntoTwo(Mesh(m), j, Area1, Area2)
                            If BrokeUp Then
                                Area1.MatTag = ss
                                Area2.MatTag = ss
                                Mesh(m) = Area1.Clone
                                totalMesh += 1
                                ReDim Preserve Mesh(totalMesh)
                                Mesh(totalMesh) = Area2.Clone
                                MeshingDisplayFormShowing = False
                                DisplayMeshForMergedAreas(Pts, m, totalMesh, Mesh)
                                MeshingDisplayFormShowing = False
                                Exit For
                            End If
                        End If
                    Next j
                ElseIf Mesh(m).TotalPoints = 3 Then
                    Dim ang() As Double = Mesh(m).InnerAngles(True)
                    Dim IJ As Integer
                    For j = 1 To 3
                        ' IJ and ij1 are the two vertices after j, taken cyclically; for example j
                        ' = 3 gives IJ = 1 and ij1 = 2.
                        IJ = j + 1
                        If IJ > 3 Then IJ = 1
                        Dim ij1 As Integer = IJ + 1
                        If ij1 > 3 Then ij1 = 1
                        ' By the law of sines, an angle under 3° at j makes the opposite edge
                        ' IJ–ij1 very short, so its two ends are merged. At least one of those
                        ' ends must be FREE to be movable.
                        If ang(j) < 3.0# AndAlso ang(IJ) > 15.0# AndAlso ang(ij1) > 15.0# Then
                            If Mesh(m).Points(IJ).Tag = "FREE" OrElse Mesh(m).Points(ij1).Tag = "FREE" Then
                                MergeN1AndN2(Mesh(m).Points(IJ), Mesh(m).Points(ij1), totalMesh, Mesh)
                                Dim Pts(4) As udtSpPoint
                                Pts(1) = Mesh(m).Points(1).Clone
                                Pts(2) = Mesh(m).Points(2).Clone
                                Pts(3) = Mesh(m).Points(3).Clone
                                ' Pts(4) repeats the first corner to close the outline passed to
                                ' the display.
                                Pts(4) = Mesh(m).Points(1).Clone
                                Pts(0) = New udtSpPoint
                                MeshingDisplayFormShowing = False
                                DisplayMeshForMergedAreas(Pts, m, totalMesh, Mesh)
                                MeshingDisplayFormShowing = False
                                Exit For
                            End If

                        End If

                        ' Obtuse corner. The code fixes the triangle by working with the area
                        ' across the edge opposite j.
                        If ang(j) > TotalAngleAllowed Then
                            Dim adjMeshes() As Integer = FindAdjacentAreas(m, totalMesh, Mesh)
                            'add points
                            Dim othermesh As Integer = 0

                            Dim Pts(4) As udtSpPoint
                            Dim i1 As Double
                            Dim i2 As Double
                            ' Rotates the triangle so Pts(1) is the obtuse vertex and
                            ' Pts(2)→Pts(3) is the opposite edge. othermesh is that edge's start
                            ' index: j = 1 gives edge 2–3, so othermesh = 2.
                            Select Case j
                                Case 1
                                    othermesh = 2
                                    Pts(1) = Mesh(m).Points(1).Clone
                                    Pts(2) = Mesh(m).Points(2).Clone
                                    Pts(3) = Mesh(m).Points(3).Clone
                                    i1 = ang(2)
                                    i2 = ang(3)
                                Case 2
                                    othermesh = 3
                                    Pts(1) = Mesh(m).Points(2).Clone
                                    Pts(2) = Mesh(m).Points(3).Clone
                                    Pts(3) = Mesh(m).Points(1).Clone
                                    i1 = ang(3)
                                    i2 = ang(1)
                                Case 3
                                    othermesh = 1
                                    Pts(1) = Mesh(m).Points(3).Clone
                                    Pts(2) = Mesh(m).Points(1).Clone
                                    Pts(3) = Mesh(m).Points(2).Clone
                                    i1 = ang(1)
                                    i2 = ang(2)
                            End Select
                            ' At least one end of the opposite edge must be FREE, otherwise this
                            ' corner is left alone.
                            If (Pts(2).Tag <> "FREE" AndAlso Pts(3).Tag <> "FREE") OrElse othermesh <= 0 Then
                                Continue For
                            End If

                            ' The code treats this entry of adjMeshes as the area sharing the edge
                            ' Pts(2)–Pts(3).
                            Dim area As udtSpArea = Mesh(adjMeshes(othermesh))
                            Dim a1 As Double
                            Dim a2 As Double
                            Dim ang11() As Double = area.InnerAngles(True)
                            ' Triangle neighbour: its vertex that is on neither end of the shared
                            ' edge becomes Pts(4). a1 and a2 are its angles at the two shared
                            ' vertices.
                            If (area.TotalPoints = 3) Then
                                If area.Points(1).n <> Pts(2).n AndAlso area.Points(1).n <> Pts(3).n Then
                                    Pts(4) = area.Points(1).Clone
                                    a1 = ang11(2)
                                    a2 = ang11(3)
                                ElseIf area.Points(2).n <> Pts(2).n AndAlso area.Points(2).n <> Pts(3).n Then
                                    Pts(4) = area.Points(2).Clone
                                    a1 = ang11(3)
                                    a2 = ang11(1)
                                ElseIf area.Points(3).n <> Pts(2).n AndAlso area.Points(3).n <> Pts(3).n Then
                                    Pts(4) = area.Points(3).Clone
                                    a1 = ang11(1)
                                    a2 = ang11(2)
                                End If
                                ' Swaps the diagonal Pts(2)–Pts(3) for Pts(1)–Pts(4). An obtuse
                                ' angle over 140 leaves under 40° for each other corner of this
                                ' triangle. With a1 and a2 under 90, each quad corner at a shared
                                ' vertex stays under 130°, so the new diagonal lies inside. The n
                                ' > 0 test rejects the case where no apex was found.
                                If Pts(4).n > 0 AndAlso a1 < 90.0 AndAlso a2 < 90.0 Then
                                    ' Both triangles keep their slots. Mesh(m) becomes Pts1, Pts2,
                                    ' Pts4 and the neighbour becomes Pts4, Pts3, Pts1.
                                    With Mesh(m)
                                        .Points(1) = Pts(1).Clone
                                        .Points(2) = Pts(2).Clone
                                        .Points(3) = Pts(4).Clone
                                    End With

                                    With Mesh(adjMeshes(othermesh))
                                        .Points(1) = Pts(4).Clone
                                        .Points(2) = Pts(3).Clone
                                        .Points(3) = Pts(1).Clone
                                    End With
                                    MeshingDisplayFormShowing = False
                                    DisplayMeshForMergedAreas(Pts, m, adjMeshes(othermesh), Mesh)
                                    MeshingDisplayFormShowing = False
                                    Exit For
                                End If
                            End If

                            ' Quad neighbour: the triangle and quad together form the pentagon
                            ' ptsq(1..5), which is then cut into three triangles.
                            If area.TotalPoints = 4 Then
                                Dim ptsq(5) As udtSpPoint
                                ptsq(1) = Pts(1).Clone
                                ptsq(2) = Pts(2).Clone
                                ptsq(5) = Pts(3).Clone
                                ' A zero n in slots 3 and 4 marks that the quad's far vertices
                                ' have not been found yet.
                                ptsq(3).n = 0
                                ptsq(4).n = 0
                                ' Looks for the quad edge Pts(3)→Pts(2), which is the reverse of
                                ' the triangle's edge since both are counter-clockwise. The two
                                ' vertices before it are the quad's far side. Example: quad a, b,
                                ' c, d with c = Pts(3) and d = Pts(2) gives i = 3, i2Index = 2 (b)
                                ' and i1Index = 1 (a).
                                For i = 1 To area.TotalPoints
                                    Dim ii1 As Integer = i + 1
                                    If ii1 > area.TotalPoints Then ii1 = 1
                                    If area.Points(i).n = ptsq(5).n AndAlso area.Points(ii1).n = ptsq(2).n Then
                                        Dim i2Index As Integer = i - 1
                                        If i2Index = 0 Then i2Index = area.TotalPoints
                                        Dim i1Index As Integer = i2Index - 1
                                        If i1Index = 0 Then i1Index = area.TotalPoints

                                        ptsq(3) = area.Points(i1Index).Clone
                                        ptsq(4) = area.Points(i2Index).Clone
                                        Exit For
                                    End If
                                Next i
                                ' If the shared edge is not found in that direction, this corner
                                ' is skipped.
                                If ptsq(3).n <= 0 OrElse ptsq(4).n <= 0 Then
                                    Continue For
                                End If
                                ' This five-point area is built only to be shown by the display
                                ' call.
                                Dim DisplayAreas1 As udtSpArea
                                DisplayAreas1.Initialize()
                                DisplayAreas1.TotalPoints = 5
                                ReDim DisplayAreas1.Points(5)
                                For i = 1 To 5
                                    DisplayAreas1.Points(i) = ptsq(i).Clone
                                Next i
                                ' One new slot holds the third triangle of the fan.
                                totalMesh += 1
                                ReDim Preserve Mesh(totalMesh)
                                ' Fan from ptsq(1): triangles (1, 2, 3), (1, 3, 4) and (1, 4, 5)
                                ' cover the pentagon. The neighbour keeps its Tag and factor, and
                                ' the appended triangle copies those of Mesh(m).
                                With Mesh(m)
                                    .alive = True
                                    .TotalPoints = 3
                                    ReDim .Points(3)
                                    .Points(1) = ptsq(1).Clone
                                    .Points(2) = ptsq(2).Clone
                                    .Points(3) = ptsq(3).Clone
                                    .MatTag = ss
                                End With
                                With Mesh(adjMeshes(othermesh))
                                    .alive = True
                                    .TotalPoints = 3
                                    ReDim .Points(3)
                                    .Points(1) = ptsq(1).Clone
                                    .Points(2) = ptsq(3).Clone
                                    .Points(3) = ptsq(4).Clone
                                    .MatTag = ss
                                End With
                                With Mesh(totalMesh)
                                    .alive = True
                                    .TotalPoints = 3
                                    ReDim .Points(3)
                                    .Points(1) = ptsq(1).Clone
                                    .Points(2) = ptsq(4).Clone
                                    .Points(3) = ptsq(5).Clone
                                    .MatTag = ss
                                    .Tag = Mesh(m).Tag
                                    .factor = Mesh(m).factor
                                End With
                                MeshingDisplayFormShowing = False
                                DisplayMeshForMergedAreas5OrModeNodes(m, Mesh, DisplayAreas1)
                                MeshingDisplayFormShowing = False
                                Exit For
                            End If

                        ElseIf Mesh(m).Points(j).Tag = "FREE" Then
                            Dim adjMeshes() As Integer = FindAdjacentAreasJointBased(Mesh(m).Tag, Mesh(m).factor, Mesh(m).Points(j).n, totalMesh, Mesh)
                            If HandleOneFixNodeCase(m, j, totalMesh, Mesh, adjMeshes, totPts, Pts1) Then
                                Exit For
                            End If

                        End If
                    Next j
                End If
            End If
        Next m
        ' Second pass: each alive triangle may be merged with the triangle across one chosen edge
        ' into a quad.
        For m = 1 To totalMesh
            If Mesh(m).alive AndAlso Mesh(m).TotalPoints = 3 Then
                Dim ss As String = Mesh(m).MatTag
                Dim e As Integer = 0
                ' EdgeLengths sets e to an edge index. ei1→ei2 is that edge and ei3 is the vertex
                ' opposite it.
                Mesh(m).EdgeLengths(e)
                Dim ei1 As Integer = e
                Dim ei2 As Integer = ei1 + 1
                If ei2 > 3 Then ei2 = 1
                Dim ei3 As Integer = ei2 + 1
                If ei3 > 3 Then ei3 = 1
                ' FindEdge gives the area on the other side of ei1–ei2. The test below requires a
                ' positive result.
                Dim FoundEdge As Integer = FindEdge(Mesh(m).Points(ei1).n, Mesh(m).Points(ei2).n, m, totalMesh, Mesh)
                ' The merge needs both edge nodes untagged in Pts1, a triangular neighbour, and
                ' the same Tag and factor on both areas.
                If Pts1(Mesh(m).Points(ei1).n).Tag = "" AndAlso Pts1(Mesh(m).Points(ei2).n).Tag = "" AndAlso
                        Mesh(FoundEdge).TotalPoints = 3 AndAlso FoundEdge > 0 AndAlso Mesh(m).Tag = Mesh(FoundEdge).Tag _
                        AndAlso Mesh(m).factor = Mesh(FoundEdge).factor Then
                    Dim pt1 As Integer = Mesh(m).Points(ei3).n
                    Dim pt2 As Integer = Mesh(m).Points(ei1).n
                    ' The neighbour's third node is its node sum minus the two shared nodes; for
                    ' example nodes 7, 12 and 20 sharing 7 and 12 give 39 − 19 = 20.
                    Dim pt3 As Integer = Mesh(FoundEdge).Points(1).n + Mesh(FoundEdge).Points(2).n + Mesh(FoundEdge).Points(3).n - Mesh(m).Points(ei1).n - Mesh(m).Points(ei2).n
                    Dim pt4 As Integer = Mesh(m).Points(ei2).n
                    ' Corners ei3, ei1, pt3, ei2 trace both triangles' outline without the shared
                    ' edge. The coordinates are taken fresh from Pts1.
                    Dim MyMesh1 As udtSpArea
                    With MyMesh1
                        .Tag = Mesh(m).Tag
                        .factor = Mesh(m).factor
                        .alive = True
                        .TotalPoints = 4
                        ReDim .Points(4)
                        .Points(1) = Pts1(pt1).Clone
                        .Points(2) = Pts1(pt2).Clone
                        .Points(3) = Pts1(pt3).Clone
                        .Points(4) = Pts1(pt4).Clone
                    End With
                    ' Only when QuadIsAdequate accepts the quad does it replace Mesh(m). The
                    ' neighbour is then marked dead, so later iterations skip it.
                    If QuadIsAdequate(MyMesh1) Then
                        Mesh(m) = MyMesh1.Clone
                        Mesh(m).MatTag = ss
                        Mesh(FoundEdge).alive = False
                    End If
                End If
            End If 'Alive
        Next m
        Return True
    End Function


    ''' <summary>
    ''' Does nothing and returns False unless MeshingDisplayFormShowing is True. Otherwise it shows
    ''' clones of the inputs, so the callers' point numbers are left unchanged.
    ''' </summary>
    Friend Function DisplayLinesAreasForTesting(InLines() As udtSpLine, InAreas() As udtSpArea) As Boolean
        If MeshingDisplayFormShowing = False Then Return False
        Dim ubOutline As Integer = UBound(InLines)
        Dim ubMyAreas As Integer = UBound(InAreas)
        Dim Lines1(ubOutline) As udtSpLine
        Dim areas1() As udtSpArea
        Dim points() As udtSpPoint
        Dim i As Integer

        Dim MyArea As New udtSpArea
        For i = 1 To ubOutline
            Lines1(i) = InLines(i).Clone
        Next i
        ReDim areas1(ubMyAreas)
        For i = 1 To ubMyAreas
            areas1(i) = InAreas(i).Clone
        Next
        ' numpoints counts the entries that AddPointForNumbering adds to points, and points is
        ' trimmed to that count before display.
        Dim numpoints As Integer = 0
        ReDim points(0)
        For i = 1 To ubOutline
            ' Line endpoints are numbered first, then area corners, all from their X and Y into
            ' the same list.
            Lines1(i).pt1.n = MyArea.AddPointForNumbering(Lines1(i).pt1.X, Lines1(i).pt1.Y, numpoints, points)
            Lines1(i).Pt2.n = MyArea.AddPointForNumbering(Lines1(i).Pt2.X, Lines1(i).Pt2.Y, numpoints, points)
        Next i

        For k = 1 To ubMyAreas
            For i = 1 To areas1(k).TotalPoints
                areas1(k).Points(i).n = MyArea.AddPointForNumbering(areas1(k).Points(i).X, areas1(k).Points(i).Y, numpoints, points)
            Next i
        Next k
        ReDim Preserve points(numpoints)

        DisplayLinesAreas(areas1, Lines1, points, "Column Mesh Outer lines", False)

        Return True
    End Function
    ''' <summary>
    ''' Finds crossings between alive lines, appends each crossing point to Points, records it, and
    ''' then calls DivideLinesPointBased to split every line.
    ''' </summary>
    Friend Sub DivideLinesIntersectionBased(ByRef NumberLines As Integer, ByRef InLines() As udtSpLine, ByRef NumberPoints As Integer, ByRef Points() As udtSpPoint)

        Dim i1 As Integer
        Dim i2 As Integer
        Dim i As Integer
        Dim x1 As Double
        Dim Y1 As Double
        Dim z1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim z2 As Double
        Dim j1 As Integer
        Dim j2 As Integer
        Dim j As Integer
        Dim InLinesPoints As Integer
        Dim InLinesPoints1 As Integer
        Dim PointReturn As Integer
        Dim TotalIntersections As Integer = 0
        InLinesPoints1 = NumberLines

        ' The record arrays start with one slot per line and grow by NumberLines whenever the
        ' intersection count passes their size.
        Dim Lines1(InLinesPoints1) As Integer
        Dim RDRecord1(InLinesPoints1) As Integer
        Dim RDRecord2(InLinesPoints1) As Integer
        Dim RecordRD1(InLinesPoints1) As Double
        Dim RecordRD2(InLinesPoints1) As Double
        ReDim Lines1(InLinesPoints1)
        ReDim RDRecord1(InLinesPoints1)
        ReDim RDRecord2(InLinesPoints1)
        ReDim RecordRD1(InLinesPoints1)
        ReDim RecordRD2(InLinesPoints1)

        Dim InLinesRecord(NumberPoints) As Double
        Dim InLinesRecordPointer(NumberPoints) As Integer

        InLinesPoints = NumberLines
        ' The inner loop starts at i1 + 1, so each pair is tested once, and dead lines are skipped
        ' on either side.
        For i1 = 1 To InLinesPoints
            If InLines(i1).alive = False Then GoTo NextI1
            i = InLines(i1).pt1.n
            x1 = Points(i).X
            Y1 = Points(i).Y
            z1 = Points(i).Z
            j = InLines(i1).Pt2.n
            x2 = Points(j).X
            y2 = Points(j).Y
            z2 = Points(j).Z
            For i2 = i1 + 1 To InLinesPoints
                If InLines(i2).alive = False Then GoTo NextI2
                j1 = InLines(i2).pt1.n
                j2 = InLines(i2).Pt2.n
                ' Lines that share an end node are not tested, since their meeting point is
                ' already a node.
                If i = j1 Or j = j2 Or i = j2 Or j = j1 Then GoTo NextI2
                'These are on the outline
                Dim x3 As Double
                Dim y3 As Double
                Dim x4 As Double
                Dim y4 As Double
                Dim x7 As Double
                Dim Y7 As Double
                x3 = Points(j1).X
                y3 = Points(j1).Y
                x4 = Points(j2).X
                y4 = Points(j2).Y
                'Check intersection Point
                Dim rd1 As Double
                Dim rd2 As Double
                ' rd1 is the crossing's parameter along line i1. Example: rd1 = 0.5 on (0,0)–(4,2)
                ' gives (2,1).
                If FindIntersectionPoint(x1, Y1, x2, y2, x3, y3, x4, y4, rd1, rd2, False) Then
                    x7 = x1 + rd1 * (x2 - x1)
                    Y7 = Y1 + rd1 * (y2 - Y1)
                    'now add to work these can go into OutPutarray
                    AddPointInPointArray(x7, Y7, NumberPoints, Points)
                    TotalIntersections += 1
                    If TotalIntersections > InLinesPoints1 Then
                        InLinesPoints1 += NumberLines
                        ReDim Preserve Lines1(InLinesPoints1)
                        ReDim Preserve RDRecord1(InLinesPoints1)
                        ReDim Preserve RDRecord2(InLinesPoints1)
                        ReDim Preserve RecordRD1(InLinesPoints1)
                        ReDim Preserve RecordRD2(InLinesPoints1)
                    End If
                    Lines1(TotalIntersections) = PointReturn
                    ' Each record keeps the two line indices and the crossing's parameter on each
                    ' line.
                    RDRecord1(TotalIntersections) = i1
                    RDRecord2(TotalIntersections) = i2
                    RecordRD1(TotalIntersections) = rd1
                    RecordRD2(TotalIntersections) = rd2
                End If
NextI2:
            Next i2
NextI1:
        Next i1

        DivideLinesPointBased(NumberLines, InLines, NumberPoints, Points, TotalIntersections, Lines1, RDRecord1, RDRecord2, RecordRD1, RecordRD2)
    End Sub
    ''' <summary>
    ''' Splits every alive line at the points of Points lying on it and at recorded intersections.
    ''' The pieces are appended and the original is killed, then NumberLines and InLines are
    ''' compacted.
    ''' </summary>
    Friend Sub DivideLinesPointBased(ByRef NumberLines As Integer, ByRef InLines() As udtSpLine, ByRef NumberPoints As Integer, ByRef Points() As udtSpPoint,
            ByVal TotalIntersections As Integer, ByVal IntersectionPoint() As Integer, _
            ByVal IntersectionLineI() As Integer, ByVal IntersectionLineJ() As Integer, ByVal IntersectionLineIRD() As Double, ByVal IntersectionLineJRD() As Double,
            Optional ByVal SameLineCheck As Boolean = True)
        'The IntersectionPoint contains the number of the Points record that is an intersectioned point; I know it is 
        'ugly, but I do not want to make a whole new array simply because there are too many intersectioned points

        Dim i As Integer
        Dim i1 As Integer
        Dim i2 As Integer
        Dim x1 As Double
        Dim Y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim k As Integer
        Dim TotalPtsInLine As Integer
        Dim ird As Double

        Dim InLinesRecord(NumberPoints) As Double
        Dim InLinesRecordPointer(NumberPoints) As Integer

        Dim wasintersection As Boolean
        Dim whichIndex As Integer
        Dim IntersectRD As Double
        Dim j1 As Integer
        ' The bound is read once, so pieces appended during the loop are not split again.
        For i1 = 1 To NumberLines
            If InLines(i1).alive = False Then GoTo NextI1
            x1 = InLines(i1).pt1.X
            Y1 = InLines(i1).pt1.Y
            x2 = InLines(i1).Pt2.X
            y2 = InLines(i1).Pt2.Y
            i = InLines(i1).pt1.n
            i2 = InLines(i1).Pt2.n
            TotalPtsInLine = 0
            For k = 1 To NumberPoints
                ' ird receives the point's parameter along the line. The parameter and point
                ' number are stored side by side.
                If PointOnLineOld(Points(k).X, Points(k).Y, 0.0#, x1, Y1, 0.0#, x2, y2, 0.0#, ird) Then
                    TotalPtsInLine += 1
                    InLinesRecord(TotalPtsInLine) = ird
                    InLinesRecordPointer(TotalPtsInLine) = k
                End If
            Next k

            ' Adds recorded intersections for this line unless the point scan already found the
            ' same point number. With TotalIntersections = 0 this loop does not run, so the arrays
            ' may be Nothing.
            For j = 1 To TotalIntersections
                whichIndex = 0
                IntersectRD = 0
                If IntersectionLineI(j) = i1 Then
                    whichIndex = IntersectionPoint(j)
                    IntersectRD = IntersectionLineIRD(j)
                ElseIf IntersectionLineJ(j) = i1 Then
                    whichIndex = IntersectionPoint(j)
                    IntersectRD = IntersectionLineJRD(j)
                End If
                If whichIndex > 0 Then
                    'if intersection then add
                    wasintersection = False
                    For j1 = 1 To TotalPtsInLine
                        If whichIndex = InLinesRecordPointer(j1) Then
                            wasintersection = True
                            Exit For
                        End If
                    Next j1
                    If wasintersection = False Then
                        TotalPtsInLine += 1
                        InLinesRecord(TotalPtsInLine) = IntersectRD
                        InLinesRecordPointer(TotalPtsInLine) = whichIndex
                    End If
                End If
            Next j
            FillEdge(InLinesRecord, InLinesRecordPointer, TotalPtsInLine, i, i2)

            ' A line is replaced only when more than one point lies on it. Consecutive recorded
            ' points k and k + 1 become one new line, so the record must be in order along the
            ' line.
            If TotalPtsInLine > 1 Then
                For k = 1 To TotalPtsInLine
                    AddLinetoLineArrays(NumberLines, InLines, Points, InLinesRecordPointer(k),
                                  InLinesRecordPointer(k + 1), SameLineCheck)
                Next k
                InLines(i1).alive = False
            End If
NextI1:
        Next i1
        Dim newNumberLines As Integer = 0
        For i = 1 To NumberLines
            If InLines(i).alive Then
                newNumberLines += 1
                If i <> newNumberLines Then
                    InLines(newNumberLines) = InLines(i).Clone
                End If
            End If

        Next i
        NumberLines = newNumberLines
        ReDim Preserve InLines(NumberLines)
    End Sub
    ''' <summary>
    ''' Appends a line between point numbers n1 and n2, with coordinates copied from Points.
    ''' </summary>
    Private Sub AddLinetoLineArrays(ByRef NumberLines As Integer, ByRef InLines() As udtSpLine,
                                            Points() As udtSpPoint, ByRef n1 As Integer, ByRef n2 As Integer, Optional ByVal SameLineCheck As Boolean = True)
        If SameLineCheck Then
            Dim i As Integer
            For i = 1 To NumberLines
                ' And binds tighter than OrElse, so this matches a line joining n1 and n2 in
                ' either direction. The alive flag is not checked here.
                If InLines(i).pt1.n = n1 And InLines(i).Pt2.n = n2 OrElse
                    InLines(i).pt1.n = n2 And InLines(i).Pt2.n = n1 Then
                    Exit Sub
                End If
            Next i
        End If
        ' Grows in steps with 100 spare slots; for example NumberLines = 10 with UBound 10 grows
        ' the array to 111.
        If NumberLines + 1 > UBound(InLines) Then
            ReDim Preserve InLines(NumberLines + 1 + 100)
        End If
        NumberLines += 1
        With InLines(NumberLines)
            .Initialize()
            .alive = True
            ' The clone carries coordinates, and n is then set to the index that was used.
            .pt1 = Points(n1).Clone
            .pt1.n = n1
            .Pt2 = Points(n2).Clone
            .Pt2.n = n2
        End With
    End Sub
    ''' <summary>
    ''' Returns, as a compacted 1-based line array, the edges of the areas that are not shared with
    ''' another edge.
    ''' </summary>
    Private Function FindOuterBoundaryFromAreas(ByVal TotAreas As Integer, ByVal Areas() As udtSpArea, ByVal totalPoints As Integer, ByVal pts() As udtSpPoint, Optional ByVal DivideLines As Boolean = False) As udtSpLine()

        ' kk first counts every polygon edge, one per corner.
        Dim kk As Integer = 0
        For j = 1 To TotAreas
            kk += Areas(j).TotalPoints
        Next j
        Dim allLines() As udtSpLine
        Dim numL(0) As udtSpLine
        MeshingDisplayFormShowing = False

        DisplayLinesAreasForTesting(numL, Areas)
        MeshingDisplayFormShowing = False

        ReDim allLines(kk)
        kk = 0
        ' Each area's last corner is joined back to its first.
        For j = 1 To TotAreas
            For k = 1 To Areas(j).TotalPoints
                kk += 1
                allLines(kk).pt1 = Areas(j).Points(k).Clone
                If k = Areas(j).TotalPoints Then
                    allLines(kk).Pt2 = Areas(j).Points(1).Clone
                Else
                    allLines(kk).Pt2 = Areas(j).Points(k + 1).Clone
                End If
                allLines(kk).alive = True
            Next k
        Next j
        If DivideLines Then
            ' No intersection records are passed and duplicates are allowed. kk and allLines are
            ' updated ByRef to the split and compacted set.
            DivideLinesPointBased(kk, allLines, totalPoints, pts, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False)
        End If
        Dim BoundaryPoint As New udtSpArea
        BoundaryPoint.Initialize()
        Dim i1 As Integer
        Dim i2 As Integer

        For i1 = 1 To kk
            ' The tests below compare these node numbers rather than coordinates.
            allLines(i1).pt1.n = BoundaryPoint.AddPointForNumbering(allLines(i1).pt1.X, allLines(i1).pt1.Y, totalPoints, pts)
            allLines(i1).Pt2.n = BoundaryPoint.AddPointForNumbering(allLines(i1).Pt2.X, allLines(i1).Pt2.Y, totalPoints, pts)
        Next i1

        ' Drops zero-length lines and both copies of any edge that occurs twice in either
        ' direction. Two squares sharing edge 2–5 list it as 2→5 and 5→2, so it vanishes and only
        ' the outer edges remain.
        For i1 = 1 To kk
            If allLines(i1).pt1.n = allLines(i1).Pt2.n Then
                allLines(i1).alive = False
            End If
            If allLines(i1).alive Then
                For i2 = i1 + 1 To kk
                    If allLines(i2).alive Then
                        If allLines(i1).pt1.n = allLines(i2).pt1.n AndAlso
                                allLines(i1).Pt2.n = allLines(i2).Pt2.n Then
                            allLines(i1).alive = False
                            allLines(i2).alive = False
                        Else
                            If allLines(i1).pt1.n = allLines(i2).Pt2.n AndAlso
                                        allLines(i1).Pt2.n = allLines(i2).pt1.n Then
                                allLines(i1).alive = False
                                allLines(i2).alive = False
                            End If
                        End If
                    End If

                Next i2
            End If
        Next i1

        'Now remove duplicates

        Dim newlines(kk) As udtSpLine
        Dim newLineNumber As Integer = 0
        For i1 = 1 To kk
            If allLines(i1).alive Then
                newLineNumber += 1
                newlines(newLineNumber) = allLines(i1).Clone
            End If
        Next i1
        ReDim Preserve newlines(newLineNumber)
        MeshingDisplayFormShowing = False
        Dim Areas2(0) As udtSpArea
        DisplayLinesAreasForTesting(newlines, Areas2)
        MeshingDisplayFormShowing = False
        Return newlines
    End Function

    ''' <summary>
    ''' Shows each line as a two-node boundary loop over numbered nodes, with no elements.
    ''' </summary>
    Friend Sub DisplayLines(ByVal inLines() As udtSpLine, ByVal inpoints() As udtSpPoint, ByVal caption As String)
        Dim uboutline As Integer = UBound(inLines)
        Dim ubPoints As Integer = UBound(inpoints)
        Dim nel As Integer
        ' One node per entry of inpoints, from index 1, labelled by its index.
        Dim Type_Node1(ubPoints) As Type_Node
        Dim Type_Element1(0) As Type_Element
        Dim Type_BoundLoop1(uboutline) As Type_BoundLoop
        ' Every slot up to UBound is shown, whatever its alive flag. Each loop uses the line's
        ' stored node numbers, which index into the node array built above.
        Dim count As Integer = uboutline
        nel = 0
        Dim i As Integer
        For i = 1 To ubPoints
            With Type_Node1(i)
                .x = inpoints(i).X
                .y = inpoints(i).Y
                Dim name As String = " " & i
                .name = name.ToCharArray
            End With
        Next i
        For i = 1 To count
            With Type_BoundLoop1(i)
                .i_loop_nodes = 2
                ReDim .loop_nodes(2)
                .loop_nodes(1) = inLines(i).pt1.n
                .loop_nodes(2) = inLines(i).Pt2.n
            End With
        Next i
        ' nel is zero and the element array is empty, so only nodes and loops are passed.
        DisplayInformationByForm(ubPoints, nel, count, Type_Node1, Type_Element1, caption, Type_BoundLoop1, False, True, False, False, False)
    End Sub

End Module
