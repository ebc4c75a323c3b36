Option Strict Off
Option Explicit On

Module modCFI_ENT
    ''' <summary>
    ''' Every entity goes through both checks even after a failure, so the result is False if any
    ''' entity fails either one.
    ''' </summary>
    Public Function check_for_invalid_entities(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1) As Boolean
        '     Function check_for_invalid_entities
        '
        '     Purpose:  check if there exist entities that are too small, i.e. if the ends
        '               are identical. In this case a message is printed and the
        '               check fails. Also check if there exists
        '               segments with identical pairs of start and end points.
        '      If successful completion, function returns TRUE
        '
        Dim i As Integer, j_start_entity_1 As Integer, j_end_entity_1 As Integer, j As Integer
        Dim j_start_entity_2 As Integer, j_end_entity_2 As Integer
        Dim ok As Boolean = True
        Dim msg As String
        'FUNCTION BODY
        '  Check A : search for too small entities, defined approximately by step_size equal to zero
        '  =========================================================================================
        For i = 1 To num_entities
            If entities(i).Step_Definition = Enum_Step_Definition.SEGMENTS_DEFINED Then
                Continue For
            Else
                ' The threshold is absolute, 10 times the square root of the double machine
                ' epsilon (about 1.49E-7), and does not scale with the model size.
                If entities(i).step_size < 10.0 * sqrt(DBL_EPSILON) Then
                    msg = "Entity " & CStr(i) & " is too small: its step size is " & CStr(entities(i).step_size)
                    messegef(msg)
                    ok = False
                End If
            End If
        Next
        '  Check B : search for identical start and end points
        '  ===================================================
        'take one entity
        For i = 1 To num_entities
            ' Compares point indexes from entities1 rather than names, so entities1 must be filled
            ' for the first num_entities entries.
            j_start_entity_1 = entities1(i).i_start_point
            j_end_entity_1 = entities1(i).i_end_point
            'take the other entities
            For j = i + 1 To num_entities
                ' A shared pair of end points fails in either direction; j starts at i + 1, so
                ' each pair is compared once.
                j_start_entity_2 = entities1(j).i_start_point
                j_end_entity_2 = entities1(j).i_end_point
                If i <> j Then
                    'check for the entity that should have the start and end points exchanged
                    If (j_start_entity_1 = j_start_entity_2 And j_end_entity_1 = j_end_entity_2) Or (j_start_entity_1 = j_end_entity_2 And j_end_entity_1 = j_start_entity_2) Then
                        ok = False
                    End If
                End If
            Next
        Next
        Return ok
    End Function
End Module
