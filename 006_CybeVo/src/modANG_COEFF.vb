''' <summary>
''' Finds the sharpest corner on all subregion boundaries and turns it into a coefficient between
''' 0.1 and 0.6. Each subregion's signed counter-clockwise entity order is walked. At each entity's
''' first vertex, the angle that d_angle gives from that vertex, the entity's far end and the
''' previous entity's start is checked against a running minimum, and the minimum then picks a
''' coefficient from 5-degree bands.
''' </summary>
Module modANG_COEFF
    Public Function ang_coef(ByRef points() As Type_Point, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1) As Double
        Dim i As Integer
        Dim ie As Integer
            Dim istart_point As Integer
            Dim iend_point As Integer
        Dim ist As Integer
            Dim ile As Integer
            Dim iil As Integer
        Dim angle As Double
        Dim angle_min As Double
        Dim aux_ang_retn As Double

        For ist = 1 To num_subregions
            ' The minimum is set to 2π only before the first subregion, so it carries across
            ' subregions. With no subregions it stays 0 and the result is 0.1.
            If ist = 1 Then angle_min = 2 * Math.PI
            For i = 1 To subregions(ist).num_ent_in_reg
                ile = subregions1(ist).i_ccw_order(i)
                ' A negative entry means the entity is run backwards, so its endpoints are
                ' swapped.
                If ile > 0 Then
                    istart_point = entities1(ile).i_start_point
                    iend_point = entities1(ile).i_end_point
                Else
                    istart_point = entities1(-ile).i_end_point
                    iend_point = entities1(-ile).i_start_point
                End If
                ' The first entity's predecessor wraps round to the last entry, which closes the
                ' loop.
                If i = 1 Then
                    ie = subregions1(ist).i_ccw_order(subregions(ist).num_ent_in_reg)
                Else
                    ie = subregions1(ist).i_ccw_order(i - 1)
                End If
                If ie > 0 Then
                    iil = entities1(ie).i_start_point
                Else
                    iil = entities1(-ie).i_end_point
                End If
                angle = d_angle(points(istart_point).x, points(istart_point).y, points(iend_point).x, points(iend_point).y, points(iil).x, points(iil).y)
                If angle < angle_min Then
                    angle_min = angle
                End If
            Next i
        Next ist
        ' For example, a smallest angle of 0.4 rad, about 22.9 degrees, falls in the 20 to 25 band
        ' and gives 0.4.
        If angle_min * 180 / Math.PI >= 30 Then
            aux_ang_retn = 0.6
        ElseIf angle_min * 180 / Math.PI >= 25 Then
            aux_ang_retn = 0.5
        ElseIf angle_min * 180 / Math.PI >= 20 Then
            aux_ang_retn = 0.4
        ElseIf angle_min * 180 / Math.PI >= 15 Then
            aux_ang_retn = 0.3
        ElseIf angle_min * 180 / Math.PI >= 10 Then
            aux_ang_retn = 0.2
        Else
            'angle_min * 180.0 / PI < 10.0
            aux_ang_retn = 0.1
        End If
        ang_coef = aux_ang_retn

    End Function
End Module
