''' <summary>
''' Allocates and frees the point, entity and subregion arrays. Each allocate_ function resets the
''' caller's count to zero and sizes the array to its modDataStructures maximum plus one, so slots 0
''' through max+1 exist for 1-based use; entity and subregion slots also get defaults. The free_
''' routines shrink an array to one element.
''' </summary>
Module modINPALLOC
    Public Function allocate_points(ByRef points() As modDataStructures.Type_Point, ByRef num_points As Integer) As Boolean
        num_points = 0
        ReDim points(modDataStructures.MAX_POINTS + 1)
        allocate_points = True
    End Function
    Public Function allocate_entities(ByRef entities() As modDataStructures.Type_Entity, ByRef num_entities As Integer) As Boolean
        num_entities = 0
        ReDim entities(modDataStructures.max_entities + 1)
        ' Every entity slot from 1 starts as STEP_DEFINED with ratio -1.0 and no segments; slot 0
        ' keeps the type's default values.
        For ient = 1 To modDataStructures.max_entities + 1
            entities(ient).Step_Definition = modDataStructures.Enum_Step_Definition.STEP_DEFINED
            entities(ient).ratio = -1.0
            entities(ient).num_segments = 0
        Next ient
        allocate_entities = True
    End Function
    Public Function allocate_subregions(ByRef subregions() As modDataStructures.Type_Subregion, ByRef num_subregions As Integer) As Boolean
        num_subregions = 0
        ReDim subregions(modDataStructures.MAX_SUBREGIONS + 1)
        For ir = 1 To modDataStructures.MAX_SUBREGIONS + 1
            subregions(ir).num_ent_in_reg = 0
            subregions(ir).nseq = 0
            ' Each subregion gets sequence slots 0 to MAX_SEQUENCES_PER_SUBREGION, but only slots
            ' from 1 receive an ent_s_name array, sized for MAX_ENTITIES_PER_SEQUENCE+1 names.
            ReDim subregions(ir).seq(modDataStructures.MAX_SEQUENCES_PER_SUBREGION)
            For jdum = 1 To modDataStructures.MAX_SEQUENCES_PER_SUBREGION
                subregions(ir).seq(jdum).num_ent_in_seq = 0
                ReDim subregions(ir).seq(jdum).ent_s_name(modDataStructures.MAX_ENTITIES_PER_SEQUENCE + 1)
            Next jdum
        Next ir
        allocate_subregions = True
    End Function
    Public Sub free_points(ByRef points() As modDataStructures.Type_Point)
        ReDim points(0)
    End Sub
    Public Sub free_entities(ByRef entities() As modDataStructures.Type_Entity)
        ReDim entities(0)
    End Sub
    Public Sub free_subregions(ByRef subregions() As modDataStructures.Type_Subregion)
        ReDim subregions(0)
    End Sub
End Module
