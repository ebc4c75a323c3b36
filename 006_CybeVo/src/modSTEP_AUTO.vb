''' <summary>
''' Automatic step grading used by Quad_Build on its retry passes.
''' </summary>
Module modSTEP_AUTO

    ''' <summary>
    ''' Grades the entity steps at the points they share: an entity's step may exceed the
    ''' smallest step of the entities meeting it at either end by the factor (1 + dif) at most,
    ''' and is lowered to that bound otherwise. Repeats until no step changes, so a small step
    ''' spreads along the boundary; a smaller dif gives a more even mesh (0 makes the steps at
    ''' every shared point equal). No step is raised. Returns False when an entity has no end
    ''' points.
    ''' </summary>
    Public Function step_auto(ByRef dif As Double, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef points1() As Type_Point1,
                              ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1,
                              ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1) As Boolean
        Dim factor As Double = 1.0# + Math.Max(dif, 0.0#)
        Dim smallest(num_points + 1) As Double
        For ie = 1 To num_entities
            If entities1(ie).i_start_point < 1 OrElse entities1(ie).i_end_point < 1 Then Return False
        Next
        Dim changed As Boolean = True
        Dim passes As Integer = 0
        Do While changed AndAlso passes <= num_entities
            changed = False
            passes += 1
            For ip = 0 To num_points + 1
                smallest(ip) = Double.MaxValue
            Next
            For ie = 1 To num_entities
                If entities(ie).step_size <= 0 Then Continue For
                Dim a As Integer = entities1(ie).i_start_point, b As Integer = entities1(ie).i_end_point
                If entities(ie).step_size < smallest(a) Then smallest(a) = entities(ie).step_size
                If entities(ie).step_size < smallest(b) Then smallest(b) = entities(ie).step_size
            Next
            For ie = 1 To num_entities
                If entities(ie).step_size <= 0 Then Continue For
                Dim bound As Double = factor * Math.Min(smallest(entities1(ie).i_start_point), smallest(entities1(ie).i_end_point))
                If entities(ie).step_size > bound * (1.0# + 0.000001) Then
                    entities(ie).step_size = bound
                    changed = True
                End If
            Next
        Loop
        Return True
    End Function

End Module
