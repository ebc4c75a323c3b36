''' <summary>
''' Moves mesh nodes in place so that element corner angles fall in the range ANGLE_SMALL to
''' ANGLE_LARGE degrees, with each element given by four corner node numbers. laplas1 first builds a
''' node-to-element list in nodes2, then runs passes in which each too-sharp or too-blunt corner
''' rotates one or both of its neighbouring corner nodes about the corner node. A neighbour is
''' rotated only when it lies on a subregion or on an entity whose name starts with "$". Each
''' rotation gives three candidate points, and Best keeps the one that Ref_Allowed accepts with the
''' smallest spread of angles around the moved node, or leaves the node where it is. Passes stop
''' once every element's four angles are in range, or after Max_Iterations.
''' </summary>
Module modLAPLAS1
	'*
'	 // Smoothen the mesh using Laplasian smoothing. For all
'	 // internal call to Ref_Allowed(). Do not allow a node to
'	 // be moved if it worsens an angle outside the allowed range
'	 // at any of the adjacent elements. Any node that cannot be moved
'	 // because of this restriction is simply returned to its
'	 // original location.
'	 //
'	 // If a node is on a subregion or an entity with $ as first
'	 // letter (e.g. $Block1), refraction is allowed. This allows
'	 // smooth gradation to a finer mesh within a subregion.
'	 *

Public Structure Type_Node2
    ''' <summary>
    ''' Count of entries in use in ielms; entries are filled from 1 upward, so it is also the index
    ''' of the last element stored.
    ''' </summary>
    Public num_elms As Integer
    ''' <summary>
    ''' 1-based list of the elements that have this node as a corner; index 0 is never written, and
    ''' an element that repeats this node as two corners is listed twice.
    ''' </summary>
    <VBFixedArray(MAX_ELMS_TO_NODE)> Public ielms() As Integer
    ''' <summary>
    ''' Allocates ielms for indices 0 to MAX_ELMS_TO_NODE; laplas1 does the same ReDim itself for
    ''' each entry it uses.
    ''' </summary>
    Public Sub Initialize()
        ReDim ielms(MAX_ELMS_TO_NODE)
    End Sub
End Structure
    ''' <summary>
    ''' Limit on element slots per node; laplas1 returns False as soon as any node exceeds it.
    ''' </summary>
    Private Const MAX_ELMS_TO_NODE As Short = 40

    ''' <summary>
    ''' Corners at or below this are opened, and moves that make a sharp angle sharper are refused;
    ''' like every threshold here, it is multiplied by RADIAN before comparison with d_angle
    ''' results.
    ''' </summary>
    Private Const ANGLE_SMALL As Double = 20.1 'Degrees
    ''' <summary>
    ''' Corners at or above this are closed, and moves that make a blunt angle blunter are refused.
    ''' </summary>
    Private Const ANGLE_LARGE As Double = 159.9 'Degrees

    Private Const LENGTH_REDUCTION_LIMIT As Double = 0.33333

    ''' <summary>
    ''' Upper bound on passes; laplas1 still returns True if angles remain out of range after the
    ''' last one.
    ''' </summary>
    Private Const Max_Iterations As Short = 30

    ''' <summary>
    ''' Returns False when a node touches more than MAX_ELMS_TO_NODE element slots or a call to Best
    ''' fails; otherwise returns True whether or not all angles reached the range. The counts are
    ''' the upper bounds of 1-based arrays.
    ''' </summary>
    Public Function laplas1(ByRef num_nodes As Integer, ByRef nodes() As Type_Node, ByRef num_elements As Integer, ByRef elements() As Type_Element) As Boolean
        ' Only indices 1 to num_nodes are filled; index 0 and num_nodes + 1 stay empty.
        Dim nodes2(num_nodes + 1) As Type_Node2
        Dim inter As Integer
        Dim n As Integer
        Dim ie As Integer
        Dim inode As Integer
        Dim nc As Integer
        Dim n_m, n_p As Integer
        Dim x As Double
        Dim x1 As Double
        Dim y As Double
        Dim y1 As Double
        Dim x_m, y_m As Double
        Dim x_p, y_p As Double
        Dim Xnew_m, Ynew_m As Double
        Dim Xnew_p, Ynew_p As Double
        Dim xnew, ynew As Double
        Dim x_min_angle As Double
        Dim xnew_min_angle As Double
        Dim xa, xb, ya, yb As Double
        Dim xap, xbp, xcp, xdp As Double
        Dim yap, ybp, ycp, ydp As Double
        Dim angle_abc As Double
        Dim angle_bcd As Double
        Dim angle_cda As Double
        Dim angle_dab As Double
        Dim angle As Double
        Dim dL As Double
        Dim u_x As Double
        Dim u_y As Double
        ' ielms must be allocated for each entry because a new structure array holds no arrays;
        ' inter is only a loop counter here and later holds the opposite corner.
        For inter = 1 To num_nodes
            nodes2(inter).num_elms = 0
            ReDim nodes2(inter).ielms(MAX_ELMS_TO_NODE)
        Next inter
        ' Registers each element at all four corners; the limit test comes right after the
        ' increment and before the slot is written, so ielms is never indexed past
        ' MAX_ELMS_TO_NODE.
        For ie = 1 To num_elements
            nodes2(elements(ie).node1).num_elms = nodes2(elements(ie).node1).num_elms + 1
            If nodes2(elements(ie).node1).num_elms > MAX_ELMS_TO_NODE Then PgmMsgBox(" Increase MAX_ELMS_TO_NODE from %i in laplas1().\n", 1, "") : Return False
            nodes2(elements(ie).node1).ielms(nodes2(elements(ie).node1).num_elms) = ie
            nodes2(elements(ie).node2).num_elms = nodes2(elements(ie).node2).num_elms + 1
            If nodes2(elements(ie).node2).num_elms > MAX_ELMS_TO_NODE Then PgmMsgBox(" Increase MAX_ELMS_TO_NODE from %i in laplas1().\n", 1, "") : Return False
            nodes2(elements(ie).node2).ielms(nodes2(elements(ie).node2).num_elms) = ie
            nodes2(elements(ie).node3).num_elms = nodes2(elements(ie).node3).num_elms + 1
            If nodes2(elements(ie).node3).num_elms > MAX_ELMS_TO_NODE Then PgmMsgBox(" Increase MAX_ELMS_TO_NODE from %i in laplas1().\n", 1, "") : Return False
            nodes2(elements(ie).node3).ielms(nodes2(elements(ie).node3).num_elms) = ie
            nodes2(elements(ie).node4).num_elms = nodes2(elements(ie).node4).num_elms + 1
            If nodes2(elements(ie).node4).num_elms > MAX_ELMS_TO_NODE Then PgmMsgBox(" Increase MAX_ELMS_TO_NODE from %i in laplas1().\n", 1, "") : Return False
            nodes2(elements(ie).node4).ielms(nodes2(elements(ie).node4).num_elms) = ie
        Next ie
        ' Each pass visits nodes in index order and moves neighbours in place, so later corners in
        ' the same pass see earlier moves.
        For n = 1 To Max_Iterations
            For inode = 1 To num_nodes
                For ie = 1 To nodes2(inode).num_elms
                    nc = nodes2(inode).ielms(ie)
                    ' Corners run node1, node2, node3, node4 and back to node1: n_m is the corner
                    ' before inode, n_p the one after, inter the one opposite. The four tests are
                    ' not exclusive, so when inode appears twice in an element the last matching
                    ' test decides.
                    If inode = elements(nc).node1 Then
                        n_m = elements(nc).node4
                        n_p = elements(nc).node2
                        inter = elements(nc).node3
                    End If
                    If inode = elements(nc).node2 Then
                        n_m = elements(nc).node1
                        n_p = elements(nc).node3
                        inter = elements(nc).node4
                    End If
                    If inode = elements(nc).node3 Then
                        n_m = elements(nc).node2
                        n_p = elements(nc).node4
                        inter = elements(nc).node1
                    End If
                    If inode = elements(nc).node4 Then
                        n_m = elements(nc).node3
                        n_p = elements(nc).node1
                        inter = elements(nc).node2
                    End If
                    x = nodes(inode).x
                    y = nodes(inode).y
                    x_m = nodes(n_m).x
                    y_m = nodes(n_m).y
                    x_p = nodes(n_p).x
                    y_p = nodes(n_p).y
                    x1 = nodes(inter).x
                    y1 = nodes(inter).y
                    ' Angle at inode between its two neighbouring corners of this element. A
                    ' triangle repeats node1 as node4, so at node1 n_p is inode itself and the
                    ' angle comes out as 0: that corner is left alone.
                    angle = d_angle(x, y, x_p, y_p, x_m, y_m)
                    ' An angle in (0, ANGLE_SMALL] opens the corner below, an angle at or above
                    ' ANGLE_LARGE closes it in the ElseIf, and any other angle leaves the corner
                    ' unchanged.
                    If angle > 0 And angle < ANGLE_LARGE * RADIAN Then
                        x_min_angle = Atan2((y1 - y), (x1 - x))
                        dL = Hypot((y1 - y), (x1 - x))
                        If angle <= ANGLE_SMALL * RADIAN Then
                            ' The step is one tenth of the shortfall, so a corner nears the limit
                            ' over several passes: a 15 degree corner gives (20.1 - 15) / 10 =
                            ' 0.51 degrees.
                            angle_abc = ANGLE_SMALL * RADIAN - angle
                            angle_abc = angle_abc / 10
                            ' Both neighbours may move: each turns about inode by half the step in
                            ' opposite senses, so the arms turn apart or together by angle_abc in
                            ' total. A node qualifies on a subregion, or on an entity named with a
                            ' leading "$" (And binds tighter than Or).
                            If (nodes(n_m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Or nodes(n_m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(nodes(n_m).name, 1) = "$") And (nodes(n_p).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Or nodes(n_p).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(nodes(n_p).name, 1) = "$") Then
                                xnew_min_angle = Atan2((y_m - y), (x_m - x))
                                dL = Hypot((y_m - y), (x_m - x))
                                ' Three candidates along the rotated direction at 0.9, 1.0 and 1.1
                                ' times the current distance to n_m; Best receives them in that
                                ' order as its m, n and p points.
                                xap = x + 0.9 * dL * Math.Cos(xnew_min_angle + angle_abc / 2)
                                yap = y + 0.9 * dL * Math.Sin(xnew_min_angle + angle_abc / 2)
                                xbp = x + dL * Math.Cos(xnew_min_angle + angle_abc / 2)
                                ybp = y + dL * Math.Sin(xnew_min_angle + angle_abc / 2)
                                xcp = x + 1.1 * dL * Math.Cos(xnew_min_angle + angle_abc / 2)
                                ycp = y + 1.1 * dL * Math.Sin(xnew_min_angle + angle_abc / 2)
                                ' Best moves n_m itself, so the second call below already sees n_m
                                ' in its new place when Ref_Allowed measures angles.
                                If Best(n_m, xap, yap, xbp, ybp, xcp, ycp, nodes, nodes2, elements) = False Then
                                    PgmMsgBox(" (1) Unsuccessful return from Best() in laplas1().\n", 1, "") : Return False
                                End If
                                ' n_p turns by the opposite half step, from its own current
                                ' bearing and distance.
                                x_min_angle = Atan2((y_p - y), (x_p - x))
                                dL = Hypot((y_p - y), (x_p - x))
                                xap = x + 0.9 * dL * Math.Cos(x_min_angle - angle_abc / 2)
                                yap = y + 0.9 * dL * Math.Sin(x_min_angle - angle_abc / 2)
                                xbp = x + dL * Math.Cos(x_min_angle - angle_abc / 2)
                                ybp = y + dL * Math.Sin(x_min_angle - angle_abc / 2)
                                xcp = x + 1.1 * dL * Math.Cos(x_min_angle - angle_abc / 2)
                                ycp = y + 1.1 * dL * Math.Sin(x_min_angle - angle_abc / 2)
                                If Best(n_p, xap, yap, xbp, ybp, xcp, ycp, nodes, nodes2, elements) = False Then
                                    PgmMsgBox(" (2) Unsuccessful return from Best() in laplas1().\n", 1, "") : Return False
                                End If
                            End If
                            ' Only n_p may move: it takes the whole step, in the same sense as in
                            ' the two-neighbour case.
                            If (Not (nodes(n_m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Or nodes(n_m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(nodes(n_m).name, 1) = "$")) And (nodes(n_p).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Or nodes(n_p).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(nodes(n_p).name, 1) = "$") Then
                                x_min_angle = Atan2((y_p - y), (x_p - x))
                                dL = Hypot((y_p - y), (x_p - x))
                                xap = x + 0.9 * dL * Math.Cos(x_min_angle - angle_abc)
                                yap = y + 0.9 * dL * Math.Sin(x_min_angle - angle_abc)
                                xbp = x + dL * Math.Cos(x_min_angle - angle_abc)
                                ybp = y + dL * Math.Sin(x_min_angle - angle_abc)
                                xcp = x + 1.1 * dL * Math.Cos(x_min_angle - angle_abc)
                                ycp = y + 1.1 * dL * Math.Sin(x_min_angle - angle_abc)
                                If Best(n_p, xap, yap, xbp, ybp, xcp, ycp, nodes, nodes2, elements) = False Then
                                    PgmMsgBox(" (3) Unsuccessful return from Best() in laplas1().\n", 1, "") : Return False
                                End If
                            End If
                            ' Only n_m may move: it takes the whole step in its sense from the
                            ' two-neighbour case; if neither neighbour qualifies, the corner stays
                            ' as it is.
                            If (nodes(n_m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Or nodes(n_m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(nodes(n_m).name, 1) = "$") And (Not (nodes(n_p).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Or nodes(n_p).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(nodes(n_p).name, 1) = "$")) Then
                                x_min_angle = Atan2((y_m - y), (x_m - x))
                                dL = Hypot((y_m - y), (x_m - x))
                                xap = x + 0.9 * dL * Math.Cos(x_min_angle + angle_abc)
                                yap = y + 0.9 * dL * Math.Sin(x_min_angle + angle_abc)
                                xbp = x + dL * Math.Cos(x_min_angle + angle_abc)
                                ybp = y + dL * Math.Sin(x_min_angle + angle_abc)
                                xcp = x + 1.1 * dL * Math.Cos(x_min_angle + angle_abc)
                                ycp = y + 1.1 * dL * Math.Sin(x_min_angle + angle_abc)
                                If Best(n_m, xap, yap, xbp, ybp, xcp, ycp, nodes, nodes2, elements) = False Then
                                    PgmMsgBox(" (4) Unsuccessful return from Best() in laplas1().\n", 1, "") : Return False
                                End If
                            End If
                        End If
                    ElseIf angle >= ANGLE_LARGE * RADIAN Then
                        ' For a blunt corner the step is the whole excess, not a tenth: 170
                        ' degrees gives 170 - 159.9 = 10.1 degrees, split 5.05 each when both
                        ' neighbours move.
                        angle_abc = angle - ANGLE_LARGE * RADIAN
                        ' The rotation senses are the reverse of the sharp-corner branch: n_m
                        ' turns by minus half the step and n_p by plus half.
                        If (nodes(n_m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Or nodes(n_m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(nodes(n_m).name, 1) = "$") And (nodes(n_p).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Or nodes(n_p).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(nodes(n_p).name, 1) = "$") Then
                            x_min_angle = Atan2((y_m - y), (x_m - x))
                            dL = Hypot((y_m - y), (x_m - x))
                            xap = x + 0.9 * dL * Math.Cos(x_min_angle - angle_abc / 2)
                            yap = y + 0.9 * dL * Math.Sin(x_min_angle - angle_abc / 2)
                            xbp = x + dL * Math.Cos(x_min_angle - angle_abc / 2)
                            ybp = y + dL * Math.Sin(x_min_angle - angle_abc / 2)
                            xcp = x + 1.1 * dL * Math.Cos(x_min_angle - angle_abc / 2)
                            ycp = y + 1.1 * dL * Math.Sin(x_min_angle - angle_abc / 2)
                            If Best(n_m, xap, yap, xbp, ybp, xcp, ycp, nodes, nodes2, elements) = False Then
                                PgmMsgBox(" (5) Unsuccessful return from Best() in laplas1().\n", 1, "") : Return False
                            End If
                            x_min_angle = Atan2((y_p - y), (x_p - x))
                            dL = Hypot((y_p - y), (x_p - x))
                            xap = x + 0.9 * dL * Math.Cos(x_min_angle + angle_abc / 2)
                            yap = y + 0.9 * dL * Math.Sin(x_min_angle + angle_abc / 2)
                            xbp = x + dL * Math.Cos(x_min_angle + angle_abc / 2)
                            ybp = y + dL * Math.Sin(x_min_angle + angle_abc / 2)
                            xcp = x + 1.1 * dL * Math.Cos(x_min_angle + angle_abc / 2)
                            ycp = y + 1.1 * dL * Math.Sin(x_min_angle + angle_abc / 2)
                            If Best(n_p, xap, yap, xbp, ybp, xcp, ycp, nodes, nodes2, elements) = False Then
                                PgmMsgBox(" (6) Unsuccessful return from Best() in laplas1().\n", 1, "") : Return False
                            End If
                        End If
                        ' Only n_p moves, by the full excess in the plus sense.
                        If (Not (nodes(n_m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Or nodes(n_m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(nodes(n_m).name, 1) = "$")) And (nodes(n_p).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Or nodes(n_p).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(nodes(n_p).name, 1) = "$") Then
                            x_min_angle = Atan2((y_p - y), (x_p - x))
                            dL = Hypot((y_p - y), (x_p - x))
                            xap = x + 0.9 * dL * Math.Cos(x_min_angle + angle_abc)
                            yap = y + 0.9 * dL * Math.Sin(x_min_angle + angle_abc)
                            xbp = x + dL * Math.Cos(x_min_angle + angle_abc)
                            ybp = y + dL * Math.Sin(x_min_angle + angle_abc)
                            xcp = x + 1.1 * dL * Math.Cos(x_min_angle + angle_abc)
                            ycp = y + 1.1 * dL * Math.Sin(x_min_angle + angle_abc)
                            If Best(n_p, xap, yap, xbp, ybp, xcp, ycp, nodes, nodes2, elements) = False Then
                                PgmMsgBox(" (7) Unsuccessful return from Best() in laplas1().\n", 1, "") : Return False
                            End If
                        End If
                        ' Only n_m moves, by the full excess in the minus sense.
                        If (nodes(n_m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Or nodes(n_m).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(nodes(n_m).name, 1) = "$") And (Not (nodes(n_p).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION Or nodes(n_p).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(nodes(n_p).name, 1) = "$")) Then
                            x_min_angle = Atan2((y_m - y), (x_m - x))
                            dL = Hypot((y_m - y), (x_m - x))
                            xap = x + 0.9 * dL * Math.Cos(x_min_angle - angle_abc)
                            yap = y + 0.9 * dL * Math.Sin(x_min_angle - angle_abc)
                            xbp = x + dL * Math.Cos(x_min_angle - angle_abc)
                            ybp = y + dL * Math.Sin(x_min_angle - angle_abc)
                            xcp = x + 1.1 * dL * Math.Cos(x_min_angle - angle_abc)
                            ycp = y + 1.1 * dL * Math.Sin(x_min_angle - angle_abc)
                            If Best(n_m, xap, yap, xbp, ybp, xcp, ycp, nodes, nodes2, elements) = False Then
                                ' Exit Function returns the Boolean default False, the same result
                                ' as the other failure paths.
                                PgmMsgBox(" (8) Unsuccessful return from Best() in laplas1().\n", 1, "") : Exit Function
                            End If
                        End If
                    End If
                Next ie
            Next inode
            ' End-of-pass test. xa, ya, xb and yb hold the corner node numbers a, b, c and d, not
            ' coordinates, and each of the four angles is measured at one corner between its two
            ' neighbours.
            For nc = 1 To num_elements
                xa = elements(nc).node1
                ya = elements(nc).node2
                xb = elements(nc).node3
                yb = elements(nc).node4
                xap = nodes(xa).x
                yap = nodes(xa).y
                xbp = nodes(ya).x
                ybp = nodes(ya).y
                xcp = nodes(xb).x
                ycp = nodes(xb).y
                xdp = nodes(yb).x
                ydp = nodes(yb).y
                angle_abc = d_angle(xap, yap, xbp, ybp, xdp, ydp)
                angle_bcd = d_angle(xbp, ybp, xcp, ycp, xap, yap)
                angle_cda = d_angle(xcp, ycp, xdp, ydp, xbp, ybp)
                angle_dab = d_angle(xdp, ydp, xap, yap, xcp, ycp)
                ' The band is widened by 0.001 degree on each side so that corners left at a limit
                ' do not force another pass; one out-of-range angle jumps to get_out and starts
                ' the next pass.
                If (angle_abc > (ANGLE_LARGE + 0.001) * RADIAN Or angle_abc < (ANGLE_SMALL - 0.001) * RADIAN Or angle_bcd > (ANGLE_LARGE + 0.001) * RADIAN Or angle_bcd < (ANGLE_SMALL - 0.001) * RADIAN Or angle_cda > (ANGLE_LARGE + 0.001) * RADIAN Or angle_cda < (ANGLE_SMALL - 0.001) * RADIAN Or angle_dab > (ANGLE_LARGE + 0.001) * RADIAN Or angle_dab < (ANGLE_SMALL - 0.001) * RADIAN) Then
                    GoTo get_out

                End If
            Next nc
            ' Reached only when every element passed the test, which ends the passes early.
            Exit For
get_out:
        Next n

        Return True
    End Function
    ''' <summary>
    ''' Judges moving inode to (xnew, ynew) using only the angles at inode in the elements listed
    ''' for it in nodes2; angles at those elements' other corners are not checked. It returns the
    ''' spread of the trial angles through difangle, which Best uses to rank candidates.
    ''' </summary>
    Public Function Ref_Allowed(ByRef inode As Integer, ByRef nodes() As Type_Node, ByRef nodes2() As Type_Node2, ByRef xnew As Double, ByRef ynew As Double, ByRef elements() As Type_Element, ByRef difangle As Double, ByRef no_memory As Boolean) As Boolean
        Dim x_m, y_m, x_p, y_p As Double
        Dim n_m, n_p As Integer
        ' 1-based arrays holding the current and trial angle at inode for each listed element.
        Dim _angle(nodes2(inode).num_elms + 1) As Double
        Dim angle_new(nodes2(inode).num_elms + 1) As Double
        Dim difference, maxangle, minangle As Double
        Dim ie As Integer
        Dim ref_ok As Boolean

        ' Sentinels let the first angle set both extremes; with no listed elements, difangle comes
        ' out as -2.0E+10 and the move is accepted.
        maxangle = -1.0E+10
        minangle = 1.0E+10
        For ie = 1 To nodes2(inode).num_elms
            ' Same corner order as laplas1, but ElseIf lets the first matching test decide when
            ' inode appears twice, so a repeated corner can get different neighbours here.
            If inode = elements(nodes2(inode).ielms(ie)).node1 Then
                n_m = elements(nodes2(inode).ielms(ie)).node4
                n_p = elements(nodes2(inode).ielms(ie)).node2
            ElseIf inode = elements(nodes2(inode).ielms(ie)).node2 Then
                n_m = elements(nodes2(inode).ielms(ie)).node1
                n_p = elements(nodes2(inode).ielms(ie)).node3
            ElseIf inode = elements(nodes2(inode).ielms(ie)).node3 Then
                n_m = elements(nodes2(inode).ielms(ie)).node2
                n_p = elements(nodes2(inode).ielms(ie)).node4
            ElseIf inode = elements(nodes2(inode).ielms(ie)).node4 Then
                n_m = elements(nodes2(inode).ielms(ie)).node3
                n_p = elements(nodes2(inode).ielms(ie)).node1
            End If
            ' Both angles are measured at the node between the same two neighbours, so only the
            ' node's own position differs.
            _angle(ie) = d_angle(nodes(inode).x, nodes(inode).y, nodes(n_p).x, nodes(n_p).y, nodes(n_m).x, nodes(n_m).y)
            angle_new(ie) = d_angle(xnew, ynew, nodes(n_p).x, nodes(n_p).y, nodes(n_m).x, nodes(n_m).y)
            If minangle > angle_new(ie) Then minangle = angle_new(ie)
            If maxangle < angle_new(ie) Then maxangle = angle_new(ie)
        Next ie
        ' Example: trial angles of 60, 90 and 120 degrees give a spread of 60 degrees; a smaller
        ' spread means more even angles around the node.
        difangle = maxangle - minangle
        ref_ok = True
        For ie = 1 To nodes2(inode).num_elms
            ' A trial angle below ANGLE_SMALL is refused only if it is sharper than before, so a
            ' corner that is already too sharp may stay as it is or improve.
            If angle_new(ie) < ANGLE_SMALL * RADIAN Then
                If angle_new(ie) < _angle(ie) Then
                    ref_ok = False
                    Exit For
                End If
            End If
            ' Mirror rule for blunt angles; the first refusal ends the check.
            If angle_new(ie) > ANGLE_LARGE * RADIAN Then
                If angle_new(ie) > _angle(ie) Then
                    ref_ok = False
                    Exit For
                End If
            End If
        Next ie

        Return ref_ok
    End Function
    ''' <summary>
    ''' Tries three candidate positions for inode, passed in the order 0.9, 1.0 and 1.1 times the
    ''' distance, and writes into nodes the accepted candidate with the smallest difangle. When
    ''' Ref_Allowed refuses all three, the node stays put; past the no_memory checks, every path
    ''' returns True.
    ''' </summary>
    Private Function Best(ByRef inode As Integer, ByRef Xnew_m As Double, ByRef Ynew_m As Double, ByRef xnew As Double, ByRef ynew As Double, ByRef Xnew_p As Double, ByRef Ynew_p As Double, ByRef nodes() As Type_Node, ByRef nodes2() As Type_Node2, ByRef elements() As Type_Element) As Boolean
        Dim no_memory As Boolean
        Dim best_n As Integer
        Dim ref_ok_o, ref_ok_n, ref_ok_p As Boolean
        Dim difangle_m, difangle, difangle_p As Double

        ' Each candidate is judged against the current positions of all the other nodes.
        ref_ok_o = Ref_Allowed(inode, nodes, nodes2, Xnew_m, Ynew_m, elements, difangle_m, no_memory)
        If no_memory = True Then PgmMsgBox("(1)Unsuccessful return from Ref_Allowed() in laplas1.c\n", 1, "") : Return False
        ref_ok_n = Ref_Allowed(inode, nodes, nodes2, xnew, ynew, elements, difangle, no_memory)
        If no_memory = True Then PgmMsgBox("(2)Unsuccessful return from Ref_Allowed() in laplas1.c\n", 1, "") : Return False
        ref_ok_p = Ref_Allowed(inode, nodes, nodes2, Xnew_p, Ynew_p, elements, difangle_p, no_memory)
        If no_memory = True Then PgmMsgBox("(3)Unsuccessful return from Ref_Allowed() in laplas1.c\n", 1, "") : Return False
        ' No candidate is accepted, so the node keeps its position and smoothing goes on.
        If ref_ok_o = False And ref_ok_n = False And ref_ok_p = False Then Return True
        If ref_ok_o = True And ref_ok_n = False And ref_ok_p = False Then
            nodes(inode).x = Xnew_m
            nodes(inode).y = Ynew_m
            Return True
        End If
        If ref_ok_o = False And ref_ok_n = True And ref_ok_p = False Then
            nodes(inode).x = xnew
            nodes(inode).y = ynew
            Return True
        End If
        If ref_ok_o = False And ref_ok_n = False And ref_ok_p = True Then
            nodes(inode).x = Xnew_p
            nodes(inode).y = Ynew_p
            Return True
        End If
        ' With two accepted candidates, the smaller spread wins and a tie goes to the second of
        ' the pair.
        If ref_ok_o = True And ref_ok_n = True And ref_ok_p = False Then
            If difangle_m < difangle Then
                nodes(inode).x = Xnew_m
                nodes(inode).y = Ynew_m
            Else
                nodes(inode).x = xnew
                nodes(inode).y = ynew
            End If
            Return True
        End If
        If ref_ok_o = False And ref_ok_n = True And ref_ok_p = True Then
            If difangle < difangle_p Then
                nodes(inode).x = xnew
                nodes(inode).y = ynew
            Else
                nodes(inode).x = Xnew_p
                nodes(inode).y = Ynew_p
            End If
            Return True
        End If
        If ref_ok_o = True And ref_ok_n = False And ref_ok_p = True Then
            If difangle_m < difangle_p Then
                nodes(inode).x = Xnew_m
                nodes(inode).y = Ynew_m
            Else
                nodes(inode).x = Xnew_p
                nodes(inode).y = Ynew_p
            End If
            Return True
        End If
        ' A three-way choice made by two comparisons: m against n, then the winner against p, with
        ' ties going to the later candidate. Example: spreads 0.3, 0.2 and 0.25 pick n, since 0.3
        ' is not below 0.2 and 0.2 is below 0.25.
        If ref_ok_o = True And ref_ok_n = True And ref_ok_p = True Then
            If difangle_m < difangle Then
                best_n = 1
            Else
                best_n = 2
            End If
            If best_n = 1 Then
                If difangle_m < difangle_p Then
                    best_n = 1
                Else
                    best_n = 3
                End If
            Else
                If difangle < difangle_p Then
                    best_n = 2
                Else
                    best_n = 3
                End If
            End If
            Select Case best_n
                Case 1
                    nodes(inode).x = Xnew_m
                    nodes(inode).y = Ynew_m
                Case 2
                    nodes(inode).x = xnew
                    nodes(inode).y = ynew
                Case 3
                    nodes(inode).x = Xnew_p
                    nodes(inode).y = Ynew_p
            End Select
            Return True
        End If

        Return True
    End Function


End Module
