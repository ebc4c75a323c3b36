' Meshes the polygon held in this structure into quadrilateral areas and falls back to a triangle
' mesh whenever the quad result fails its checks. PerformMeshing copies the boundary points into
' 1-based node, entity, subregion and loop arrays, then runs loop_elm, allocate_boundloops,
' glueloop, div_area and laplas in that order, each working on the arrays the previous call
' filled. The resulting elements become four-point udtSpArea values; CleanBadElements and
' MergeNodeKandL turn collapsed quads into triangles and merge free nodes of sliver triangles.
' PerformMeshNoSubdivision splits small polygons directly by vertex count, and the two private
' helpers fan four- and five-vertex outlines into triangles from their smallest-angle vertex.
Imports ZENLELIX.ZenvoTia

Partial Module modStrRalladorUtil
#Region "Structures"
    Partial Friend Structure udtSpArea
        Implements IFileIO

        Friend Function PerformMeshing(Optional ByVal Debugging_Name As String = "", Optional ByVal MaxMeshSize As Double = 0) As udtSpArea()
            ' Boundary area measured before any meshing; it is the reference the summed element
            ' areas are checked against near the end.
            Dim AreaWholeBoundary As Double = CalculateAreaXY(False)

            Dim inter As Type_Interior = Type_Interior.DENSE '/* STRUCTURE TYPES AND VARIABLES - ELEMENT MESH GENERATION */
            Dim ref1 As Double
            Dim t1 As Type_Step '/* Type of the Step Size Setting Algorithm - Constant, Varying. */
            Dim t2 As Type_Speed_Option
            Dim dimen2, dimen9, dimen12 As Int32
            Dim ok As Boolean
            Dim rs As Return_Code
            Dim dum3() As Type_BoundLoop

            Dim nlp As Int32
            Dim arr_bnd() As Type_BoundLoop

            ref1 = 0.35
            ' Module-wide setting assigned here on every call, before loop_elm runs.
            MAX_NODES_CONNECTED = 10

            Dim tPts As Int32
            Dim NBN As Int32

            Dim arr_bln_Tri_Sing_Sng_Qua As Boolean()

            tPts = TotalPoints
            NBN = TotalPoints
            ' Node and element arrays get a fixed capacity of 100 slots per boundary point; with
            ' 12 boundary points, 1200 node slots and, below, 1200 element slots.
            dimen2 = NBN * 100

            Dim ar_nod() As Type_Node '/* This changes dynamically */
            Dim arr_pts() As Type_Point
            ReDim ar_nod(dimen2)
            ReDim arr_pts(tPts)

            Dim j As Integer
            ' Arrays are 1-based, so index 0 is never filled; every slot is initialized before any
            ' boundary data is written.
            For i = 1 To dimen2
                ar_nod(i).Intialize()
            Next

            For i = 1 To NBN
                ar_nod(i).x = Points(i).X
                ar_nod(i).y = Points(i).Y

                ' Names "P1".."Pn" must match the start_point and end_point names given to the
                ' edges below, since edges refer to their nodes by these names.
                ar_nod(i).name = ("P" & i).ToCharArray

                arr_pts(i).name = ("P" & i).ToCharArray
                arr_pts(i).x = Me.Points(i).X
                arr_pts(i).y = Me.Points(i).Y
                ' Marks original boundary nodes; this flag later decides the FIXED or FREE tag on
                ' each output point.
                ar_nod(i).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT
            Next
            Dim dimen4 As Integer = TotalPoints
            Dim lines(dimen4) As Type_Entity
            Dim arr_Entity1(dimen4) As Type_Entity1
            ' Builds one closed edge per boundary point, the last one wrapping back to the first;
            ' with 4 points the edges are P1-P2, P2-P3, P3-P4 and P4-P1.
            For i = 1 To dimen4
                With lines(i)
                    .start_point = ("P" & i).ToCharArray
                    If (i < dimen4) Then
                        .end_point = ("P" & (i + 1)).ToCharArray
                        .ip_end = i + 1
                    Else
                        .end_point = ("P" & 1).ToCharArray
                        .ip_end = 1
                    End If
                    .ip_start = i
                End With
                With arr_Entity1(i)
                    .i_nodes = 0
                    ReDim .nodes(0)
                    .i_start_point = i
                    If (i < dimen4) Then
                        .i_end_point = i + 1
                    Else
                        .i_end_point = 1
                    End If
                    .original_number = i
                End With
            Next


            Dim TotalQuads As Int32
            TotalQuads = 0
            dimen9 = NBN * 100
            Dim elms(dimen9) As Type_Element

            For i = 1 To dimen9
                elms(i).Initialize()
            Next

            Dim iSubRegions As Int32
            Dim subregion() As Type_Subregion
            Dim arr_Subregion1() As Type_Subregion1
            iSubRegions = 1
            ReDim subregion(iSubRegions)
            ReDim arr_Subregion1(iSubRegions)

            For i = 1 To iSubRegions

                subregion(i).Initialize()
                arr_Subregion1(i).Initialize()
            Next
            ' A single subregion whose only sequence lists the boundary edges 1..TotalPoints in
            ' their stored order.
            With subregion(1)
                .name = "Rallador_udtArea"
                .num_ent_in_reg = TotalPoints
                .nseq = 1
                ReDim .seq(1)
                .seq(1).name = "Boundary Loop"
                .seq(1).num_ent_in_seq = TotalPoints
                ReDim .seq(1).ent_s_name(TotalPoints)
                For m As Integer = 1 To .seq(1).num_ent_in_seq
                    .seq(1).ent_s_name(m) = m
                Next
                .name_before_cad_processing = "Rallador_udtArea"
                .ref = ref1
            End With

            ' Every ordering here is the identity, so edge i, entity i and position i in the
            ' counter-clockwise order all refer to the same boundary segment.
            With arr_Subregion1(1)
                .original_name = "Rallador_udtArea"
                .original_number = 1
                ReDim .seq_arr(1)
                ReDim .seq_arr(1).i_ent_s(TotalPoints)
                For col_No As Integer = 1 To TotalPoints
                    .seq_arr(1).i_ent_s(col_No) = col_No
                Next
                ReDim .sub_ent.i_ent_name(TotalPoints)
                For po_cnt As Integer = 1 To TotalPoints
                    .sub_ent.i_ent_name(po_cnt) = po_cnt
                Next
                ReDim .i_ccw_order(TotalPoints)
                For co_rd As Integer = 1 To TotalPoints
                    .i_ccw_order(co_rd) = co_rd
                Next
            End With

            Dim nboundloop As Int32
            Dim arr_ent_Loops() As Type_Subregion2
            nboundloop = 1
            ReDim arr_ent_Loops(nboundloop)
            For i = 1 To nboundloop
                arr_ent_Loops(i).Initialize()
            Next
            ' One boundary loop holding nodes 1..TotalPoints; the array gets one slot beyond the
            ' node count.
            With arr_ent_Loops(1)
                .i_bound_nodes = TotalPoints
                ReDim .bound_nodes(.i_bound_nodes + 1)
                For i = 1 To .i_bound_nodes
                    .bound_nodes(i) = i
                Next
                .ireg = 1
            End With
            ReDim arr_bln_Tri_Sing_Sng_Qua(1)
            nlp = nboundloop
            ReDim arr_bnd(nboundloop)
            For i = 1 To nboundloop
                With arr_bnd(i)
                    .i_loop_nodes = arr_ent_Loops(i).i_bound_nodes
                    .ireg = arr_ent_Loops(i).ireg
                    ' Clone gives arr_bnd its own copy of the node list, so later changes to
                    ' arr_ent_Loops do not reach it.
                    .loop_nodes = CType(arr_ent_Loops(i).bound_nodes.Clone, Int32())
                End With
            Next

            DisplayInformationByForm(NBN, TotalQuads, nlp, ar_nod, elms, "Boundary First Loop" & Debugging_Name, arr_bnd, False, False, False, False, False)
            Try

                ' Any failure, whether reported as False or thrown, sets TotalQuads to 0 and jumps
                ' to building the output, which then holds no elements.
                ok = loop_elm(inter, ref1, NBN, dimen2, ar_nod, iSubRegions, subregion, arr_Subregion1,
                      nboundloop, arr_ent_Loops, TotalQuads, dimen9, elms, arr_bln_Tri_Sing_Sng_Qua, rs,
                      False, MaxMeshSize)
                If ok = False Then
                    TotalQuads = 0
                    GoTo Error_In_Quad
                End If

            Catch ex As Exception
                TotalQuads = 0
                GoTo Error_In_Quad
            End Try
            ' dum3 is filled here from the loops and is read by glueloop and div_area, so this
            ' call must come between loop_elm and those two.
            ok = allocate_boundloops(nboundloop, subregion, arr_ent_Loops, dum3)
            If ok = False Then
                Dim msg As String
                msg = " In Quad_Build(): allocate_boundloops() failed - not enough RAM."
                messegef(msg)
                rs = Return_Code.MESHING_UNSUCCESSFUL
                GoTo Error_In_Quad
            End If

            dimen12 = nboundloop
            ok = glueloop(tPts, arr_pts, dimen4, arr_Entity1, NBN, ar_nod, TotalQuads, elms, nboundloop,
                      dimen12, dum3) ' /* ABAQUS */

            If ok = False Then
                TotalQuads = 0
                GoTo Error_In_Quad
            End If

            MeshingDisplayFormShowing = False
            DisplayInformationByForm(NBN, TotalQuads, nlp, ar_nod, elms, "Before Divide Area" & Debugging_Name, arr_bnd, False, False, False, False, False)

            t1 = Type_Step.CONSTANT_STEP
            t2 = Type_Speed_Option.RIGOROUS

            ' div_area uses a constant step with the rigorous speed option.
            ok = div_area(t1, inter, t2, NBN, dimen2, ar_nod, TotalQuads, dimen9, elms,
                      dimen12, dum3, rs)
            ' When the division fails, the quad result is dropped and a triangle mesh of a
            ' renumbered copy of this polygon is returned at once, skipping laplas and the checks
            ' below.
            If Not ok Then
                TotalQuads = 0
                Dim ObjRegion As udtSpArea = Nothing
                ObjRegion = Clone()
                ' Points are renumbered 1..TotalPoints in their stored order before the copy is
                ' handed to PerformTriangleMesh.
                For j = 1 To ObjRegion.TotalPoints
                    ObjRegion.Points(j).n = j
                Next
                Dim arrAreas() As udtSpArea = Nothing
                arrAreas = PerformTriangleMesh(ObjRegion, MaxMeshSize, True)
                Return arrAreas
            End If
            MeshingDisplayFormShowing = False
            Dim CheckRegionAreasChange As Boolean = False
            Dim fs_call As Boolean = False
            laplas(CheckRegionAreasChange, tPts, arr_pts, dimen4, lines, arr_Entity1, iSubRegions, subregion, NBN,
               dimen2, ar_nod, TotalQuads, dimen9, elms, fs_call)

' Reached on success and on every failure; after a failure TotalQuads is 0, so Areas is empty, the
' summed area below is 0, the relative difference is 1, and the triangle fallback is chosen.
Error_In_Quad:

            Dim Areas() As udtSpArea
            ReDim Areas(TotalQuads)
            ' Each element's four node numbers index ar_nod for coordinates; repeated node numbers
            ' here are how collapsed quads show up.
            For iArea As Integer = 1 To TotalQuads
                With Areas(iArea)
                    .TotalPoints = 4
                    ReDim .Points(.TotalPoints)
                    .Points(1).n = elms(iArea).node1
                    .Points(2).n = elms(iArea).node2
                    .Points(3).n = elms(iArea).node3
                    .Points(4).n = elms(iArea).node4
                    For p As Integer = 1 To 4
                        .Points(p).X = ar_nod(.Points(p).n).x
                        .Points(p).Y = ar_nod(.Points(p).n).y
                        ' Nodes from the original boundary are tagged FIXED, all others FREE; only
                        ' FREE nodes may later be moved by MergeNodeKandL.
                        If ar_nod(.Points(p).n).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT Then
                            .Points(p).Tag = "FIXED"
                        Else
                            .Points(p).Tag = "FREE"
                        End If
                    Next
                End With
            Next
            ' Node list indexed by node number, covering nodes 1..NBN with the value NBN holds
            ' after the meshing calls.
            Dim lst_Nodes(NBN) As udtSpPoint
            For iNode As Integer = 1 To NBN
                lst_Nodes(iNode).X = ar_nod(iNode).x
                lst_Nodes(iNode).Y = ar_nod(iNode).y
                lst_Nodes(iNode).n = iNode
                If ar_nod(iNode).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT Then
                    lst_Nodes(iNode).Tag = "FIXED"
                Else
                    lst_Nodes(iNode).Tag = "FREE"
                End If
            Next
            ' May reduce quads to triangles, move free nodes and drop collapsed elements, resizing
            ' Areas.
            Me.CleanBadElements(Areas, lst_Nodes)

            MeshingDisplayFormShowing = False
            DisplayAreasForTesting(0, Me, Areas, False, False, False)
            MeshingDisplayFormShowing = False
            Dim CheckAreaSeg As Double = 0

            For iArea As Int32 = 1 To UBound(Areas)
                Dim p_X() As Double
                Dim p_Y() As Double
                With Areas(iArea)
                    ' Treats an area as a triangle when it has three points or its fourth point
                    ' repeats the first or third; only the first three points then count toward
                    ' the area.
                    If (.TotalPoints = 3) OrElse (.Points(1).n = .Points(4).n) OrElse (.Points(3).n = .Points(4).n) Then
                        ReDim p_X(3)
                        ReDim p_Y(3)
                        For kPts As Int32 = 1 To 3
                            p_X(kPts) = .Points(kPts).X
                            p_Y(kPts) = .Points(kPts).Y
                        Next
                    Else
                        ReDim p_X(4)
                        ReDim p_Y(4)
                        For kPts As Int32 = 1 To 4
                            p_X(kPts) = .Points(kPts).X
                            p_Y(kPts) = .Points(kPts).Y
                        Next
                    End If
                    CheckAreaSeg += Math.Abs(CalculateAreaForChecking(p_X, p_Y))
                End With
            Next
            Dim UseTriangleMesh As Boolean = False
            ' Relative tolerance of 0.1 percent: a boundary area of 100 against an element sum of
            ' 100.2 gives 0.002, which exceeds 0.001 and switches to triangles.
            If Math.Abs(CheckAreaSeg - AreaWholeBoundary) / AreaWholeBoundary > 0.001 Then
                UseTriangleMesh = True
            Else
                For iArea As Int32 = 1 To UBound(Areas)
                    With Areas(iArea)
                        If (.TotalPoints = 3) OrElse (.Points(1).n = .Points(4).n) OrElse (.Points(3).n = .Points(4).n) Then
                        Else
                            If .TotalPoints = 4 Then
                                ' For a real quad the interior angles are compared with 360
                                ' degrees; a sum off by more than 1 degree rejects the whole quad
                                ' mesh, as does any area with a point count other than 3 or 4.
                                Dim innerAngle() As Double = Areas(iArea).InnerAngles(True)
                                Dim SumOfInteriorAngles As Double = 0.0
                                For n As Integer = 1 To .TotalPoints
                                    SumOfInteriorAngles += innerAngle(n)
                                Next
                                If Math.Abs(SumOfInteriorAngles - 360) > 1 Then
                                    UseTriangleMesh = True
                                    Exit For
                                End If
                            Else
                                UseTriangleMesh = True
                                Exit For
                            End If
                        End If
                    End With
                Next
            End If

            ' The fallback meshes a renumbered copy of this polygon, not the quad result.
            If UseTriangleMesh Then
                Dim ObjRegion As udtSpArea = Nothing
                ObjRegion = Clone()
                For j = 1 To ObjRegion.TotalPoints
                    ObjRegion.Points(j).n = j
                Next
                Dim arrAreas() As udtSpArea = Nothing
                arrAreas = PerformTriangleMesh(ObjRegion, MaxMeshSize, True)
                MeshingDisplayFormShowing = False
                DisplayAreasForTesting(0, Me, arrAreas, True, True, False)
                MeshingDisplayFormShowing = False
                Return arrAreas
            Else
                Return Areas
            End If

        End Function
        ''' <summary>
        ''' Runs three passes: it turns quads with a repeated node into triangles tagged "T", merges
        ''' the two other nodes of sliver triangles, then compacts the surviving areas back into the
        ''' caller's array.
        ''' </summary>
        Friend Function CleanBadElements(ByRef areas() As udtSpArea, ByRef points() As udtSpPoint) As Boolean
            Dim TotPnts As Int32 = UBound(points)
            Dim totAreas As Int32 = UBound(areas)
            For i = 1 To totAreas
                areas(i).Tag = "Q"
                areas(i).alive = True
                ' Three patterns of repeated nodes are handled, and each keeps the three distinct
                ' nodes in their order: 3 equal to 4 drops point 4; 2 equal to 3 moves point 4
                ' into slot 3; 1 equal to 4 keeps points 1 to 3.
                If areas(i).Points(3).n = areas(i).Points(4).n Then
                    areas(i).Tag = "T"
                    areas(i).TotalPoints = 3
                    ReDim Preserve areas(i).Points(3)
                ElseIf areas(i).Points(2).n = areas(i).Points(3).n Then
                    areas(i).Tag = "T"
                    areas(i).Points(3) = areas(i).Points(4).Clone
                    areas(i).TotalPoints = 3
                    ReDim Preserve areas(i).Points(3)
                ElseIf areas(i).Points(1).n = areas(i).Points(4).n Then
                    areas(i).Tag = "T"
                    areas(i).Points(4) = areas(i).Points(3).Clone
                    areas(i).TotalPoints = 3
                    ReDim Preserve areas(i).Points(3)
                End If
            Next
            For i = 1 To totAreas
                ' Angles are computed for every area but used only for triangles.
                Dim la() As Double = areas(i).InnerAngles(True)
                If areas(i).Tag = "T" Then
                    For j = 1 To 3
                        ' jj and jjj are the next two vertices with wrap-around; for j = 3 they
                        ' are 1 and 2.
                        Dim jj As Int32 = j + 1
                        If jj > 3 Then jj = 1
                        Dim jjj As Int32 = jj + 1
                        If jjj > 3 Then jjj = 1
                        ' A sliver is a triangle with an angle under 5 whose other two angles are
                        ' both above 30; its two large-angle vertices are merged, and only the
                        ' first such vertex found per triangle is used.
                        If (la(j) < 5) AndAlso (la(jjj) > 30) AndAlso (la(jj) > 30) Then
                            MergeNodeKandL(areas(i).Points(j).n, areas(i).Points(jj).n, areas(i).Points(jjj).n,
                                           totAreas, areas, TotPnts, points)
                            Exit For
                        End If
                    Next
                End If
            Next

            Dim t1 As Int32 = 0
            Dim a1() As udtSpArea
            ReDim a1(totAreas)
            For i = 1 To totAreas
                If areas(i).alive Then
                    ' Survivors tagged "T" keep TotalPoints 3 but get a fourth point copied from
                    ' the third, the repeated-node form PerformMeshing recognises as a triangle.
                    If areas(i).Tag = "T" Then
                        areas(i).TotalPoints = 3
                        ReDim Preserve areas(i).Points(4)
                        areas(i).Points(4) = areas(i).Points(3).Clone
                    End If
                    t1 += 1
                    a1(t1) = areas(i).Clone
                End If
            Next
            ReDim Preserve a1(t1)
            ' areas is ByRef, so the caller's array is replaced by the compacted survivors,
            ' renumbered from 1.
            ReDim areas(t1)
            For i = 1 To t1
                areas(i) = a1(i).Clone
            Next
            Return True
        End Function
        ''' <summary>
        ''' Moves free nodes K and L to their midpoint, makes every live area refer to them by K's
        ''' point, and shrinks or removes the areas that contained both.
        ''' </summary>
        Friend Function MergeNodeKandL(ByVal J As Int32, ByVal K As Int32, ByVal L As Int32,
                                   ByRef totAreas As Int32, ByRef Areas() As udtSpArea, ByRef totPts As Int32,
                                   ByRef Points() As udtSpPoint) As Boolean

            ' Returns False and changes nothing when either node is not FREE, so boundary nodes
            ' never move.
            If (Points(K).Tag <> "FREE") OrElse (Points(L).Tag <> "FREE") Then Return False
            ' newP starts as a copy of K's point, so every area vertex that referred to K or L
            ' gets K's node number and the merged position.
            Dim newP As udtSpPoint = Points(K).Clone
            newP.X = (Points(K).X + Points(L).X) / 2
            newP.Y = (Points(K).Y + Points(L).Y) / 2
            Points(K) = newP.Clone
            Points(L) = newP.Clone
            For iArea As Int32 = 1 To totAreas
                If Areas(iArea).alive Then
                    Dim hasK As Boolean = False
                    Dim hasL As Boolean = False
                    For iP As Int32 = 1 To Areas(iArea).TotalPoints
                        If Areas(iArea).Points(iP).n = K Then
                            Areas(iArea).Points(iP) = newP.Clone
                            hasK = True
                        End If
                        If Areas(iArea).Points(iP).n = L Then
                            Areas(iArea).Points(iP) = newP.Clone
                            hasL = True
                        End If
                    Next
                    ' After replacement an area holding both nodes has K twice; a quad keeps the
                    ' first K and drops the second, for example nodes (7, 12, 9, 4) with K = 12
                    ' and L = 9 become (7, 12, 4); a triangle with both collapses to an edge and
                    ' is marked dead.
                    If hasK AndAlso hasL Then
                        If Areas(iArea).TotalPoints = 4 Then
                            Dim t As Int32 = 0
                            Dim seenK As Boolean = False
                            For iP As Int32 = 1 To 4
                                If Areas(iArea).Points(iP).n = K Then
                                    If seenK Then Continue For
                                    seenK = True
                                End If
                                t += 1
                                Areas(iArea).Points(t) = Areas(iArea).Points(iP).Clone
                            Next
                            Areas(iArea).TotalPoints = 3
                            Areas(iArea).Tag = "T"
                            ReDim Preserve Areas(iArea).Points(3)
                        Else
                            Areas(iArea).alive = False
                        End If
                    End If
                End If
            Next

            Return True
        End Function
        ''' <summary>
        ''' Splits one polygon without interior subdivision, choosing the method by vertex count and
        ''' falling back to a triangle mesh.
        ''' </summary>
        Friend Function PerformMeshNoSubdivision(ByVal inArea As udtSpArea) As udtSpArea()
            ' Orientation is made counter-clockwise first so the inner angles and corners found
            ' next follow that order.
            inArea.MakeCounterClockWise()
            Dim LoopTotalPoints As Int32 = inArea.TotalPoints
            Dim tBefore As udtSpArea = inArea.Clone
            Dim innerAngle() As Double = inArea.InnerAngles(False)
            Dim totc As Int32 = 0
            inArea.FindCorners(innerAngle, totc, False)
            Dim lineL() As Double = EdgeLengths()
            Dim tOutAreas() As udtSpArea
            ReDim tOutAreas(0)
            Select Case LoopTotalPoints
                ' Fewer than three points give an empty result (only the unused slot 0); triangles
                ' and quads are returned unchanged as a single area.
                Case 0, 1, 2
                    Return tOutAreas
                Case 3, 4
                    ReDim tOutAreas(1)
                    tOutAreas(1) = inArea.Clone
                    Return tOutAreas
                Case 5 '/* Subsection 4.2 of AlgoSP.pdf */
                    ' The pentagon result is returned as is, while the hexagon and octagon results
                    ' are kept only when they hold more than one area; otherwise, as with 7 or
                    ' more than 8 points, control falls through to triangle meshing.
                    tOutAreas = DividePentagon(innerAngle, lineL, False)
                    Return tOutAreas
                Case 6 '/* Subsection 4.3 of AlgoSP.pdf */
                    tOutAreas = DivideHexagon(innerAngle, lineL)

                    If UBound(tOutAreas) > 1 Then Return tOutAreas
                Case 8
                    tOutAreas = DivideOctagon(innerAngle, lineL)

                    If UBound(tOutAreas) > 1 Then Return tOutAreas
            End Select
            Dim totPts As Int32 = 0
            Dim stPts() As udtSpPoint
            ReDim stPts(0)
            ' Each vertex gets a node number from AddPointForNumbering, which builds stPts from
            ' scratch for this polygon, before the triangle mesher runs.
            For j = 1 To inArea.TotalPoints
                inArea.Points(j).n = inArea.AddPointForNumbering(inArea.Points(j).X, inArea.Points(j).Y, totPts, stPts)
            Next

            ' A size of 0 is passed as the maximum mesh size here.
            tOutAreas = PerformTriangleMesh(inArea, 0, False)
            MeshingDisplayFormShowing = False
            If MeshingDisplayFormShowing Then
                Dim tlines(0) As udtSpLine
                Dim tAltArr(1) As udtSpArea
                tAltArr(1) = inArea.Clone
                DisplayLinesAreasForTesting(tlines, tAltArr)
                DisplayLinesAreasForTesting(tlines, tOutAreas)
                MeshingDisplayFormShowing = False
            End If
            Return tOutAreas
        End Function

        ''' <summary>
        ''' Splits a four-vertex outline into two triangles along the diagonal from the
        ''' smallest-angle vertex to the vertex opposite it.
        ''' </summary>
        Private Function TrianglesFor4NodeArea(ByVal inArea As udtSpArea, ByVal NBN As Int32,
                                           ByVal MinAngleIndex() As Int32, ByVal ar_nod() As Int32, ByRef totOutAreas As Int32,
                                           ByRef outAreas() As udtSpArea) As Boolean

            ' MinAngleIndex(NBN) selects the vertex; its neighbours wrap around the outline, so
            ' with NBN = 4 and vertex 1 the previous is 4, the next is 2 and the one after is 3.
            Dim sm_angle_nd As Int32 = MinAngleIndex(NBN)
            Dim nperim_ind1_1 As Int32 = sm_angle_nd
            Dim nperim_ind1_3 As Int32 = sm_angle_nd - 1
            If (nperim_ind1_3 < 1) Then nperim_ind1_3 = NBN
            Dim nperim_ind1_2 As Int32 = sm_angle_nd + 1
            If (nperim_ind1_2 > NBN) Then nperim_ind1_2 = 1
            Dim nperim_ind2 As Int32 = nperim_ind1_2 + 1
            If (nperim_ind2 > NBN) Then nperim_ind2 = 1

            Dim nod1 As Int32 = ar_nod(nperim_ind1_3)
            Dim nod2 As Int32 = ar_nod(nperim_ind1_1)
            Dim nod3 As Int32 = ar_nod(nperim_ind1_2)
            Dim nod4 As Int32 = ar_nod(nperim_ind2)

            ' The output array grows by one slot when full; totOutAreas is the running count
            ' shared across calls.
            totOutAreas += 1
            If UBound(outAreas) < totOutAreas Then ReDim Preserve outAreas(totOutAreas)
            With outAreas(totOutAreas)
                .TotalPoints = 3
                ReDim Preserve .Points(3)
                ' First triangle is previous, smallest, opposite; with the example above, vertices
                ' 4, 1, 3.
                .Points(1) = inArea.Points(nperim_ind1_3).Clone
                .Points(2) = inArea.Points(nperim_ind1_1).Clone
                .Points(3) = inArea.Points(nperim_ind2).Clone
                ' All output vertices are tagged FIXED and take their node numbers from ar_nod,
                ' not from the input points.
                .Points(1).Tag = "FIXED"
                .Points(2).Tag = "FIXED"
                .Points(3).Tag = "FIXED"
                .Points(1).n = nod1
                .Points(2).n = nod2
                .Points(3).n = nod4
            End With
            totOutAreas += 1
            If UBound(outAreas) < totOutAreas Then ReDim Preserve outAreas(totOutAreas)
            With outAreas(totOutAreas)
                .TotalPoints = 3
                ReDim Preserve .Points(3)
                ' Second triangle is opposite, smallest, next; in the example, vertices 3, 1, 2.
                .Points(1) = inArea.Points(nperim_ind2).Clone
                .Points(2) = inArea.Points(nperim_ind1_1).Clone
                .Points(3) = inArea.Points(nperim_ind1_2).Clone
                .Points(1).Tag = "FIXED"
                .Points(2).Tag = "FIXED"
                .Points(3).Tag = "FIXED"
                .Points(1).n = nod4
                .Points(2).n = nod2
                .Points(3).n = nod3
            End With
            '/* ABAQUS */
            Return True
        End Function
        ''' <summary>
        ''' Fans a five-vertex outline into three triangles that all share the smallest-angle
        ''' vertex.
        ''' </summary>
        Private Function TrianglesFor5NodeArea(ByVal inArea As udtSpArea, ByVal NBN As Int32,
                                       ByVal MinAngleIndex() As Int32, ByVal ar_nod() As Int32, ByRef totOutAreas As Int32,
                                       ByRef outAreas() As udtSpArea) As Boolean
            ' With NBN = 5 and smallest vertex 1, the wrap-around indices are 5 and 4 before it,
            ' and 2 and 3 after it.
            Dim sm_angle_nd As Int32 = MinAngleIndex(NBN)
            Dim nperim_ind1_1 As Int32 = sm_angle_nd
            Dim nperim_ind1_2 As Int32 = sm_angle_nd - 1
            If (nperim_ind1_2 < 1) Then nperim_ind1_2 = NBN
            Dim nperim_ind1_3 As Int32 = nperim_ind1_2 - 1
            If (nperim_ind1_3 < 1) Then nperim_ind1_3 = NBN
            Dim nperim_ind2 As Int32 = sm_angle_nd + 1
            If (nperim_ind2 > NBN) Then nperim_ind2 = 1
            Dim nperim_ind3 As Int32 = nperim_ind2 + 1
            If (nperim_ind3 > NBN) Then nperim_ind3 = 1

            Dim nod1 As Int32 = ar_nod(nperim_ind1_3)
            Dim nod2 As Int32 = ar_nod(nperim_ind1_2)
            Dim nod3 As Int32 = ar_nod(nperim_ind1_1)
            Dim nod4 As Int32 = ar_nod(nperim_ind2)
            Dim nod5 As Int32 = ar_nod(nperim_ind3)

            totOutAreas += 1
            If UBound(outAreas) < totOutAreas Then ReDim Preserve outAreas(totOutAreas)
            With outAreas(totOutAreas)
                .TotalPoints = 3
                ReDim Preserve .Points(3)
                ' First triangle: the previous vertex, the smallest vertex and the one before
                ' that; in the example, 5, 1, 4.
                .Points(1) = inArea.Points(nperim_ind1_2).Clone
                .Points(2) = inArea.Points(nperim_ind1_1).Clone
                .Points(3) = inArea.Points(nperim_ind1_3).Clone
                .Points(1).Tag = "FIXED"
                .Points(2).Tag = "FIXED"
                .Points(3).Tag = "FIXED"
                .Points(1).n = nod2
                .Points(2).n = nod3
                .Points(3).n = nod1
            End With

            totOutAreas += 1
            If UBound(outAreas) < totOutAreas Then ReDim Preserve outAreas(totOutAreas)
            With outAreas(totOutAreas)
                .TotalPoints = 3
                ReDim Preserve .Points(3)
                ' Second triangle: the second vertex after the smallest, the smallest vertex and
                ' the vertex right after it; in the example, 3, 1, 2.
                .Points(1) = inArea.Points(nperim_ind3).Clone
                .Points(2) = inArea.Points(nperim_ind1_1).Clone
                .Points(3) = inArea.Points(nperim_ind2).Clone
                .Points(1).Tag = "FIXED"
                .Points(2).Tag = "FIXED"
                .Points(3).Tag = "FIXED"
                .Points(1).n = nod5
                .Points(2).n = nod3
                .Points(3).n = nod4
            End With

            totOutAreas += 1
            If UBound(outAreas) < totOutAreas Then ReDim Preserve outAreas(totOutAreas)
            With outAreas(totOutAreas)
                .TotalPoints = 3
                ReDim Preserve .Points(3)
                ' Third triangle closes the fan across the middle of the outline; in the example,
                ' 4, 1, 3.
                .Points(1) = inArea.Points(nperim_ind1_3).Clone
                .Points(2) = inArea.Points(nperim_ind1_1).Clone
                .Points(3) = inArea.Points(nperim_ind3).Clone
                .Points(1).Tag = "FIXED"
                .Points(2).Tag = "FIXED"
                .Points(3).Tag = "FIXED"
                .Points(1).n = nod1
                .Points(2).n = nod3
                .Points(3).n = nod5
            End With

            Return True
        End Function


    End Structure

#End Region
End Module
