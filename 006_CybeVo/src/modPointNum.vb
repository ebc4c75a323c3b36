' Resolves each entity's start, end and cd point names to point indices in entities1 and checks
' that these points exist and are distinct. It then flags in points1 which points are used by no
' entity as a start or an end.
Option Strict Off
Option Explicit On

Module modPointNum

    ''' <summary>
    ''' Returns False and sets ret_code to the first check that fails. Entities processed before
    ''' that keep their indices, and the points1 flags are set only when every entity passes.
    ''' </summary>
    Public Function pointnum(ByRef num_points As Integer, ByRef points() As modDataStructures.Type_Point, ByRef points1() As modDataStructures.Type_Point1, ByRef num_entities As Integer, ByRef entities() As modDataStructures.Type_Entity, ByRef entities1() As modDataStructures.Type_Entity1, ByRef ret_code As modDataStructures.Return_Code) As Boolean
        Dim end_name, cd_name, start_name As String
        Dim start_e, end_e, cd_e As Integer
        Dim entities_ientity, points_ipoint As Integer

        pointnum = True
        'C----------------------------------------------------------------------------
        ret_code = modDataStructures.Return_Code.QG_SUCCESS

        For entities_ientity = 1 To num_entities
            ' The indices are reset to 0, which the checks below read as not found.
            entities1(entities_ientity).i_start_point = 0
            entities1(entities_ientity).i_end_point = 0
            entities1(entities_ientity).i_cd_point = 0
            ' There is no early exit, so if several points share a name, the last one wins.
            For points_ipoint = 1 To num_points
                start_name = New String(entities(entities_ientity).start_point)
                If Not modESD.strcmp(start_name, New String(points(points_ipoint).name)) Then
                    '        point name equivalent
                    '        the entities in point 'num_ent' is that is the point number stored in database
                    entities1(entities_ientity).i_start_point = points_ipoint

                End If

                end_name = New String(entities(entities_ientity).end_point)
                If Not modESD.strcmp(end_name, New String(points(points_ipoint).name)) Then
                    entities1(entities_ientity).i_end_point = points_ipoint
                End If

                cd_name = New String(entities(entities_ientity).cd_point)
                If Not modESD.strcmp(cd_name, New String(points(points_ipoint).name)) Then
                    entities1(entities_ientity).i_cd_point = points_ipoint
                End If
            Next points_ipoint

            ' Equal names among start, end and cd are rejected for every entity type, and this
            ' check comes before the existence checks.
            If Not modESD.strcmp(start_name, end_name) Or Not modESD.strcmp(start_name, cd_name) Or Not modESD.strcmp(end_name, cd_name) Then
                ret_code = modDataStructures.Return_Code.QG_COINCIDENT_POINTS
                pointnum = False
                Exit Function
            End If

            start_e = entities1(entities_ientity).i_start_point
            If start_e = 0 Then
                ret_code = modDataStructures.Return_Code.QG_NO_START_POINT
                pointnum = False
                Exit Function
            End If

            end_e = entities1(entities_ientity).i_end_point
            If (end_e = 0) Then
                ret_code = modDataStructures.Return_Code.QG_NO_END_POINT
                pointnum = False
                Exit Function
            End If

            cd_e = entities1(entities_ientity).i_cd_point
            ' A missing cd point is an error only for CWA and CCWA entities; other types may leave
            ' i_cd_point at 0.
            If (cd_e = 0 And (entities(entities_ientity).Entity_Type = modDataStructures.Enum_Entity_Type.CWA_ENTITY Or entities(entities_ientity).Entity_Type = modDataStructures.Enum_Entity_Type.CCWA_ENTITY)) Then
                ret_code = modDataStructures.Return_Code.QG_NO_CD_POINT
                pointnum = False
                Exit Function
            End If

        Next entities_ientity

        ' Every point starts flagged and loses the flag when any entity uses it as a start or end.
        ' For example, with points 1, 2 and 3 and a single arc from 1 to 2 using 3 as its cd
        ' point, only point 3 keeps True.
        For points_ipoint = 1 To num_points
            points1(points_ipoint).cd_point = True
        Next points_ipoint

        For entities_ientity = 1 To num_entities
            ' These indices are nonzero here, because the first loop rejected any entity whose
            ' start or end was not found.
            points1(entities1(entities_ientity).i_start_point).cd_point = False
            points1(entities1(entities_ientity).i_end_point).cd_point = False
        Next entities_ientity

    End Function
End Module
