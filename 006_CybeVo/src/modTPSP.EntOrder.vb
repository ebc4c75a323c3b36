''' <summary>
''' Boundary ordering of one subregion for T_points_subregion_names.
''' </summary>
Partial Module modTPSP

    ''' <summary>
    ''' Orders the entities of subregion ireg into one closed counterclockwise chain.
    ''' i_ent_name(k) receives the entity index of the subregion's k-th entity name, and
    ''' i_ccw_order(1..num_ent_in_reg) the chained entity indices, positive when the entity is
    ''' walked from its start point to its end point and negative when walked backwards.
    ''' Returns False for an unknown entity name or a boundary that does not close.
    ''' </summary>
    Function Tpsp_entorder(ByRef ireg As Integer, ByRef num_points As Integer, ByRef points As Type_Point(),
                           ByRef num_entities As Integer, ByRef entities As Type_Entity(), ByRef i_ccw_order As Integer(),
                           ByRef i_start_point As Integer(), ByRef i_end_point As Integer(),
                           ByRef num_subregions As Integer, ByRef subregions As Type_Subregion(), ByRef i_ent_name As Integer()) As Boolean
        Dim n As Integer = subregions(ireg).num_ent_in_reg
        If n < 1 Then Return False
        For k = 1 To n
            i_ent_name(k) = 0
            For j = 1 To num_entities
                If Not strcmp(subregions(ireg).ent_name(k), New String(entities(j).name)) Then
                    i_ent_name(k) = j
                    Exit For
                End If
            Next j
            If i_ent_name(k) = 0 Then Return False
        Next k

        Dim used(n) As Boolean
        i_ccw_order(1) = i_ent_name(1)
        used(1) = True
        Dim first_point As Integer = i_start_point(i_ent_name(1))
        Dim current As Integer = i_end_point(i_ent_name(1))
        For m = 2 To n
            Dim found As Boolean = False
            For k = 2 To n
                If used(k) Then Continue For
                Dim e As Integer = i_ent_name(k)
                If i_start_point(e) = current Then
                    i_ccw_order(m) = e
                    current = i_end_point(e)
                    found = True
                ElseIf i_end_point(e) = current Then
                    i_ccw_order(m) = -e
                    current = i_start_point(e)
                    found = True
                End If
                If found Then used(k) = True : Exit For
            Next k
            If Not found Then Return False
        Next m
        If current <> first_point Then Return False

        ' Twice the signed area of the polygon through the chain's vertices; a negative one is
        ' clockwise, and the chain is then reversed.
        Dim area2 As Double = 0
        For m = 1 To n
            Dim e1 As Integer = i_ccw_order(m)
            Dim p1 As Integer = If(e1 > 0, i_start_point(e1), i_end_point(-e1))
            Dim p2 As Integer = If(e1 > 0, i_end_point(e1), i_start_point(-e1))
            area2 += points(p1).x * points(p2).y - points(p2).x * points(p1).y
        Next m
        If area2 < 0 Then
            Dim rev(n) As Integer
            For m = 1 To n
                rev(m) = -i_ccw_order(n + 1 - m)
            Next m
            For m = 1 To n
                i_ccw_order(m) = rev(m)
            Next m
        End If
        Return True
    End Function

End Module
