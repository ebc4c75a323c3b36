' Assigns each point whose name starts with "T" to a subregion. It first resolves every entity's
' start and end point names to point indices held in module arrays. Tpsp_entorder then orders each
' subregion's sides, with the sign of each entry telling which end of the side comes first. For
' each T point the polygon of every subregion is built in BoundPoints and tested with polypoin. A
' point on some boundary keeps its subregion_name; otherwise it takes the name of the containing
' subregion whose boundary lies nearest.
Option Strict On
Partial Module modTPSP
    ''' <summary>
    ''' Indexed by entity number, these hold the point indices of each entity's start and end,
    ''' filled once per call and shared by all T points.
    ''' </summary>
    Dim i_start_point() As Integer
    Dim i_end_point() As Integer
    ''' <summary>
    ''' Polygon vertices 1 to n for the subregion being tested, with slot 0 repeating vertex n.
    ''' </summary>
    Dim BoundPoints As Type_Point()
    Dim firstTime As Integer
    ''' <summary>
    ''' Shrinks the module arrays to one element and clears firstTime; the next call to
    ''' T_points_subregion_names grows them again.
    ''' </summary>
    Sub release_T_points_subregion_names()
        firstTime = 0
        ReDim i_start_point(0)
        ReDim i_end_point(0)
        ReDim BoundPoints(0)
    End Sub

    Function T_points_subregion_names(ByRef num_points As Integer, ByRef points As Type_Point(), _
                                      ByRef num_entities As Integer, ByRef entities As Type_Entity(), _
                                      ByRef num_subregions As Integer, ByRef subregions As Type_Subregion()) As Boolean
        Dim Boundaries As SubregionBoundary()
        Dim temp As String
        ' all these module variables avoid recalculation for each T point
        ReDim Preserve i_start_point(modDataStructures.max_entities)
        ReDim Preserve i_end_point(modDataStructures.max_entities)
        ReDim Preserve BoundPoints(MAX_ENTITIES_PER_BOUNDARY + 1)

        firstTime = -1

        Dim Starter As Boolean = True
        Dim i_ent, i, max_entities_per_boundary_plus_1 As Integer
        Dim i_Regions_1_Quantity As Integer
        Dim x_base, z_base, xproj, zproj, x_pt, z_pt, p_base, x_on, dist, overal_dist_to_boundary As Double
        Dim closest_subreg As Integer
        Dim in_out As Type_In_Or_Out
        max_entities_per_boundary_plus_1 = MAX_ENTITIES_PER_BOUNDARY + 1
        ReDim Boundaries(num_subregions + 1)
        For i_Regions_1_Quantity = 0 To (num_subregions + 1)
            ReDim Boundaries(i_Regions_1_Quantity).i_ccw_order(max_entities_per_boundary_plus_1)
            ReDim Boundaries(i_Regions_1_Quantity).i_ent_name(max_entities_per_boundary_plus_1)
        Next i_Regions_1_Quantity

        For i_ent = 1 To num_entities
            For i = 1 To num_points
                If (Not strcmp(points(i).name, entities(i_ent).start_point)) Then
                    i_start_point(i_ent) = i
                    Exit For
                End If
            Next i

            ' If the loop ran past num_points without Exit For, i is num_points + 1: the name
            ' matched no point and the call fails.
            If (i > num_points) Then
                Starter = False
                GoTo thats_all
            End If

            For i = 1 To num_points
                If (Not strcmp(points(i).name, entities(i_ent).end_point)) Then
                    i_end_point(i_ent) = i
                    Exit For
                End If
            Next i

            If (i > num_points) Then
                Starter = False
                GoTo thats_all
            End If
        Next i_ent

        ' get sequential ccw_order array for each subregion
        ' and make each polygon have sequence of dummy sides

        For i_Regions_1_Quantity = 1 To num_subregions

            If (Tpsp_entorder(i_Regions_1_Quantity, num_points, points, num_entities, entities, _
                              Boundaries(i_Regions_1_Quantity).i_ccw_order, i_start_point, i_end_point, _
                              num_subregions, subregions, Boundaries(i_Regions_1_Quantity).i_ent_name) = False) _
            Then

                temp = "Unsuccessful return from Tpsp_entorder() to T_points_subregion_names()\n"
                Call messegef(temp)
                Starter = False
                GoTo thats_all
            End If
        Next i_Regions_1_Quantity

        ' find that T point x,y that is inside closest subregion
        For i = 1 To num_points

            If (Left$(points(i).name, 1) = "T") Then
                overal_dist_to_boundary = 1.0E+32
                closest_subreg = 0
                ' find corners of subregion
                For i_Regions_1_Quantity = 1 To num_subregions
                    For i_ent = 1 To subregions(i_Regions_1_Quantity).num_ent_in_reg

                        ' A positive entry takes the side's start point and a negative one its end
                        ' point, so BoundPoints(k) is where the k-th side begins as walked; e.g.
                        ' -7 gives the end point of entity 7.
                        If (Boundaries(i_Regions_1_Quantity).i_ccw_order(i_ent) > 0) Then
                            BoundPoints(i_ent) = points(i_start_point(Math.Abs(Boundaries(i_Regions_1_Quantity).i_ccw_order(i_ent)))).Clone()

                        Else
                            BoundPoints(i_ent) = points(i_end_point(Math.Abs(Boundaries(i_Regions_1_Quantity).i_ccw_order(i_ent)))).Clone()
                        End If
                    Next i_ent
                    ' encircle polygon around - needed for polypoin
                    BoundPoints(0) = BoundPoints(subregions(i_Regions_1_Quantity).num_ent_in_reg).Clone()


                    ' e is treated as an error, b as on the boundary and i as inside; any other
                    ' result skips this subregion.
                    in_out = modPOLYPOIN.polypoin(subregions(i_Regions_1_Quantity).num_ent_in_reg, BoundPoints, points(i))

                    If (in_out = Type_In_Or_Out.e) Then

                        temp = "Error encountered in polypoin() called from\n" & _
                        "   T_points_subregion_names()\n"
                        Call messegef(temp)
                        Starter = False
                        GoTo thats_all
                    End If
                    ' Exit For leaves i_Regions_1_Quantity at or below num_subregions, so the name
                    ' assignment below is skipped and subregion_name is kept.
                    If (in_out = Type_In_Or_Out.b) Then
                        ' is on boundary in subregion i_Regions_1_Quantity
                        Exit For
                    ElseIf (in_out = Type_In_Or_Out.i) Then
                        ' find boundary segment of minimum distance
                        For i_ent = 1 To subregions(i_Regions_1_Quantity).num_ent_in_reg
                            x_base = points(i_start_point(Math.Abs(Boundaries(i_Regions_1_Quantity).i_ccw_order(i_ent)))).x
                            xproj = points(i_end_point(Math.Abs(Boundaries(i_Regions_1_Quantity).i_ccw_order(i_ent)))).x
                            z_base = points(i_start_point(Math.Abs(Boundaries(i_Regions_1_Quantity).i_ccw_order(i_ent)))).y
                            zproj = points(i_end_point(Math.Abs(Boundaries(i_Regions_1_Quantity).i_ccw_order(i_ent)))).y
                            x_pt = points(i).x
                            z_pt = points(i).y

                            ' p_base is where the point projects onto the side, 0 at its start and
                            ' 1 at its end; for side (0,0)-(4,0) and point (1,3) it is 4/16 =
                            ' 0.25, the foot is (1,0) and the distance is 3.
                            p_base = ((x_pt - x_base) * (xproj - x_base) + (z_pt - z_base) * (zproj - z_base)) / ((xproj - x_base) * (xproj - x_base) + (zproj - z_base) * (zproj - z_base))
                            If (p_base > 1.0) Then
                                dist = Hypot(zproj - z_pt, xproj - x_pt)
                            ElseIf (p_base < 0.0) Then
                                dist = Hypot(z_base - z_pt, x_base - x_pt)
                            Else
                                x_on = x_base + p_base * (xproj - x_base)
                                p_base = z_base + p_base * (zproj - z_base)
                                dist = Hypot(z_pt - p_base, x_pt - x_on)

                            End If
                            ' The minimum runs over all subregions that contain the point, and the
                            ' strict > keeps the earlier one on ties.
                            If (overal_dist_to_boundary > dist) Then
                                closest_subreg = i_Regions_1_Quantity
                                overal_dist_to_boundary = dist
                            End If
                        Next i_ent
                    End If
                Next i_Regions_1_Quantity

                If (i_Regions_1_Quantity > num_subregions) Then
                    ' not on a boundary: put the T point in the closest subregion

                    If (closest_subreg < 1) Then
                        Starter = False
                        Exit For
                    End If

                    Call StrCpy(points(i).subregion_name, subregions(closest_subreg).name)

                End If
            End If

        Next i

thats_all:
        ' Every exit lands here, so Boundaries is released and Starter is returned on success and
        ' failure alike.
        Boundaries = New SubregionBoundary(0) {}
        T_points_subregion_names = Starter
    End Function

    ''' <summary>
    ''' Filled by Tpsp_entorder; only the signed i_ccw_order entries are read here.
    ''' </summary>
    Private Structure SubregionBoundary
        Dim i_ccw_order() As Integer
        Dim i_ent_name() As Integer
    End Structure
End Module
