''' <summary>
''' Appends an element with four node indices, a subregion name and a subregion number to a 1-based
''' element array. When the count passes the allocation, it grows the array through
''' reallocate_elements and returns False only if that growth fails.
''' </summary>
Module modADD_ELEM
Private Const PRINT_CALLED_FROM_PROCEDURE = True
    Public Function add_element(ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements() As Type_Element, ByRef node1 As Integer, ByRef node2 As Integer, ByRef node3 As Integer, ByRef node4 As Integer, ByRef subregion_name As String, ByRef ireg As Integer, ByRef called_from_procedure As String) As Boolean
        ' The count rises first, so the new element goes to index num_elements. The array is sized
        ' allocated + 1, so an index equal to the allocation is still valid.
        num_elements = num_elements + 1

        If num_elements > num_elements_allocated Then
            If Not reallocate_elements(elements, num_elements_allocated) Then
                messegef(" In add_elem(): cannot reallocate elements - not enough RAM.\n")
                add_element = False
                Exit Function
            End If
        End If

        elements(num_elements).node1 = node1
        elements(num_elements).node2 = node2
        elements(num_elements).node3 = node3
        elements(num_elements).node4 = node4
        StrCpy(elements(num_elements).subregion_name, subregion_name)
        elements(num_elements).i_subregion_number = ireg

        If num_elements \ 1000 * 1000 = num_elements Then
            messegef(" Meshing ...  Current number of elements:  " & CStr(num_elements))
        End If


        add_element = True
    End Function
End Module
