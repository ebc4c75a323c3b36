Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Module modCHECKINP
    Dim i_name As Integer
    Dim j_name As Integer
    Dim ok_code As Boolean
    ''' <summary>
    ''' Compares entities by point names rather than indexes and checks every pair once, n*(n-1)/2
    ''' comparisons in all.
    ''' </summary>
    Public Function check_input_data(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion) As Boolean
        '     Function check_input_data
        '
        '     Purpose:  check if there are identical entity names - identical points are considered
        '     to be entities with same start and end points that cannot be catched by Cad_Geo
        '     library functions.
        '
        '      If the input data are ok, function returns TRUE
        ok_code = True
        '  check if there are identical entity names-identical points
        'this is a n**2 algorithm, not used if many, many entities.
        For i_name = 1 To num_entities
            For j_name = i_name + 1 To num_entities
                ' Two entities with the same start and end names in the same direction fail the
                ' check.
                If Not strcmp(entities(i_name).start_point, entities(j_name).start_point) And Not strcmp(entities(i_name).end_point, entities(j_name).end_point) Then
                    Dim s1 As String = " Input data error in the ENTITIES section:" & vbCrLf
                    messegef(s1)
                    Dim msgp1 As String = " Entities " & entities(i_name).name & " and " & entities(j_name).name & " have coinciding pair of points:" & vbCrLf & entities(i_name).start_point & "and " & entities(i_name).end_point
                    messegef(msgp1)
                    ok_code = False
                    ' Exit For only leaves the inner loop, so at most one conflict is reported per
                    ' entity, and checking goes on with the next one.
                    Exit For
                End If
                ' The same pair of names in reverse order also fails.
                If Not strcmp(entities(i_name).start_point, entities(j_name).end_point) And Not strcmp(entities(i_name).end_point, entities(j_name).start_point) Then
                    Dim s1 As String = " Input data error in the ENTITIES section:" & vbCrLf
                    messegef(s1)
                    Dim msgp2 As String = " Entities " & entities(i_name).name & " and " & entities(j_name).name & " have coinciding pair of points:" & vbCrLf & entities(i_name).start_point & "and " & entities(i_name).end_point
                    messegef(msgp2)
                    ok_code = False
                    Exit For
                End If
            Next
        Next
        Return ok_code
    End Function
End Module
