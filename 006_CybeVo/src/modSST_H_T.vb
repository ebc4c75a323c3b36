''' <summary>
''' Checks and adjusts the discretisation settings of each entity. An entity is passed over
''' unchanged if its start point name and end point name both also appear as an endpoint of some
''' other entity. Every other entity has its step size or segment count corrected according to
''' Step_Definition. Point_Number turns a point name into its 1-based index in points, or into 0
''' with a message when the name is absent. The function returns False at the first unknown point or
''' step definition, and True otherwise.
''' </summary>
Module modSST_H_T

    Public Function sst_h_e(ByRef num_points As Integer,
                            ByRef points As Type_Point(),
                            ByRef num_entities As Integer,
                            ByRef entities As Type_Entity()) As Boolean

        Dim ie, j As Integer
        Dim b_start_point_used, b_end_point_used As Boolean
        Dim init_ip, ip_end As String
        Dim lento As Double

        For ie = 1 To num_entities
            init_ip = New String(entities(ie).start_point)
            ip_end = New String(entities(ie).end_point)
            b_start_point_used = False '  Flag indicating that the start_point is used in another entity.
            b_end_point_used = False '  Flag indicating that the end_point is used in another entity.
            ' The two flags build up over all j, so the start and the end may be shared with
            ' different entities.
            For j = 1 To num_entities
                If ie <> j Then
                    If Not strcmp(New String(entities(j).start_point), init_ip) Or
                       Not strcmp(New String(entities(j).end_point), init_ip) Then
                        b_start_point_used = True
                    End If
                    If Not strcmp(New String(entities(j).start_point), ip_end) Or
                       Not strcmp(New String(entities(j).end_point), ip_end) Then
                        b_end_point_used = True
                    End If
                    If b_start_point_used And b_end_point_used Then
                        GoTo lptouch
                    End If
                End If
            Next j
            Select Case entities(ie).Step_Definition
                Case Enum_Step_Definition.STEP_DEFINED
                    ' CHECK THAT STEP_SIZE SATISFIES POINT ORDER !!!!!!!
                    ' First we calculate the distance of the entity.

                    Dim index1 As Integer = Point_Number(init_ip, num_points, points)
                    Dim index2 As Integer = Point_Number(ip_end, num_points, points)

                    If (index1 = 0 Or index2 = 0) Then
                        Return False
                    End If

                    lento = Hypot(points(index2).y - points(index1).y,
                                  points(index2).x - points(index1).x)

                    ' A step size not shorter than the entity is cut to 0.51 times the
                    ' straight-line length between its endpoints; for example, a length of 10 with
                    ' step_size 12 gives 5.1.
                    If lento <= entities(ie).step_size Then
                        entities(ie).step_size = 0.51 * lento
                    End If

                Case Enum_Step_Definition.SEGMENTS_DEFINED
                    ' CHECK THIS OK ARE SEGMENTS LESS THAN 2
                    If entities(ie).num_segments < 2 Then
                        ' Fewer than two segments are raised to two, and larger counts are kept.
                        entities(ie).num_segments = 2
                    Else

                    End If

                Case Else
                    messegef(" Entity ")
                    messegef(entities(ie).name)
                    messegef(": neither STEP_DEFINED nor SEGMENTS_DEFINED.\n Check input data.\n")
                    Return False

            End Select
lptouch:
        Next ie

        Return True

    End Function

    Private Function Point_Number(ByRef pname As String, ByRef num_points As Integer, ByRef points As Type_Point()) As Integer

        Dim i As Integer

        For i = 1 To num_points
            If Not strcmp(pname, New String(points(i).name)) Then
                Return i
            End If
        Next

        ' When the loop runs out, i is num_points + 1, so the message is shown whenever no name
        ' matched.
        If i > num_points Then
            messegef(" Point ")
            messegef(pname)
            messegef(" not found in the list of points.\n")
        End If

        Return 0

    End Function

End Module
