' Splits udtSpArea boundary polygons into smaller sub-areas for meshing, and provides a few
' geometric helpers that work on the area's own Points array. DoFurtherRectangleMeshing walks a
' list of areas. It hands each convex shape with more than two corners to
' PerformMeshingForRectangularCase and passes every other area through whole, tagging every result
' "DONE". The DivideRectangle functions read four edge arrays of indices into Points, treated by
' their indexing as consecutive sides around the boundary. They fill a ByRef output array with new
' areas and return False for edge-count combinations they do not handle. All point and area arrays
' here are 1-based, with element 0 left unused.
Imports ZENLELIX.ZenvoTia

Partial Module modStrRalladorUtil

    Partial Friend Structure udtSpArea
        Implements IFileIO

        ''' <summary>
        ''' Builds a new 1-based array from InAreas(1..UBound), growing OutAreas with ReDim Preserve
        ''' as pieces are appended, so k is the index of the last filled slot. If InAreas has
        ''' nothing past index 0, the loop never runs and the returned array is Nothing.
        ''' </summary>
        Private Function DoFurtherRectangleMeshing(ByVal InAreas() As udtSpArea) As udtSpArea()
            Dim k As Integer = 0
            Dim OutAreas() As udtSpArea
            Dim i As Integer
            For i = 1 To UBound(InAreas)
                With InAreas(i)
                    ' Areas of four or fewer points are treated as final and copied straight
                    ' through.
                    If .TotalPoints <= 4 Then
                        k += 1
                        ReDim Preserve OutAreas(k)
                        OutAreas(k) = .Clone
                        OutAreas(k).Tag = "DONE"
                    Else
                        ' GeometryArea is stored on the input element. The angle array feeds both
                        ' the corner count and the convexity test below.
                        .GeometryArea = .CalculateAreaXY(False)
                        Dim Angles() As Double = .InnerAngles(False)
                        Dim Lengths() As Double = .DistanceFromOtherLine()
                        Dim TotalCorners As Integer
                        ' FindCorners reports its count through the ByRef TotalCorners. A count of
                        ' two or fewer sends the area through unsplit.
                        .FindCorners(Angles, TotalCorners, False)
                        If TotalCorners <= 2 Then 'it is a radial mesh shape
                            k += 1
                            ReDim Preserve OutAreas(k)
                            OutAreas(k) = .Clone
                            OutAreas(k).Tag = "DONE"
                        Else
                            Dim EdgeLengths() As Double = .EdgeLengths
                            ' Stays True only while no inner angle exceeds pi, that is, when the
                            ' polygon has no reflex corner. Angles is read from index 1 to
                            ' TotalPoints.
                            Dim AllAnglesSame As Boolean = True
                            Dim m As Integer
                            For m = 1 To .TotalPoints
                                If Angles(m) > Math.PI Then
                                    AllAnglesSame = False
                                    Exit For
                                End If
                            Next m
                            Dim TempAreas() As udtSpArea
                            ' AndAlso keeps PerformMeshingForRectangularCase from running on a
                            ' shape with a reflex corner. When it runs and returns True, TempAreas
                            ' holds the pieces from index 1.
                            If AllAnglesSame = True AndAlso .PerformMeshingForRectangularCase(TempAreas, Angles, EdgeLengths) Then
                                Dim TotalNewPoints As Integer = UBound(TempAreas)
                                ' Grows OutAreas once for the whole batch. For example, k = 5 with
                                ' 3 new pieces fills slots 6 to 8, and k becomes 8.
                                ReDim Preserve OutAreas(k + TotalNewPoints)
                                For m = 1 To TotalNewPoints
                                    OutAreas(k + m) = TempAreas(m).Clone
                                    OutAreas(k + m).Tag = "DONE"
                                Next m
                                k = k + TotalNewPoints
                            Else
                                ' A skipped or failed split keeps the area whole, so every input
                                ' yields at least one output.
                                k += 1
                                ReDim Preserve OutAreas(k)
                                OutAreas(k) = .Clone
                                OutAreas(k).Tag = "DONE"
                            End If
                        End If
                    End If
                End With
            Next i
            Return OutAreas
        End Function

        ''' <summary>
        ''' Splits a four-sided region whose edges have N1, N1, N2 and N2 segments into three areas
        ''' around a shared inner point. One area has N1 segments on every side, and two have sides
        ''' of N1, D, N1 and D segments, where D = N2 - N1. Each edge array holds its segment count
        ''' plus one entries, so UBound - 1 gives the segments.
        ''' </summary>
        Friend Function DivideRectangleN1_N1_N2_N2(ByRef outAreas() As udtSpArea, ByVal Angles() As Double, ByVal lengths() As Double, ByVal Edge1() As Integer, ByVal Edge2() As Integer, ByVal Edge3() As Integer, ByVal Edge4() As Integer) As Boolean
            ' Only these two counts are read. Edge2 is walked as if it had Edge1's count, and
            ' Edge4 as if it had Edge3's.
            Dim TotalPointsInEdge1 As Integer = UBound(Edge1) - 1
            Dim TotalPointsInEdge3 As Integer = UBound(Edge3) - 1
            'two options, divide one N1 or divide N2
            If TotalPointsInEdge1 = 1 AndAlso TotalPointsInEdge3 = 1 Then Return False 'guard clause
            ' D is the number of extra segments on the longer pair. For example, N1 = 2 and N2 = 3
            ' give D = 1.
            Dim Difference As Integer = TotalPointsInEdge3 - TotalPointsInEdge1
            ' m is the first point of Edge4 and n the first of Edge2. p works out to Edge4(N1 +
            ' 1), and q = Edge3(D + 1) sits D segments into Edge3. With N1 = 2 and N2 = 3, p =
            ' Edge4(3) and q = Edge3(2).
            Dim m As Integer = Edge4(1) 'point(m) 
            Dim p As Integer = Edge4(TotalPointsInEdge3 + 1 - Difference) 'point(p)
            Dim q As Integer = Edge3(1 + Difference)
            Dim n As Integer = Edge2(1)
            Dim MidPoint As udtSpPoint
            MidPoint.X = (Points(p).X + Points(q).X) / 2.0#
            MidPoint.Y = (Points(p).Y + Points(q).Y) / 2.0#
            Dim Length1 As Double = (Points(m).X - MidPoint.X) * (Points(m).X - MidPoint.X) + (Points(m).Y - MidPoint.Y) * (Points(m).Y - MidPoint.Y)
            Length1 = System.Math.Sqrt(Length1)
            Dim LengthBetweenPoints As Double = System.Math.Sqrt((Points(n).X - Points(m).X) * (Points(n).X - Points(m).X) + (Points(n).Y - Points(m).Y) * (Points(n).Y - Points(m).Y))
            Dim Factor1 As Double = TotalPointsInEdge1
            Dim Factor2 As Double = TotalPointsInEdge1
            Dim DividedPoint As udtSpPoint
            ' DividedPoint lies on the straight line from m to n at fraction N1 / N2 of its
            ' length, and it becomes the corner shared by all three areas. With N1 = 2 and N2 = 3
            ' it sits two thirds of the way along.
            DividedPoint.X = (Points(m).X + (Points(n).X - Points(m).X) * Factor1 / TotalPointsInEdge3)
            DividedPoint.Y = (Points(m).Y + (Points(n).Y - Points(m).Y) * Factor1 / TotalPointsInEdge3)
            ReDim outAreas(3)
            Dim i As Integer
            ' First area, the N1-by-N1 block: it runs p to DividedPoint, DividedPoint to q, along
            ' Edge3 from q, then along Edge4 back to p. Each side contributes its start point, and
            ' its end is written as the next side's first point.
            With outAreas(1)
                .Tag = "NO_DIVIDE"
                .TotalPoints = TotalPointsInEdge1 * 4 'BUG was total points in edge4 removed on 30th September 2008
                ReDim .Points(TotalPointsInEdge1 * 4)
                For i = 1 To TotalPointsInEdge1
                    With .Points(i)
                        ' Evenly spaced points from p at fractions (i - 1)/N1, so DividedPoint
                        ' itself appears only as the first point of the next side.
                        .X = Points(p).X + ((DividedPoint.X - Points(p).X) / TotalPointsInEdge1 * (i - 1))
                        .Y = Points(p).Y + ((DividedPoint.Y - Points(p).Y) / TotalPointsInEdge1 * (i - 1))
                    End With
                Next i
                For i = 1 To TotalPointsInEdge1
                    With .Points(TotalPointsInEdge1 + i)
                        .X = DividedPoint.X + (Points(q).X - DividedPoint.X) / TotalPointsInEdge1 * (i - 1)
                        .Y = DividedPoint.Y + (Points(q).Y - DividedPoint.Y) / TotalPointsInEdge1 * (i - 1)
                    End With
                Next i
                For i = 1 To TotalPointsInEdge1
                    With .Points(2 * TotalPointsInEdge1 + i)
                        ' The offset by D reads Edge3(D + 1) to Edge3(N2), skipping the first D
                        ' segments of Edge3, which the third area uses.
                        .X = Points(Edge3(i + Difference)).X
                        .Y = Points(Edge3(i + Difference)).Y
                    End With
                Next i
                For i = 1 To TotalPointsInEdge1
                    With .Points(3 * TotalPointsInEdge1 + i)
                        .X = Points(Edge4(i)).X
                        .Y = Points(Edge4(i)).Y
                    End With
                Next i
            End With

            ' Second area: Edge1, then D segments from Edge1's last point to DividedPoint, then N1
            ' segments from DividedPoint to e4 (which equals p), then the rest of Edge4. That
            ' gives 2 * N1 + 2 * D points.
            With outAreas(2)
                .Tag = "NO DIVIDE"
                Dim e1 As Integer = Edge1(1)
                Dim e2 As Integer = Edge1(TotalPointsInEdge1 + 1)
                Dim e4 As Integer = Edge4(TotalPointsInEdge3 + 1 - Difference)
                .TotalPoints = TotalPointsInEdge1 + TotalPointsInEdge1 + Difference + Difference
                ReDim .Points(.TotalPoints)
                For i = 1 To TotalPointsInEdge1
                    With .Points(i)
                        .X = Points(Edge1(i)).X
                        .Y = Points(Edge1(i)).Y
                    End With
                Next i
                For i = 1 To Difference
                    With .Points(TotalPointsInEdge1 + i)
                        .X = Points(e2).X + (DividedPoint.X - Points(e2).X) / Difference * (i - 1)
                        .Y = Points(e2).Y + (DividedPoint.Y - Points(e2).Y) / Difference * (i - 1)
                    End With
                Next i
                For i = 1 To TotalPointsInEdge1
                    With .Points(TotalPointsInEdge1 + Difference + i)
                        .X = DividedPoint.X + (Points(e4).X - DividedPoint.X) / TotalPointsInEdge1 * (i - 1)
                        .Y = DividedPoint.Y + (Points(e4).Y - DividedPoint.Y) / TotalPointsInEdge1 * (i - 1)
                    End With
                Next i
                For i = 1 To Difference
                    With .Points(2 * TotalPointsInEdge1 + Difference + i)
                        ' Reads Edge4(N1 + 1) to Edge4(N2), the part of Edge4 that the first area
                        ' leaves out.
                        .X = Points(Edge4(i + TotalPointsInEdge1)).X
                        .Y = Points(Edge4(i + TotalPointsInEdge1)).Y
                    End With
                Next i
            End With

            ' Third area: Edge2, the first D segments of Edge3 up to q (e3), N1 segments from q to
            ' DividedPoint, then D segments back to the first point of Edge2.
            With outAreas(3)
                .Tag = "NO DIVIDE"
                Dim e1 As Integer = Edge2(1)
                Dim e2 As Integer = Edge2(TotalPointsInEdge1 + 1)
                Dim e3 As Integer = Edge3(Difference + 1)
                .TotalPoints = TotalPointsInEdge1 + TotalPointsInEdge1 + Difference + Difference
                ReDim .Points(.TotalPoints)
                For i = 1 To TotalPointsInEdge1
                    With .Points(i)
                        .X = Points(Edge2(i)).X
                        .Y = Points(Edge2(i)).Y
                    End With
                Next i
                For i = 1 To Difference
                    With .Points(TotalPointsInEdge1 + i)
                        .X = Points(Edge3(i)).X
                        .Y = Points(Edge3(i)).Y
                    End With
                Next i
                For i = 1 To TotalPointsInEdge1
                    With .Points(TotalPointsInEdge1 + Difference + i)
                        .X = Points(e3).X + (DividedPoint.X - Points(e3).X) / TotalPointsInEdge1 * (i - 1)
                        .Y = Points(e3).Y + (DividedPoint.Y - Points(e3).Y) / TotalPointsInEdge1 * (i - 1)
                    End With
                Next i
                For i = 1 To Difference
                    With .Points(2 * TotalPointsInEdge1 + Difference + i)
                        .X = DividedPoint.X + (Points(e1).X - DividedPoint.X) / Difference * (i - 1)
                        .Y = DividedPoint.Y + (Points(e1).Y - DividedPoint.Y) / Difference * (i - 1)
                    End With
                Next i
            End With
            Return True
        End Function

        Friend Function DivideRectangleN1_N2_N1_N2(ByRef outAreas() As udtSpArea, ByVal Angles() As Double, ByVal lengths() As Double) As Boolean

        End Function

        Friend Function DivideRectangleN1_N2_N3_N4(ByRef outAreas() As udtSpArea, ByVal Angles() As Double, ByVal lengths() As Double) As Boolean

        End Function

        ''' <summary>
        ''' Handles a four-sided region whose first three edges have N1 segments and whose Edge4 has
        ''' N2. N1 = 1 fans the region into N2 + 1 triangles. N2 = 1, or N1 &gt; N2, cuts a strip
        ''' along Edge4 and keeps the rest as one area. Any other case, with both counts above 1 and
        ''' N1 &lt;= N2, returns False.
        ''' </summary>
        Friend Function DivideRectangleN1_N1_N1_N2(ByRef outAreas() As udtSpArea, ByVal Angles() As Double, ByVal lengths() As Double, ByVal Edge1() As Integer, ByVal Edge2() As Integer, ByVal Edge3() As Integer, ByVal Edge4() As Integer) As Boolean
            Dim TotalPointsInEdge1 As Integer = UBound(Edge1) - 1
            ' This count is taken from Edge4, not Edge2.
            Dim TotalPointsInEdge2 As Integer = UBound(Edge4) - 1
            If TotalPointsInEdge1 = 1 AndAlso TotalPointsInEdge2 = 1 Then Return False 'guard clause
            'three options, divide big N1, divide some N2, or divide big N4
            If TotalPointsInEdge1 = 1 Then
                ' With one segment on Edge1, Edge2 is the single segment n1 to n2. The first l
                ' triangles share n2, one triangle bridges n2, Edge4(l + 1) and n1, and the rest
                ' share n1.
                Dim n1 As Integer = Edge2(1)
                Dim n2 As Integer = Edge2(2)
                ReDim outAreas(TotalPointsInEdge2 + 1)
                Dim l As Integer
                Dim IsEquallyDivided As Boolean
                Dim AreasWithOnePoint As Integer
                Dim AreasWithTwoPoint As Integer
                ' Here l = N2 \ 2. Even N2 gives l + 1 + l triangles and odd N2 gives l + 1 + (l +
                ' 1), both N2 + 1 as sized above. For example, N2 = 3 gives l = 1: one triangle at
                ' n2 over Edge4(1..2), the bridge at index 2, and two triangles at n1 over
                ' Edge4(2..4).
                If TotalPointsInEdge2 Mod 2 = 0 Then
                    IsEquallyDivided = True
                    l = CInt(Int(TotalPointsInEdge2 / 2))
                    AreasWithTwoPoint = l + 1
                    AreasWithOnePoint = l
                Else
                    l = CInt(Int(TotalPointsInEdge2 / 2))
                    AreasWithTwoPoint = l + 1
                    AreasWithOnePoint = l + 1
                End If
                Dim i As Integer
                For i = 1 To l
                    With outAreas(i)
                        ReDim .Points(3)
                        .TotalPoints = 3
                        .Points(1).X = Points(Edge4(i + 1)).X
                        .Points(1).Y = Points(Edge4(i + 1)).Y
                        .Points(2).X = Points(n2).X
                        .Points(2).Y = Points(n2).Y
                        .Points(3).X = Points(Edge4(i)).X
                        .Points(3).Y = Points(Edge4(i)).Y
                    End With
                Next i
                ' The bridging triangle sits at index l + 1 and uses Edge4(l + 1), the point where
                ' the two fans meet.
                With outAreas(AreasWithTwoPoint)
                    ReDim .Points(3)
                    .TotalPoints = 3
                    .Points(1).X = Points(n2).X
                    .Points(1).Y = Points(n2).Y
                    .Points(2).X = Points(Edge4(AreasWithTwoPoint)).X
                    .Points(2).Y = Points(Edge4(AreasWithTwoPoint)).Y
                    .Points(3).X = Points(n1).X
                    .Points(3).Y = Points(n1).Y
                End With
                For i = 1 To AreasWithOnePoint
                    ' Walks Edge4 backward from its last point, so triangle l + 1 + i spans
                    ' Edge4(N2 + 2 - i) to Edge4(N2 + 1 - i).
                    Dim m As Integer = Edge4(TotalPointsInEdge2 + 1 - (i - 1))
                    Dim n As Integer = Edge4(TotalPointsInEdge2 + 1 - i)
                    With outAreas(AreasWithTwoPoint + i)
                        ReDim .Points(3)
                        .TotalPoints = 3
                        .Points(1).X = Points(m).X
                        .Points(1).Y = Points(m).Y
                        .Points(2).X = Points(n1).X
                        .Points(2).Y = Points(n1).Y
                        .Points(3).X = Points(n).X
                        .Points(3).Y = Points(n).Y
                    End With
                Next i
                Return True
            ElseIf TotalPointsInEdge2 = 1 Then
                ' With one segment on Edge4, n1 is the second point of Edge1 and n2 is Edge3(N1).
                ' The straight chord between them cuts a four-point strip off next to Edge4.
                Dim n1 As Integer = Edge1(2)
                Dim n2 As Integer = Edge3(TotalPointsInEdge1)
                ReDim outAreas(2)
                With outAreas(1)
                    ' The points are Edge1(2..N1), Edge2(1..N1), Edge3(1..N1 - 1), then n2, for 3
                    ' * N1 - 1 in all. For example, N1 = 3 gives 8, and the polygon closes back to
                    ' n1 across the chord with no points in between.
                    .TotalPoints = 2 * (TotalPointsInEdge1 - 1) + TotalPointsInEdge1 + 1
                    ReDim .Points(.TotalPoints)
                    Dim i As Integer
                    For i = 1 To TotalPointsInEdge1 - 1
                        .Points(i).X = Points(Edge1(i + 1)).X
                        .Points(i).Y = Points(Edge1(i + 1)).Y
                    Next i
                    For i = 1 To TotalPointsInEdge1
                        .Points(TotalPointsInEdge1 - 1 + i).X = Points(Edge2(i)).X
                        .Points(TotalPointsInEdge1 - 1 + i).Y = Points(Edge2(i)).Y
                    Next i
                    For i = 1 To TotalPointsInEdge1 - 1
                        .Points(TotalPointsInEdge1 - 1 + TotalPointsInEdge1 + i).X = Points(Edge3(i)).X
                        .Points(TotalPointsInEdge1 - 1 + TotalPointsInEdge1 + i).Y = Points(Edge3(i)).Y
                    Next i
                    .Points(TotalPointsInEdge1 - 1 + TotalPointsInEdge1 + TotalPointsInEdge1 - 1 + 1).X = Points(n2).X
                    .Points(TotalPointsInEdge1 - 1 + TotalPointsInEdge1 + TotalPointsInEdge1 - 1 + 1).Y = Points(n2).Y
                    ' Only this piece gets a tag in this branch.
                    .Tag = "DO_FURTHER"
                End With
                ' The strip holds n1, n2 and the two points of Edge4.
                With outAreas(2)
                    .TotalPoints = 4
                    ReDim .Points(4)

                    .Points(1).X = Points(n1).X
                    .Points(1).Y = Points(n1).Y

                    .Points(2).X = Points(n2).X
                    .Points(2).Y = Points(n2).Y

                    .Points(3).X = Points(Edge4(1)).X
                    .Points(3).Y = Points(Edge4(1)).Y

                    .Points(4).X = Points(Edge4(2)).X
                    .Points(4).Y = Points(Edge4(2)).Y

                End With
                Return True
            ElseIf TotalPointsInEdge1 > TotalPointsInEdge2 Then
                Dim Difference As Integer = TotalPointsInEdge2 - TotalPointsInEdge1
                ' Same cut as the N2 = 1 case, but the chord between n1 and n2 now carries N1
                ' evenly spaced segments in both pieces.
                Dim n1 As Integer = Edge1(2)
                Dim n2 As Integer = Edge3(TotalPointsInEdge1)
                ReDim outAreas(2)
                With outAreas(1)
                    ' Total is 4 * N1 - 2 points: the same three edge runs as above, then N1
                    ' points from n2 toward n1 at fractions (i - 1)/N1, leaving n1 to close the
                    ' loop. For example, N1 = 3 gives 2 + 3 + 2 + 3 = 10.
                    .TotalPoints = 2 * (TotalPointsInEdge1 - 1 + TotalPointsInEdge1)
                    ReDim .Points(.TotalPoints)
                    Dim i As Integer
                    For i = 1 To TotalPointsInEdge1 - 1
                        .Points(i).X = Points(Edge1(i + 1)).X
                        .Points(i).Y = Points(Edge1(i + 1)).Y
                    Next i
                    For i = 1 To TotalPointsInEdge1
                        .Points(TotalPointsInEdge1 - 1 + i).X = Points(Edge2(i)).X
                        .Points(TotalPointsInEdge1 - 1 + i).Y = Points(Edge2(i)).Y
                    Next i
                    For i = 1 To TotalPointsInEdge1 - 1
                        .Points(TotalPointsInEdge1 - 1 + TotalPointsInEdge1 + i).X = Points(Edge3(i)).X
                        .Points(TotalPointsInEdge1 - 1 + TotalPointsInEdge1 + i).Y = Points(Edge3(i)).Y
                    Next i
                    For i = 1 To TotalPointsInEdge1
                        .Points(TotalPointsInEdge1 - 1 + TotalPointsInEdge1 + TotalPointsInEdge1 - 1 + i).X = Points(n2).X + (Points(n1).X - Points(n2).X) * (i - 1) / TotalPointsInEdge1
                        .Points(TotalPointsInEdge1 - 1 + TotalPointsInEdge1 + TotalPointsInEdge1 - 1 + i).Y = Points(n2).Y + (Points(n1).Y - Points(n2).Y) * (i - 1) / TotalPointsInEdge1
                    Next i
                End With
                ' The strip starts with the chord from n1 to n2, ends included (N1 + 1 points),
                ' followed by every point of Edge4. If Edge4 starts where Edge3 ends and ends
                ' where Edge1 starts, its sides have N1, 1, N2 and 1 segments.
                With outAreas(2)
                    .TotalPoints = TotalPointsInEdge1 + 1 + TotalPointsInEdge2 + 1
                    ReDim .Points(.TotalPoints)
                    Dim i As Integer
                    For i = 1 To TotalPointsInEdge1 + 1
                        .Points(i).X = Points(n1).X + (Points(n2).X - Points(n1).X) * (i - 1) / TotalPointsInEdge1
                        .Points(i).Y = Points(n1).Y + (Points(n2).Y - Points(n1).Y) * (i - 1) / TotalPointsInEdge1
                    Next i
                    For i = 1 To TotalPointsInEdge2 + 1
                        .Points(TotalPointsInEdge1 + 1 + i).X = Points(Edge4(i)).X
                        .Points(TotalPointsInEdge1 + 1 + i).Y = Points(Edge4(i)).Y
                    Next i
                End With
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns the position in PointArray, not the point index, of the entry nearest to
        ''' Points(PointIndex). Ties keep the earliest position, and an array with nothing past
        ''' index 0 gives 0.
        ''' </summary>
        Friend Function FindMinLengthLineFromPointArray(ByVal PointIndex As Integer, ByVal PointArray() As Integer) As Integer
            Dim k As Integer
            Dim MinLength As Double
            Dim MinLocationUpdate As Integer = 0
            For k = 1 To UBound(PointArray)
                Dim l As Double = FindLengthBetweenTwoPoints(PointIndex, PointArray(k))
                ' The first entry seeds the minimum, so no sentinel length is needed.
                If k = 1 Then
                    MinLength = l
                    MinLocationUpdate = k
                Else
                    If MinLength > l Then
                        MinLength = l
                        MinLocationUpdate = k
                    End If
                End If
            Next k
            Return MinLocationUpdate
        End Function

        ''' <summary>
        ''' Straight-line distance in the XY plane between Points(i) and Points(j) of this area.
        ''' </summary>
        Friend Function FindLengthBetweenTwoPoints(ByVal i As Integer, ByVal j As Integer) As Double
            Return System.Math.Sqrt((Points(i).X - Points(j).X) ^ 2 + (Points(i).Y - Points(j).Y) ^ 2)
        End Function

        ''' <summary>
        ''' Returns a copy of this area without the points whose entry in EdgeLengths is at or below
        ''' Tol, and nothing here writes to Me. For example, with Tol = 0.01 and EdgeLengths(3) =
        ''' 0.005, point 3 is dropped and TotalPoints falls by one.
        ''' </summary>
        Friend Function CleanMe(ByVal Tol As Double) As udtSpArea
            Dim EdgeLengths() As Double = Me.EdgeLengths
            Dim NewPointCount As Integer = 0
            ' Sized for the case where every point is kept; only slots 1 to NewPointCount are
            ' filled.
            Dim NewPoints(TotalPoints) As udtSpPoint
            Dim i As Integer
            For i = 1 To TotalPoints
                If EdgeLengths(i) > Tol Then
                    NewPointCount += 1
                    NewPoints(NewPointCount) = Points(i).Clone
                End If
            Next i
            ' The ReDim below gives tempArea a new Points array sized to the kept points, so the
            ' array obtained from Clone is not written to. If every point is dropped, the result
            ' has TotalPoints 0.
            If NewPointCount <> TotalPoints Then
                Dim tempArea As New udtSpArea
                tempArea = Me.Clone
                tempArea.TotalPoints = NewPointCount
                ReDim tempArea.Points(NewPointCount)
                Dim k As Integer
                For k = 1 To NewPointCount
                    tempArea.Points(k) = NewPoints(k).Clone
                Next k
                Return tempArea
            Else
                ' No point fell at or below Tol, so a plain clone is returned.
                Return Me.Clone
            End If
        End Function

    End Structure

End Module
