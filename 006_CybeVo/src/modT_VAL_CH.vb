''' <summary>
''' Checks and repairs point data before it is used. Any point whose name starts with "T" must name
''' a subregion that starts with "R" and exists in subregions. A T-point's rad and step are reset to
''' 0 or raised to a floor of 5 × Dist_T_Min, and then any point's step is cut to about half its rad
''' if it exceeds it. Finally, two T-points that are too close together fail the check. The passes
''' run in order, so the cap uses the rad already raised by the floor pass.
''' </summary>
Module modT_VAL_CH
    Private Const MIN_T_DIST_COEF As Double = 2#

    Public Function validity_checks(ByRef Dist_T_Min As Double, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion) As Boolean
        Static j As Integer, js As Integer, i As Integer
        Dim t_dist_coef As Double
        Dim Dist As Double

        validity_checks = True

        For j = 1 To num_points
            ' Only the first character is tested, so any name beginning with "T" counts as a
            ' t-point.
            If (Left(points(j).name, 1) = "T") Then
                If (Left(points(j).subregion_name, 1) <> "R") Then
                    messegef("  Error in input data structure. Call Prof. John Doe on  .")
                    validity_checks = False
                    GoTo LReturn
                Else

                    ' strcmp returning False is taken as a match; when nothing matches, js ends at
                    ' num_subregions + 1, which the test below catches.
                    For js = 1 To num_subregions
                        If strcmp(subregions(js).name, CStr(points(j).subregion_name)) = False Then Exit For
                    Next js

                    If (js > num_subregions) Then
                        messegef("  Error in input data structure. Call Prof. John Doe on  .")
                        validity_checks = False
                        GoTo LReturn
                    End If

                End If
            End If
        Next j

        '/*** On t-boundaries the variable rad and distance must be positive;
        '     if not they must be kept to default  ***/

        For j = 1 To num_points

            If Left(points(j).name, 1) = "T" Then
                ' Only rad = 0 and step = 0 together are skipped. If just one of them is zero, it
                ' falls to the tolerance branch, which clears both.
                If Not (points(j).rad = 0 And points(j).step_Renamed = 0) Then '/* The default values set in point.generate  */
                    If (points(j).rad < 0 Or points(j).step_Renamed < 0) Then
                        messegef(" The case rad < 0 or distance < Dist_T_Min:")

                        messegef(" Both will be set to 0.\n")
                        points(j).rad = 0
                        points(j).step_Renamed = 0

                    Else
                        ' Values at or below sqrt(DBL_EPSILON), about 1.5e-8, count as zero.
                        If (points(j).rad <= sqrt(DBL_EPSILON) Or points(j).step_Renamed <= sqrt(DBL_EPSILON)) Then
                            messegef(" The case rad <= some REAL tolerance is rurly possible. Do not accept.")
                            points(j).rad = 0
                            points(j).step_Renamed = 0
                            GoTo LContinue
                        Else
                            t_dist_coef = 5
                            ' Each value is raised on its own. With Dist_T_Min = 0.1 the floor is
                            ' 0.5, so rad = 0.3 becomes 0.5 while step = 0.8 stays.
                            If (points(j).rad < Dist_T_Min * t_dist_coef Or points(j).step_Renamed < Dist_T_Min * t_dist_coef) Then
                                If (points(j).rad < Dist_T_Min * t_dist_coef) Then
                                    points(j).rad = Dist_T_Min * t_dist_coef
                                End If
                                If (points(j).step_Renamed < Dist_T_Min * t_dist_coef) Then
                                    points(j).step_Renamed = Dist_T_Min * t_dist_coef
                                End If
                            End If
                        End If
                    End If
                End If
            End If
LContinue:
        Next j

        '--/***  Limit the length of the step from a point to its generator to its radius
        '    in order to avoid some mistakes in the input ***/

        For j = 1 To num_points
            If (points(j).step_Renamed > points(j).rad) Then
                messegef(" The case distance > radius - not allowed. Processed automatically. dist = radius/2. ")
                ' Continuing that example, step 0.8 > rad 0.5, so step becomes 0.250005, just over
                ' half the radius.
                points(j).step_Renamed = points(j).rad * 0.50001
            End If
        Next j

        '--/** Find if the distance between any 2 near t-points is less than Dist_T_Min.
        '  If ture the structure is not valid and issue a message.
        '  Be careful, the minimum distance between final mesh nodes depends on the multigrid
        '  **/

        For j = 1 To num_points
            If Left(points(j).name, 1) = "T" Then

                ' Each pair is visited twice, as (j,i) and (i,j), so a close pair gives its
                ' messages twice. No early exit, so every close pair is reported.
                For i = 1 To num_points
                    If Left(points(i).name, 1) = "T" Then
                        If (j <> i) Then
                            Dist = Hypot(points(i).y - points(j).y, points(i).x - points(j).x)
                            ' With Dist_T_Min = 0.1 the limit is 0.05 less the tolerance, so
                            ' points 0.04 apart fail and 0.05 apart pass.
                            If (Dist < Dist_T_Min / MIN_T_DIST_COEF - sqrt(DBL_EPSILON)) Then
                                messegef(" Error in input data structure. min dist < Dist_T_Min / MIN_T_DIST_COEF ")

                                messegef(vbLf + " Error in input data structure. Call Prof. John Doe on ")
                                validity_checks = False
                            End If
                        End If
                    End If
                Next i
            End If
        Next j

' The result stays True from the start unless a structure error or spacing failure set it False;
' rad and step repairs alone never change it.
LReturn:
    End Function
End Module
