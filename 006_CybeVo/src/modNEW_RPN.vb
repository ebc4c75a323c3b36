' Resolves entity endpoint names and entity names to 1-based positions in the points and entities
' arrays by linear search.
Option Strict Off
Option Explicit On

Module modNEW_RPN

    ''' <summary>
    ''' Fills ip_start and ip_end for each entity in order. Returns False as soon as an entity's
    ''' start or end name matches no point, leaving the entries already written.
    ''' </summary>
    Public Function recover_point_numbers(ByRef num_points As Integer, ByRef points() As modDataStructures.Type_Point, ByRef num_entities As Integer, ByRef entities() As modDataStructures.Type_Entity, ByRef ip_start() As Integer, ByRef ip_end() As Integer) As Boolean
        Dim entities_ientity As Integer
        Dim points_ipoint As Integer
        Dim start_point, end_point As String
        Dim found1, found2 As Boolean

        For entities_ientity = 1 To num_entities

            start_point = New String(entities(entities_ientity).start_point)
            end_point = New String(entities(entities_ientity).end_point)
            found1 = False
            found2 = False

            For points_ipoint = 1 To num_points
                If Not modESD.strcmp(New String(points(points_ipoint).name), start_point) Then
                    ip_start(entities_ientity) = points_ipoint
                    found1 = True
                End If
                If Not modESD.strcmp(New String(points(points_ipoint).name), end_point) Then
                    ip_end(entities_ientity) = points_ipoint
                    found2 = True
                End If
                ' The scan stops once both names are found, so a later point with the same name is
                ' ignored. A match that comes before both are found still overwrites an earlier
                ' one.
                If found1 And found2 Then
                    GoTo nextentity
                End If
            Next points_ipoint
            '      Requested point name not found in current facet
            recover_point_numbers = False
            Exit Function
nextentity:
        Next entities_ientity

        recover_point_numbers = True
    End Function

    ''' <summary>
    ''' Returns the index of the first entity whose name matches, or -1 when none does, which
    ''' includes the case of num_entities being 0.
    ''' </summary>
    Public Function find_entity_number(ByRef ent_name As String, ByRef num_entities As Integer, ByRef entities() As modDataStructures.Type_Entity) As Integer

        Dim entities_ientity As Integer

        For entities_ientity = 1 To num_entities

            If Not modESD.strcmp(ent_name, New String(entities(entities_ientity).name)) Then

                find_entity_number = entities_ientity
                Exit Function

            End If

        Next entities_ientity

        find_entity_number = -1

    End Function
End Module
