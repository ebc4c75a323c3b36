''' <summary>
''' Relates one point, points(i), to each line entity and stores the results per entity in pd. For
''' each entity the point is projected onto the line through its start and end points, which gives
''' the parameter t, the foot of the perpendicular and the distance to that foot. The code also
''' measures the distance to each endpoint and the angle at each end. It then picks the nearest
''' feature (start, end, perpendicular foot or none) from t, step_Renamed and check_dist, and
''' rewrites e_dist to match that choice.
''' </summary>
Module modT_CDTE
    Public Function pow(ByRef a As Double, ByRef b As Double) As Double
        pow = Math.Pow(a, b)
    End Function

    Public Function sqrt(ByRef a As Double) As Double
        sqrt = Math.Sqrt(a)
    End Function

    Public Sub calculate_distances_to_entities(ByRef check_dist As Double, ByRef step_Renamed As Double, ByRef pd() As perp_data, ByRef i As Integer,
     ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1)

        Dim ie As Integer, a As Integer, b As Integer
        Dim e_dist_start_p As Double, e_dist_end_p As Double, d_angle1 As Double, d_angle2 As Double, e_length_squared As Double

        ' Entities are indexed from 1, so pd and entities1 need slots 1 to num_entities, and
        ' points must hold every index they refer to.
        For ie = 1 To num_entities
            a = entities1(ie).i_start_point
            b = entities1(ie).i_end_point

            e_length_squared = pow(points(b).y - points(a).y, 2) + pow(points(b).x - points(a).x, 2)
            pd(ie).e_length = sqrt(e_length_squared)
            ' t places the projection of point i along a→b, with 0 at a and 1 at b. Example:
            ' a=(0,0), b=(10,0) and i=(3,4) give t=30/100=0.3, a foot at (3,0) and e_dist 4.
            pd(ie).t = ((points(b).x - points(a).x) * (points(i).x - points(a).x) + (points(b).y - points(a).y) * (points(i).y - points(a).y)) / e_length_squared
            pd(ie).Xcommon = points(a).x + (pd(ie).t * (points(b).x - points(a).x))
            pd(ie).Ycommon = points(a).y + (pd(ie).t * (points(b).y - points(a).y))
            pd(ie).e_dist = Hypot(points(i).y - pd(ie).Ycommon, points(i).x - pd(ie).Xcommon)
            e_dist_start_p = Hypot(points(i).y - points(a).y, points(i).x - points(a).x)
            e_dist_end_p = Hypot(points(i).y - points(b).y, points(i).x - points(b).x)

            d_angle1 = d_angle(points(a).x, points(a).y, points(b).x, points(b).y, points(i).x, points(i).y)
            ' An angle above pi is folded back into 0..pi, so only its size is compared with pi/6
            ' below.
            If d_angle1 > Math.PI Then d_angle1 = (2 * Math.PI - d_angle1)

            d_angle2 = d_angle(points(b).x, points(b).y, points(a).x, points(a).y, points(i).x, points(i).y)
            If d_angle2 > Math.PI Then d_angle2 = (2 * Math.PI - d_angle2)

            ' The foot lies on the segment, and distance1 and distance2 are its distances along
            ' the segment from the start and from the end. In the example they are 3 and 7. With
            ' step 2 the limit is 4.00002, so only distance1 passes and the start-only branch
            ' runs.
            If (pd(ie).t >= 0 And pd(ie).t <= 1) Then
                Dim distance1 As Double = pd(ie).t * pd(ie).e_length
                Dim distance2 As Double = (1 - pd(ie).t) * pd(ie).e_length

                If distance1 < (2.00001 * step_Renamed) And distance2 < (2.00001 * step_Renamed) Then
                    ' Both ends are within reach, so t picks the end. The middle range, 0.2 to
                    ' 0.8, always counts as the perpendicular foot.
                    If pd(ie).t < 0.2 Then
                        If d_angle1 > (Math.PI / 6) Then
                            pd(ie).common_point = modDataStructures.commonPoint.START_POINT_
                        Else
                            pd(ie).common_point = modDataStructures.commonPoint.INTERSECTION_POINT_
                        End If
                    Else
                        If pd(ie).t > 0.8 Then
                            If d_angle2 > (Math.PI / 6) Then
                                pd(ie).common_point = modDataStructures.commonPoint.END_POINT_
                            Else
                                pd(ie).common_point = modDataStructures.commonPoint.INTERSECTION_POINT_
                            End If
                        Else
                            pd(ie).common_point = modDataStructures.commonPoint.INTERSECTION_POINT_
                        End If
                    End If
                ElseIf distance1 < (2.00001 * step_Renamed) Then
                    ' Only the start is near. It is chosen when its angle exceeds pi/6, and
                    ' otherwise the foot is kept.
                    If d_angle1 > (Math.PI / 6) Then
                        pd(ie).common_point = modDataStructures.commonPoint.START_POINT_
                    Else
                        pd(ie).common_point = modDataStructures.commonPoint.INTERSECTION_POINT_
                    End If
                ElseIf distance2 < (2.00001 * step_Renamed) Then
                    If d_angle2 > (Math.PI / 6) Then
                        pd(ie).common_point = modDataStructures.commonPoint.END_POINT_
                    Else
                        pd(ie).common_point = modDataStructures.commonPoint.INTERSECTION_POINT_
                    End If
                Else
                    pd(ie).common_point = modDataStructures.commonPoint.INTERSECTION_POINT_
                End If
            ElseIf pd(ie).t < 0 Then
                If e_dist_start_p <= check_dist Then
                    pd(ie).common_point = modDataStructures.commonPoint.START_POINT_
                Else
                    pd(ie).common_point = modDataStructures.commonPoint.NO_POINT_
                End If
            ElseIf pd(ie).t > 1 Then
                If e_dist_end_p <= check_dist Then
                    pd(ie).common_point = modDataStructures.commonPoint.END_POINT_
                Else
                    pd(ie).common_point = modDataStructures.commonPoint.NO_POINT_
                End If
            End If

            ' Brings e_dist into line with the chosen feature. For NO_POINT_ it becomes the
            ' distance to the endpoint on the side the point lies beyond.
            Select Case pd(ie).common_point
                Case modDataStructures.commonPoint.START_POINT_ : pd(ie).e_dist = e_dist_start_p
                Case modDataStructures.commonPoint.END_POINT_ : pd(ie).e_dist = e_dist_end_p
                Case modDataStructures.commonPoint.NO_POINT_
                    If pd(ie).t < 0 Then
                        pd(ie).e_dist = e_dist_start_p
                    Else
                        pd(ie).e_dist = e_dist_end_p
                    End If
                ' INTERSECTION_POINT_ keeps the perpendicular distance computed above.
                Case Else
            End Select

        Next

    End Sub

End Module
