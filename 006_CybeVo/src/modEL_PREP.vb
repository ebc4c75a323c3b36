''' <summary>
''' Maps internal mesh names on nodes and elements back to the original names of points, entities
''' and subregions, and resolves the entity names in each subregion sequence into entity indices.
''' restore_names walks every node and picks a lookup table from the name's first characters and the
''' node's belongs_to tag. It copies in the original name and resets belongs_to from that name's
''' first letter, then renames element subregions and sets their numbers. seq_num fills subregions1
''' from subregions and entities, and stops at the first name it cannot find. Both functions change
''' the passed arrays in place and return False on failure; restore_names uses the module fields sy,
''' sz and ta as its loop counters and prefix.
''' </summary>
Module modRESTORE
    ''' <summary>
    ''' Module-level loop counters: after an Exit For, sz still holds the matching table index, and
    ''' the tests after each search rely on that.
    ''' </summary>
    Private sy As Integer
    Private sz As Integer
    ''' <summary>
    ''' Holds the first two characters of the current node name, so table entries with another
    ''' prefix are skipped before the full strcmp.
    ''' </summary>
    Private ta As String

    ''' <summary>
    ''' Returns False only when a plain P-name node has no matching point. Every other unmatched
    ''' node keeps its name and tag. The loops treat strcmp returning False as a match, and all
    ''' arrays are read from index 1 to their count.
    ''' </summary>
    Public Function restore_names(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef points1() As Type_Point1, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1, ByRef num_nodes As Integer, ByRef nodes() As Type_Node, ByRef num_elements As Integer, ByRef elements() As Type_Element) As Boolean

        Dim upper5 As Integer
        Dim err_msg As String
        Dim msg1 As String
        Dim msg2 As String
        Dim upper6 As Integer
        Dim msg3 As String
        Dim upper7 As Integer
        Dim upper1 As Integer
        Dim upper2 As Integer
        Dim upper3 As Integer
        Dim upper4 As Integer

        Dim rst As Boolean

        Dim node_count As Integer

        node_count = num_nodes
        rst = True

        ' The branches are tested in order, and the first whose test holds handles the node. For
        ' example, an entity-tagged "L#a..." name is handled here and never reaches the general L
        ' branch below.
        For sy = 1 To node_count
            ' Entity-tagged names starting "L#" with a, e or s as the third character are looked
            ' up by full name in entities. They take that entity's original_name, and belongs_to
            ' stays entity.
            If (nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY And Left(New String(nodes(sy).name), 1) = "L" And Mid(New String(nodes(sy).name), 2, 1) = "#" And (Mid(New String(nodes(sy).name), 3, 1) = "a" Or Mid(New String(nodes(sy).name), 3, 1) = "e" Or Mid(New String(nodes(sy).name), 3, 1) = "s")) Then
                upper1 = num_entities
                For sz = 1 To upper1
                    If (strcmp(New String(entities(sz).name), New String(nodes(sy).name)) = False) Then
                        StrCpy(nodes(sy).name, entities(sz).original_name)
                        Exit For
                    End If
                Next sz

            ElseIf (nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT And Left(New String(nodes(sy).name), 1) = "P" And (Mid(New String(nodes(sy).name), 2, 1) = "#" And Mid(New String(nodes(sy).name), 3, 1) = "a")) Then
                upper2 = num_entities
                For sz = 1 To upper2
                    ' A point-tagged "P#a" node takes the original_name of the first entity that
                    ' starts or ends at that point, and is retagged as an entity node.
                    If (strcmp(New String(entities(sz).start_point), New String(nodes(sy).name)) = False Or strcmp(New String(entities(sz).end_point), New String(nodes(sy).name)) = False) Then
                        StrCpy(nodes(sy).name, entities(sz).original_name)
                        nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY
                        Exit For
                    End If
                Next sz

            ElseIf (Mid(New String(nodes(sy).name), 2, 1) <> "$" And Mid(New String(nodes(sy).name), 2, 1) <> "#" And Mid(New String(nodes(sy).name), 2, 1) <> "~") Then
                If Left(New String(nodes(sy).name), 1) = "P" Then
                    upper3 = num_points
                    For sz = 1 To upper3
                        If strcmp(New String(nodes(sy).name), New String(points(sz).name)) = False Then Exit For
                    Next sz
                    ' When no point name matches, the For loop runs out with sz one past the end
                    ' (4 after 3 points), which is reported as an internal error.
                    If (sz > num_points) Then
                        err_msg = "Internal error in restore.c:\n"
                        messegef(err_msg)
                        rst = False
                    ElseIf (points(sz).iTP <> 0 And Left(New String(points(points(sz).iTP).name), 2) <> "~" And Left(New String(points(points(sz).iTP).name), 2) <> "$" And Left(New String(points(points(sz).iTP).name), 2) <> "@") Then

                        ' The node takes the name of point iTP, an index into the same points
                        ' array.
                        StrCpy(nodes(sy).name, points(points(sz).iTP).name)

                    End If
                End If
            ElseIf (Left(New String(nodes(sy).name), 1) = "P" Or Left(New String(nodes(sy).name), 1) = "T") Then
                ta = Left(New String(nodes(sy).name), 2)
                upper5 = num_points
                For sz = 1 To upper5
                    If Left(New String(points(sz).name), 2) = ta Then
                        ' A P-named point with a linked point iTP that passes the filters renames
                        ' the node to the linked point's name and tags it as a point node. This
                        ' ends the search before the original-name lookup below.
                        If (strcmp(New String(nodes(sy).name), New String(points(sz).name)) = False And points(sz).iTP <> 0 And Left(New String(points(sz).name), 1) = "P" And (Left(New String(points(points(sz).iTP).name), 2) <> "#" And Left(New String(points(points(sz).iTP).name), 2) <> "~" And Left(New String(points(points(sz).iTP).name), 2) <> "$")) Then
                            nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT
                            StrCpy(nodes(sy).name, points(points(sz).iTP).name)
                            Exit For
                        End If
                        If strcmp(New String(points(sz).name), New String(nodes(sy).name)) = False Then
                            ' points1 runs parallel to points, so the same index sz gives the
                            ' original name. The new tag is then chosen from that name's first
                            ' letter: T or P for point, L or C for entity, R for subregion.
                            StrCpy(nodes(sy).name, points1(sz).original_name)
                            Select Case (Left(New String(nodes(sy).name), 1))
                                Case "T"
                                    nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT

                                    Exit For
                                Case "P"
                                    nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT
                                    Exit For
                                Case "L", "C"
                                    nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY
                                    Exit For
                                Case "R"
                                    nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                                    Exit For
                                ' An unknown first letter only prints a message; belongs_to keeps
                                ' its old value and rst stays True.
                                Case Else
                                    msg1 = " (1) Node belongs to: "
                                    messegef(msg1)
                            End Select
                            Exit For
                        End If
                    End If
                Next sz
            ElseIf (Left(New String(nodes(sy).name), 1) = "L") Then
                ' L names are matched against entities and renamed from entities1 at the same
                ' index, by the same scheme.
                ta = Left(New String(nodes(sy).name), 2)
                upper6 = num_entities
                For sz = 1 To upper6
                    If Left(New String(entities(sz).name), 2) = ta Then
                        If strcmp(New String(entities(sz).name), New String(nodes(sy).name)) = False Then
                            StrCpy(nodes(sy).name, entities1(sz).original_name)
                            Select Case (Left(New String(nodes(sy).name), 1))
                                Case "P"
                                    nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT
                                    Exit For
                                Case "L", "C"
                                    nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY
                                    Exit For
                                Case "R"
                                    nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                                    Exit For
                                Case Else
                                    msg2 = " (2) Node belongs to:"
                                    messegef(msg2)
                                    messegef(New String(nodes(sy).name))
                                    msg2 = "\n"
                                    messegef(msg2)
                            End Select
                            Exit For
                        End If
                    End If
                Next sz

            ElseIf (Left(New String(nodes(sy).name), 1) = "R") Then
                ' R names are matched against subregions and renamed from subregions1. Subregion
                ' names are compared as they are, without New String.
                ta = Left(New String(nodes(sy).name), 2)
                upper7 = num_subregions
                For sz = 1 To upper7
                    If Left(subregions(sz).name, 2) = ta Then
                        If strcmp(subregions(sz).name, New String(nodes(sy).name)) = False Then
                            StrCpy(nodes(sy).name, subregions1(sz).original_name)
                            Select Case (Left(New String(nodes(sy).name), 1))
                                Case "P"
                                    nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT
                                    Exit For
                                Case "L", "C"
                                    nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY
                                    Exit For
                                Case "R"
                                    nodes(sy).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_SUBREGION
                                    Exit For
                                Case Else
                                    msg3 = " (3) Node belongs to:"
                                    messegef(msg3)
                                    messegef(New String(nodes(sy).name))
                                    msg3 = "\n"
                                    messegef(msg3)
                            End Select
                            Exit For

                        End If
                    End If
                Next sz
            End If
        Next sy

        upper1 = num_elements
        ' Second pass over elements: each subregion name is replaced by its original and
        ' i_subregion_number by original_number.
        For sy = 1 To upper1
            If Left(elements(sy).subregion_name, 2) = "#" Or Left(elements(sy).subregion_name, 2) = "~" Then
                ' do nothing
            Else
                upper2 = num_subregions
                ' This search has no Exit For, so every subregion is checked. Later comparisons
                ' run against the name already restored, and the last match wins.
                For sz = 1 To upper2
                    If (Left(subregions(sz).name, 2) <> "~" And Left(subregions(sz).name, 2) <> "#") Then
                        If strcmp(subregions(sz).name, elements(sy).subregion_name) = False Then
                            StrCpy(elements(sy).subregion_name, subregions1(sz).original_name)
                            elements(sy).i_subregion_number = subregions1(sz).original_number
                        End If
                    End If
                Next sz
            End If
        Next sy

        msg3 = " Checking placement of T-points on nodes starts (in restore.c)...\n"
        messegef(msg3)

        upper3 = num_nodes
        For sy = 1 To upper3
            If Left(New String(nodes(sy).name), 1) = "T" Then
                upper4 = num_points
                For sz = 1 To upper4
                    If strcmp(New String(points(sz).name), New String(nodes(sy).name)) = False Then
                        Exit For
                    End If
                Next sz
            End If
        Next sy

        msg3 = " ... complete.\n"
        messegef(msg3)

        ' rst is False only if some P-name node had no matching point.
        restore_names = rst

    End Function
End Module

''' <summary>
''' Turns the entity names in each subregion sequence into indices into entities.
''' </summary>
Module modSEQ_NUM
    ''' <summary>
    ''' For each subregion sy and sequence sns, stores in subregions1(sy).seq_arr(sns).i_ent_s(sd)
    ''' the 1-based index of the entity named by ent_s_name(sd). Returns True only if every name is
    ''' found.
    ''' </summary>
    Public Function seq_num(ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1) As Boolean

        Dim sy As Integer
        Dim j As String
        Dim m As Integer

        Dim sub_nseq As Integer
        Dim sns As Integer
        Dim nent As Integer

        Dim sd As Integer

        Dim rtn As Boolean

        For sy = 1 To num_subregions

            sub_nseq = subregions(sy).nseq

            ' seq_arr only grows. With sub_nseq = 3, ReDim Preserve gives slots 0 to 3, of which 1
            ' to 3 are used, and keeps the earlier contents. nseq_allocated records the size so
            ' that later calls skip the resize.
            If subregions1(sy).nseq_allocated < sub_nseq Then
                ReDim Preserve subregions1(sy).seq_arr(sub_nseq)
                subregions1(sy).nseq_allocated = sub_nseq
            End If

            For sns = 1 To sub_nseq
                nent = subregions(sy).seq(sns).num_ent_in_seq

                ' CheckMemory(nent) runs on this sequence before i_ent_s(1) to i_ent_s(nent) are
                ' written.
                subregions1(sy).seq_arr(sns).CheckMemory(nent)

                For sd = 1 To nent
                    StrCpy(j, subregions(sy).seq(sns).ent_s_name(sd))
                    Dim lh As String = j

                    ' Linear search by name, where the first entity with that name wins. For
                    ' example, if the third name in a sequence equals entities(5).name, then
                    ' i_ent_s(3) = 5.
                    For m = 1 To num_entities
                        Dim rh As String = New String(entities(m).name)
                        If strcmp(lh, rh) = False Then
                            subregions1(sy).seq_arr(sns).i_ent_s(sd) = m
                            ' Acts as a continue for the sd loop, so the failure lines below are
                            ' skipped.
                            GoTo skip_continue ' continue
                        End If
                    Next m
                    ' No entity has this name, so the function returns False at once. Indices
                    ' already stored for earlier names and sequences stay in subregions1.
                    rtn = False
                    GoTo get_out

skip_continue:
                Next sd
            Next sns
        Next sy

        ' Reached only when every name in every sequence of every subregion has been found.
        rtn = True

get_out:
        seq_num = rtn

    End Function


End Module
