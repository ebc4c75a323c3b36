Imports CybeVo
Imports CybeVo.modORI_SAVE

Module modARCSERV3

    Dim MsgS As String

    ''' <summary>
    ''' For nodes on an entity, compares the entity radius with the node's distance from the entity
    ''' center. A node named with C must match some entity's original_name, otherwise the function
    ''' returns False.
    ''' </summary>
    Public Function push_nodes_along_radii(ByRef num_nodes As Integer, ByRef nodes() As Type_Node, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity) As Boolean
        Static ic As Integer
        Static i As Integer
        Static temp As Double
        For ic = 1 To num_nodes
            If nodes(ic).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY Then
                If Left((nodes(ic).name), 1) = "C" Then
                    i = 1
                    Do While i <= num_entities
                        If (strcmp((nodes(ic).name), entities(i).original_name) = False) Then
                            GoTo break
                        End If
                        i = i + 1
                    Loop
break:
                    If i > num_entities Then
                        push_nodes_along_radii = False
                        Exit Function
                    End If
                Else
                    Continue For
                End If
                ' Ratio of radius to node distance: radius 2 at distance 2.5 gives 0.8. A node
                ' inside the circle is pushed out onto it, and refused when the ratio is above
                ' 1.5 (a node exactly on the center gives an infinite ratio). A node outside
                ' stays where it is.
                temp = entities(i).radius / Hypot((nodes(ic).y - points(entities(i).ip_center).y), (nodes(ic).x - points(entities(i).ip_center).x))
                If (Math.Abs(temp - 1.0#) > 10 * Math.Sqrt(DBL_EPSILON)) Then
                    MessegeF1(MsgS)
                    If Left((entities(i).original_name), 1) = "C" Then
                        MessegeF1(MsgS)
                    End If
                    If temp < 1.0# Then temp = 1.0#
                    If temp > 1.5# Then
                        push_nodes_along_radii = False
                        Exit Function
                    End If
                    nodes(ic).x = points(entities(i).ip_center).x + temp * (nodes(ic).x - points(entities(i).ip_center).x)
                    nodes(ic).y = points(entities(i).ip_center).y + temp * (nodes(ic).y - points(entities(i).ip_center).y)
                End If
            End If
        Next ic
        push_nodes_along_radii = True
    End Function 'push_nodes_along_radii(num_nodes, nodes())

End Module
