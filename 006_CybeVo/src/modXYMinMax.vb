''' <summary>
''' Finds the bounding box of only those points that are the start or end point of at least one
''' entity, matched by name. If no point qualifies, the ±1e32 starting values come back unchanged.
''' </summary>
Module modXYMinMax
    Public Sub XYmaxmin(ByVal num_points As Integer, ByVal points() As Type_Point, ByVal num_entities As Integer, ByVal entities() As Type_Entity, ByRef Xmin As Double, ByRef Ymin As Double, ByRef Xmax As Double, ByRef Ymax As Double)
        Dim i As Integer, j As Integer

        Xmin = 1.0E+32
        Ymin = 1.0E+32
        Xmax = -1.0E+32
        Ymax = -1.0E+32


        For i = 1 To num_points
            For j = 1 To num_entities

                If strcmp(CStr(entities(j).start_point), CStr(points(i).name)) = False Or strcmp(CStr(entities(j).end_point), CStr(points(i).name)) = False Then
                    Exit For
                End If
            Next j

            ' The inner loop leaves j at num_entities + 1 when no entity names this point, so the
            ' point is left out of the box.
            If j <= num_entities Then
                If Xmin > points(i).x Then Xmin = points(i).x
                If Ymin > points(i).y Then Ymin = points(i).y
                If Xmax < points(i).x Then Xmax = points(i).x
                If Ymax < points(i).y Then Ymax = points(i).y
            End If
        Next i
    End Sub
End Module
