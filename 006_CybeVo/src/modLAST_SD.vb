''' <summary>
''' Refines mesh elements that have a flat corner, one whose angle equals π within a small
''' tolerance. last_subdivisions scans the elements once and takes the first flat corner in each. It
''' reserves capacity, appends four nodes and four elements, and rewrites the original as an inner
''' quad ringed by the new ones. The new side nodes sit at an offset that calculate_internal_angles
''' checks; if a corner at one of them opens wider than 160 degrees, that side's offset shrinks. The
''' function returns False only when node or element storage cannot grow.
''' </summary>
Module modLAST_SD
    
    ''' <summary>
    ''' Largest angle, in degrees, allowed at the new side nodes; angle_limit holds it in radians,
    ''' about 2.793.
    ''' </summary>
    Private Const LAL As Double = 160
    
    Private saved_node1, saved_node2, saved_node3, saved_node4 As Type_Node
    
    ''' <summary>
    ''' Changes num_nodes and num_elements in place, adding four of each for every refined element.
    ''' The allocation counts must be current so the capacity checks can reallocate. On a
    ''' reallocation failure it returns False at once, and elements already refined in this call
    ''' stay changed.
    ''' </summary>
    Public Function last_subdivisions(ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node, ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements() As Type_Element) As Boolean
        
        Dim n1, n2, n3, n4, icorner, ielem As Integer
        
        Dim nvertex, nright, nleft, nlast As Integer
        
        Dim nnew_top, nnew_bot, nnew_right, nnew_left As Integer
        
        Dim ne1, ne2, ne3, ne4 As Integer
        
        Dim side_angle, right_offset, left_offset, xm, ym, side_length As Double
        
        ' calculate_internal_angles fills indices 1 to 12; only 1, 4, 5 and 8 are read here.
        Dim angles() As Double = New Double(13) {}
        
        Dim adjusted As Boolean
        
        Dim tu, tv As Double
        
        Dim angle_limit As Double = ((LAL * Math.PI) / 180)
        
        ' The end value is fixed at loop entry, so the four elements appended for each refined
        ' element are not examined in this call.
        For ielem = 1 To num_elements
            
            n1 = elements(ielem).node1
            
            n2 = elements(ielem).node2
            
            n3 = elements(ielem).node3
            
            n4 = elements(ielem).node4
            
            ' Each case names the corner under test (nvertex), the next corner (nright), the
            ' previous one (nleft) and the opposite one (nlast). For corner 2 of (n1, n2, n3, n4),
            ' that gives n2, n3, n1 and n4.
            For icorner = 1 To 4
                
                Select Case icorner
                    
                    Case 1
                        
                        nvertex = n1
                        
                        nright = n2
                        
                        nleft = n4
                        
                        nlast = n3
                        
                    Case 2
                        
                        nvertex = n2
                        
                        nright = n3
                        
                        nleft = n1
                        
                        nlast = n4
                        
                    Case 3
                        
                        nvertex = n3
                        
                        nright = n4
                        
                        nleft = n2
                        
                        nlast = n1
                        
                    Case 4
                        
                        nvertex = n4
                        
                        nright = n1
                        
                        nleft = n3
                        
                        nlast = n2
                        
                End Select
                
                ' A corner is flat when the angle at nvertex between nright and nleft is within
                ' 100·sqrt(DBL_EPSILON) of π, with the three nodes in a line. Exit For keeps
                ' icorner at the first flat corner found.
                If (Math.Abs(d_angle(nodes(nvertex).x, nodes(nvertex).y, nodes(nright).x, nodes(nright).y, nodes(nleft).x, nodes(nleft).y) - Math.PI) < 100 * Math.Sqrt(DBL_EPSILON)) Then
                    
                    Exit For
                    
                End If
                
            Next icorner
            
            ' A For that runs to completion leaves icorner at 5, so this test is True only when a
            ' flat corner was found.
            If (icorner <= 4) Then
                
                Dim ep As String
                
                ' Ten spare slots cover the four elements and four nodes added below. A failure
                ' here prints a message; the node failure below returns without one.
                If num_elements + 10 > num_elements_allocated Then
                    
                    If Not (reallocate_elements(elements, num_elements_allocated)) Then
                        
                        ep = " In last_subdivisions(): cannot reallocate elements - not enough RAM.\n"
                        messegef(ep)
                        last_subdivisions = False
                        
                        Exit Function
                        
                    End If
                    
                End If
                
                If num_nodes + 10 > num_nodes_allocated Then
                    
                    If Not (reallocate_nodes(nodes, num_nodes_allocated)) Then
                        
                        last_subdivisions = False
                        
                        Exit Function
                        
                    End If
                    
                End If
                
                ' New nodes and elements take the next consecutive indices. For num_nodes = 20,
                ' the new top, bottom, right and left nodes are 21, 22, 23 and 24.
                num_nodes = num_nodes + 1
                
                nnew_top = num_nodes
                
                num_nodes = num_nodes + 1
                
                nnew_bot = num_nodes
                
                num_nodes = num_nodes + 1
                
                nnew_right = num_nodes
                
                num_nodes = num_nodes + 1
                
                nnew_left = num_nodes
                
                num_elements = num_elements + 1
                
                ne1 = num_elements
                
                num_elements = num_elements + 1
                
                ne2 = num_elements
                
                num_elements = num_elements + 1
                
                ne3 = num_elements
                
                num_elements = num_elements + 1
                
                ne4 = num_elements
                
                ' The original element becomes the inner quad (bottom, right, top, left). The
                ' appended elements fill the ring between it and the old corners: ne1 and ne2 on
                ' the nright side, ne3 and ne4 on the nleft side. Each inherits the subregion
                ' number and name.
                elements(ielem).node1 = nnew_bot
                
                elements(ielem).node2 = nnew_right
                
                elements(ielem).node3 = nnew_top
                
                elements(ielem).node4 = nnew_left
                
                elements(ne1).node1 = nvertex
                
                elements(ne1).node2 = nright
                
                elements(ne1).node3 = nnew_right
                
                elements(ne1).node4 = nnew_bot
                
                elements(ne1).i_subregion_number = elements(ielem).i_subregion_number
                
                StrCpy(elements(ne1).subregion_name, elements(ielem).subregion_name)
                
                elements(ne2).node1 = nright
                
                elements(ne2).node2 = nlast
                
                elements(ne2).node3 = nnew_top
                
                elements(ne2).node4 = nnew_right
                
                elements(ne2).i_subregion_number = elements(ielem).i_subregion_number
                
                StrCpy(elements(ne2).subregion_name, elements(ielem).subregion_name)
                
                elements(ne3).node1 = nleft
                
                elements(ne3).node2 = nnew_left
                
                elements(ne3).node3 = nnew_top
                
                elements(ne3).node4 = nlast
                
                elements(ne3).i_subregion_number = elements(ielem).i_subregion_number
                
                StrCpy(elements(ne3).subregion_name, elements(ielem).subregion_name)
                
                elements(ne4).node1 = nleft
                
                elements(ne4).node2 = nvertex
                
                elements(ne4).node3 = nnew_bot
                
                elements(ne4).node4 = nnew_left
                
                elements(ne4).i_subregion_number = elements(ielem).i_subregion_number
                
                StrCpy(elements(ne4).subregion_name, elements(ielem).subregion_name)
                
                right_offset = 1.0 / 7.0
                
                left_offset = 1.0 / 7.0
                
                adjusted = False
                
                ' side_length is the distance from nleft to nright. With a flat vertex, that is
                ' the whole straight side passing through nvertex.
                tu = nodes(nright).y - nodes(nleft).y
                
                tv = nodes(nright).x - nodes(nleft).x
                
                side_length = Hypot(tu, tv)
                
                tv = nodes(nvertex).y - nodes(nlast).y
                
                tu = nodes(nvertex).x - nodes(nlast).x
                
                Hypot(tv, tu)
                
                ' The new interior points lie on the line from nlast to nvertex: top at 1/3,
                ' bottom at 3/4, and the inner quad's centre (xm, ym) at 2/3. Example: nlast (0,
                ' 0) and nvertex (0, 3) give top (0, 1), bottom (0, 2.25) and centre (0, 2).
                nodes(nnew_top).x = nodes(nlast).x + (1.0R / 3.0R) * (nodes(nvertex).x - nodes(nlast).x)
                
                nodes(nnew_top).y = nodes(nlast).y + (1.0R / 3.0R) * (nodes(nvertex).y - nodes(nlast).y)
                
                nodes(nnew_top).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                
                StrCpy(nodes(nnew_top).name, elements(ielem).subregion_name)
                
                nodes(nnew_bot).x = nodes(nlast).x + 0.75 * (nodes(nvertex).x - nodes(nlast).x)
                
                nodes(nnew_bot).y = nodes(nlast).y + 0.75 * (nodes(nvertex).y - nodes(nlast).y)
                
                nodes(nnew_bot).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                
                StrCpy(nodes(nnew_bot).name, elements(ielem).subregion_name)
                
                xm = nodes(nlast).x + (2.0 / 3.0) * (nodes(nvertex).x - nodes(nlast).x)
                
                ym = nodes(nlast).y + (2.0 / 3.0) * (nodes(nvertex).y - nodes(nlast).y)
                
                ' side_angle is the direction from nleft to nright, and the side nodes move from
                ' the centre parallel to it by offset × side_length. Continuing the example with
                ' nleft (-3, 3) and nright (3, 3): angle 0 and length 6. An offset of 1/7 puts the
                ' right node near (0.857, 2) and the left near (-0.857, 2); an offset of 1/12
                ' moves one of them to ±0.5.
                side_angle = Atan2(nodes(nright).y - nodes(nleft).y, nodes(nright).x - nodes(nleft).x)
                
                ' The loop makes at most two passes. The first places the side nodes at 1/7. If a
                ' checked angle exceeds the limit, the offset on that side becomes 1/12, the nodes
                ' are placed once more, and the loop exits without checking again.
                Do
                    
                    nodes(nnew_right).x = xm + right_offset * Math.Cos(side_angle) * side_length
                    
                    nodes(nnew_right).y = ym + right_offset * Math.Sin(side_angle) * side_length
                    
                    nodes(nnew_right).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                    
                    StrCpy(nodes(nnew_right).name, elements(ielem).subregion_name)
                    
                    nodes(nnew_left).x = xm - left_offset * Math.Cos(side_angle) * side_length
                    
                    nodes(nnew_left).y = ym - left_offset * Math.Sin(side_angle) * side_length
                    
                    nodes(nnew_left).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                    
                    StrCpy(nodes(nnew_left).name, elements(ielem).subregion_name)
                    
                    If (adjusted) Then
                        
                        Exit Do
                        
                    End If
                    
                    ' angles(4) and angles(5) are the two corners at the new right node, and
                    ' angles(1) and angles(8) the two at the new left node. The right side is
                    ' tested first, so if both sides exceed the limit, only the right offset
                    ' shrinks.
                    calculate_internal_angles(nodes, nleft, nlast, nright, nvertex, nnew_left, nnew_top, nnew_right, nnew_bot, angles)
                    
                    If ((angles(4) > angle_limit) Or (angles(5) > angle_limit)) Then
                        
                        adjusted = True
                        
                        right_offset = 1.0 / 12.0
                        
                    Else
                        
                        If (angles(1) > angle_limit) Or (angles(8) > angle_limit) Then
                            
                            adjusted = True
                            
                            left_offset = 1.0 / 12.0
                            
                        Else
                            
                            Exit Do
                            
                        End If
                        
                    End If
                    
                Loop
                
            End If
            
        Next ielem
        
        last_subdivisions = True
        
    End Function
    
    ''' <summary>
    ''' Writes only a(1) to a(12), so a needs an upper bound of at least 12. The first point of each
    ''' d_angle call is the corner being measured.
    ''' </summary>
    Public Sub calculate_internal_angles(ByRef nodes() As Type_Node, ByRef nleft As Integer, ByRef nlast As Integer, ByRef nright As Integer, ByRef nvertex As Integer, ByRef nnew_left As Integer, ByRef nnew_top As Integer, ByRef nnew_right As Integer, ByRef nnew_bot As Integer, ByRef a() As Double)
        
        ' a(1) and a(2) lie in the element (nleft, new left, top, nlast), a(3) and a(4) in
        ' (nright, nlast, top, new right), a(5) and a(6) in (nvertex, nright, new right, bottom),
        ' and a(7) and a(8) in (nleft, nvertex, bottom, new left).
        a(1) = d_angle(nodes(nnew_left).x, nodes(nnew_left).y, nodes(nnew_top).x, nodes(nnew_top).y, nodes(nleft).x, nodes(nleft).y)
        
        a(2) = d_angle(nodes(nnew_top).x, nodes(nnew_top).y, nodes(nlast).x, nodes(nlast).y, nodes(nnew_left).x, nodes(nnew_left).y)
        
        a(3) = d_angle(nodes(nnew_top).x, nodes(nnew_top).y, nodes(nnew_right).x, nodes(nnew_right).y, nodes(nlast).x, nodes(nlast).y)
        
        a(4) = d_angle(nodes(nnew_right).x, nodes(nnew_right).y, nodes(nright).x, nodes(nright).y, nodes(nnew_top).x, nodes(nnew_top).y)
        
        a(5) = d_angle(nodes(nnew_right).x, nodes(nnew_right).y, nodes(nnew_bot).x, nodes(nnew_bot).y, nodes(nright).x, nodes(nright).y)
        
        a(6) = d_angle(nodes(nnew_bot).x, nodes(nnew_bot).y, nodes(nvertex).x, nodes(nvertex).y, nodes(nnew_right).x, nodes(nnew_right).y)
        
        a(7) = d_angle(nodes(nnew_bot).x, nodes(nnew_bot).y, nodes(nnew_left).x, nodes(nnew_left).y, nodes(nvertex).x, nodes(nvertex).y)
        
        a(8) = d_angle(nodes(nnew_left).x, nodes(nnew_left).y, nodes(nleft).x, nodes(nleft).y, nodes(nnew_bot).x, nodes(nnew_bot).y)
        
        ' Corners of the inner quad at the new left, top, right and bottom nodes.
        a(9) = d_angle(nodes(nnew_left).x, nodes(nnew_left).y, nodes(nnew_bot).x, nodes(nnew_bot).y, nodes(nnew_top).x, nodes(nnew_top).y)
        
        a(10) = d_angle(nodes(nnew_top).x, nodes(nnew_top).y, nodes(nnew_left).x, nodes(nnew_left).y, nodes(nnew_right).x, nodes(nnew_right).y)
        
        a(11) = d_angle(nodes(nnew_right).x, nodes(nnew_right).y, nodes(nnew_top).x, nodes(nnew_top).y, nodes(nnew_bot).x, nodes(nnew_bot).y)
        
        a(12) = d_angle(nodes(nnew_bot).x, nodes(nnew_bot).y, nodes(nnew_right).x, nodes(nnew_right).y, nodes(nnew_left).x, nodes(nnew_left).y)
        
    End Sub
    
End Module
