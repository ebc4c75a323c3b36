''' <summary>
''' Fills the circle centre Xc, Yc of each arc entity in entities1: a THIRD_POINT arc gets the
''' centre of the circle through its start, end and i_cd_point, and a center_point arc copies the
''' i_cd_point coordinates. Lines and arcs with other definitions are left as they are. The first
''' nearly collinear triple ends the call with QG_TOO_LARGE_RADIUS, keeping earlier arcs' centres.
''' </summary>
Friend Module modf3_to_c

#Region "Public Methods"

    Public Function f3_to_c( _
                            ByRef points() As Type_Point, _
                            ByRef num_entities As Integer, _
                            ByRef entities() As Type_Entity, _
                            ByRef entities1() As Type_Entity1, _
           ByRef ret_code As Return_Code) As Boolean
        Dim x11 As Double
        Dim x12 As Double
        Dim x13 As Double
        Dim x21 As Double
        Dim x22 As Double
        Dim x23 As Double
        Dim x31 As Double
        Dim y11 As Double
        Dim y12 As Double
        Dim y13 As Double
        Dim y21 As Double
        Dim y22 As Double
        Dim y23 As Double
        Dim y31 As Double

        Dim j As Integer
        Dim den As Double


        f3_to_c = True


        For j = 1 To num_entities
            'find center of circle given three points on the circle.

            If entities(j).Entity_Type = Enum_Entity_Type.CCWA_ENTITY Or _
               entities(j).Entity_Type = Enum_Entity_Type.CWA_ENTITY Then

                If entities(j).Circle_Definition = Enum_Circle_Definition.THIRD_POINT Then
                    x11 = points(entities1(j).i_start_point).x
                    y11 = points(entities1(j).i_start_point).y

                    x21 = points(entities1(j).i_end_point).x
                    y21 = points(entities1(j).i_end_point).y

                    x31 = points(entities1(j).i_cd_point).x
                    y31 = points(entities1(j).i_cd_point).y

                    ' Equal distance from the centre to the third point and to each endpoint gives
                    ' two linear equations, x12·Xc + y12·Yc = x13 and x22·Xc + y22·Yc = x23,
                    ' solved below by Cramer's rule.
                    x12 = x31 - x11
                    y12 = y31 - y11
                    x22 = x31 - x21
                    y22 = y31 - y21
                    x13 = (x31 * x31 - x11 * x11 + y31 * y31 - y11 * y11) / 2.0#
                    x23 = (x31 * x31 - x21 * x21 + y31 * y31 - y21 * y21) / 2.0#

                    den = x12 * y22 - y12 * x22
                    y13 = x13 * y22 - y12 * x23
                    y23 = x12 * x23 - x13 * x22
                    ' den is near zero when the three points lie almost on one line, where the
                    ' radius grows without bound; the threshold is absolute, not scaled by
                    ' coordinate size.
                    If Math.Abs(den) < 0.0000001 Then
                        ret_code = Return_Code.QG_TOO_LARGE_RADIUS
                        f3_to_c = False
                        Exit Function
                    End If

                    ' Example: start (1,0), end (-1,0) and third point (0,1) give den = -2 with
                    ' both numerators 0, so the centre is (0,0).
                    entities1(j).Xc = y13 / den
                    entities1(j).Yc = y23 / den

                End If

                If entities(j).Circle_Definition = Enum_Circle_Definition.center_point Then

                    entities1(j).Xc = points(entities1(j).i_cd_point).x
                    entities1(j).Yc = points(entities1(j).i_cd_point).y

                End If

            End If



        Next j


    End Function

#End Region ' Public Methods

End Module
