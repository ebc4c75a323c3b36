''' <summary>
''' Point-in-polygon test for a polygon held closed in polygon(0..nodes_in_loop), entry
''' nodes_in_loop repeating entry 0, as recholes builds it.
''' </summary>
Partial Module modPOLYPOIN

    ''' <summary>
    ''' Same answer as polypoin (i, O, b or e) for the closed polygon polygon(0..nodes_in_loop),
    ''' which is left unchanged: the test runs on a copy.
    ''' </summary>
    Function polypoin1(ByRef nodes_in_loop As Integer, ByRef polygon As Type_Point(), ByRef check_point As Type_Point) As Type_In_Or_Out
        Dim copy(nodes_in_loop) As Type_Point
        For k = 0 To nodes_in_loop
            copy(k) = polygon(k)
        Next
        Return polypoin(nodes_in_loop, copy, check_point)
    End Function

End Module
