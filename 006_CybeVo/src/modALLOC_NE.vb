''' <summary>
''' Creates and grows the 1-based node and element arrays. The allocate functions reset the counts,
''' set the global limits and size each array one slot past its limit. The reallocate functions
''' raise the allocation by a third and resize with ReDim Preserve, keeping the existing entries;
''' all four return True.
''' </summary>
Module modALLOC_NE
    Public Function allocate_nodes(ByRef nodes() As Type_Node, ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer) As Boolean
        num_nodes = 0
        num_nodes_allocated = 0
        MAX_NODES = 10000
        MAX_NODES_CONNECTED = 25

        ReDim nodes(MAX_NODES + 1)

        num_nodes_allocated = MAX_NODES

        For i = 1 To num_nodes_allocated
            StrCpy(nodes(i).name, "")
            nodes(i).belongs_to = Enum_Node_Belongs_To.NOT_PROCESSED_YET
            nodes(i).x = 0.0
            nodes(i).y = 0.0
        Next i

        allocate_nodes = True
    End Function

    Public Function allocate_elements(ByRef elements() As Type_Element, ByRef num_elements As Integer, ByRef num_elements_allocated As Integer) As Boolean
        num_elements = 0
        num_elements_allocated = 0
        MAX_ELEMENTS = 10000

        ReDim elements(MAX_ELEMENTS + 1)

        num_elements_allocated = MAX_ELEMENTS

        allocate_elements = True
    End Function

    Public Function reallocate_nodes(ByRef nodes() As Type_Node, ByRef num_nodes_allocated As Integer) As Boolean
        Dim temp As Integer = num_nodes_allocated
        ' The third is computed in floating point and converted back to Integer, so 10000 becomes
        ' 13333. Only the new slots from temp + 1 are cleared.
        num_nodes_allocated = num_nodes_allocated + num_nodes_allocated / 3
        ReDim Preserve nodes(num_nodes_allocated + 1)
        For i = temp + 1 To num_nodes_allocated
            StrCpy(nodes(i).name, "")
            nodes(i).belongs_to = Enum_Node_Belongs_To.NOT_PROCESSED_YET
            nodes(i).x = 0.0
            nodes(i).y = 0.0
        Next i
        reallocate_nodes = True
    End Function

    Public Function reallocate_elements(ByRef elements() As Type_Element, ByRef num_elements_allocated As Integer) As Boolean
        ' Grows by the same third as the node array, for example from 13333 to 17777. The new
        ' slots are not cleared and keep default values.
        num_elements_allocated = num_elements_allocated + num_elements_allocated / 3
        ReDim Preserve elements(num_elements_allocated + 1)
        reallocate_elements = True
    End Function

End Module
