' Splits a polygonal udtSpArea into smaller pieces. DivideAreaForGoodInternalAngles repeatedly
' hands pieces to DivideAreaForGoodInternalAnglesLowerLoop and gathers the finished ones.
' DividePentagon, DivideHexagon and DivideOctagon cut five-, six- and eight-point areas along
' fixed diagonals, chosen by which vertices have an inner angle above Pi, and DivideOctagon reuses
' DividePentagon on its two halves. Results are 1-based arrays with slot 0 unused, and the polygon
' cutters return an array holding only slot 0 when they reject a shape.
' DisplayLinesAreasForTesting draws lines and areas only while the shared
' MeshingDisplayFormShowing flag is True.
Imports CybeVo.modMeshing
Imports CybeVo.modStrRallador
Imports CybeVo.modStrRalladorCa03
Imports CybeVo.modStrRalladorFrmIO
Imports CybeVo.modStrRalladorSorting
Imports CybeVo.modStrRalladorTriangle
Imports CybeVo.modStrUmrMesh
Imports CybeVo.myMath
Imports CybeVo.myMathSpMath
Imports CybeVo.myMath.MyMathMain
Imports CybeVo.modStrRalladorDisplay
Imports CybeVo.ModIniFile
Imports CybeVo.modAuxProgram
Partial Module modStrRalladorUtil


    Partial Structure udtSpArea
        Implements ZENLELIX.ZenvoTia.IFileIO

        ''' <summary>
        ''' Runs splitting to completion with a growing worklist, SmallArea, whose entries are
        ''' tagged "NOT DONE", "DONE" or "DONE-DIVIDED". Each pass processes every NOT DONE entry,
        ''' and the function returns only the DONE leaves. If any call reports a CutHappen of 0 or
        ''' less, the whole job stops and a one-element array holding the unsplit clone is returned.
        ''' </summary>
        Friend Function DivideAreaForGoodInternalAngles(ByVal MinDistance As Double) As udtSpArea()

            Dim InputArea() As udtSpArea

            ' InputArea(1) keeps an untouched copy of this area, used as the fallback result and
            ' as the reference shape for display.
            ReDim InputArea(1)
            InputArea(1) = Clone()

            Dim CutHappen As Integer
            Dim TempArea() As udtSpArea

            Dim IsDone As Boolean = False

            Dim SmallArea() As udtSpArea
            ' The worklist is seeded with a copy of this area at index 1, with slot 0 unused; i
            ' always holds the last used index.
            Dim i As Integer = 1
            ReDim Preserve SmallArea(i)
            SmallArea(i) = Clone()
            SmallArea(i).Tag = "NOT DONE"

            Dim k As Integer
            Dim FinalAreaCount As Integer = 0

            Dim FinalArea() As udtSpArea
            Dim CorrectAreas As Boolean = False


            Do

                ' The For limit i is read once, when the loop starts. Pieces appended during this
                ' pass (i grows below) are therefore not visited until the next pass of the Do
                ' loop.
                For j = 1 To i
                    If SmallArea(j).Tag = "NOT DONE" Then

                        MeshingDisplayFormShowing = CorrectAreas
                        If MeshingDisplayFormShowing Then
                            Dim Areas(0) As udtSpArea
                            DisplayAreasForTesting(1, SmallArea(j), Areas, False, False, False)
                        End If

                        ' CutHappen reports the outcome. A value of 1 means the area needed no
                        ' cut; more than 1 means the pieces are in TempArea(1..CutHappen); 0 or
                        ' less means failure.
                        TempArea = SmallArea(j).DivideAreaForGoodInternalAnglesLowerLoop(MinDistance, CutHappen)

                        If MeshingDisplayFormShowing Then
                            Dim DispLines(0) As udtSpLine
                            Dim DispPts() As udtSpPoint
                            Dim tempArea1 As udtSpArea

                            tempArea1.Initialize()
                            DispPts = tempArea1.AddPointNumbers(UBound(TempArea), TempArea)
                            DisplayLinesAreas(TempArea, DispLines, DispPts, "Divide area", True)
                        End If

                        If CutHappen = 1 Then
                            SmallArea(j).Tag = "DONE"
                        ElseIf CutHappen > 0 Then   ' See if the program divided the area into further smaller area
                            ' The parent is tagged DONE-DIVIDED so it is neither processed again
                            ' nor copied into FinalArea; only its pieces survive. For example,
                            ' with i=1 and CutHappen=3, SmallArea grows to index 4, the pieces sit
                            ' at 2..4, and i becomes 4.
                            SmallArea(j).Tag = "DONE-DIVIDED"
                            'Copy the output to SmallArea
                            ReDim Preserve SmallArea(i + CutHappen)
                            For k = 1 To CutHappen
                                SmallArea(i + k) = TempArea(k).Clone
                                ' Pieces that the lower routine tagged DO_FURTHER go back into the
                                ' worklist; any other tag is treated as final.
                                If SmallArea(i + k).Tag = "DO_FURTHER" Then
                                    SmallArea(i + k).Tag = "NOT DONE"
                                Else
                                    SmallArea(i + k).Tag = "DONE"
                                End If
                            Next
                            i = i + CutHappen
                        Else
                            ' Returns the original area rather than the pieces made so far, so the
                            ' caller gets either a complete split or none at all.
                            DivideAreaForGoodInternalAngles = InputArea
                            Exit Function
                        End If
                    End If
                Next j

                ' The Do loop ends once no NOT DONE entry remains.
                IsDone = True
                For j = 1 To i
                    If SmallArea(j).Tag = "NOT DONE" Then
                        IsDone = False
                        Exit For
                    End If
                Next j

                ' FinalArea is rebuilt from scratch on every pass. It is sized to i, an upper
                ' bound on the DONE count, then trimmed to exactly FinalAreaCount.
                FinalAreaCount = 0
                ReDim FinalArea(i)
                For j = 1 To i
                    If SmallArea(j).Tag = "DONE" Then
                        FinalAreaCount = FinalAreaCount + 1
                        FinalArea(FinalAreaCount) = SmallArea(j).Clone
                    End If
                Next j

                ReDim Preserve FinalArea(FinalAreaCount)

                MeshingDisplayFormShowing = CorrectAreas
                MeshingDisplayFormShowing = False
                DisplayAreasForTesting(1, InputArea(1), FinalArea, False, False, False)
                MeshingDisplayFormShowing = False

            Loop Until IsDone

            ' After the loop, FinalArea holds the DONE entries in worklist order, 1-based.
            DivideAreaForGoodInternalAngles = FinalArea

        End Function


        ''' <summary>
        ''' Splits a five-point area using its inner angles and edge lengths. The code relies on
        ''' TotalPoints being 5, because it picks Index(5) and walks five consecutive vertices.
        ''' UseSmallLength skips the angle tests and places the cut relative to the shortest edge.
        ''' </summary>
        Friend Function DividePentagon(Angles() As Double, ByVal length() As Double, Optional ByVal UseSmallLength As Boolean = False) As udtSpArea()
            Dim Result() As udtSpArea


            ' Only the fifth entry of this ranking is used: it becomes the start vertex whenever
            ' count180 is not 1.
            Dim Index() As Integer = ArrangePointIndexWRTAngle(Angles)

            Dim n0, n1, n2, n3, n4 As Integer

            Dim Index1 As Integer = 0
            Dim Index2 As Integer = 0
            Dim count180 As Integer = 0

            ' In shortest-edge mode, Index1 becomes the first index holding the minimum length,
            ' since strict > keeps the earlier of tied lengths. count180 is forced to 1 so the
            ' walk below starts there.
            If UseSmallLength Then
                count180 = 1
                Index1 = 1
                For i = 1 To TotalPoints
                    If length(Index1) > length(i) Then Index1 = i
                Next i
            Else
                ' Counts vertices with an inner angle above Pi. Only the first two are stored, in
                ' Index1 and Index2; any further ones are counted but not stored.
                For i = 1 To TotalPoints
                    If Angles(i) > Pi Then
                        count180 = count180 + 1
                        If count180 = 1 Then Index1 = i
                        If count180 = 2 Then Index2 = i
                    End If
                Next i
            End If


            ' n0..n4 are five consecutive vertices from the start, wrapping past TotalPoints to 1.
            ' For example, with Index1=4 they are 4,5,1,2,3.
            If count180 = 1 Then    'only one point with angle > 180
                n0 = Index1
                n1 = n0 + 1
                If n1 > TotalPoints Then n1 = 1
                n2 = n1 + 1
                If n2 > TotalPoints Then n2 = 1
                n3 = n2 + 1
                If n3 > TotalPoints Then n3 = 1
                n4 = n3 + 1
                If n4 > TotalPoints Then n4 = 1
            Else

                n0 = Index(5)
                n1 = n0 + 1
                If n1 > TotalPoints Then n1 = 1
                n2 = n1 + 1
                If n2 > TotalPoints Then n2 = 1
                n3 = n2 + 1
                If n3 > TotalPoints Then n3 = 1
                n4 = n3 + 1
                If n4 > TotalPoints Then n4 = 1
            End If

            ' Assigning Result to the function value before filling it works because the array is
            ' shared by reference and With Result(k) writes into the array elements in place.
            ' Every ReDim creates a new array, so the function value is assigned again after each
            ' one.
            ReDim Result(2) : DividePentagon = Result
            ' Shortest-edge mode cuts along the diagonal n2–n4, giving the quad n0,n1,n2,n4 and
            ' the triangle n2,n3,n4.
            If UseSmallLength Then
                With Result(1)
                    .TotalPoints = 4
                    ReDim Preserve .Points(.TotalPoints)
                    .Points(1) = Points(n0).Clone
                    .Points(2) = Points(n1).Clone
                    .Points(3) = Points(n2).Clone
                    .Points(4) = Points(n4).Clone
                End With

                With Result(2)
                    .TotalPoints = 3
                    ReDim Preserve .Points(.TotalPoints)
                    .Points(1) = Points(n2).Clone
                    .Points(2) = Points(n3).Clone
                    .Points(3) = Points(n4).Clone
                End With
            Else
                If count180 = 2 Then

                    Dim I11, I22 As Integer
                    If Index1 > Index2 Then
                        I11 = Index1
                        I22 = Index2
                    Else
                        I11 = Index2
                        I22 = Index1
                    End If

                    ' Two vertices above Pi are accepted only if their numbers differ by exactly
                    ' 1. A pair such as 1 and 5, adjacent only through the wrap, differs by 4 and
                    ' gets the same empty result as any non-adjacent pair.
                    If (I11 - I22) <> 1 Then
                        ReDim Result(0) : DividePentagon = Result
                        Exit Function
                    Else

                        ' The walk restarts at the higher-numbered vertex above Pi, replacing the
                        ' Index(5) start, and the pentagon is fanned into three triangles along
                        ' n0–n2 and n2–n4. For example, with I22=2 and I11=3, the vertices are
                        ' 3,4,5,1,2 and the triangles are (3,4,5), (3,5,2) and (5,1,2).
                        n0 = I11
                        n1 = n0 + 1
                        If n1 > TotalPoints Then n1 = 1
                        n2 = n1 + 1
                        If n2 > TotalPoints Then n2 = 1
                        n3 = n2 + 1
                        If n3 > TotalPoints Then n3 = 1
                        n4 = n3 + 1
                        If n4 > TotalPoints Then n4 = 1

                        ReDim Result(3) : DividePentagon = Result

                        With Result(1)
                            .TotalPoints = 3
                            ReDim Preserve .Points(.TotalPoints)
                            .Points(1) = Points(n0).Clone
                            .Points(2) = Points(n1).Clone
                            .Points(3) = Points(n2).Clone
                        End With

                        With Result(2)
                            .TotalPoints = 3
                            ReDim Preserve .Points(.TotalPoints)
                            .Points(1) = Points(n0).Clone
                            .Points(2) = Points(n2).Clone
                            .Points(3) = Points(n4).Clone
                        End With

                        With Result(3)
                            .TotalPoints = 3
                            ReDim Preserve .Points(.TotalPoints)
                            .Points(1) = Points(n2).Clone
                            .Points(2) = Points(n3).Clone
                            .Points(3) = Points(n4).Clone
                        End With
                    End If
                Else

                    ' With zero, one, or three or more vertices above Pi, a single diagonal runs
                    ' from n0 to whichever of n2 and n3 has the smaller inner angle, using n3 on
                    ' ties. The result is always one triangle and one quad.
                    If Angles(n2) < Angles(n3) Then
                        With Result(1)
                            .TotalPoints = 3
                            ReDim Preserve .Points(.TotalPoints)
                            .Points(1) = Points(n0).Clone
                            .Points(2) = Points(n1).Clone
                            .Points(3) = Points(n2).Clone
                        End With

                        With Result(2)
                            .TotalPoints = 4
                            ReDim Preserve .Points(.TotalPoints)
                            .Points(1) = Points(n0).Clone
                            .Points(2) = Points(n2).Clone
                            .Points(3) = Points(n3).Clone
                            .Points(4) = Points(n4).Clone
                        End With

                    Else
                        With Result(1)
                            .TotalPoints = 3
                            ReDim Preserve .Points(.TotalPoints)
                            .Points(1) = Points(n0).Clone
                            .Points(2) = Points(n3).Clone
                            .Points(3) = Points(n4).Clone
                        End With

                        With Result(2)
                            .TotalPoints = 4
                            ReDim Preserve .Points(.TotalPoints)
                            .Points(1) = Points(n0).Clone
                            .Points(2) = Points(n1).Clone
                            .Points(3) = Points(n2).Clone
                            .Points(4) = Points(n3).Clone
                        End With
                    End If
                End If
            End If
        End Function

        ''' <summary>
        ''' Splits a six-point area into two quads along the diagonal n0–n3. The walk starts at the
        ''' only vertex above Pi when there is exactly one, and at Index(6) when there are none or
        ''' two. Two such vertices must be three apart; three or more, or two that are not three
        ''' apart, give a one-element empty array.
        ''' </summary>
        Friend Function DivideHexagon(Angles() As Double, ByVal length() As Double) As udtSpArea()
            DivideHexagon = Nothing
            Dim Index() As Integer = ArrangePointIndexWRTAngle(Angles)

            Dim n0, n1, n2, n3, n4, n5 As Integer

            Dim Index1, Index2 As Integer
            Index1 = 0
            Index2 = 0
            Dim count180 As Integer = 0
            For i = 1 To TotalPoints
                If Angles(i) > Pi Then
                    count180 = count180 + 1
                    If count180 = 1 Then Index1 = i

                    If count180 = 2 Then Index2 = i
                End If
            Next i

            If count180 = 2 Then
                Dim I11, I22 As Integer
                If Index1 > Index2 Then
                    I11 = Index1
                    I22 = Index2
                Else
                    I11 = Index2
                    I22 = Index1
                End If

                ' A difference of 3 among six vertices means the two vertices above Pi sit
                ' opposite each other, for example 2 and 5.
                If (I11 - I22) <> 3 Then
                    ReDim DivideHexagon(0)
                    Exit Function
                End If

            End If

            If count180 = 1 Then
                n0 = Index1
                n1 = n0 + 1
                If n1 > TotalPoints Then n1 = 1
                n2 = n1 + 1
                If n2 > TotalPoints Then n2 = 1
                n3 = n2 + 1
                If n3 > TotalPoints Then n3 = 1
                n4 = n3 + 1
                If n4 > TotalPoints Then n4 = 1
                n5 = n4 + 1
                If n5 > TotalPoints Then n5 = 1

            ElseIf count180 = 0 Or count180 = 2 Then

                n0 = Index(6)
                n1 = n0 + 1
                If n1 > TotalPoints Then n1 = 1
                n2 = n1 + 1
                If n2 > TotalPoints Then n2 = 1
                n3 = n2 + 1
                If n3 > TotalPoints Then n3 = 1
                n4 = n3 + 1
                If n4 > TotalPoints Then n4 = 1
                n5 = n4 + 1
                If n5 > TotalPoints Then n5 = 1

            Else
                ReDim DivideHexagon(0)
                Exit Function
            End If

            ' For example, with n0=2 the walk gives 2,3,4,5,6,1, so the quads are (2,3,4,5) and
            ' (2,5,6,1).
            Dim ReturnValue(2) As udtSpArea
            With ReturnValue(1)
                .TotalPoints = 4
                ReDim Preserve .Points(.TotalPoints)
                .Points(1) = Points(n0).Clone
                .Points(2) = Points(n1).Clone
                .Points(3) = Points(n2).Clone
                .Points(4) = Points(n3).Clone
            End With

            With ReturnValue(2)
                .TotalPoints = 4
                ReDim Preserve .Points(.TotalPoints)
                .Points(1) = Points(n0).Clone
                .Points(2) = Points(n3).Clone
                .Points(3) = Points(n4).Clone
                .Points(4) = Points(n5).Clone
            End With

            DivideHexagon = ReturnValue

        End Function


        ''' <summary>
        ''' Assumes eight points, since it uses fixed indices up to 8. With no vertex above Pi, it
        ''' makes three quads by cutting 2–7 and 3–6. With exactly two such vertices four apart, it
        ''' cuts between them into two pentagons and splits each with DividePentagon in
        ''' shortest-edge mode. Any other case returns one area holding all eight points, uncut.
        ''' </summary>
        Friend Function DivideOctagon(Angles() As Double, ByVal length() As Double) As udtSpArea()
            Dim Index() As Integer = ArrangePointIndexWRTAngle(Angles)

            Dim n0, n1, n2, n3, n4, n5, n6, n7 As Integer

            Dim Index1, Index2 As Integer
            Index1 = 0
            Index2 = 0
            Dim count180 As Integer = 0
            For i = 1 To TotalPoints
                If Angles(i) > Pi Then
                    count180 = count180 + 1
                    If count180 = 1 Then Index1 = i
                    If count180 = 2 Then Index2 = i
                End If
            Next i

            Dim Areas() As udtSpArea
            If count180 = 0 Then
                ReDim Areas(3)

                ' The fixed cuts 2–7 and 3–6 produce a strip of quads: (1,2,7,8), (2,3,6,7) and
                ' (3,4,5,6).
                With Areas(1)
                    .TotalPoints = 4
                    ReDim Preserve .Points(.TotalPoints)
                    .Points(1) = Points(1).Clone
                    .Points(2) = Points(2).Clone
                    .Points(3) = Points(7).Clone
                    .Points(4) = Points(8).Clone
                End With
                With Areas(2)
                    .TotalPoints = 4
                    ReDim Preserve .Points(.TotalPoints)
                    .Points(1) = Points(2).Clone
                    .Points(2) = Points(3).Clone
                    .Points(3) = Points(6).Clone
                    .Points(4) = Points(7).Clone
                End With
                With Areas(3)
                    .TotalPoints = 4
                    ReDim Preserve .Points(.TotalPoints)
                    .Points(1) = Points(3).Clone
                    .Points(2) = Points(4).Clone
                    .Points(3) = Points(5).Clone
                    .Points(4) = Points(6).Clone
                End With

            ElseIf count180 = 2 Then
                Dim I11, I22 As Integer
                If Index1 > Index2 Then
                    I11 = Index1
                    I22 = Index2
                Else
                    I11 = Index2
                    I22 = Index1
                End If

                If (I11 - I22) <> 4 Then
                    ReDim Areas(0)
                    DivideOctagon = Areas
                    Exit Function
                End If


                ' The walk starts at the lower vertex. Because the other vertex is exactly 4
                ' higher and at most 8, n4 equals I11, so the first pentagon runs from one vertex
                ' above Pi to the other. For example, with I22=2 and I11=6, the pentagons are
                ' (2,3,4,5,6) and (2,6,7,8,1).
                n0 = I22
                n1 = n0 + 1
                If n1 > TotalPoints Then n1 = 1
                n2 = n1 + 1
                If n2 > TotalPoints Then n2 = 1
                n3 = n2 + 1
                If n3 > TotalPoints Then n3 = 1
                n4 = n3 + 1
                If n4 > TotalPoints Then n4 = 1
                n5 = n4 + 1
                If n5 > TotalPoints Then n5 = 1
                n6 = n5 + 1
                If n6 > TotalPoints Then n6 = 1
                n7 = n6 + 1
                If n7 > TotalPoints Then n7 = 1

                Dim ReturnValue(2) As udtSpArea
                With ReturnValue(1)
                    .TotalPoints = 5
                    ReDim Preserve .Points(.TotalPoints)
                    .Points(1) = Points(n0).Clone
                    .Points(2) = Points(n1).Clone
                    .Points(3) = Points(n2).Clone
                    .Points(4) = Points(n3).Clone
                    .Points(5) = Points(n4).Clone
                End With

                With ReturnValue(2)
                    .TotalPoints = 5
                    ReDim Preserve .Points(.TotalPoints)
                    .Points(1) = Points(n0).Clone
                    .Points(2) = Points(n4).Clone
                    .Points(3) = Points(n5).Clone
                    .Points(4) = Points(n6).Clone
                    .Points(5) = Points(n7).Clone
                End With

                ' Angles and lengths are computed again for each half, because the new areas
                ' number their points from 1. DividePentagon with UseSmallLength True then cuts
                ' each half into a quad and a triangle relative to its shortest edge.
                Dim Angles1() As Double = ReturnValue(1).InnerAngles(False)
                Dim CornerIndex1 As Integer = 0
                ReturnValue(1).FindCorners(Angles1, CornerIndex1, False)

                Dim length1() As Double = ReturnValue(1).EdgeLengths
                Dim SmallArea1() As udtSpArea = ReturnValue(1).DividePentagon(Angles1, length1, True)

                Dim Angles2() As Double = ReturnValue(2).InnerAngles(False)
                Dim CornerIndex2 As Integer = 0
                ReturnValue(2).FindCorners(Angles2, CornerIndex2, False)

                Dim length2() As Double = ReturnValue(2).EdgeLengths
                Dim SmallArea2() As udtSpArea = ReturnValue(2).DividePentagon(Angles2, length2, True)

                ' UBound gives the piece count because slot 0 is unused. For example, if each half
                ' yields 2 pieces, Areas holds SmallArea1 at 1..2 and SmallArea2 at 3..4.
                Dim LastCount1 As Integer = UBound(SmallArea1)
                Dim LastCount2 As Integer = UBound(SmallArea2)

                ReDim Areas(LastCount1 + LastCount2)

                For i = 1 To LastCount1
                    Areas(i) = SmallArea1(i).Clone
                Next
                For i = 1 To LastCount2
                    Areas(LastCount1 + i) = SmallArea2(i).Clone
                Next

            Else
                ' The octagon is left whole: a single area carrying all eight points.
                ReDim Areas(1)
                With Areas(1)
                    .TotalPoints = 8
                    ReDim Preserve .Points(.TotalPoints)
                    For i = 1 To 8
                        .Points(i) = Points(i).Clone
                    Next
                End With
            End If

            MeshingDisplayFormShowing = False
            If MeshingDisplayFormShowing Then
                Dim DispLines(0) As udtSpLine
                Dim AllAreas(1) As udtSpArea
                AllAreas(1) = Clone
                DisplayLinesAreasForTesting(DispLines, AllAreas)
                DisplayLinesAreasForTesting(DispLines, Areas)
                MeshingDisplayFormShowing = False
            End If

            DivideOctagon = Areas

        End Function

        ''' <summary>
        ''' Draws the given lines and areas with one shared point numbering, but only while
        ''' MeshingDisplayFormShowing is True. Returns whether it drew anything.
        ''' </summary>
        Friend Function DisplayLinesAreasForTesting(ByVal InLines() As udtSpLine, ByVal InAreas() As udtSpArea) As Boolean

            If MeshingDisplayFormShowing = False Then Return False

            Dim TotalLinesDisp As Integer = UBound(InLines)
            Dim TotalAreasDisp As Integer = UBound(InAreas)

            ' The .n numbers below are written into these copied arrays rather than into the
            ' arrays that were passed in.
            Dim DisplayLines(TotalLinesDisp) As udtSpLine
            For i = 1 To TotalLinesDisp
                DisplayLines(i) = InLines(i).Clone
            Next
            Dim DisplayAreas(TotalAreasDisp) As udtSpArea
            For i = 1 To TotalAreasDisp
                DisplayAreas(i) = InAreas(i).Clone
            Next

            Dim countPoint As Integer = 0
            Dim Points(0) As udtSpPoint

            Dim tempArea As New udtSpArea
            'add all the lines input data

            For i = 1 To TotalLinesDisp
                ' Line endpoints go through AddPointForNumbering before any area vertex does.
                ' Every call shares countPoint and Points, so all points end up in one numbering.
                DisplayLines(i).pt1.n = tempArea.AddPointForNumbering(DisplayLines(i).pt1.X, DisplayLines(i).pt1.Y, countPoint, Points)
                DisplayLines(i).Pt2.n = tempArea.AddPointForNumbering(DisplayLines(i).Pt2.X, DisplayLines(i).Pt2.Y, countPoint, Points)
            Next i

            For i = 1 To TotalAreasDisp
                For j = 1 To DisplayAreas(i).TotalPoints
                    DisplayAreas(i).Points(j).n = tempArea.AddPointForNumbering(DisplayAreas(i).Points(j).X, DisplayAreas(i).Points(j).Y, countPoint, Points)
                Next j
            Next i

            ' Points is trimmed to the countPoint entries that were filled, then handed to
            ' DisplayLinesAreas along with the renumbered copies.
            ReDim Preserve Points(countPoint)

            DisplayLinesAreas(DisplayAreas, DisplayLines, Points, "Column Mesh Outer lines", False)
            Return True
        End Function

    End Structure
End Module
