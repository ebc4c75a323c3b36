' Returns False at the first point named with a leading "T" that lies within 10*sqrt(DBL_EPSILON)
' of a non-T point that is not mutually linked to it through iTP, and True otherwise.
Option Strict On
Module modTPCOI_CH
    ''' <summary>
    ''' kkk and kkk1 are ByRef loop counters, so after a False return they hold the clashing pair.
    ''' </summary>
    Function P_and_T_pointing_coincidence_check(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef kkk As Integer, ByRef kkk1 As Integer) As Boolean
        For kkk = 1 To num_points
            If (Left(points(kkk).name, 1) = "T") Then
                For kkk1 = 1 To num_points
                    If (Left(points(kkk1).name, 1) <> "T") Then
                        If (Not (Hypot(points(kkk1).y - points(kkk).y, points(kkk1).x - points(kkk).x) > 10.0 * sqrt(DBL_EPSILON)) AndAlso ((points(kkk).iTP <> kkk1) Or (points(kkk1).iTP <> kkk))) Then
                            Return False
                        End If
                    End If
                Next kkk1
            End If
        Next kkk
        Return True
    End Function
End Module
