''' <summary>
''' For each member k of each subregion, stores in subregions1(j).sub_ent.i_ent_name(k) the 1-based
''' index of the entity whose name equals ent_name(k). Slots with no match keep their value, and
''' when entity names repeat, the last match wins.
''' </summary>
Module modSUBREGION1

    Public Sub subreg1(ByRef num_entities As Integer,
                       ByRef entities As Type_Entity(),
                       ByRef num_subregions As Integer,
                       ByRef subregions As Type_Subregion(),
                       ByRef subregions1 As Type_Subregion1())

        Dim j, k As Integer

        For i As Integer = 1 To num_entities
            For j = 1 To num_subregions
                For k = 1 To subregions(j).num_ent_in_reg
                    If Not strcmp(New String(entities(i).name), subregions(j).ent_name(k)) Then
                        subregions1(j).sub_ent.i_ent_name(k) = i
                    End If
                Next
            Next
        Next

    End Sub

End Module
