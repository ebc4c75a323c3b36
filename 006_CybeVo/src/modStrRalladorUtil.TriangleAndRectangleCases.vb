' Splits a closed outline of numbered boundary points into smaller four-sided areas, plus the odd
' triangle, for meshing. PerformMeshingForRectangularCase and PerformMeshingForTriangleCase get
' the corner indices from FindCorners, count the boundary segments on each side, and choose a
' layout from those counts. Outlines of five or six points are first offered to dedicated
' splitters. A triangle with equal sides goes to DivideTriangleN1_N1_N1_Segments, which meshes the
' outer ring itself and hands the inner triangle back to PerformMeshingForTriangleCase. The
' routines read this structure's Points and TotalPoints, treat point indices as 1-based and
' running round the outline with wraparound past TotalPoints, and return pieces in outAreas from
' index 1; False means no layout matched.
Imports ZENLELIX.ZenvoTia

Partial Module modStrRalladorUtil
    '---------------------------------- Model to be analyzed ---------------------------------------
    Partial Friend Structure udtSpArea
        Implements IFileIO

        '************************************************************************************************
        Friend Function DivideRectagelWith6Points(ByRef outAreas() As udtSpArea, Angles() As Double, lengths() As Double) As Boolean

            '''' V1.3 Dec-2020
            '''' This sub cannot handle all cases of 5 sided rectangle, e.g. case 5 in Structure-Chapter-4-Slides.pdf
            '''' It will be able to manage most cases, so far
            Dim p1 As Integer, p2 As Integer, p3 As Integer, p4 As Integer, p5 As Integer, p6 As Integer
            ' Splits a six-point outline into quadrilaterals, choosing one of three layouts from
            ' the positions of the two points taken from the index array below; every branch
            ' returns True, so for six points the rectangular caller returns here.
            Dim MinAngleIndex() As Integer
            MinAngleIndex = ArrangePointIndexWRTAngle(Angles)
            Dim MaxIndex As Integer
            Dim MinIndex As Integer
            ' Entries 6 and 5 of the array from ArrangePointIndexWRTAngle become MaxIndex and
            ' MinIndex, so that array must reach at least index 6.
            MaxIndex = MinAngleIndex(6)
            MinIndex = MinAngleIndex(5)
            Dim AdjacentFlag As Boolean
            AdjacentFlag = False
            ' On a six-point loop an index gap of exactly 3 puts the two points opposite each
            ' other, e.g. 2 and 5; AdjacentFlag is set only for that case, whatever its name
            ' suggests.
            If MaxIndex > MinIndex Then
                If MaxIndex - MinIndex = 3 Then
                    AdjacentFlag = True
                End If
            Else
                If MinIndex - MaxIndex = 3 Then
                    AdjacentFlag = True
                End If
            End If

            ' p1 to p6 walk once round the loop starting at MaxIndex, each step wrapping a single
            ' time past TotalPoints; for example MaxIndex = 5 gives 5, 6, 1, 2, 3, 4.
            p1 = MaxIndex
            p2 = p1 + 1
            If p2 > TotalPoints Then
                p2 = 1
            End If
            p3 = p2 + 1
            If p3 > TotalPoints Then
                p3 = 1
            End If
            p4 = p3 + 1
            If p4 > TotalPoints Then
                p4 = 1
            End If
            p5 = p4 + 1
            If p5 > TotalPoints Then
                p5 = 1
            End If
            p6 = p5 + 1
            If p6 > TotalPoints Then
                p6 = 1
            End If

            If AdjacentFlag = True Then
                '' The quad elements are ordered so that the program
                '' assigns corner nodes to the quad in the same order they have been assigned
                ReDim outAreas(2)
                ' Index 0 of outAreas is left unused, as in every routine here; the output quads
                ' sit at indices 1 upward.
                With outAreas(1)
                    .TotalPoints = 4
                    ReDim .Points(4)
                    .Points(1) = Points(p1).Clone
                    .Points(2) = Points(p2).Clone
                    .Points(3) = Points(p3).Clone
                    .Points(4) = Points(p4).Clone
                End With

                ' Both quads use p1 and p4, so the cut runs along the diagonal p1-p4 and the two
                ' pieces share that edge.
                With outAreas(2)
                    .TotalPoints = 4
                    ReDim .Points(4)

                    .Points(1) = Points(p1).Clone
                    .Points(2) = Points(p4).Clone
                    .Points(3) = Points(p5).Clone
                    .Points(4) = Points(p6).Clone
                End With
                Return True
            ElseIf Math.Abs(MaxIndex - MinIndex) = 1 Then
                ' Case where the two indices differ by exactly one. A pair such as 1 and 6 differs
                ' by 5, so it does not land here and takes the final branch.
                ReDim outAreas(4)

                ' Making p6 the larger of the two indices puts the other one at p5 once the walk
                ' wraps. For example MaxIndex = 3 and MinIndex = 4 give p6 = 4, p1 = 5, p2 = 6, p3
                ' = 1, p4 = 2, p5 = 3.
                p6 = Math.Max(MaxIndex, MinIndex)
                p1 = p6 + 1
                If p1 > TotalPoints Then
                    p1 = 1
                End If
                p2 = p1 + 1
                If p2 > TotalPoints Then
                    p2 = 1
                End If
                p3 = p2 + 1
                If p3 > TotalPoints Then
                    p3 = 1
                End If
                p4 = p3 + 1
                If p4 > TotalPoints Then
                    p4 = 1
                End If
                p5 = p4 + 1
                If p5 > TotalPoints Then
                    p5 = 1
                End If

                Dim EdgeLength As Double
                Dim Mid1X As Double
                Dim Mid1Y As Double
                Dim Mid2X As Double
                Dim Mid2Y As Double
                Dim MidLength As Double
                Dim CenX As Double
                Dim CenY As Double

                ' The length of edge p5-p6 serves as the reference size that limits how far apart
                ' the two new inner nodes may sit.
                EdgeLength = Math.Sqrt((Points(p6).X - Points(p5).X) ^ 2 + (Points(p6).Y - Points(p5).Y) ^ 2)

                ' Mid1 is the midpoint of chord p6-p2 and Mid2 the midpoint of chord p3-p5; these
                ' become the two inner nodes shared by the four quads.
                Mid1X = (Points(p6).X + Points(p2).X) / 2
                Mid1Y = (Points(p6).Y + Points(p2).Y) / 2
                Mid2X = (Points(p3).X + Points(p5).X) / 2
                Mid2Y = (Points(p3).Y + Points(p5).Y) / 2

                MidLength = Math.Sqrt((Mid1X - Mid2X) ^ 2 + (Mid1Y - Mid2Y) ^ 2)

                ' When the midpoints are farther apart than EdgeLength, both move toward their
                ' common centre so their gap becomes two thirds of EdgeLength. For example
                ' EdgeLength 3 and MidLength 6 give a factor of 3/6*2/3 = 1/3, so the gap shrinks
                ' from 6 to 2.
                If MidLength > EdgeLength Then
                    '' Pull the inner points towards their center
                    CenX = (Mid1X + Mid2X) / 2
                    CenY = (Mid1Y + Mid2Y) / 2
                    Mid1X = CenX + (Mid1X - CenX) * EdgeLength / MidLength * 2 / 3
                    Mid1Y = CenY + (Mid1Y - CenY) * EdgeLength / MidLength * 2 / 3
                    Mid2X = CenX + (Mid2X - CenX) * EdgeLength / MidLength * 2 / 3
                    Mid2Y = CenY + (Mid2Y - CenY) * EdgeLength / MidLength * 2 / 3
                End If

                ' The four quads are p6-p1-p2-Mid1, Mid1-p2-p3-Mid2, p3-p4-p5-Mid2 and the middle
                ' one Mid1-p6-p5-Mid2. Neighbours share the inner nodes, so the pieces cover the
                ' outline without gaps. The inner corners are set through X and Y on the freshly
                ' dimensioned point slots.
                With outAreas(1)
                    .TotalPoints = 4
                    ReDim .Points(4)
                    .Points(1) = Points(p6).Clone
                    .Points(2) = Points(p1).Clone
                    .Points(3) = Points(p2).Clone
                    .Points(4).X = Mid1X
                    .Points(4).Y = Mid1Y
                End With

                With outAreas(2)
                    .TotalPoints = 4
                    ReDim .Points(4)
                    .Points(1).X = Mid1X
                    .Points(1).Y = Mid1Y
                    .Points(2) = Points(p2).Clone
                    .Points(3) = Points(p3).Clone
                    .Points(4).X = Mid2X
                    .Points(4).Y = Mid2Y
                End With

                With outAreas(3)
                    .TotalPoints = 4
                    ReDim .Points(4)
                    .Points(1) = Points(p3).Clone
                    .Points(2) = Points(p4).Clone
                    .Points(3) = Points(p5).Clone
                    .Points(4).X = Mid2X
                    .Points(4).Y = Mid2Y
                End With

                With outAreas(4)
                    .TotalPoints = 4
                    ReDim .Points(4)
                    .Points(1).X = Mid1X
                    .Points(1).Y = Mid1Y
                    .Points(2) = Points(p6).Clone
                    .Points(3) = Points(p5).Clone
                    .Points(4).X = Mid2X
                    .Points(4).Y = Mid2Y
                End With
                Return True
            Else
                ' Remaining case: three quads that meet at one interior point.
                ReDim outAreas(3)

                Dim TriPointX As Double
                Dim TriPointY As Double
                Dim intPoint As udtSpPoint

                ' The interior point is the average of p2, p4, p5 and p6, leaving out p1 and p3.
                ' Each quad then takes three consecutive outline points plus this point.
                TriPointX = (Points(p2).X + Points(p4).X + Points(p5).X + Points(p6).X) / 4
                TriPointY = (Points(p2).Y + Points(p4).Y + Points(p5).Y + Points(p6).Y) / 4

                intPoint.X = TriPointX
                intPoint.Y = TriPointY

                With outAreas(1)
                    .TotalPoints = 4
                    ReDim .Points(4)
                    .Points(1) = Points(p1).Clone
                    .Points(2) = Points(p2).Clone
                    .Points(3) = Points(p3).Clone
                    .Points(4) = intPoint.Clone

                End With

                With outAreas(2)
                    .TotalPoints = 4
                    ReDim .Points(4)
                    .Points(1) = Points(p3).Clone
                    .Points(2) = Points(p4).Clone
                    .Points(3) = Points(p5).Clone
                    .Points(4) = intPoint.Clone

                End With

                With outAreas(3)
                    .TotalPoints = 4
                    ReDim .Points(4)
                    ' The third quad closes the loop through p5, p6 and p1. Together with p1-p2-p3
                    ' and p3-p4-p5 every outline point is used, and neighbouring quads share p1,
                    ' p3 and p5.
                    .Points(1) = Points(p5).Clone
                    .Points(2) = Points(p6).Clone
                    .Points(3) = Points(p1).Clone
                    .Points(4) = intPoint.Clone

                End With
                Return True

            End If
        End Function

        '**********************************************************************************************
        Friend Function PerformMeshingForTriangleCase(ByRef outAreas() As udtSpArea, Angles() As Double, lengths() As Double) As Boolean

            ' Meshes the outline as a triangle. It needs exactly three corners and the same
            ' segment count on each side; otherwise it returns False, leaving outAreas as the
            ' callee left it.
            Dim Corner() As Integer
            Dim CornerCount As Integer

            '' Now it is assumed that this sub is called only if Corner Count = 3
            Corner = FindCorners(Angles, CornerCount, False)

            ' Guard: any corner count other than 3 ends the attempt here.
            If CornerCount <> 3 Then
                '' Not applicable
                Return False
            End If

            ' Row x records start corner, end corner and the number of segments between them. The
            ' third side wraps past TotalPoints. For example, with TotalPoints 9 and corners 1, 4,
            ' 7, the counts are 3, 3 and 9 - 7 + 1 = 3. The subtraction for the first two sides
            ' assumes the corners come back in ascending order.
            Dim TotalLengthData(3, 3) As Integer
            Dim eCount As Integer
            eCount = 0
            Dim d1 As Integer
            Dim x As Integer
            For x = 1 To 3
                d1 = Corner(x)
                Dim d2 As Integer
                If x <> 3 Then
                    d2 = Corner(x + 1)
                    eCount = eCount + 1
                    TotalLengthData(x, 1) = d1
                    TotalLengthData(x, 2) = d2
                    TotalLengthData(x, 3) = d2 - d1
                Else
                    d2 = Corner(1)
                    eCount = eCount + 1
                    TotalLengthData(x, 1) = d1
                    TotalLengthData(x, 2) = d2
                    TotalLengthData(x, 3) = TotalPoints - d1 + d2
                End If

            Next

            ' NDiv holds the same per-side segment counts and sizes the node lists built next.
            Dim NDiv(3) As Integer
            Dim Num1 As Integer
            Dim Num2 As Integer
            Dim Num3 As Integer
            NDiv(1) = Corner(2) - Corner(1)
            NDiv(2) = Corner(3) - Corner(2)
            NDiv(3) = TotalPoints - Corner(3) + Corner(1)

            ' Each Edge array lists the node indices from one corner to the next, both included:
            ' NDiv + 1 entries from index 1, with index 0 unused. Its last entry is therefore the
            ' first entry of the next side.
            Dim Edge1(NDiv(1) + 1) As Integer
            Num1 = Corner(1)
            For x = 1 To NDiv(1) + 1
                Edge1(x) = Num1 - 1 + x
            Next x

            Dim Edge2(NDiv(2) + 1) As Integer
            Num2 = Corner(2)
            For x = 1 To NDiv(2) + 1
                Edge2(x) = Num2 - 1 + x
            Next x

            ' Only the third side can run past TotalPoints, so only it wraps. For example, with
            ' TotalPoints 9 and corner 7 it holds 7, 8, 9, 1.
            Dim Edge3(NDiv(3) + 1) As Integer
            Num3 = Corner(3)
            For x = 1 To NDiv(3) + 1
                Edge3(x) = Num3 - 1 + x
                If Edge3(x) > TotalPoints Then
                    Edge3(x) = Edge3(x) - TotalPoints
                End If
            Next x
            '' At this point we only have triangular areas
            If TotalLengthData(1, 3) = TotalLengthData(3, 3) AndAlso
               TotalLengthData(1, 3) = TotalLengthData(2, 3) Then

                ' Only triangles whose three sides carry equal segment counts are handled; any
                ' other combination falls through to False.
                If DivideTriangleN1_N1_N1_Segments(outAreas, Angles, lengths, Edge1, Edge2, Edge3) = True Then
                    Return True
                End If
            End If
            Return False
        End Function
        '******************************************************************************************************
        Friend Function DivideTriangleN1_N1_N1_Segments(ByRef outAreas() As udtSpArea, Angles() As Double, lengths() As Double, Edge1() As Integer, Edge2() As Integer, Edge3() As Integer) As Boolean
            '''' Divide into equal 4 parts

            Dim iCounter As Integer
            ' Meshes a triangle whose sides each carry nt segments. nt = 1 gives the triangle
            ' itself, nt = 2 gives three quads round the centroid, and nt >= 3 gives a ring of
            ' corner and strip quads around an inner triangle. That inner triangle is either
            ' emitted directly (nt = 3) or meshed again through PerformMeshingForTriangleCase with
            ' nt - 2 segments per side.
            iCounter = 0

            Dim nt As Integer
            Dim AreaCount As Integer

            ' Edge1 has upper bound NDiv + 1, so nt is the segment count per side. Only this count
            ' drives the loops below, so Edge2 and Edge3 must each hold at least nt + 1 nodes; the
            ' caller's equal-count check provides that.
            nt = UBound(Edge1) - 1 'total Nodes on Edge1
            Dim nt2 As Integer
            Dim nt3 As Integer

            nt2 = UBound(Edge2) - 1
            nt3 = UBound(Edge2) - 1

            Dim Xp1 As Double
            Dim Yp1 As Double
            Dim Xp2 As Double
            Dim Yp2 As Double
            Dim Xp3 As Double
            Dim Yp3 As Double

            ' The three corners are the first nodes of the three edge lists.
            Xp1 = Points(Edge1(1)).X
            Yp1 = Points(Edge1(1)).Y
            Xp2 = Points(Edge2(1)).X
            Yp2 = Points(Edge2(1)).Y
            Xp3 = Points(Edge3(1)).X
            Yp3 = Points(Edge3(1)).Y

            ' Xt1, Xt2 and Xt3 hold the coordinates along each side from index 1 to nt + 1.
            ' Because each list ends at the next corner, Xt1(nt + 1) is the same point as Xt2(1),
            ' and so on round the triangle.
            Dim Xt1(nt + 1) As Double
            Dim Yt1(nt + 1) As Double
            Dim Xt2(nt + 1) As Double
            Dim Yt2(nt + 1) As Double
            Dim Xt3(nt + 1) As Double
            Dim Yt3(nt + 1) As Double
            Dim i As Integer
            For i = 1 To nt + 1
                Xt1(i) = Points(Edge1(i)).X
                Yt1(i) = Points(Edge1(i)).Y
                Xt2(i) = Points(Edge2(i)).X
                Yt2(i) = Points(Edge2(i)).Y
                Xt3(i) = Points(Edge3(i)).X
                Yt3(i) = Points(Edge3(i)).Y
            Next i

            '' Middle Triangle Case---------------------------------------------------------------------
            If nt = 1 Then
                ' With one segment per side the outline is already a single triangle.
                ReDim outAreas(1)
                With outAreas(1)
                    .TotalPoints = 3
                    ReDim .Points(3)
                    .Points(1).X = Xp1
                    .Points(1).Y = Yp1
                    .Points(2).X = Xp2
                    .Points(2).Y = Yp2
                    .Points(3).X = Xp3
                    .Points(3).Y = Yp3
                End With
                Return True
            ElseIf nt = 2 Then
                '' This is the middle triangle case

                Dim StiffCenterX As Double
                Dim StiffCenterY As Double
                ' The centroid of the three corners is the single inner vertex shared by all three
                ' quads.
                StiffCenterX = (Xp1 + Xp2 + Xp3) / 3
                StiffCenterY = (Yp1 + Yp2 + Yp3) / 3

                '' Now we need to define the areas

                ReDim outAreas(3)

                iCounter = iCounter + 1

                ' Each quad runs corner, midpoint of its own side, centroid, then midpoint of the
                ' side entering that corner; for corner 1 that is Xt3(2). All three follow the
                ' same rotation, so they tile the triangle.
                With outAreas(iCounter)
                    .TotalPoints = 4
                    ReDim .Points(4)

                    'copy the corner points
                    .Points(1).X = Xt1(1)
                    .Points(1).Y = Yt1(1)

                    .Points(2).X = Xt1(2)
                    .Points(2).Y = Yt1(2)

                    .Points(3).X = StiffCenterX
                    .Points(3).Y = StiffCenterY

                    .Points(4).X = Xt3(2)
                    .Points(4).Y = Yt3(2)

                End With

                iCounter = iCounter + 1
                With outAreas(iCounter)
                    .TotalPoints = 4
                    ReDim .Points(4)

                    'copy the corner points
                    .Points(1).X = Xt2(1)
                    .Points(1).Y = Yt2(1)

                    .Points(2).X = Xt2(2)
                    .Points(2).Y = Yt2(2)

                    .Points(3).X = StiffCenterX
                    .Points(3).Y = StiffCenterY

                    .Points(4).X = Xt1(2)
                    .Points(4).Y = Yt1(2)

                End With

                iCounter = iCounter + 1

                With outAreas(iCounter)
                    .TotalPoints = 4
                    ReDim .Points(4)

                    .Points(1).X = Xt3(1)
                    .Points(1).Y = Yt3(1)

                    .Points(2).X = Xt3(2)
                    .Points(2).Y = Yt3(2)

                    .Points(3).X = StiffCenterX
                    .Points(3).Y = StiffCenterY

                    .Points(4).X = Xt2(2)
                    .Points(4).Y = Yt2(2)

                End With

                Return True

            Else
                '' NOW WE NEED TO FIND OUT RELAVANT POINTS
                ReDim outAreas(nt * nt)

                Dim Xd1 As Double
                Dim Yd1 As Double

                Dim Xd2 As Double
                Dim Yd2 As Double

                Dim xd3 As Double
                Dim yd3 As Double
                ' The nt*nt bound reserved above is only a starting size; it is trimmed or
                ' extended before returning.
                Xp1 = Xt1(1)
                Yp1 = Yt1(1)
                Xp2 = Xt2(1)
                Yp2 = Yt2(1)
                Xp3 = Xt3(1)
                Yp3 = Yt3(1)

                ' Xd1 averages the two boundary nodes nearest corner 1 on each side meeting there.
                ' Side 3 ends at corner 1, so its nearest are nt and nt - 1; side 1 starts there,
                ' so its are 2 and 3. For nt = 4 that is Xt3(4), Xt3(3), Xt1(2) and Xt1(3). Xd2
                ' and xd3 are built the same way at corners 2 and 3.
                Xd1 = (Xt3(nt) + Xt1(2) + Xt3(nt - 1) + Xt1(3)) / 4
                Yd1 = (Yt3(nt) + Yt1(2) + Yt3(nt - 1) + Yt1(3)) / 4

                Xd2 = (Xt1(nt) + Xt2(2) + Xt1(nt - 1) + Xt2(3)) / 4
                Yd2 = (Yt1(nt) + Yt2(2) + Yt1(nt - 1) + Yt2(3)) / 4

                xd3 = (Xt2(nt) + Xt3(2) + Xt2(nt - 1) + Xt3(3)) / 4
                yd3 = (Yt2(nt) + Yt3(2) + Yt2(nt - 1) + Yt3(3)) / 4

                iCounter = iCounter + 1
                ' Each corner quad runs corner, neighbour on the previous side, inner point,
                ' neighbour on its own side.
                With outAreas(iCounter)
                    .TotalPoints = 4
                    ReDim .Points(4)

                    .Points(1).X = Xp1
                    .Points(1).Y = Yp1

                    .Points(2).X = Xt3(nt)
                    .Points(2).Y = Yt3(nt)

                    .Points(3).X = Xd1
                    .Points(3).Y = Yd1

                    .Points(4).X = Xt1(2)
                    .Points(4).Y = Yt1(2)

                End With

                iCounter = iCounter + 1
                With outAreas(iCounter)
                    .TotalPoints = 4
                    ReDim .Points(4)

                    .Points(1).X = Xp2
                    .Points(1).Y = Yp2

                    .Points(2).X = Xt1(nt)
                    .Points(2).Y = Yt1(nt)

                    .Points(3).X = Xd2
                    .Points(3).Y = Yd2

                    .Points(4).X = Xt2(2)
                    .Points(4).Y = Yt2(2)

                End With

                iCounter = iCounter + 1
                With outAreas(iCounter)
                    .TotalPoints = 4
                    ReDim .Points(4)

                    .Points(1).X = Xp3
                    .Points(1).Y = Yp3

                    .Points(2).X = Xt2(nt)
                    .Points(2).Y = Yt2(nt)

                    .Points(3).X = xd3
                    .Points(3).Y = yd3

                    .Points(4).X = Xt3(2)
                    .Points(4).Y = Yt3(2)

                End With
                ''ADD THE REST OF THE AREAS
                ''START WITH CALCULATING NEW POINTS

                Dim Xt11(nt + 1) As Double
                Dim Yt11(nt + 1) As Double
                Dim Xt22(nt + 1) As Double
                Dim Yt22(nt + 1) As Double
                Dim Xt33(nt + 1) As Double
                Dim Yt33(nt + 1) As Double

                ' Xt11 is an inner row facing side 1, indexed like Xt1 so that slot i faces
                ' boundary node i. Slots 1 and 2 collapse onto Xd1 and slots nt and nt + 1 onto
                ' Xd2. Slots in between are spaced evenly in nt - 2 steps; for nt = 5, slots 3 and
                ' 4 sit one third and two thirds of the way from Xd1 to Xd2. Xt22 and Xt33 do the
                ' same for sides 2 and 3.
                For i = 1 To nt + 1
                    If i = 1 OrElse i = 2 Then
                        Xt11(i) = Xd1
                        Yt11(i) = Yd1
                        Xt22(i) = Xd2
                        Yt22(i) = Yd2
                        Xt33(i) = xd3
                        Yt33(i) = yd3
                    ElseIf i = nt + 1 OrElse i = nt Then
                        Xt11(i) = Xd2
                        Yt11(i) = Yd2
                        Xt22(i) = xd3
                        Yt22(i) = yd3
                        Xt33(i) = Xd1
                        Yt33(i) = Yd1
                    Else
                        Xt11(i) = Xd1 + ((Xd2 - Xd1) / (nt - 2) * (i - 2))
                        Yt11(i) = Yd1 + ((Yd2 - Yd1) / (nt - 2) * (i - 2))
                        Xt22(i) = Xd2 + ((xd3 - Xd2) / (nt - 2) * (i - 2))
                        Yt22(i) = Yd2 + ((yd3 - Yd2) / (nt - 2) * (i - 2))
                        Xt33(i) = xd3 + ((Xd1 - xd3) / (nt - 2) * (i - 2))
                        Yt33(i) = yd3 + ((Yd1 - yd3) / (nt - 2) * (i - 2))
                    End If
                Next i

                ' Each side gets nt - 2 strip quads between boundary nodes i, i + 1 and inner
                ' slots i + 1, i. The first strip shares edge Xt1(2)-Xd1 with the corner-1 quad,
                ' and the last shares Xt1(nt)-Xd2 with the corner-2 quad.
                For i = 2 To nt - 1
                    iCounter = iCounter + 1
                    With outAreas(iCounter)
                        .TotalPoints = 4
                        ReDim .Points(4)
                        .Points(1).X = Xt1(i)
                        .Points(1).Y = Yt1(i)

                        .Points(2).X = Xt1(i + 1)
                        .Points(2).Y = Yt1(i + 1)

                        .Points(3).X = Xt11(i + 1)
                        .Points(3).Y = Yt11(i + 1)

                        .Points(4).X = Xt11(i)
                        .Points(4).Y = Yt11(i)

                    End With

                    iCounter = iCounter + 1
                    With outAreas(iCounter)
                        .TotalPoints = 4
                        ReDim .Points(4)
                        .Points(1).X = Xt2(i)
                        .Points(1).Y = Yt2(i)

                        .Points(2).X = Xt2(i + 1)
                        .Points(2).Y = Yt2(i + 1)

                        .Points(3).X = Xt22(i + 1)
                        .Points(3).Y = Yt22(i + 1)

                        .Points(4).X = Xt22(i)
                        .Points(4).Y = Yt22(i)

                    End With

                    iCounter = iCounter + 1
                    With outAreas(iCounter)
                        .TotalPoints = 4
                        ReDim .Points(4)
                        .Points(1).X = Xt3(i)
                        .Points(1).Y = Yt3(i)

                        .Points(2).X = Xt3(i + 1)
                        .Points(2).Y = Yt3(i + 1)

                        .Points(3).X = Xt33(i + 1)
                        .Points(3).Y = Yt33(i + 1)

                        .Points(4).X = Xt33(i)
                        .Points(4).Y = Yt33(i)

                    End With
                Next i

                ' With nt = 3 the inner points enclose just the triangle Xd1, Xd2, xd3. That makes
                ' 3 corner quads, 3 strips and this triangle, 7 areas in the 9 reserved slots; the
                ' extra slots are trimmed at the end.
                If nt = 3 Then
                    iCounter = iCounter + 1
                    With outAreas(iCounter)
                        .TotalPoints = 3
                        ReDim .Points(3)
                        .Points(1).X = Xd1
                        .Points(1).Y = Yd1
                        .Points(2).X = Xd2
                        .Points(2).Y = Yd2
                        .Points(3).X = xd3
                        .Points(3).Y = yd3
                    End With
                Else 'nt > 3

                    Dim t_SpArea As New udtSpArea
                    Dim iArea As Integer
                    Dim NewAreas() As udtSpArea
                    Dim intNewAreaCount As Integer
                    Dim intAngle() As Double
                    Dim intLengths() As Double
                    ''START CREATING AN INTERMIDATE AREA
                    t_SpArea.Initialize()

                    ' The inner outline takes slots 2 to nt - 1 of each inner row, 3*(nt - 2)
                    ' points, with Xd1, Xd2 and xd3 at positions 1, nt - 1 and 2*nt - 3. Each of
                    ' its sides therefore has nt - 2 segments, and each level of recursion removes
                    ' two segments per side until nt reaches 2 or 3.
                    t_SpArea.TotalPoints = (nt - 2) * 3
                    ReDim t_SpArea.Points(0 To t_SpArea.TotalPoints)
                    Dim j As Integer
                    j = 0
                    For i = 2 To nt - 1
                        j = j + 1
                        t_SpArea.Points(j).X = Xt11(i)
                        t_SpArea.Points(j).Y = Yt11(i)
                    Next i

                    For i = 2 To nt - 1
                        j = j + 1
                        t_SpArea.Points(j).X = Xt22(i)
                        t_SpArea.Points(j).Y = Yt22(i)
                    Next i

                    For i = 2 To nt - 1
                        j = j + 1
                        t_SpArea.Points(j).X = Xt33(i)
                        t_SpArea.Points(j).Y = Yt33(i)
                    Next i

                    ReDim NewAreas(0)

                    ' Angles and edge lengths are computed from the new outline so that corner
                    ' detection runs on the inner triangle. The Boolean result is not checked: if
                    ' that call gives up before writing NewAreas, its upper bound stays 0 and
                    ' nothing is appended.
                    intAngle = t_SpArea.InnerAngles(False)
                    intLengths = t_SpArea.EdgeLengths

                    t_SpArea.PerformMeshingForTriangleCase(NewAreas, intAngle, intLengths)
                    ''NOW USE THE OUTPUT DATA

                    intNewAreaCount = UBound(NewAreas)

                    ' The inner pieces are appended after the corner and strip quads. For nt = 5
                    ' there are 3 + 9 = 12 ring areas; the inner nt = 3 triangle adds 7, giving
                    ' 19.
                    ReDim Preserve outAreas(iCounter + intNewAreaCount)

                    For iArea = 1 To intNewAreaCount
                        outAreas(iArea + iCounter) = NewAreas(iArea).Clone

                    Next iArea

                    iCounter = iCounter + intNewAreaCount
                End If


                ' Sets the final upper bound to the number of areas written, which drops the
                ' unused reserved slots in the nt = 3 case.
                ReDim Preserve outAreas(iCounter)

                ' The result is returned by assigning to the function name, so falling through to
                ' End Function yields True.
                DivideTriangleN1_N1_N1_Segments = True

            End If
        End Function

        '************************************************************************************************

        Friend Function PerformMeshingForRectangularCase(ByRef outAreas() As udtSpArea, Angles() As Double, lengths() As Double) As Boolean
            ' Meshes a four-cornered outline. It tries the five- and six-point splitters first,
            ' then a structured grid when opposite sides match, then the pairwise or
            ' three-equal-side splitters; if none applies it returns False.
            Dim Corner() As Integer
            Dim CornerCount As Integer

            Corner = FindCorners(Angles, CornerCount, False)

            If CornerCount <> 4 Then
                Return False
            End If

            ' Dedicated splitters for very small outlines. If the five-point one returns False,
            ' the general logic below still runs.
            If Me.TotalPoints = 5 Then
                '' Try the exceptional 5-sided rectangle alogrthm
                If DivideRectagelWith5Points(outAreas, Angles, lengths) = True Then
                    Return True
                End If
            End If

            If Me.TotalPoints = 6 Then
                '' Only for TotalPoints = 6
                If DivideRectagelWith6Points(outAreas, Angles, lengths) = True Then
                    Return True
                End If
            End If

            ' Same per-side bookkeeping as in the triangle case, extended to four sides: start
            ' corner, end corner and segment count, with the fourth side wrapping.
            Dim TotalLengthData(4, 3) As Integer
            Dim eCount As Integer
            eCount = 0
            Dim d1 As Integer
            Dim x As Integer
            For x = 1 To 4
                d1 = Corner(x)
                Dim d2 As Integer
                If x <> 4 Then
                    d2 = Corner(x + 1)
                    eCount = eCount + 1
                    TotalLengthData(x, 1) = d1
                    TotalLengthData(x, 2) = d2
                    TotalLengthData(x, 3) = d2 - d1
                Else
                    d2 = Corner(1)
                    eCount = eCount + 1
                    TotalLengthData(x, 1) = d1
                    TotalLengthData(x, 2) = d2
                    TotalLengthData(x, 3) = TotalPoints - d1 + d2
                End If

            Next

            ' When opposite sides carry equal counts, the outline is meshed as an n1 by n2 grid,
            ' where n1 is the side-1 count and n2 the side-2 count.
            If TotalLengthData(1, 3) = TotalLengthData(3, 3) AndAlso
                TotalLengthData(2, 3) = TotalLengthData(4, 3) Then
                '' Standard RECTANGULAR CASE

                'Detect all coner Nodes
                Dim Node1 As udtSpPoint
                Dim Node2 As udtSpPoint
                Dim Node4 As udtSpPoint
                Dim Node3 As udtSpPoint
                Dim Node1Up As udtSpPoint
                Dim Node1Down As udtSpPoint
                Dim Node2Up As udtSpPoint
                Dim Node2Down As udtSpPoint
                Dim Node3Up As udtSpPoint
                Dim Node4Down As udtSpPoint

                Node1 = Points(Corner(1))
                Node1Down = Node1

                Node2 = Points(Corner(2))
                Node2Up = Node2

                Node3 = Points(Corner(3))
                Node3Up = Node3

                Node4 = Points(Corner(4))
                Node4Down = Node4

                ' The grid fills exactly n1*n2 slots from index 1.
                ReDim outAreas(TotalLengthData(1, 3) * TotalLengthData(2, 3))

                Dim CurCount As Integer
                CurCount = 0

                Dim iNode1 As Integer
                Dim iNode2 As Integer
                Dim iNode3 As Integer
                Dim iNode4 As Integer

                iNode1 = Corner(1) - 1
                If iNode1 < 1 Then
                    iNode1 = TotalPoints
                End If

                iNode2 = Corner(1)

                iNode3 = Corner(2) + 1
                iNode4 = Corner(2)

                Dim X1 As Double
                Dim Y1 As Double
                Dim X2 As Double
                Dim Y2 As Double
                Dim X3 As Double
                Dim Y3 As Double
                Dim X4 As Double
                Dim Y4 As Double


                ' j counts rows along side 2 and i counts columns along side 1.
                For j = 1 To TotalLengthData(2, 3) 'Along the height
                    For i = 1 To TotalLengthData(1, 3)

                        'Point 1 is straight forwared
                        If j = 1 Then
                            ' The first row's lower edge uses the actual side-1 nodes. Those
                            ' indices lie between Corner(1) and Corner(2), so no wrap is needed.
                            X1 = Points(Corner(1) + i - 1).X
                            Y1 = Points(Corner(1) + i - 1).Y
                            X2 = Points(Corner(1) + i).X
                            Y2 = Points(Corner(1) + i).Y
                        Else

                            Dim xn As Double
                            Dim yn As Double
                            Dim xn1 As Double
                            Dim yn1 As Double

                            xn = Points(iNode2).X
                            yn = Points(iNode2).Y

                            xn1 = Points(iNode4).X
                            yn1 = Points(iNode4).Y

                            ' Interior lower points lie on the straight line between the side-4
                            ' and side-2 nodes, at fractions (i - 1)/n1 and i/n1. For n1 = 3 and i
                            ' = 2 those are one third and two thirds.
                            X1 = xn + ((xn1 - xn) / TotalLengthData(1, 3) * (i - 1))
                            Y1 = yn + ((yn1 - yn) / TotalLengthData(1, 3) * (i - 1))

                            X2 = xn + ((xn1 - xn) / TotalLengthData(1, 3) * (i - 0))
                            Y2 = yn + ((yn1 - yn) / TotalLengthData(1, 3) * (i - 0))

                        End If


                        'Point 4 is straight forwared
                        If j = TotalLengthData(2, 3) Then
                            ' The last row's upper edge reads side 3 backward from Corner(4), so
                            ' column i gets nodes Corner(4) - i and Corner(4) - i + 1. With
                            ' corners 1, 4, 7, 10, column 1 gets 9 and 10.
                            X3 = Points(Corner(4) - i).X
                            Y3 = Points(Corner(4) - i).Y
                            X4 = Points(Corner(4) - i + 1).X
                            Y4 = Points(Corner(4) - i + 1).Y
                        Else

                            Dim xn As Double
                            Dim yn As Double
                            Dim xn1 As Double
                            Dim yn1 As Double


                            xn = Points(iNode1).X
                            yn = Points(iNode1).Y

                            xn1 = Points(iNode3).X
                            yn1 = Points(iNode3).Y

                            ' Upper points go in reverse, P3 at fraction i and P4 at i - 1, so
                            ' each quad runs P1, P2, P3, P4 round its boundary like the boundary
                            ' rows.
                            X3 = xn + ((xn1 - xn) / TotalLengthData(1, 3) * (i - 0))
                            Y3 = yn + ((yn1 - yn) / TotalLengthData(1, 3) * (i - 0))

                            X4 = xn + ((xn1 - xn) / TotalLengthData(1, 3) * (i - 1))
                            Y4 = yn + ((yn1 - yn) / TotalLengthData(1, 3) * (i - 1))

                        End If

                        CurCount = CurCount + 1
                        With outAreas(CurCount)
                            .TotalPoints = 4
                            ReDim .Points(4)


                            .Points(1).X = X1
                            .Points(1).Y = Y1

                            .Points(2).X = X2
                            .Points(2).Y = Y2

                            .Points(3).X = X3
                            .Points(3).Y = Y3

                            .Points(4).X = X4
                            .Points(4).Y = Y4

                        End With
                    Next

                    ' Moves the cursors one row up. The side-4 cursors move backward and wrap
                    ' below 1; the side-2 cursors move forward and stay between Corner(2) and
                    ' Corner(3).
                    iNode2 = iNode2 - 1
                    iNode1 = iNode1 - 1

                    If iNode2 < 1 Then
                        iNode2 = TotalPoints
                    End If

                    If iNode1 < 1 Then
                        iNode1 = TotalPoints
                    End If

                    iNode4 = iNode4 + 1
                    iNode3 = iNode3 + 1
                Next


                Return True
            Else
                '' Irregular Rectangle
                With Me

                    'Perform the meshing taking the longer side as the 
                    'vertical line

                    ''This is the best you can do for this area

                    'Case 1
                    ' P1 - P4-one point is common
                    ' P2 - P3 -one point is common

                    'Search for the first area

                    'Case 2
                    'P1-P4 , P2-P3 - only one point in common

                    'Case 3
                    ' P1-P4
                    ' P2-P5
                    'P3-P6
                    'See w 2 cases are available

                    Dim EdgeLevels(4) As Integer
                    ' Segment counts per side, the same values as the third column of
                    ' TotalLengthData.
                    EdgeLevels(1) = Corner(2) - Corner(1)
                    EdgeLevels(2) = Corner(3) - Corner(2)
                    EdgeLevels(3) = Corner(4) - Corner(3)
                    EdgeLevels(4) = TotalPoints - Corner(4) + Corner(1)

                    '' Now standardize the side lengths
                    Dim Edge1(EdgeLevels(1) + 1) As Integer
                    ' Node lists per side as in the triangle case; only Edge4 can pass TotalPoints
                    ' and so needs wrapping.
                    Dim Edge2(EdgeLevels(2) + 1) As Integer
                    Dim Edge3(EdgeLevels(3) + 1) As Integer
                    Dim Edge4(EdgeLevels(4) + 1) As Integer

                    Dim NRef As Integer
                    NRef = Corner(1) - 1

                    For x = 1 To EdgeLevels(1) + 1
                        Edge1(x) = NRef + x
                    Next x

                    NRef = Corner(2) - 1
                    For x = 1 To EdgeLevels(2) + 1
                        Edge2(x) = NRef + x
                    Next x

                    NRef = Corner(3) - 1
                    For x = 1 To EdgeLevels(3) + 1
                        Edge3(x) = NRef + x
                    Next x

                    NRef = Corner(4) - 1
                    For x = 1 To EdgeLevels(4) + 1
                        Edge4(x) = NRef + x
                        If Edge4(x) > Me.TotalPoints Then
                            Edge4(x) = Edge4(x) - Me.TotalPoints
                        End If
                    Next x

                    ' Now we have Edge1,2,3,4 as node numbers on each edge
                    If EdgeLevels(1) = EdgeLevels(2) Then
                        '' BOTH P1 P2 AND P3 P4 ARE EQUAL
                        If EdgeLevels(3) = EdgeLevels(4) Then
                            ' Sides 1 and 2 match and sides 3 and 4 match. The pair with fewer
                            ' segments is passed first: counts 2, 2, 4, 4 pass Edge1 to Edge4 in
                            ' order, while 4, 4, 2, 2 start with Edge3. A successful split is then
                            ' passed through DoFurtherRectangleMeshing.
                            If EdgeLevels(1) < EdgeLevels(3) Then
                                If DivideRectangleN1_N1_N2_N2(outAreas, Angles, lengths, Edge1, Edge2, Edge3, Edge4) = True Then
                                    ''Successful
                                    ''Do more
                                    outAreas = DoFurtherRectangleMeshing(outAreas)
                                    Return True
                                End If
                            Else
                                If DivideRectangleN1_N1_N2_N2(outAreas, Angles, lengths, Edge3, Edge4, Edge1, Edge2) = True Then
                                    ''Successful
                                    ''Do more
                                    outAreas = DoFurtherRectangleMeshing(outAreas)
                                    Return True
                                End If
                            End If
                        End If
                    ElseIf EdgeLevels(1) = EdgeLevels(4) AndAlso EdgeLevels(2) = EdgeLevels(3) Then
                        ' Other pairing: sides 4 and 1 match, as do sides 2 and 3. Again the
                        ' smaller pair leads, keeping the edges in cyclic order.
                        If EdgeLevels(1) < EdgeLevels(2) Then
                            If DivideRectangleN1_N1_N2_N2(outAreas, Angles, lengths, Edge4, Edge1, Edge2, Edge3) = True Then
                                outAreas = DoFurtherRectangleMeshing(outAreas)
                                Return True
                            End If
                        Else
                            If DivideRectangleN1_N1_N2_N2(outAreas, Angles, lengths, Edge2, Edge3, Edge4, Edge1) = True Then
                                ''Successful
                                ''Do more
                                outAreas = DoFurtherRectangleMeshing(outAreas)
                                Return True
                            End If
                        End If

                    End If

                    ' Three sides with equal counts. The edges are rotated, keeping their cyclic
                    ' order, so the odd side is passed last. This is also reached when a pairwise
                    ' split above returned False. These results are not passed through
                    ' DoFurtherRectangleMeshing.
                    If EdgeLevels(1) = EdgeLevels(2) AndAlso EdgeLevels(2) = EdgeLevels(3) Then
                        If DivideRectangleN1_N1_N1_N2(outAreas, Angles, lengths, Edge1, Edge2, Edge3, Edge4) = True Then
                            Return True
                        End If
                    ElseIf EdgeLevels(1) = EdgeLevels(2) AndAlso EdgeLevels(2) = EdgeLevels(4) Then
                        If DivideRectangleN1_N1_N1_N2(outAreas, Angles, lengths, Edge4, Edge1, Edge2, Edge3) = True Then
                            Return True
                        End If
                    ElseIf EdgeLevels(1) = EdgeLevels(3) AndAlso EdgeLevels(3) = EdgeLevels(4) Then
                        If DivideRectangleN1_N1_N1_N2(outAreas, Angles, lengths, Edge3, Edge4, Edge1, Edge2) = True Then
                            Return True
                        End If
                    ElseIf EdgeLevels(2) = EdgeLevels(3) AndAlso EdgeLevels(3) = EdgeLevels(4) Then
                        If DivideRectangleN1_N1_N1_N2(outAreas, Angles, lengths, Edge2, Edge3, Edge4, Edge1) = True Then
                            Return True
                        End If
                    End If


                    ' No supported combination of side counts matched.
                    Return False

                End With

            End If
        End Function
    End Structure

End Module
