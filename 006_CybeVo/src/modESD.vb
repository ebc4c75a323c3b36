''' <summary>
''' Holds small helpers used by the boundary code: a trimmed string comparison, a Euclidean length,
''' and entities_step_defined, which resolves entity end-point names to indices in points and turns
''' each segment count or step into a final step_size. The fields i, j, ipt1, ipt2 and dis are
''' working state of entities_step_defined.
''' </summary>
Friend Module modESD

#Region "Private Variables"

    Private i As Integer
    Private j As Integer
    Private ipt1 As Integer
    Private ipt2 As Integer
    Private dis As Double

#End Region ' Private Variables

#Region "Public Methods"

    ' Function to compare two strings.
    Public Function strcmp(ByVal String1 As String, ByVal String2 As String) As Boolean
        'returns false if string variables are the same, else returns true

        If Trim(String1) = Trim(String2) Then
            ' The sense is inverted: False means the trimmed strings are equal, so callers test
            ' Not strcmp for a match.
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Length of the vector (x, y); swapping the arguments does not change the result.
    ''' </summary>
    Public Function Hypot(ByRef x As Double, ByRef y As Double) As Double
        Hypot = System.Math.Sqrt(x ^ 2.0# + y ^ 2.0#)
    End Function

    Public Function entities_step_defined(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef StepMinimum As Double) As Boolean
        Dim buffer As String
        StepMinimum = 1.0E+32
        entities_step_defined = True
        ' The name lookup scans every point without stopping, so with repeated names the last
        ' match wins; an unmatched name ends the call with False.
        For i = 1 To num_entities
            ipt1 = 0
            ipt2 = 0
            For j = 1 To num_points

                If Not strcmp(entities(i).start_point, points(j).name) Then ipt1 = j
                If Not strcmp(entities(i).end_point, points(j).name) Then ipt2 = j

            Next j
            If ipt1 = 0 Then
                messegef(buffer)
                entities_step_defined = False
                Exit Function
            End If

            If ipt2 = 0 Then
                messegef(buffer)
                entities_step_defined = False
                Exit Function
            End If

            dis = Hypot(points(ipt2).y - points(ipt1).y, points(ipt2).x - points(ipt1).x)
            If entities(i).Step_Definition = Enum_Step_Definition.SEGMENTS_DEFINED Then

                ' A segment count becomes a step, either the whole endpoint distance or 1.0001
                ' times it over num_segments; e.g. distance 10 over 4 segments gives 2.50025.
                If Not GlobalDivideLine Then

                    entities(i).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                    entities(i).step_size = dis

                Else

                    entities(i).Step_Definition = Enum_Step_Definition.STEP_DEFINED
                    entities(i).step_size = (1.0001 * dis) / entities(i).num_segments

                End If

            Else

                ' With GlobalDivideLine an explicit step is capped just above half the distance;
                ' e.g. 8 on a distance of 10 becomes 5.0001.
                If GlobalDivideLine Then
                    If entities(i).step_size > 0.50001 * dis Then
                        entities(i).step_size = 0.50001 * dis
                    End If
                End If

            End If

            If StepMinimum > entities(i).step_size Then
                StepMinimum = entities(i).step_size
            End If

        Next i

        Return entities_step_defined
    End Function

#End Region ' Public Methods

End Module
