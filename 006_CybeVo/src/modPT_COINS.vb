' Validates input geometry by returning False if any two compared points lie closer than a
' bounding-box-based threshold, or if any entity's start and end names fail the strcmp test. Each
' hit reports an internal error, and True means no hit.
Imports CybeVo.modDataStructures

Module modPT_COINS

    Function check_for_coinciding_points(ByRef num_points As Integer, ByRef points As Type_Point(), ByRef Xmin As Double, ByRef Ymin As Double, ByRef Xmax As Double, ByRef Ymax As Double, ByRef num_entities As Integer, ByRef entities As Type_Entity(), ByRef entities1 As Type_Entity1()) As Boolean

        Dim i, j As Integer
        Dim dist_x, dist_y, dist_min_pts As Double
        Dim check_check_error As Boolean

        ' The threshold is the shorter bounding-box side times the square root of DBL_EPSILON. For
        ' example, a 100 by 20 box uses 20 times that root.
        dist_min_pts = Xmax - Xmin
        If dist_min_pts > Ymax - Ymin Then dist_min_pts = Ymax - Ymin

        dist_min_pts *= Math.Sqrt(DBL_EPSILON)
        check_check_error = True

        For i = 1 To num_points
            For j = i + 1 To num_points
                ' Pairs whose names begin with T and P, in either order, are never compared, so
                ' such points may coincide.
                If Not (Left(points(i).name, 1) = "T" And Left(points(j).name, 1) = "P") AndAlso Not (Left(points(i).name, 1) = "P" And Left(points(j).name, 1) = "T") Then

                    dist_y = points(j).y - points(i).y
                    dist_x = points(j).x - points(i).x

                    If modESD.Hypot(dist_y, dist_x) < dist_min_pts Then
                        Call messegef("\n Internal error (detected in PT_coinc.c):")
                        check_check_error = False
                    End If

                End If
            Next j
        Next i

        For i = 1 To num_entities
            If Not modESD.strcmp(entities(i).start_point, entities(i).end_point) Then
                Call messegef("\n Internal error (detected in PT_coinc.c):")
                check_check_error = False
            End If
        Next i

        Return check_check_error
    End Function


End Module
