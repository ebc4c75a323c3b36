' Builds and smooths quadrilateral and triangular meshes over structural areas.
' FillMeshesForUdtAreas meshes each input area, or copies small ones, and appends the elements to
' a caller-owned array that grows as needed. DoLapLasModified copies area corners into a global
' point table indexed by each point's number n. It tags each point as a column, beam, wall, area
' edge or free point, builds point-to-neighbour and point-to-area tables, and passes them to
' LapLasModifiedPart. It then copies the moved coordinates back into the areas. Ref_Allowed and
' Best judge candidate node positions by the corner angles of the elements around the node, and
' RemoveDuplicateAreas retires repeated elements. Arrays are used from index 1, with slot 0 left
' empty.
Option Strict Off
Option Explicit On
Imports System.Drawing.Rectangle

Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Partial Module modMesh

    ''' <summary>
    ''' Meshes areas 1 to totaa and appends the resulting elements to ans, starting after the
    ''' current totalMeshes. CurrentSize and totalMeshes are passed by reference, so a caller can
    ''' make repeated calls with the same ans and each call continues where the last one stopped.
    ''' Every element written to ans gets material tag n, and the function returns True on every
    ''' path.
    ''' </summary>
    Private Function FillMeshesForUdtAreas(n As Integer, totaa As Integer, careas() As udtSpArea, _
                                           ByRef CurrentSize As Integer, _
                                            ByRef totalMeshes As Integer, _
                                            ByRef ans() As udtSpArea, MaxMeshsize As Double) As Boolean
        Dim loc_ans(0) As udtSpArea
        Dim loc_index As Integer = 0
        Dim loc_ans2(0) As udtSpArea
        For i As Integer = 1 To totaa

            ' An area of four or fewer points is kept as a single element. It is cloned into slot
            ' 1 so the copy loop below sees the same 1-based shape that PerformMeshing returns.
            If careas(i).TotalPoints <= 4 Then
                ReDim loc_ans(1)
                loc_ans(1) = careas(i).Clone
            Else
                loc_ans = careas(i).PerformMeshing(n, (MaxMeshsize))
            End If
            '_________________________________________________________________________________________
            ' Set ans size_____________________________________________________________________
            '_________________________________________________________________________________________
            Dim tmp As Integer = UBound(loc_ans)
            ' tmp is the number of new elements, because slot 0 of loc_ans is unused. The array
            ' grows to twice totalMeshes plus a margin: with totalMeshes 500, tmp 300 and
            ' CurrentSize 700, 800 exceeds 700, so CurrentSize becomes 500 + 500 + 10000 = 11000.
            If totalMeshes + tmp > CurrentSize Then
                CurrentSize = totalMeshes
                ' The margin is tmp itself when one area produced more than 10000 elements.
                ' Otherwise it is a fixed 10000, which keeps later areas from forcing a resize
                ' each time.
                If tmp > 10000 Then
                    CurrentSize = CurrentSize + totalMeshes + tmp
                Else
                    CurrentSize = CurrentSize + totalMeshes + 10000
                End If
                ' ReDim Preserve keeps the elements already stored from earlier areas and earlier
                ' calls.
                ReDim Preserve ans(CurrentSize)
            End If
            ' loc_ans2 collects only the elements made during this call, for the combined display
            ' after the loop. It is grown with 1000 spare slots so that small areas rarely trigger
            ' a resize.
            If loc_index + tmp > UBound(loc_ans2) Then
                ReDim Preserve loc_ans2(loc_index + tmp + 1000)
            End If
            For j As Integer = 1 To tmp
                ans(totalMeshes + j) = loc_ans(j).Clone
                ' Only the copy in ans receives the material tag; the copy in loc_ans2 keeps
                ' whatever tag the meshing produced.
                ans(totalMeshes + j).MatTag = CStr(n)
                loc_index = loc_index + 1
                loc_ans2(loc_index) = loc_ans(j).Clone
            Next j
            ' totalMeshes moves forward only after the copy, so the indices totalMeshes + j above
            ' point just past the previous area's elements.
            totalMeshes = totalMeshes + tmp

            ' The shared MeshingDisplayFormShowing flag is cleared before and after the call, so
            ' this display runs with the form flag off and leaves it off for later code.
            MeshingDisplayFormShowing = False
            DisplayAreasForTesting(n, careas(i), loc_ans, False, False, False)
            MeshingDisplayFormShowing = False

            ' When FindAreaVsMeshGeometryAreaDifference returns True for this area and its
            ' elements, non-release builds show the area again with point numbers. The flag is
            ' raised only for that call.
            If FindAreaVsMeshGeometryAreaDifference(careas(i), tmp, loc_ans) Then
                If ProgramForRelease = False Then
                    ' As we have not found the cause, and we are doing it for engineering/testing display the area separately
                    MeshingDisplayFormShowing = True
                    DisplayAreasForTestingUsePointsNumber(n, careas(i), loc_ans, True, True)
                    MeshingDisplayFormShowing = False
                End If
            End If
        Next i


        ' The array is trimmed to loc_index, the number of elements produced across all areas in
        ' this call. The whole set is then displayed against careas(1).
        ReDim Preserve loc_ans2(loc_index)
        MeshingDisplayFormShowing = False
        DisplayAreasForTesting(n, careas(1), loc_ans2, False, False, False)
        MeshingDisplayFormShowing = False
        Dim udtAreaForDup As New udtSpArea
        If MeshingDisplayFormShowing Then
            udtAreaForDup.Initialize()
            Dim loc_lines(0) As udtSpLine
            Dim points() As udtSpPoint
            points = udtAreaForDup.AddPointNumbers(loc_index, loc_ans2)
            DisplayLinesAreas(loc_ans2, loc_lines, points, "Local meshing", True)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Converts points, line segments and area outlines into the node and loop structures that
    ''' DisplayInformationByForm draws. It does nothing unless MeshingDisplayFormShowing is True.
    ''' </summary>
    Friend Sub DisplayLinesAreas(InAreas() As udtSpArea, inLines() As udtSpLine, inpoints() As udtSpPoint, caption As String, Optional Filled As Boolean = False)
        If MeshingDisplayFormShowing Then
            Dim totalAreasForDisplay As Integer = UBound(InAreas)
            Dim totalLinesForDisplay As Integer = UBound(inLines)
            Dim totalDisplayPts As Integer = UBound(inpoints)
            Dim iLinesExtra As Integer = totalLinesForDisplay
            Dim iAreasExtra As Integer = totalAreasForDisplay
            Dim nDisp_find As Integer = 0
            ' The node array has the same upper bound as inpoints, so node ik is point number ik.
            ' Loop entries can therefore store point numbers (.n) directly as node indices.
            Dim Display_nodes(totalDisplayPts) As Type_Node
            ' The element array has upper bound zero and no elements are passed; all shapes travel
            ' as loops.
            Dim Display_elements(nDisp_find) As Type_Element
            ' Loop slots hold the lines first, in 1 to L, and the areas after them, in L+1 to L+A.
            Dim Display_loops(iLinesExtra + iAreasExtra) As Type_BoundLoop
            ' Display all from Mesh Areas As Well As ImpLines
            ' This is the way  to display the point connectivity If that works
            '_____________________________________________________________________________________________
            ' First add segments into the Structure_______________________________________________________
            '_____________________________________________________________________________________________
            For ik As Integer = 1 To totalDisplayPts
                With Display_nodes(ik)
                    .x = inpoints(ik).X
                    .y = inpoints(ik).Y
                    ' The node label is a space followed by the index, so point 7 is labelled "
                    ' 7".
                    Dim sh As String = " " & CStr(ik)
                    .name = sh.ToCharArray
                    ' Only points tagged FREE, in any letter case, may move. Column, Beam, Wall,
                    ' AreaEdge and any other tag fix the point in place.
                    If UCase(inpoints(ik).Tag) = "FREE" Then
                        .must_not_be_moved = False
                    Else
                        .must_not_be_moved = True
                    End If
                End With
            Next ik
            For ik As Integer = 1 To totalLinesForDisplay
                With Display_loops(ik)
                    ' Each line becomes a two-node loop made from the point numbers of its two
                    ' ends.
                    .i_loop_nodes = 2
                    ReDim .loop_nodes(2)
                    .loop_nodes(1) = inLines(ik).pt1.n
                    .loop_nodes(2) = inLines(ik).Pt2.n
                End With
            Next ik
            For ik As Integer = 1 To totalAreasForDisplay
                ' Area loops are offset by the line count: with 3 lines, area 2 fills loop slot 5.
                With Display_loops(totalLinesForDisplay + ik)
                    .i_loop_nodes = InAreas(ik).TotalPoints
                    ReDim .loop_nodes(.i_loop_nodes)
                    For loc_a As Integer = 1 To .i_loop_nodes
                        .loop_nodes(loc_a) = InAreas(ik).Points(loc_a).n
                    Next loc_a
                End With
            Next ik
            ' The counts passed are the number of points, zero elements, and lines plus areas as
            ' loops.
            DisplayInformationByForm(totalDisplayPts, nDisp_find, totalLinesForDisplay + totalAreasForDisplay, Display_nodes, _
                    Display_elements, caption, Display_loops, Filled, True, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Copies every corner of each live area into Pts at the corner's point number n. Pts must
    ''' already be large enough for the largest n, because it is not resized here. A point shared by
    ''' several areas is copied once per area, so the last live area wins. Every point of a live
    ''' area ends up alive, which DoLapLasModified relies on when it sizes its tables.
    ''' </summary>
    Private Sub MakePointsForBoundaries(Total As Integer, Areas() As udtSpArea, Pts() As udtSpPoint)
        For i As Integer = 1 To Total
            If Areas(i).alive Then
                For ii As Integer = 1 To Areas(i).TotalPoints
                    Pts(Areas(i).Points(ii).n) = Areas(i).Points(ii).Clone
                    Pts(Areas(i).Points(ii).n).alive = True
                Next ii
            End If
        Next i
    End Sub


    ''' <summary>
    ''' Tags points by priority in separate passes. Each pass looks only at alive points that still
    ''' have an empty tag, so the first match wins in the order Column, Beam, Wall, outer AreaEdge,
    ''' inner AreaEdge. Points that are not alive, or that match nothing, keep an empty tag. Returns
    ''' True.
    ''' </summary>
    Private Function MarkPointBoundaries(ByRef InPts() As udtSpPoint, _
                                         CPn As Integer, CPx() As Double, CPy() As Double, _
                                         BLn As Integer, BPx1() As Double, BPx2() As Double, BPy1() As Double, BPy2() As Double, _
                                         WLn As Integer, WPx1() As Double, WPx2() As Double, WPy1() As Double, WPy2() As Double, _
                                         nAreasin As Integer, _
                                         APPn() As Integer, APPx() As Double, APPy() As Double) As Boolean
        Dim ik As Integer
        Dim ind As Integer
        ' Every slot up to UBound is cleared, including slots that no area filled, so tags from a
        ' previous run cannot leak through.
        ind = UBound(InPts)
        For ik = 1 To ind
            InPts(ik).Tag = ""
        Next ik
        '_____________________________________________________________________________________________
        ' First look for Point Columns________________________________________________________________
        '_____________________________________________________________________________________________
        For ik = 1 To ind
            If InPts(ik).alive Then
                If InPts(ik).Tag = "" Then
                    ' no tag 
                    For kk As Integer = 1 To CPn
                        ' A column matches only when both X and Y are within Dimensions.LengthTol,
                        ' which is a square box test. With a tolerance of 0.01, the point (5.005,
                        ' 3.0) matches the column at (5.0, 3.0).
                        If Math.Abs(InPts(ik).X - CPx(kk)) < Dimensions.LengthTol Then
                            If Math.Abs(InPts(ik).Y - CPy(kk)) < Dimensions.LengthTol Then
                                InPts(ik).Tag = "Column"
                                Exit For
                            End If
                        End If
                    Next kk
                End If
            End If
        Next ik
        For ik = 1 To ind
            If InPts(ik).alive Then
                If InPts(ik).Tag = "" Then
                    ' no tag 
                    For kk As Integer = 1 To BLn
                        ' Beams and walls are segments stored in parallel arrays. The endpoints
                        ' are passed as X1, Y1, X2, Y2 even though the parameter lists order them
                        ' X1, X2, Y1, Y2.
                        If PointOnLineLaplas(InPts(ik), BPx1(kk), BPy1(kk), BPx2(kk), BPy2(kk)) Then
                            InPts(ik).Tag = "Beam"
                            Exit For
                        End If
                    Next kk
                End If
            End If
        Next ik
        For ik = 1 To ind
            If InPts(ik).alive Then
                If InPts(ik).Tag = "" Then
                    ' no tag 
                    For kk As Integer = 1 To WLn
                        If PointOnLineLaplas(InPts(ik), WPx1(kk), WPy1(kk), WPx2(kk), WPy2(kk)) Then
                            InPts(ik).Tag = "Wall"
                            Exit For
                        End If
                    Next kk
                End If
            End If
        Next ik
        '_____________________________________________________________________________________________
        ' Look for nodes on Area edges________________________________________________________________
        For ik = 1 To ind
            If InPts(ik).alive Then
                If InPts(ik).Tag = "" Then
                    ' no tag 
                    For kk As Integer = 1 To APPn(1)
                        Dim ki As Integer = kk
                        Dim kkp As Integer = ki + 1
                        If kkp > APPn(1) Then kkp = 1
                        If PointOnLineLaplas(InPts(ik), APPx(ki), APPy(ki), APPx(kkp), APPy(kkp)) Then
                            InPts(ik).Tag = "AreaEdge"
                            Exit For
                        End If
                    Next kk
                End If
            End If
        Next ik
        For ik = 1 To ind
            If InPts(ik).alive Then
                If InPts(ik).Tag = "" Then
                    ' no tag yet
                    Dim index As Integer = APPn(1)
                    For al_h As Integer = 1 To nAreasin
                        For kk As Integer = 1 To APPn(al_h + 1)
                            Dim ki As Integer = kk
                            Dim kkp As Integer = ki + 1
                            If kkp > APPn(al_h + 1) Then kkp = 1
                            If PointOnLineLaplas(InPts(ik), APPx(ki + index), APPy(ki + index), APPx(kkp + index), APPy(kkp + index)) Then
                                InPts(ik).Tag = "AreaEdge"
                                ' Exit For leaves only this polygon's segment loop. Later polygons
                                ' are still tested, but the tag is already set.
                                Exit For
                            End If
                        Next kk
                        index = index + APPn(al_h + 1)
                    Next
                End If
            End If
        Next ik
        Return True
    End Function



    ''' <summary>
    ''' Passes the point's coordinates and the segment ends to PointOnLineOld and returns its
    ''' Boolean result. The four local values a1, gamma1, a2 and gamma2 are handed over and then
    ''' discarded.
    ''' </summary>
    Private Function PointOnLineLaplas(InPt As udtSpPoint, X1 As Double, Y1 As Double, X2 As Double, y2 As Double) As Boolean
        Dim a1, gamma1, a2, gamma2 As Double
        With InPt
            If PointOnLineOld(.X, .Y, a1, X1, Y1, gamma1, X2, y2, a2, gamma2) Then
                PointOnLineLaplas = True
            Else
                PointOnLineLaplas = False
            End If
        End With
    End Function

    ''' <summary>
    ''' Builds, for each point number 1 to totPts, a list of the points next to it along element
    ''' edges. Every element from 1 to totalMesh is visited, whether it is alive or not. Each list
    ''' starts with room for 20 entries.
    ''' </summary>
    Private Function FindPointConnectivity(totPts As Integer, totalMesh As Integer, Mesh() As udtSpArea) As UdtIntegerIndex()
        Dim Ans(totPts) As UdtIntegerIndex
        For ikk As Integer = 1 To totPts
            Ans(ikk).Intialize(20)
        Next ikk
        '__________________________________________________________________________________________________________
        ' For larger problems there is significant time in this section
        '__________________________________________________________________________________________________________
        For ik As Integer = 1 To totalMesh
            For jk As Integer = 1 To Mesh(ik).TotalPoints
                ' pt1 is the current point
                Dim pt1 As Integer = Mesh(ik).Points(jk).n
                Dim pt2 As Integer = 0
                Dim pt3 As Integer = 0
                ' The corner order wraps: in an element (4, 9, 7), point 4 is offered 7 and 9, and
                ' point 9 is offered 4 and 7.
                If jk = 1 Then
                    pt2 = Mesh(ik).Points(Mesh(ik).TotalPoints).n
                Else
                    pt2 = Mesh(ik).Points(jk - 1).n
                End If
                If jk = Mesh(ik).TotalPoints Then
                    pt3 = Mesh(ik).Points(1).n
                Else
                    pt3 = Mesh(ik).Points(jk + 1).n
                End If
                ' AddValue is called once per element edge, so an edge shared by two elements is
                ' offered twice. Compress runs on every list only after all elements have been
                ' visited.
                Ans(pt1).AddValue(pt2)
                Ans(pt1).AddValue(pt3)
            Next jk
        Next ik
        ' Do the compress
        '________________________________________________________________________________
        For ik As Integer = 1 To totPts
            Ans(ik).Compress()
        Next ik
        ' The result is indexed by point number, and slot 0 is unused.
        Return Ans
    End Function

    ''' <summary>
    ''' Smooths the mesh in place. Steps run in this order: copy corners into pts, tag points, mark
    ''' untagged points FREE, build the edge and area tables, call LapLasModifiedPart, then copy the
    ''' moved coordinates and tags back into every area. pts is filled by point number and must
    ''' already be dimensioned. Returns True.
    ''' </summary>
    Friend Function DoLapLasModified(ByRef TotalAreas As Integer, ByRef Areas() As udtSpArea, _
                                     CPn As Integer, CPx() As Double, CPy() As Double, _
                                     BLn As Integer, BPx1() As Double, BPx2() As Double, BPy1() As Double, BPy2() As Double, _
                                     WLn As Integer, WPx1() As Double, WPx2() As Double, WPy1() As Double, WPy2() As Double, _
                                     nAreasin As Integer, _
                                     APPn() As Integer, APPx() As Double, APPy() As Double, _
                                     ByRef pts() As udtSpPoint) As Boolean
        ' The first task is to assemble the points_____________________________________________________________________________________
        '   the basic idea is if any of the collected points are alive then put that point 
        '   into the collection, if not all the points are in then find the duplicates
        '   Treat the column and boundary and wall points by reading the appropriate input
        '   entity data. 

        MakePointsForBoundaries(TotalAreas, Areas, pts)
        ' The upper bound of pts is read once, after pts has been filled, and is used as the limit
        ' of the loops below.
        Dim pts_tmp As Integer = UBound(pts)
        MarkPointBoundaries(pts, CPn, CPx, CPy, BLn, BPx1, BPx2, _
                            BPy1, BPy2, WLn, WPx1, WPx2, WPy1, WPy2, nAreasin, APPn, APPx, APPy)
        ' Points that match no boundary become FREE, including slots that no area filled. FREE is
        ' the only tag that DisplayLinesAreas treats as movable.
        For ik As Integer = 1 To pts_tmp
            If pts(ik).Tag = "" Then
                pts(ik).Tag = "FREE"
            End If
        Next ik

        '_____________________________________________________________________________________________
        ' Next dimension the points array and the element arrays______________________________________
        '________________________________________________________________________________
        ' Number of elements At single point means highest significant mesh size
        Dim connectivity(UBound(pts)) As UdtIntegerIndex
        ' connectivity lists each point's edge neighbours, and areas_connectivity lists the live
        ' areas that use the point. Only alive points get storage, but MakePointsForBoundaries
        ' marked every corner of a live area alive, so the loops below touch only entries set up
        ' here.
        Dim areas_connectivity(UBound(pts)) As UdtIntegerIndex
        For ik As Integer = 1 To pts_tmp
            ' we want points that are alive
            If pts(ik).alive Then
                With connectivity(ik)
                    .Total = 0
                    ReDim .Value(20)
                End With
                With areas_connectivity(ik)
                    .Total = 0
                    ReDim .Value(20)
                End With
            End If
        Next ik
        ' Each pair of consecutive corners in a live area, wrapping from the last corner to the
        ' first, is recorded in both directions. A linear search skips pairs already stored: areas
        ' (1,2,3,4) and (2,5,6,3) share edge 2-3, so point 2 ends up with 1, 3 and 5.
        For ik As Integer = 1 To TotalAreas
            If Areas(ik).alive Then
                For ij As Integer = 1 To Areas(ik).TotalPoints
                    ' get sequential points
                    Dim loc_index As Integer = ij
                    Dim loc_index_next As Integer = loc_index + 1
                    If loc_index_next > Areas(ik).TotalPoints Then loc_index_next = 1
                    loc_index = Areas(ik).Points(loc_index).n
                    loc_index_next = Areas(ik).Points(loc_index_next).n
                    With connectivity(loc_index)
                        Dim exists As Boolean = False
                        For ik1 As Integer = 1 To .Total
                            If loc_index_next = .Value(ik1) Then
                                ' they are the same
                                exists = True
                                Exit For
                            End If
                        Next ik1
                        If exists = False Then
                            ' we have completed the looping
                            .Total = .Total + 1
                            ' When Total passes the upper bound, the list grows to Total + 20; for
                            ' example, the 21st neighbour grows it to 41 slots.
                            If .Total > UBound(.Value) Then
                                ReDim Preserve .Value(.Total + 20)
                            End If
                            .Value(.Total) = loc_index_next
                        End If
                    End With
                    With connectivity(loc_index_next)
                        Dim exists As Boolean = False
                        For ik1 As Integer = 1 To .Total
                            If loc_index = .Value(ik1) Then
                                ' they are the same
                                exists = True
                                Exit For
                            End If
                        Next ik1
                        If exists = False Then
                            ' we have completed the looping
                            .Total = .Total + 1
                            If .Total > UBound(.Value) Then
                                ReDim Preserve .Value(.Total + 20)
                            End If
                            .Value(.Total) = loc_index
                        End If
                    End With
                Next ij
            End If
        Next ik
        ' Each point lists the index of every live area that contains it, once per area, even if
        ' the point appears twice in that area.
        For ik As Integer = 1 To TotalAreas
            If Areas(ik).alive Then
                For ij As Integer = 1 To Areas(ik).TotalPoints
                    Dim loc_index As Integer = Areas(ik).Points(ij).n
                    With areas_connectivity(loc_index)
                        Dim exists As Boolean = False
                        For ik1 As Integer = 1 To .Total
                            If ik = .Value(ik1) Then
                                ' they are the same
                                exists = True
                                Exit For
                            End If
                        Next ik1
                        If exists = False Then
                            ' we have completed the looping
                            .Total = .Total + 1
                            If .Total > UBound(.Value) Then
                                ReDim Preserve .Value(.Total + 20)
                            End If
                            .Value(.Total) = ik
                        End If
                    End With
                Next ij
            End If
        Next ik
        '____________________________________________________________________
        'Note if we are removing any points then resetting the point index from below the removed point will be required
        '_________________________________________________________________________________________________________________
        LapLasModifiedPart(pts_tmp, pts, connectivity, areas_connectivity, TotalAreas, Areas, False)
        '_____________________________________________________________________________________________
        ' Now that we are done then 
        For ik As Integer = 1 To TotalAreas
            ' Every area is updated, including areas that are not alive. Coordinates and tags are
            ' read by point number, so a corner shared by several areas ends up identical in all
            ' of them.
            For ij As Integer = 1 To Areas(ik).TotalPoints
                Areas(ik).Points(ij).X = pts(Areas(ik).Points(ij).n).X
                Areas(ik).Points(ij).Y = pts(Areas(ik).Points(ij).n).Y
                Areas(ik).Points(ij).Tag = pts(Areas(ik).Points(ij).n).Tag
                If Math.Abs(Areas(ik).CalculateAreaXY(False)) < 0.1 Then ik = ik
            Next ij
        Next ik
        Return True

    End Function
    ''' <summary>
    ''' Marks an element not alive when it repeats an earlier live element: same point count and the
    ''' same cyclic sequence of point numbers, in either direction. The earlier element is kept, and
    ''' every pair is compared, so the work grows with the square of totalMeshes. totalMeshes is not
    ''' changed, and the function returns True.
    ''' </summary>
    Friend Function RemoveDuplicateAreas(ByRef totalMeshes As Integer,
                                         ByRef ans() As udtSpArea) As Boolean
        '__________________________________________________________________________________________________________________
        For Ik1 As Integer = 1 To totalMeshes
            If ans(Ik1).alive Then
                For Ik2 As Integer = Ik1 + 1 To totalMeshes
                    If ans(Ik2).alive Then
                        If ans(Ik1).TotalPoints = ans(Ik2).TotalPoints Then
                            ' Now verify the Points are the same
                            ' try the first point
                            Dim ipt As Integer = 0
                            For Ik3 As Integer = 1 To ans(Ik1).TotalPoints
                                ' The anchor is the first position in Ik1 that holds Ik2's first
                                ' point. If there is no such position, the pair cannot be
                                ' duplicates and no comparison is made.
                                If ans(Ik1).Points(Ik3).n = ans(Ik2).Points(1).n Then
                                    ipt = Ik3
                                    Exit For
                                End If
                            Next Ik3
                            If ipt > 0 Then
                                Dim tmp As Integer = 0
                                Dim duplicate As Boolean = True
                                ' The forward check reads Ik1 from the anchor, wrapping round. For
                                ' Ik1 (3,8,5,2) and Ik2 (5,2,3,8), ipt is 3, and Ik1 read from
                                ' there gives 5,2,3,8, which matches.
                                For Ik4 As Integer = 1 To ans(Ik1).TotalPoints
                                    If Ik4 = 1 Then
                                        tmp = ipt
                                    Else
                                        tmp = tmp + 1
                                        If tmp > ans(Ik2).TotalPoints Then
                                            tmp = 1
                                        End If
                                    End If
                                    If ans(Ik1).Points(tmp).n <> ans(Ik2).Points(Ik4).n Then
                                        duplicate = False
                                        Exit For
                                    End If
                                Next Ik4
                                If duplicate = False Then
                                    ' reverse
                                    duplicate = True
                                    ' The reverse check walks Ik2 backwards while Ik1 moves
                                    ' forward from the slot after the anchor. For Ik2 (a,b,c,d)
                                    ' and Ik1 (a,d,c,b), ipt is 1: Ik2's 4th point is compared
                                    ' with Ik1's 2nd, d=d, then c=c, then b=b, and finally tmp
                                    ' wraps to 1, giving a=a.
                                    For Ik4 As Integer = ans(Ik1).TotalPoints To 1 Step -1
                                        If Ik4 = ans(Ik1).TotalPoints Then
                                            tmp = ipt Mod ans(Ik1).TotalPoints + 1
                                        Else
                                            tmp = tmp + 1
                                            If tmp > ans(Ik2).TotalPoints Then
                                                tmp = 1
                                            End If
                                        End If
                                        If ans(Ik1).Points(tmp).n <> ans(Ik2).Points(Ik4).n Then
                                            duplicate = False
                                            Exit For
                                        End If
                                    Next Ik4
                                End If
                                ' Only the later element is retired; Ik1 stays alive and is still
                                ' compared with the elements after Ik2.
                                If duplicate Then
                                    ans(Ik2).alive = False
                                End If
                            End If
                        End If
                    End If
                Next Ik2
            End If
        Next Ik1
        Return True
    End Function

    ''' <summary>
    ''' Tests moving inode to (xnew, ynew). It measures the corner angle at inode in each element
    ''' listed in nodes2(inode).ielms, both at the current position and at the candidate. It returns
    ''' False as soon as one corner gets worse past a limit. difangle receives the spread of the
    ''' candidate's angles (largest minus smallest). no_memory is not assigned here.
    ''' </summary>
    Function Ref_Allowed(ByRef inode As Integer, ByRef nodes() As udtSpPoint, _
                                                 ByRef nodes2() As Type_Node2, _
                                                 ByRef xnew As Double, ByRef ynew As Double, _
                                                 ByRef areas() As udtSpArea, _
                                                 ByRef difangle As Double, ByRef no_memory As Boolean) As Boolean
        ' by changing to difangle<=minangle from difangle<minangle we restrict
        ' programs tendency to remove points each time around.
        ' there are several ways to determine whether modification is
        ' more than this pass could use. One way would be to compare
        ' stored and calculated angles and limit the modification change
        ' but for now lets just use the algorithm suggested in the c version
        ' the goal is to get the angles between maxangle and minangle
        ' old rejects such a ref on the ground that is does not meet the
        ' quality criterion
        Dim index As Integer
        Dim j As Integer, num_elms As Integer, node As Integer
        ' these should be entities which can be inputed by the user
        Dim maxangle As Double = 160.0#
        Dim minangle As Double = 20.0#
        Dim angle_elms_new() As Double, angle_elms_old() As Double
        Dim angle_min As Double, angle_max As Double
        num_elms = nodes2(inode).num_elms
        ' Both angle arrays are filled from index 1 to num_elms; the extra slots are never read.
        ReDim angle_elms_new(num_elms + 1)
        ReDim angle_elms_old(num_elms + 1)
        angle_max = -10000000000
        angle_min = 10000000000
        For j = 1 To num_elms
            ' For a quad, node is the corner before inode and index is the corner after it,
            ' wrapping round. With inode at position 2, node is Points(1) and index is Points(3).
            ' Triangles use the same rule over three corners.
            If areas(nodes2(inode).ielms(j)).TotalPoints = 4 Then
                If (inode = areas(nodes2(inode).ielms(j)).Points(1).n) Then
                    node = areas(nodes2(inode).ielms(j)).Points(4).n
                    index = areas(nodes2(inode).ielms(j)).Points(2).n
                ElseIf (inode = areas(nodes2(inode).ielms(j)).Points(2).n) Then
                    node = areas(nodes2(inode).ielms(j)).Points(1).n
                    index = areas(nodes2(inode).ielms(j)).Points(3).n
                ElseIf (inode = areas(nodes2(inode).ielms(j)).Points(3).n) Then
                    node = areas(nodes2(inode).ielms(j)).Points(2).n
                    index = areas(nodes2(inode).ielms(j)).Points(4).n
                ElseIf (inode = areas(nodes2(inode).ielms(j)).Points(4).n) Then
                    node = areas(nodes2(inode).ielms(j)).Points(3).n
                    index = areas(nodes2(inode).ielms(j)).Points(1).n
                End If
            ElseIf areas(nodes2(inode).ielms(j)).TotalPoints = 3 Then
                If (inode = areas(nodes2(inode).ielms(j)).Points(1).n) Then
                    node = areas(nodes2(inode).ielms(j)).Points(3).n
                    index = areas(nodes2(inode).ielms(j)).Points(2).n
                ElseIf (inode = areas(nodes2(inode).ielms(j)).Points(2).n) Then
                    node = areas(nodes2(inode).ielms(j)).Points(1).n
                    index = areas(nodes2(inode).ielms(j)).Points(3).n
                ElseIf (inode = areas(nodes2(inode).ielms(j)).Points(3).n) Then
                    node = areas(nodes2(inode).ielms(j)).Points(2).n
                    index = areas(nodes2(inode).ielms(j)).Points(1).n
                End If
            End If
            ' The old and new angles use the same two neighbours, so the only difference is where
            ' inode sits.
            angle_elms_old(j) = modD_ANGLE.d_angle(nodes(inode).X, nodes(inode).Y, nodes(index).X, nodes(index).Y, nodes(node).X, nodes(node).Y)
            angle_elms_new(j) = modD_ANGLE.d_angle(xnew, ynew, nodes(index).X, nodes(index).Y, nodes(node).X, nodes(node).Y)
            If (angle_min > angle_elms_new(j)) Then
                angle_min = angle_elms_new(j)
            End If
            If (angle_max < angle_elms_new(j)) Then
                angle_max = angle_elms_new(j)
            End If
        Next j
        ' With new angles of 0.6, 1.2 and 1.9 radians, difangle is 1.3. Best treats a smaller
        ' spread as a more even position.
        difangle = angle_max - angle_min
        Ref_Allowed = True
        For j = 1 To num_elms
            ' The 20 and 160 degree limits are converted to radians, about 0.349 and 2.793. A new
            ' angle below the minimum is rejected only if it is smaller than before, and one above
            ' the maximum only if it is larger than before. A move that leaves a bad angle no
            ' worse is therefore accepted.
            If (angle_elms_new(j) < minangle * Math.PI / 180.0#) Then
                If (angle_elms_new(j) >= angle_elms_old(j)) Then
                    ' The minimum angle does not become smaller so
                    ' allow the change
                ElseIf (angle_elms_new(j) < angle_elms_old(j)) Then
                    ' The minimum angle becomes smaller so reject
                    Ref_Allowed = False
                    Exit For
                End If
            ElseIf (angle_elms_new(j) > maxangle * Math.PI / 180.0#) Then
                If (angle_elms_new(j) > angle_elms_old(j)) Then
                    ' The maximum angle becomes larger so reject
                    Ref_Allowed = False
                    Exit For
                End If
            End If
        Next j
    End Function


    ''' <summary>
    ''' Chooses among three candidate positions for inode: (Xnew_m, Ynew_m), (xnew, ynew) and
    ''' (Xnew_p, Ynew_p). Among the positions Ref_Allowed accepts, it takes the one with the
    ''' smallest angle spread and writes it straight into pts(inode). If none is accepted, the node
    ''' stays where it is. Returns True except on the three early-exit paths.
    ''' </summary>
    Private Function Best(ByRef inode As Integer, ByRef Xnew_m As Double, ByRef Ynew_m As Double, _
                              ByRef xnew As Double, ByRef ynew As Double, _
                              ByRef Xnew_p As Double, ByRef Ynew_p As Double, _
                              ByRef pts() As udtSpPoint, ByRef pts2() As Type_Node2, _
                              ByRef Areas() As udtSpArea) As Boolean
        Dim no_memory As Boolean
        ' ADDED TO ALLOW DECISION BETWEEN 3 NODE POSITIONED
        ' REFINEMENT RESCUE POSSIBILITY
        ' BEST IS BASED ON THE IMPROVEMENT IN MIN AND MAX ANGLES WHICH IS
        ' WHAT THE REF_ALLOWED ROUTINE IS TESTING:
        ' pt 1 Xnew_m,Ynew_m
        ' pt2 xnew,ynew
        ' pt3 Xnew_p,ynew_p
        ' ANGLE IS MEASURE OF LOCALLY WORSE EVENT
        '      IN EFFECT ANGLE ARE NOT BETTER ANGLES BUT LESS BAD ANGLES
        '      DIFANGLE DOES return the changes in the best angle
        Dim angle_m As Double, angle_p As Double, difangle_m As Double, difangle_p As Double, difangle As Double
        Dim p3 As Boolean, p2 As Boolean, p1 As Boolean, i As Integer
        ' The three calls return their spreads in angle_m, difangle and difangle_p, one per
        ' candidate.
        p1 = Ref_Allowed(inode, pts, pts2, Xnew_m, Ynew_m, Areas, angle_m, no_memory)
        If no_memory = True Then
            If (Not Silent) Then
                PgmMsgBox("(1)Unsuccessful return from Ref_Allowed() in laplas1.c\n", 1, "")
            End If
            Best = False
            Return Best
        End If
        p2 = Ref_Allowed(inode, pts, pts2, xnew, ynew, Areas, difangle, no_memory)
        If no_memory = True Then
            If (Not Silent) Then
                PgmMsgBox("(2)Unsuccessful return from Ref_Allowed() in laplas1.c\n", 1, "")
            End If
            Best = False
            Return Best
        End If
        p3 = Ref_Allowed(inode, pts, pts2, Xnew_p, Ynew_p, Areas, difangle_p, no_memory)
        If no_memory = True Then
            If (Not Silent) Then
                PgmMsgBox("(3)Unsuccessful return from Ref_Allowed() in laplas1.c\n", 1, "")
            End If
            Best = False
            Return Best
        End If
        ' angle is angle of minang1 and angle_p is angle of minang_p
        ' these two angle are an improvement both are sometimes better or worse
        ' as a compromise we will take the one that improves the angle
        '  allowed1 allowed2 allowed3 action
        '     t        t        t        replace with best amongst 3
        '     f        t        t        replace with best amongst 2
        '     t        f        t        replace with best amongst 2
        '     t        t        f        replace with best amongst 2
        '     f        f        t        replace with #3
        '     f        t        f        replace with #2
        '     t        f        f        replace with #1
        '     f        f        f        do nothing
        If ((Not p1) And ((Not p2) And (Not p3))) Then
            ' No candidate passed, so pts(inode) is left unchanged and the result is still True.
            Best = True
            ' no movement
        ElseIf (p1 And ((Not p2) And (Not p3))) Then
            pts(inode).X = Xnew_m
            pts(inode).Y = Ynew_m
        ElseIf (Not p1) And (p2 And (Not p3)) Then
            pts(inode).X = xnew
            pts(inode).Y = ynew
        ElseIf (Not p1) And ((Not p2) And p3) Then
            pts(inode).X = Xnew_p
            pts(inode).Y = Ynew_p
        ElseIf (p1 And p2 And (Not p3)) Then
            ' When two candidates pass, the strictly smaller spread wins. On a tie the later
            ' candidate is taken: if the first and middle candidates have equal spreads, the
            ' middle position is used.
            If (angle_m < difangle) Then
                pts(inode).X = Xnew_m
                pts(inode).Y = Ynew_m
            Else
                pts(inode).X = xnew
                pts(inode).Y = ynew
            End If
        ElseIf (Not p1) And (p2 And p3) Then
            If (difangle < difangle_p) Then
                pts(inode).X = xnew
                pts(inode).Y = ynew
            Else
                pts(inode).X = Xnew_p
                pts(inode).Y = Ynew_p
            End If
        ElseIf (p1 And ((Not p2) And p3)) Then
            If (angle_m < difangle_p) Then
                pts(inode).X = Xnew_m
                pts(inode).Y = Ynew_m
            Else
                pts(inode).X = Xnew_p
                pts(inode).Y = Ynew_p
            End If
        ElseIf (p1 And p2 And p3) Then
            ' The first and middle candidates are compared, then the winner is compared with the
            ' last. With spreads of 0.5, 0.3 and 0.4, 0.5 is not less than 0.3, so i is 2; 0.3 is
            ' less than 0.4, so the middle position is used.
            If (angle_m < difangle) Then
                i = 1
            Else
                i = 2
            End If
            If (i = 1) Then
                If (angle_m < difangle_p) Then
                    i = 1
                Else
                    i = 3
                End If
            ElseIf (difangle < difangle_p) Then
                i = 2
            Else
                i = 3
            End If
            Select Case (i)
                Case 1
                    pts(inode).X = Xnew_m
                    pts(inode).Y = Ynew_m
                Case 2
                    pts(inode).X = xnew
                    pts(inode).Y = ynew
                Case 3
                    pts(inode).X = Xnew_p
                    pts(inode).Y = Ynew_p
            End Select
        End If
        Return True
    End Function

End Module
