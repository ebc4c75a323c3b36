''' <summary>
''' Coincidence of a T point (an inner point with its own step) with a P point (a corner of the
''' geometry), as t_points asks for it.
''' </summary>
Partial Module modT_POINTS

    ''' <summary>
    ''' Sets coinciding when T point i_T lies on a P point: when coinciding_T_and_P has paired
    ''' them (iTP) or when a P point lies closer than Dist_T_Min. Returns False only when i_T is
    ''' no point.
    ''' </summary>
    Public Function t_and_p_coinciding(ByRef Dist_T_Min As Double, ByRef i_T As Integer, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef points1() As Type_Point1, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, ByRef coinciding As Boolean) As Boolean
        coinciding = False
        If i_T < 1 OrElse i_T > num_points Then Return False
        Dim ip As Integer = points(i_T).iTP
        If ip < 1 OrElse ip > num_points Then
            ip = 0
            For j = 1 To num_points
                If j <> i_T AndAlso Left(points(j).name, 1) = "P" Then
                    If Hypot(points(j).y - points(i_T).y, points(j).x - points(i_T).x) < Dist_T_Min Then
                        ip = j
                        Exit For
                    End If
                End If
            Next
        End If
        If ip = 0 Then Return True
        coinciding = True
        Return True
    End Function

End Module
