''' <summary>
''' Repairs the node order and angle quality of a mesh's quadrilateral elements in one pass.
''' overall_success_of_laplas2 reads each element's corner coordinates from nodes, measures the four
''' corner angles with d_angle, and uses IfTriangle to leave alone any element that repeats a node.
''' When the angles do not sum to 2π, it tries up to four other node orders. An element with an
''' angle above ae, or with a small angle touching a subregion node, is cut along the diagonal from
''' its widest corner: one half is written in place and the other goes to add_element. The module
''' fields hold the current element's state and are overwritten for each element.
''' </summary>
Module modLAPLAS2C
    
    ''' <summary>
    ''' all_ok builds up the function result over the whole pass. element_ok is reset for each
    ''' element and turned False when that element fails an angle test below.
    ''' </summary>
    Private all_ok, element_ok As Boolean
    ''' <summary>
    ''' Node indices of the current element's corners a, b, c and d, taken from node1..node4, plus
    ''' the element loop counter. As module fields they keep their last values between calls.
    ''' </summary>
    Private node_a, ie, node_b, node_d, node_c As Integer
    Private xa, ya, xb, yb, xc, yc, xd, yd As Double
    ''' <summary>
    ''' Corner angles of the current element as d_angle returns them, compared against 2π and ae,
    ''' and their sum, which is used to judge the node order.
    ''' </summary>
    Private angle_a, angle_b, angle_c, angle_d, angle_sum As Double
    
    ''' <summary>
    ''' Returns True when any two of the four indices are equal, which is how a triangle stored as a
    ''' quad with a repeated node is recognised. For example, (5, 8, 9, 5) returns True at the first
    ''' test and (5, 8, 9, 12) returns False after all six pairs are compared.
    ''' </summary>
    Private Function IfTriangle(ByVal n1 As Integer, ByVal n2 As Integer, ByVal n3 As Integer, ByVal n4 As Integer) As Boolean
        
        If (n1 = n2) Or (n1 = n3) Or (n1 = n4) Then
            IfTriangle = True
            Exit Function
            
        End If
        
        If (n2 = n3) Or (n2 = n4) Then
            IfTriangle = True
            Exit Function
            
        End If
        
        If (n3 = n4) Then
            IfTriangle = True
            Exit Function
            
        Else
            IfTriangle = False
            
        End If
        
    End Function
    
    ''' <summary>
    ''' Returns True unless some element got no valid node order or no splitting corner. angle_min
    ''' and angle_max come back as the smallest and largest corner angles over non-triangle
    ''' elements. Small angles at corners whose three nodes all lie outside subregions are left out
    ''' of angle_min. trouble is set when no node order passed the sum test. ae is an angle limit in
    ''' radians and small_angle_largest_limit one in degrees. Elements are rewritten in place.
    ''' </summary>
    Public Function overall_success_of_laplas2(ByRef constant_or_linear As Type_Step, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef ae As Double, ByRef small_angle_largest_limit As Double, ByRef nodes() As Type_Node, ByRef num_elements As Integer, ByRef elements() As Type_Element, ByRef angle_min As Double, ByRef angle_max As Double, ByRef trouble As Boolean) As Boolean
        
        all_ok = True
        
        trouble = False
        
        ' Sentinels far outside any angle, so the first real angle replaces them. If every element
        ' is a triangle or num_elements is 0, they come back unchanged.
        angle_max = -1.0E+32
        
        angle_min = 1.0E+32
        
        ' The For end value is fixed when the loop starts, so any element appended during the pass
        ' is not visited.
        For ie = 1 To num_elements
            
            element_ok = True
            
            node_a = elements(ie).node1
            
            node_b = elements(ie).node2
            
            node_c = elements(ie).node3
            
            node_d = elements(ie).node4
            
            xa = nodes(node_a).x
            
            ya = nodes(node_a).y
            
            xb = nodes(node_b).x
            
            yb = nodes(node_b).y
            
            xc = nodes(node_c).x
            
            yc = nodes(node_c).y
            
            xd = nodes(node_d).x
            
            yd = nodes(node_d).y
            
            ' Each angle is taken at its corner between the two neighbouring corners: angle_a at a
            ' between b and d, angle_b at b between c and a, and so on around the quad.
            angle_a = d_angle(xa, ya, xb, yb, xd, yd)
            
            angle_b = d_angle(xb, yb, xc, yc, xa, ya)
            
            angle_c = d_angle(xc, yc, xd, yd, xb, yb)
            
            angle_d = d_angle(xd, yd, xa, ya, xc, yc)
            
            angle_sum = angle_a + angle_b + angle_c + angle_d
            
            ' Elements with a repeated node skip the order repair, the angle statistics and the
            ' splitting, so they never count toward angle_min or angle_max.
            If (Not IfTriangle(node_a, node_b, node_c, node_d)) Then
                
                ' The order is accepted when the sum lies within 100·sqrt(DBL_EPSILON) of 2π. With
                ' the usual double epsilon of about 2.2e-16, that is about 1.5e-6 radians. The
                ' same test follows each reorder below.
                If (System.Math.Abs(angle_sum - 2 * System.Math.PI) > 100 * System.Math.Sqrt(DBL_EPSILON)) Then
                    
                    ' na..nd keep the original order, so each later attempt is a permutation of
                    ' the original corners, not of the previous attempt.
                    Dim na, nb, nc, nd As Integer
                    
                    nd = elements(ie).node4
                    
                    na = elements(ie).node1
                    
                    nb = elements(ie).node2
                    
                    nc = elements(ie).node3
                    
                    ' First attempt swaps the last two corners: (a, b, c, d) becomes (a, b, d, c).
                    ' Indices, coordinates and angles are reloaded because every later step reads
                    ' the module fields.
                    elements(ie).node1 = na
                    
                    elements(ie).node2 = nb
                    
                    elements(ie).node3 = nd
                    
                    elements(ie).node4 = nc
                    
                    node_a = elements(ie).node1
                    
                    node_b = elements(ie).node2
                    
                    node_c = elements(ie).node3
                    
                    node_d = elements(ie).node4
                    
                    xa = nodes(node_a).x
                    
                    ya = nodes(node_a).y
                    
                    xb = nodes(node_b).x
                    
                    yb = nodes(node_b).y
                    
                    xc = nodes(node_c).x
                    
                    yc = nodes(node_c).y
                    
                    xd = nodes(node_d).x
                    
                    yd = nodes(node_d).y
                    
                    angle_a = d_angle(xa, ya, xb, yb, xd, yd)
                    
                    angle_b = d_angle(xb, yb, xc, yc, xa, ya)
                    
                    angle_c = d_angle(xc, yc, xd, yd, xb, yb)
                    
                    angle_d = d_angle(xd, yd, xa, ya, xc, yc)
                    
                    angle_sum = angle_a + angle_b + angle_c + angle_d
                    
                    If (System.Math.Abs(angle_sum - 2 * System.Math.PI) > 100 * System.Math.Sqrt(DBL_EPSILON)) Then
                        
                        ' Second attempt, (d, b, c, a): the first and last original corners
                        ' swapped.
                        elements(ie).node1 = nd
                        
                        elements(ie).node2 = nb
                        
                        elements(ie).node3 = nc
                        
                        elements(ie).node4 = na
                        
                        node_a = elements(ie).node1
                        
                        node_b = elements(ie).node2
                        
                        node_c = elements(ie).node3
                        
                        node_d = elements(ie).node4
                        
                        xa = nodes(node_a).x
                        
                        ya = nodes(node_a).y
                        
                        xb = nodes(node_b).x
                        
                        yb = nodes(node_b).y
                        
                        xc = nodes(node_c).x
                        
                        yc = nodes(node_c).y
                        
                        xd = nodes(node_d).x
                        
                        yd = nodes(node_d).y
                        
                        angle_a = d_angle(xa, ya, xb, yb, xd, yd)
                        
                        angle_b = d_angle(xb, yb, xc, yc, xa, ya)
                        
                        angle_c = d_angle(xc, yc, xd, yd, xb, yb)
                        
                        angle_d = d_angle(xd, yd, xa, ya, xc, yc)
                        
                        angle_sum = angle_a + angle_b + angle_c + angle_d
                        
                        If (System.Math.Abs(angle_sum - 2 * System.Math.PI) > 100 * System.Math.Sqrt(DBL_EPSILON)) Then
                            
                            ' Third attempt, (a, c, b, d): the two middle original corners
                            ' swapped.
                            elements(ie).node1 = na
                            
                            elements(ie).node2 = nc
                            
                            elements(ie).node3 = nb
                            
                            elements(ie).node4 = nd
                            
                            node_a = elements(ie).node1
                            
                            node_b = elements(ie).node2
                            
                            node_c = elements(ie).node3
                            
                            node_d = elements(ie).node4
                            
                            xa = nodes(node_a).x
                            
                            ya = nodes(node_a).y
                            
                            xb = nodes(node_b).x
                            
                            yb = nodes(node_b).y
                            
                            xc = nodes(node_c).x
                            
                            yc = nodes(node_c).y
                            
                            xd = nodes(node_d).x
                            
                            yd = nodes(node_d).y
                            
                            angle_a = d_angle(xa, ya, xb, yb, xd, yd)
                            
                            angle_b = d_angle(xb, yb, xc, yc, xa, ya)
                            
                            angle_c = d_angle(xc, yc, xd, yd, xb, yb)
                            
                            angle_d = d_angle(xd, yd, xa, ya, xc, yc)
                            
                            angle_sum = angle_a + angle_b + angle_c + angle_d
                            
                            If (System.Math.Abs(angle_sum - 2 * System.Math.PI) > 100 * System.Math.Sqrt(DBL_EPSILON)) Then
                                
                                ' Fourth attempt, (a, d, c, b): the second and fourth original
                                ' corners swapped.
                                elements(ie).node1 = na
                                
                                elements(ie).node2 = nd
                                
                                elements(ie).node3 = nc
                                
                                elements(ie).node4 = nb
                                
                                node_a = elements(ie).node1
                                
                                node_b = elements(ie).node2
                                
                                node_c = elements(ie).node3
                                
                                node_d = elements(ie).node4
                                
                                xa = nodes(node_a).x
                                
                                ya = nodes(node_a).y
                                
                                xb = nodes(node_b).x
                                
                                yb = nodes(node_b).y
                                
                                xc = nodes(node_c).x
                                
                                yc = nodes(node_c).y
                                
                                xd = nodes(node_d).x
                                
                                yd = nodes(node_d).y
                                
                                angle_a = d_angle(xa, ya, xb, yb, xd, yd)
                                
                                angle_b = d_angle(xb, yb, xc, yc, xa, ya)
                                
                                angle_c = d_angle(xc, yc, xd, yd, xb, yb)
                                
                                angle_d = d_angle(xd, yd, xa, ya, xc, yc)
                                
                                angle_sum = angle_a + angle_b + angle_c + angle_d
                                
                                ' If all four orders fail, the element keeps this last order and
                                ' still goes through the angle checks below. trouble and all_ok
                                ' report the failure.
                                If (System.Math.Abs(angle_sum - 2 * System.Math.PI) > 100 * System.Math.Sqrt(DBL_EPSILON)) Then
                                    
                                    trouble = True
                                    
                                    all_ok = False
                                    
                                End If
                                
                            End If
                            
                        End If
                        
                    End If
                    
                End If
                
                ' angle_max takes every corner angle of every non-triangle element, including
                ' elements whose order could not be repaired.
                If (angle_max < angle_a) Then
                    
                    angle_max = angle_a
                    
                End If
                
                If (angle_max < angle_b) Then
                    
                    angle_max = angle_b
                    
                End If
                
                If (angle_max < angle_c) Then
                    
                    angle_max = angle_c
                    
                End If
                
                If (angle_max < angle_d) Then
                    
                    angle_max = angle_d
                    
                End If
                
                ' ae is compared with the raw angles, so it must be in d_angle's units, radians as
                ' the 2π test shows. An angle above it marks the element for splitting but does
                ' not stop the statistics.
                If ((angle_a > ae) Or (angle_b > ae) Or (angle_c > ae) Or (angle_d > ae)) Then
                    
                    element_ok = False
                    
                End If
                
                ' The degree limit is converted to radians here; a limit of 30 gives 30·π/180 ≈
                ' 0.5236. A small angle is tolerated when the corner's own node and both its
                ' neighbours lie outside subregions: the GoTo then skips both the failure and the
                ' angle_min update. If any of the three belongs to a subregion, the element is
                ' marked bad and the angle still reaches angle_min.
                If (angle_a < ((small_angle_largest_limit * System.Math.PI) / 180)) Then
                    
                    If Not (nodes(node_a).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And Not (nodes(node_b).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And Not (nodes(node_d).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) Then
                        
                        GoTo L0
                        
                    Else
                        
                        element_ok = False
                        
                    End If
                    
                End If
                
                If (angle_min > angle_a) Then
                    
                    angle_min = angle_a
                    
                End If
                
L0:
                
                ' Corner b uses the same rule with neighbours c and a. The next two blocks check c
                ' with d and b, and d with a and c.
                If (angle_b < ((small_angle_largest_limit * System.Math.PI) / 180)) Then
                    
                    If Not (nodes(node_b).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And Not (nodes(node_c).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And Not (nodes(node_a).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) Then
                        
                        GoTo L1
                        
                    Else
                        
                        element_ok = False
                        
                    End If
                    
                End If
                
                If (angle_min > angle_b) Then
                    
                    angle_min = angle_b
                    
                End If
                
L1:
                
                If (angle_c < ((small_angle_largest_limit * System.Math.PI) / 180)) Then
                    
                    If Not (nodes(node_c).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And Not (nodes(node_d).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And Not (nodes(node_b).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) Then
                        
                        GoTo L2
                        
                    Else
                        
                        element_ok = False
                        
                    End If
                    
                End If
                
                If (angle_min > angle_c) Then
                    
                    angle_min = angle_c
                    
                End If
                
L2:
                
                If (angle_d < ((small_angle_largest_limit * System.Math.PI) / 180)) Then
                    
                    If Not (nodes(node_d).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And Not (nodes(node_a).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) And Not (nodes(node_c).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION) Then
                        
                        GoTo L3
                        
                    Else
                        
                        element_ok = False
                        
                    End If
                    
                End If
                
                If (angle_min > angle_d) Then
                    
                    angle_min = angle_d
                    
                End If
                
L3:
                
                ' A bad element is cut into two triangles along the diagonal from its widest
                ' corner. Each triangle is stored as a quad whose fourth node repeats the first,
                ' so IfTriangle recognises it on later calls.
                If Not (element_ok) Then
                    
                    Dim new_num_nodes As Integer
                    
                    ' new_num_nodes holds the upper bound of the elements array and is passed to
                    ' add_element as it stands.
                    new_num_nodes = UBound(elements)
                    
                    ' These arrays are declared with upper bound 4 and used from index 1, so index
                    ' 0 is never set.
                    Dim knodes(4) As Integer
                    
                    Dim ke(4) As Integer
                    
                    Dim ok As Boolean
                    
                    Dim sr As String
                    
                    Dim ai As Integer
                    
                    ' The appended half takes the subregion name and number of the element it was
                    ' cut from.
                    sr = elements(ie).subregion_name
                    
                    ai = elements(ie).i_subregion_number
                    
                    ok = True
                    
                    ' Ties go to the earliest corner in the order a, b, c, d. Example: angles a =
                    ' 2.9, b = 1.0, c = 1.2, d = 1.2 pick a. The element becomes (a, b, c, a) and
                    ' the new one (a, c, d, a), and both share the diagonal a–c.
                    If ((angle_a >= angle_b) And (angle_a >= angle_c) And (angle_a >= angle_d)) Then
                        
                        knodes(1) = node_a
                        
                        knodes(2) = node_b
                        
                        knodes(3) = node_c
                        
                        knodes(4) = node_a
                        
                        ke(1) = node_a
                        
                        ke(2) = node_c
                        
                        ke(3) = node_d
                        
                        ke(4) = node_a
                        
                    ElseIf ((angle_b >= angle_a) And (angle_b >= angle_c) And (angle_b >= angle_d)) Then
                        
                        knodes(1) = node_b
                        
                        knodes(2) = node_c
                        
                        knodes(3) = node_d
                        
                        knodes(4) = node_b
                        
                        ke(1) = node_b
                        
                        ke(2) = node_d
                        
                        ke(3) = node_a
                        
                        ke(4) = node_b
                        
                    ElseIf ((angle_c >= angle_b) And (angle_c >= angle_a) And (angle_c >= angle_d)) Then
                        
                        knodes(1) = node_c
                        
                        knodes(2) = node_d
                        
                        knodes(3) = node_a
                        
                        knodes(4) = node_c
                        
                        ke(1) = node_c
                        
                        ke(2) = node_a
                        
                        ke(3) = node_b
                        
                        ke(4) = node_c
                        
                    ElseIf ((angle_d >= angle_b) And (angle_d >= angle_c) And (angle_d >= angle_a)) Then
                        
                        knodes(1) = node_d
                        
                        knodes(2) = node_a
                        
                        knodes(3) = node_b
                        
                        knodes(4) = node_d
                        
                        ke(1) = node_d
                        
                        ke(2) = node_b
                        
                        ke(3) = node_c
                        
                        ke(4) = node_d
                        
                    Else
                        
                        ' This branch is reached only when none of the comparisons hold, which for
                        ' doubles happens when an angle is NaN. The element is then left unsplit
                        ' and the call reports failure.
                        all_ok = False
                        
                        ok = False
                        
                    End If
                    
                    If (ok) Then
                        
                        ' The element is overwritten with the first triangle before add_element
                        ' gets the second, so the old corner list survives only in node_a..node_d.
                        elements(ie).node1 = knodes(1)
                        
                        elements(ie).node2 = knodes(2)
                        
                        elements(ie).node3 = knodes(3)
                        
                        elements(ie).node4 = knodes(4)
                        
                        add_element(num_elements, new_num_nodes, elements, ke(1), ke(2), ke(3), ke(4), sr, ai, "LapLas2")
                        
                    End If
                    
                End If
                
            End If
            
        Next ie
        
        ' all_ok stays True only if every non-triangle element passed the sum test in some order
        ' and every bad element found a widest corner.
        overall_success_of_laplas2 = all_ok
        
    End Function
    
End Module
