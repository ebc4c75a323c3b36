' Places each mesh point whose name starts with "T" onto the geometry of regions, entities and
' points passed in by reference. The arrays grow as the work adds points and entities. t_points
' checks the input and merges near-coincident P/T pairs through coinciding_T_and_P. It then
' measures, for each T, its distance to every entity. A T that lies very near an entity is
' inserted into that entity by T_point_on_entity. A T inside a "~" subregion, or moderately near
' an entity, is attached by t_point_closely_placed and update_subregions. Any other T is handed to
' tpoints4. The routines share module-level scratch fields, so calls are not reentrant.
Option Strict Off
Option Explicit On
Partial Module modT_POINTS
    ''' <summary>
    ''' Module-level working state for one t_points run; every T-point iteration overwrites it, and
    ''' the values are also passed by reference into the helper routines.
    ''' </summary>
    Dim bln_success As Boolean
    Dim bln_coinciding As Boolean
    Dim i_new_point_end As Integer
    Dim i_new_point_last As Integer
    Dim i_num_head As Integer
    Dim i_dist_head_to_line As Integer
    Dim i_dist_head_to_circle As Integer
    Dim i_segment As Integer
    Dim i_T_min_dist As Integer, i_T As Integer, i_min_addition As Integer, i_loop2 As Integer, i_loop3 As Integer
    Dim i_Start_end_point As Integer, i_start_arc_point As Integer, i_end_arc_point As Integer, i_P1, i_P2 As Integer
    Dim dist_T_min_found As Double, dist_dist_min As Double, maximum_distance_from_t_min As Double
    Dim minimum_distance_from_t_min As Double, dist_Head_and_T_min As Double, dB, dd, di As Double
    Dim d_Xcom As Double, d_Ycom As Double
    Dim d_Xtm As Double, d_Ytm As Double
    Dim s_P1 As String, s_P2 As String
    Dim t_name, s_strcpy As String
    Dim i_t_subregion As Integer
    Dim t_subregion_name As String
    ''' <summary>
    ''' One entry per entity, filled by calculate_distances_to_entities with the perpendicular
    ''' distance (e_dist), the foot point (Xcommon, Ycommon), the entity length (e_length) and
    ''' whether a usable foot exists (common_point).
    ''' </summary>
    Dim perpendicular_data() As perp_data
    Dim In_or_Out As Type_In_Or_Out
    ''' <summary>
    ''' Builds the result one character at a time and drops NUL characters and spaces wherever they
    ''' occur, inside the string as well as at its ends; "a b" gives "ab", and an empty string gives
    ''' "".
    ''' </summary>
    Public Function Trim2(ByRef inString As String) As String
        Dim strLen As Integer
        Dim i As Integer
        Dim tmpStr As String
        Dim Result As String = ""

        strLen = Len(inString)


        For i = 1 To strLen

            tmpStr = Mid(inString, i, 1)
            If Asc(tmpStr) = 0 Then
                tmpStr = ""
            Else
                tmpStr = Trim(tmpStr)
            End If
            If Len(tmpStr) > 0 Then
                Result = Result & tmpStr
            End If
        Next i
        Trim2 = Result
    End Function
    ''' <summary>
    ''' Counts only the characters that survive Trim2, so a name made only of spaces or NULs has
    ''' length 0; t_points uses this to reject unnamed polygon corners.
    ''' </summary>
    Public Function strLen(ByRef inString As String) As Integer
        Dim tempString As String = inString
        tempString = Trim2(tempString)
        strLen = Len(tempString)
    End Function
    ''' <summary>
    ''' Returns False after reporting through messegef on any input or internal error. The loop
    ''' stops at the first failure, so T points already processed keep their changes.
    ''' </summary>
    Public Function t_points(ByRef StepMinimum As Double, ByRef Dist_T_Min As Double, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef points1() As Type_Point1, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1, ByRef i_new_point_hush As Integer, ByRef i_new_segment As Integer, ByRef i_new_boundent As Integer) As Boolean

        bln_success = True
        ReDim perpendicular_data(0)
        Dim polygon(0) As Type_Point

        ' perpendicular_data is indexed by entity number, so it is sized from max_entities rather
        ' than the current num_entities, leaving room for entities added during the loop.
        ReDim perpendicular_data(max_entities + 1)
        ' Captures the point count before the loop, so points appended by the helpers (named
        ' "P#...") are never revisited as T candidates.
        i_new_point_end = num_points
        i_new_point_last = 0
        i_segment = 0
        i_min_addition = 0


        ' Checking validity of numeric constraints set in input files

        If Not validity_checks(Dist_T_Min, num_points, points, num_subregions, subregions) Then
            bln_success = False
            GoTo 200
        End If

        ' Find out if any Ts and Ps are coinciding:     2002
        coinciding_T_and_P(num_points, points)


        For i_T = 1 To i_new_point_end
            If Left(points(i_T).name, 1) = "T" Then
                ' A step that is positive but at most 100*sqrt(DBL_EPSILON) is treated as no step,
                ' and the radius is zeroed with it; later this makes the tpoints4 branch skip the
                ' point.
                If (points(i_T).step_Renamed <= 100 * Math.Sqrt(DBL_EPSILON)) And (points(i_T).step_Renamed <> 0) Then
                    points(i_T).step_Renamed = 0
                    points(i_T).rad = 0
                End If

                ' Derived spacings, traced with rad = 6 and step = 1: dist_dist_min ≈ 1,
                ' maximum_distance_from_t_min = 1, dist_Head_and_T_min = 2,
                ' minimum_distance_from_t_min = 2/√2 + 2 ≈ 3.414.
                dist_dist_min = points(i_T).step_Renamed * (1 + Math.Sqrt(DBL_EPSILON))
                maximum_distance_from_t_min = points(i_T).rad / 6
                dist_Head_and_T_min = 2 * maximum_distance_from_t_min
                minimum_distance_from_t_min = dist_Head_and_T_min / Math.Sqrt(2) + 2 * dist_dist_min

                StrCpy(t_subregion_name, points(i_T).subregion_name)

                ' The radius is raised to at least the step only after the spacings above are
                ' derived, so they still use the original radius.
                If points(i_T).rad < points(i_T).step_Renamed Then
                    points(i_T).rad = points(i_T).step_Renamed
                End If

                StrCpy(s_P1, points(i_T).subregion_name)

                ' Find t_subregion
                i_t_subregion = 1
                ' Linear search for the T's subregion by name; the index stops at the first
                ' subregion for which Not strcmp(...) holds.
                Do While i_t_subregion <= num_subregions
                    If Not strcmp(s_P1, subregions(i_t_subregion).name) Then
                        Exit Do
                    End If
                    i_t_subregion = i_t_subregion + 1
                Loop

                ' Running past num_subregions means the T names a subregion that is not in the
                ' input.
                If i_t_subregion > num_subregions Then
                    t_name = "Error (in input data) in t_points():"
                    messegef(t_name)
                    bln_success = False
                    GoTo 200
                End If
                '  The corresponding subregion is found.

                i_T_min_dist = i_t_subregion

                d_Xtm = points(i_T).x
                d_Ytm = points(i_T).y

                ' Decides through bln_coinciding whether this T already coincides with a P point;
                ' a coinciding T gets no further placement in this loop.
                If Not t_and_p_coinciding(Dist_T_Min, i_T, num_points, points, points1, num_entities, entities, entities1, bln_coinciding) Then
                    t_name = "Error: unsuccessful return form t_and_p_coinciding()"
                    messegef(t_name)
                    bln_success = False
                    GoTo 200
                End If


                If Not bln_coinciding Then  ''''''''''''''''''''''''''''NOT COINCIDING''''''''''''''''''''''
                    ' Fills perpendicular_data for every entity, limited by
                    ' minimum_distance_from_t_min and dist_dist_min, before the nearest entity is
                    ' chosen below.
                    calculate_distances_to_entities(minimum_distance_from_t_min, dist_dist_min, perpendicular_data, i_T, points, num_entities, entities, entities1)


                    ' Now look find minimum distance_value
                    ' and enter this point dist_min_val into it's program stack :

                    dist_T_min_found = 1.0E+32

                    ' Picks the entity with the smallest e_dist among those flagged common_point;
                    ' on ties the lowest index wins, and if none is flagged the index stays 0 and
                    ' the distance stays 1.0E+32.
                    i_min_addition = 0
                    For i_loop2 = 1 To num_entities
                        If perpendicular_data(i_loop2).common_point = True Then
                            If dist_T_min_found > perpendicular_data(i_loop2).e_dist Then
                                dist_T_min_found = perpendicular_data(i_loop2).e_dist
                                i_min_addition = i_loop2
                            End If
                        End If
                    Next i_loop2

                    '  initialization

                    i_start_arc_point = entities1(i_min_addition).i_start_point    ' stack initialization
                    i_end_arc_point = entities1(i_min_addition).i_end_point
                    i_P1 = 0
                    i_P2 = 0
                    Dim N1 As Integer
                    Dim N2 As Integer
                    Dim N As Integer
                    Dim I As Integer
                    Dim ie As Integer

                    ' This check is repeated around the subregion scan below; a failure at any
                    ' point aborts the whole run.
                    If Not P_and_T_pointing_coincidence_check(num_points, points, N1, N2) Then
                        bln_success = False
                        GoTo 200
                    End If

                    ' Closest case: within twice Dist_T_Min the T is inserted directly into the
                    ' nearest entity, and Continue1 skips the placement steps below. With
                    ' Dist_T_Min = 0.5, a distance of 0.8 takes this branch.
                    If dist_T_min_found < 2 * Dist_T_Min Then
                        ' i_P1 receives the index of the entity created by the split.
                        If T_point_on_entity(dist_T_min_found, Dist_T_Min, i_T, perpendicular_data, i_min_addition, i_P1, num_points, i_new_point_hush, points, points1, num_entities, i_new_segment, i_new_boundent, entities, entities1, t_subregion_name, num_subregions, subregions, subregions1) Then
                            GoTo Continue1
                        Else
                            bln_success = False
                            GoTo 200
                        End If
                    Else
                        '******************  ADDITIONAL ENTRY POINTS  2003
                        ' *********** ADDITION 2002
                        If Not P_and_T_pointing_coincidence_check(num_points, points, N1, N2) Then
                            bln_success = False
                            GoTo 200
                        End If
                        ReDim polygon(0)
                        For I = 1 To num_subregions
                            ' Only subregions whose name has "~" as its second character are
                            ' tested. Their boundary is rebuilt as a closed polygon so the T can
                            ' be tested for containment.
                            If Mid(subregions(I).name, 2, 1) = "~" Then
                                ' get the polygon consisting of the squares 
                                ' defining the boundary of a cylindrically
                                ' meshed subregion where we can add T point:

                                N = subregions(I).num_ent_in_reg
                                ' Module to be executed only once for each
                                ' cylindrically meshed subregion:
                                ReDim polygon(N + 1)

                                ' i_ccw_order lists the boundary entities in counter-clockwise
                                ' order. A positive index takes the entity's start point as the
                                ' corner; a negative index means the entity is traversed
                                ' backwards, so its end point is taken. A zero index is invalid.
                                For i_loop3 = 0 To N - 1
                                    ie = subregions1(I).i_ccw_order(i_loop3 + 1)
                                    If ie = 0 Then
                                        t_name = "Internal error in t_points(): ie=0"
                                        messegef(t_name)
                                        bln_success = False
                                        GoTo 200
                                    Else
                                        If ie > 0 Then
                                            i_start_arc_point = entities1(ie).i_start_point
                                            polygon(i_loop3) = points(i_start_arc_point).Clone()
                                        Else
                                            i_end_arc_point = entities1(Math.Abs(ie)).i_end_point
                                            polygon(i_loop3) = points(i_end_arc_point).Clone()
                                        End If


                                        If strLen(polygon(i_loop3).name) < 1 Then
                                            t_name = "Internal error in t_points(): strlen(polygon(ip).name)<1"
                                            messegef(t_name)
                                            bln_success = False
                                            GoTo 200
                                        End If
                                    End If
                                Next i_loop3
                                ' Repeats the first corner at index N, so polypoin gets a closed
                                ' polygon of N edges.
                                polygon(N) = polygon(0).Clone()

                                ' Basically, it wants to see a distinct polygon in each subregion as it comes back to polypoin.

                                ' So here I will let an error trap just for my debugging purposes.
                                ' and the program will tell me if it runs into a subregion containing only openings.

                                If (Math.Abs(polygon(0).x - polygon(1).x) < 10 * Math.Sqrt(DBL_EPSILON)) And (Math.Abs(polygon(0).y - polygon(1).y) < 10 * sqrt(DBL_EPSILON)) Then ' the first two points are coinciding.

                                    ' Reached when the first two corners lie within
                                    ' 10*sqrt(DBL_EPSILON) of each other in both x and y; this
                                    ' degenerate polygon is treated as an internal error.
                                    t_name = " Internal error in T_points.c:"
                                    messegef(t_name)
                                    For i_loop2 = 0 To N
                                        ' print data about that polygon points
                                    Next i_loop2
                                    bln_success = False
                                    GoTo 200
                                    ' Now, knowing that each polygon is distinct:P exceptional one above
                                End If

                                ' Checking whether the t point is in any one of the possible polygons.

                                In_or_Out = polypoin(N, polygon, points(i_T))

                                ' Only an inside result acts: the T is moved into that subregion
                                ' by name and goes straight to close placement. A b result is
                                ' reported but scanning continues, and the e and O results are
                                ' ignored.
                                Select Case In_or_Out
                                    Case Type_In_Or_Out.e
                                    Case Type_In_Or_Out.i
                                        ' These polygons instance cylindrically meshed subregions.
                                        ' They are defined with the names sN ~ where N is a number,
                                        ' strings contained in the list for those subregions.
                                        StrCpy(points(i_T).subregion_name, subregions(I).name)
                                        StrCpy(t_subregion_name, points(i_T).subregion_name)
                                        ' Now that we have found one polygon that the t point
                                        ' is in, we reinitialize the default value for the polygon
                                        ' variable so that it will be checked for subregions cs...1 thru cs8... later on down.
                                        ReDim polygon(0)
                                        GoTo overcylindrical
                                    Case Type_In_Or_Out.b
                                        t_name = "Error B in t_points.c\n"
                                        messegef(t_name)
                                    Case Type_In_Or_Out.O
                                    Case Else
                                End Select

                                ' Resets the polygon before the next "~" subregion is tried.
                                If UBound(polygon) > 0 Then
                                    ReDim polygon(0)
                                End If
                            End If
                        Next I

                        If Not P_and_T_pointing_coincidence_check(num_points, points, N1, N2) Then
                            bln_success = False
                            GoTo 200
                        End If

                        ' After the scan, a T farther from every entity than
                        ' minimum_distance_from_t_min goes to label 21 (tpoints4). A nearer T
                        ' falls through to close placement. With the spacings traced above, a
                        ' distance of 3.0 falls through and 4.0 goes to 21.
                        If dist_T_min_found >= minimum_distance_from_t_min Then
                            GoTo 21
                        End If
                    End If
overcylindrical:
                    ' Attaches the T near the chosen entity; i_P1 and i_P2 are filled here and
                    ' then used by update_subregions to fix the subregion's entity list.
                    Call t_point_closely_placed(i_T_min_dist, perpendicular_data, i_min_addition, i_P1, i_P2, i_T, d_Xtm, d_Ytm, dist_dist_min, maximum_distance_from_t_min, _
                      dist_Head_and_T_min, num_points, i_new_point_hush, i_new_point_last, points, points1, num_entities, i_new_boundent, i_new_segment, i_segment, entities, entities1, num_subregions, subregions, subregions1)

                    Call update_subregions(t_subregion_name, i_T, i_min_addition, i_P1, i_P2, num_points, points, num_entities, entities, num_subregions, subregions, subregions1)

                    GoTo 18
21:
                    ' tpoints4 runs only when both radius and step are nonzero, so a T whose tiny
                    ' step was zeroed above is left unplaced.
                    If (points(i_T).rad <> 0) And (points(i_T).step_Renamed <> 0) Then

                        Call tpoints4(i_T, d_Xtm, d_Ytm, dist_dist_min, maximum_distance_from_t_min, dist_Head_and_T_min, num_points, i_new_point_last, _
                                      points, points1, num_entities, i_segment, entities, entities1, num_subregions, i_t_subregion, subregions, subregions1, StepMinimum, Dist_T_Min)
                    End If
18:
                End If
            End If
Continue1:
        Next i_T
200:
        ' Common exit for success and every failure path; the return value carries the outcome.
        t_name = " ... leaving t_points()"
        messegef(t_name)
        t_points = bln_success
    End Function
    '
    '
    '
    '*********************************************************************
    Public Sub coinciding_T_and_P(ByRef num_points As Integer, ByRef points() As Type_Point)
        '*********************************************************************
        '
        '   Looks for coincidence of T and P and if found, modifies the x and y
        '   coordinates of the point involved so that they become coincident  2002
        '
        '*********************************************************************
        Dim N1 As Integer, N2 As Integer


        ' Clears every iTP link first, so links from an earlier run never survive.
        For N1 = 1 To num_points
            points(N1).iTP = 0
        Next N1

        For N1 = 1 To num_points
            For N2 = N1 + 1 To num_points
                ' Only mixed pairs, one P and one T, are considered; P/P and T/T pairs are never
                ' merged.
                If (Left(points(N1).name, 1) = "P" And Left(points(N2).name, 1) = "T") Or (Left(points(N2).name, 1) = "P" And Left(points(N1).name, 1) = "T") Then
                    ' Pairs closer than 100*sqrt(DBL_EPSILON) are merged: both are linked through
                    ' iTP and both are moved to their midpoint. N1's coordinate is updated first
                    ' and then copied to N2, so the two end up exactly equal.
                    If Hypot(points(N2).y - points(N1).y, points(N2).x - points(N1).x) < 100 * Math.Sqrt(DBL_EPSILON) Then
                        ' merge the two points if they practically coincide.
                        points(N1).iTP = N2
                        points(N2).iTP = N1
                        points(N1).x = 0.5 * (points(N2).x + points(N1).x)
                        points(N2).x = points(N1).x
                        points(N1).y = 0.5 * (points(N2).y + points(N1).y)
                        points(N2).y = points(N1).y
                        ' Stops after N1's first match, so N1 merges with at most one later point;
                        ' a point already matched can still be linked again when it becomes the
                        ' outer N1.
                        Exit For
                    End If
                End If
            Next N2
        Next N1
    End Sub
End Module
