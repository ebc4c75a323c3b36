Module modBOT_PAIR
    Private i12, i, i1, j, pnt As Integer
    Private ps() As Integer
    Private angle_lc, angle_bc, angle_tc, angle_rc, Bx, By, Tx, Ty, Rx, Ry, Lx, Ly As Double
    Private zbc, ztc, zrc, zlc, pair_ok As Boolean
    Public Function bot_pair(ByRef num_nodes As Integer, ByRef nodes() As Type_Node, ByRef num_elements As Integer, ByRef elements() As Type_Element) As Boolean
        pair_ok = True
        For i = 1 To num_elements
            If elements(i).node1 <> -1 Then
                Lx = nodes(elements(i).node1).x
                Ly = nodes(elements(i).node1).y
                Bx = nodes(elements(i).node2).x
                By = nodes(elements(i).node2).y
                Tx = nodes(elements(i).node3).x
                Ty = nodes(elements(i).node3).y
                Rx = nodes(elements(i).node4).x
                Ry = nodes(elements(i).node4).y
                angle_bc = d_angle(Lx, Ly, Bx, By, Rx, Ry)
                angle_tc = d_angle(Bx, By, Tx, Ty, Lx, Ly)
                angle_rc = d_angle(Tx, Ty, Rx, Ry, Bx, By)
                angle_lc = d_angle(Rx, Ry, Lx, Ly, Tx, Ty)
                zbc = False
                ztc = False
                zrc = False
                zlc = False
                If angle_bc > Math.PI - 100 * Math.Sqrt(2.22044604925031E-16) Then zbc = True
                If angle_tc > Math.PI - 100 * Math.Sqrt(2.22044604925031E-16) Then ztc = True
                If angle_rc > Math.PI - 100 * Math.Sqrt(2.22044604925031E-16) Then zrc = True
                If angle_lc > Math.PI - 100 * Math.Sqrt(2.22044604925031E-16) Then zlc = True
                For j = 1 To 4
                    pnt = 0
                    If j = 1 And zbc = False OrElse j = 2 And ztc = False OrElse j = 3 And zrc = False OrElse j = 4 And zlc = False Then Continue For
                    For i1 = 1 To num_elements
                        If i1 <> i Then
                            If elements(i1).node1 = -1 Then Continue For
                            If elements(i).i_subregion_number <> elements(i1).i_subregion_number Then Continue For
                            ' pairs opposite edges
                            If zbc = True Then
                                If elements(i).node1 = elements(i1).node1 And elements(i).node4 = elements(i1).node2 And elements(i).node2 = elements(i1).node4 Then
                                    pnt = elements(i).node1
                                    elements(i).node1 = elements(i).node2
                                    elements(i).node2 = elements(i).node3
                                    elements(i).node3 = elements(i).node4
                                    elements(i).node4 = elements(i1).node3
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                ElseIf elements(i).node1 = elements(i1).node4 And elements(i).node4 = elements(i1).node1 And elements(i).node2 = elements(i1).node3 Then
                                    pnt = elements(i).node1
                                    elements(i).node1 = elements(i).node2
                                    elements(i).node2 = elements(i).node3
                                    elements(i).node3 = elements(i).node4
                                    elements(i).node4 = elements(i1).node2
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                ElseIf elements(i).node1 = elements(i1).node3 And elements(i).node4 = elements(i1).node4 And elements(i).node2 = elements(i1).node2 Then
                                    pnt = elements(i).node1
                                    elements(i).node1 = elements(i).node2
                                    elements(i).node2 = elements(i).node3
                                    elements(i).node3 = elements(i).node4
                                    elements(i).node4 = elements(i1).node1
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                ElseIf elements(i).node1 = elements(i1).node2 And elements(i).node4 = elements(i1).node3 And elements(i).node2 = elements(i1).node1 Then
                                    pnt = elements(i).node1
                                    elements(i).node1 = elements(i).node2
                                    elements(i).node2 = elements(i).node3
                                    elements(i).node3 = elements(i).node4
                                    elements(i).node4 = elements(i1).node4
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                End If
                            End If
                            ' pairs opposite edges
                            If zlc = True Then
                                If elements(i).node4 = elements(i1).node1 And elements(i).node1 = elements(i1).node4 And elements(i).node3 = elements(i1).node2 Then
                                    pnt = elements(i).node4
                                    elements(i).node1 = elements(i).node1
                                    elements(i).node2 = elements(i).node2
                                    elements(i).node3 = elements(i).node3
                                    elements(i).node4 = elements(i1).node3
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                ElseIf elements(i).node4 = elements(i1).node4 And elements(i).node1 = elements(i1).node3 And elements(i).node3 = elements(i1).node1 Then
                                    pnt = elements(i).node4
                                    elements(i).node1 = elements(i).node1
                                    elements(i).node2 = elements(i).node2
                                    elements(i).node3 = elements(i).node3
                                    elements(i).node4 = elements(i1).node2
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                ElseIf elements(i).node4 = elements(i1).node3 And elements(i).node1 = elements(i1).node2 And elements(i).node3 = elements(i1).node4 Then
                                    pnt = elements(i).node4
                                    elements(i).node1 = elements(i).node1
                                    elements(i).node2 = elements(i).node2
                                    elements(i).node3 = elements(i).node3
                                    elements(i).node4 = elements(i1).node1
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                ElseIf elements(i).node4 = elements(i1).node2 And elements(i).node1 = elements(i1).node1 And elements(i).node3 = elements(i1).node3 Then
                                    pnt = elements(i).node4
                                    elements(i).node1 = elements(i).node1
                                    elements(i).node2 = elements(i).node2
                                    elements(i).node3 = elements(i).node3
                                    elements(i).node4 = elements(i1).node4
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                End If
                            End If
                            If zrc = True Then
                                If elements(i).node3 = elements(i1).node1 And elements(i).node4 = elements(i1).node4 And elements(i).node2 = elements(i1).node2 Then
                                    i12 = elements(i).node1
                                    pnt = elements(i).node3
                                    elements(i).node1 = elements(i1).node4
                                    elements(i).node2 = i12
                                    elements(i).node3 = elements(i1).node2
                                    elements(i).node4 = elements(i1).node3
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                ElseIf elements(i).node3 = elements(i1).node4 And elements(i).node4 = elements(i1).node3 And elements(i).node2 = elements(i1).node1 Then
                                    i12 = elements(i).node1
                                    pnt = elements(i).node3
                                    elements(i).node1 = elements(i1).node3
                                    elements(i).node2 = i12
                                    elements(i).node3 = elements(i1).node1
                                    elements(i).node4 = elements(i1).node2
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                ElseIf elements(i).node3 = elements(i1).node3 And elements(i).node4 = elements(i1).node2 And elements(i).node2 = elements(i1).node4 Then
                                    i12 = elements(i).node1
                                    pnt = elements(i).node3
                                    elements(i).node1 = elements(i1).node2
                                    elements(i).node2 = i12
                                    elements(i).node3 = elements(i1).node4
                                    elements(i).node4 = elements(i1).node1
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                ElseIf elements(i).node3 = elements(i1).node2 And elements(i).node4 = elements(i1).node1 And elements(i).node2 = elements(i1).node3 Then
                                    i12 = elements(i).node1
                                    pnt = elements(i).node3
                                    elements(i).node1 = elements(i1).node1
                                    elements(i).node2 = i12
                                    elements(i).node3 = elements(i1).node3
                                    elements(i).node4 = elements(i1).node4
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                End If
                            End If
                            If ztc = True Then
                                If elements(i).node2 = elements(i1).node1 And elements(i).node3 = elements(i1).node4 And elements(i).node1 = elements(i1).node2 Then
                                    i12 = elements(i).node4
                                    pnt = elements(i).node2
                                    elements(i).node1 = elements(i1).node4
                                    elements(i).node2 = i12
                                    elements(i).node3 = elements(i1).node2
                                    elements(i).node4 = elements(i1).node3
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                ElseIf elements(i).node2 = elements(i1).node4 And elements(i).node3 = elements(i1).node3 And elements(i).node1 = elements(i1).node1 Then
                                    i12 = elements(i).node4
                                    pnt = elements(i).node2
                                    elements(i).node1 = elements(i1).node3
                                    elements(i).node2 = i12
                                    elements(i).node3 = elements(i1).node1
                                    elements(i).node4 = elements(i1).node2
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                ElseIf elements(i).node2 = elements(i1).node3 And elements(i).node3 = elements(i1).node2 And elements(i).node1 = elements(i1).node4 Then
                                    i12 = elements(i).node4
                                    pnt = elements(i).node2
                                    elements(i).node1 = elements(i1).node2
                                    elements(i).node2 = i12
                                    elements(i).node3 = elements(i1).node4
                                    elements(i).node4 = elements(i1).node1
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                ElseIf elements(i).node2 = elements(i1).node2 And elements(i).node3 = elements(i1).node1 And elements(i).node1 = elements(i1).node3 Then
                                    i12 = elements(i).node4
                                    pnt = elements(i).node2
                                    elements(i).node1 = elements(i1).node1
                                    elements(i).node2 = i12
                                    elements(i).node3 = elements(i1).node3
                                    elements(i).node4 = elements(i1).node4
                                    elements(i1).node1 = -1
                                    elements(i1).node2 = -1
                                    elements(i1).node3 = -1
                                    elements(i1).node4 = -1
                                    nodes(pnt).x = 1.0E+32
                                End If
                            End If
                        End If
                    Next i1
                Next j
            End If
        Next i
        ReDim ps(num_nodes + 1)
        i1 = 0
        For i = 1 To num_nodes
            If nodes(i).x < 1.0E+31 Then
                i1 = i1 + 1
                nodes(i1) = nodes(i).Clone()
                ps(i) = i1
            End If
        Next i
        num_nodes = i1
        i1 = 0
        For i = 1 To num_elements
            If elements(i).node1 <> -1 Then
                i1 = i1 + 1
                elements(i).node1 = ps(elements(i).node1)
                elements(i).node2 = ps(elements(i).node2)
                elements(i).node3 = ps(elements(i).node3)
                elements(i).node4 = ps(elements(i).node4)
                elements(i1) = elements(i).Clone()
            End If
        Next i
        num_elements = i1
        If UBound(ps) > 0 Then
            ReDim ps(0)
        End If
        bot_pair = pair_ok
    End Function

End Module
