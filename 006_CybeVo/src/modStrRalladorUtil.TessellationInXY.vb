' Splits closed polygonal areas into four-point strips bounded by neighbouring horizontal lines
' (TessellationInY) or vertical lines (TessellationInX). GetHeightCoordinates and
' GetHeightCoordinatesX can supply those lines: they collect the distinct vertex Y or X values,
' merge values closer than modMesh.Dimensions.LengthTol, sort them largest first, and can insert
' evenly spaced extra lines so no gap exceeds a maximum spacing. For each curve and each pair of
' neighbouring lines, the PathSeprator routines cut every edge against both lines and collect the
' edge pieces that end on each line. The GetPoints routines then pull those end points out and
' sort them along the line. Consecutive point pairs on one line are matched with the pairs on the
' other to form quads, which copy factor, Weight and Tag from their curve; every array is 1-based
' with element 0 unused.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module modStrRalladorUtil
    Partial Friend Structure udtSpArea
        Implements ZENLELIX.ZenvoTia.IFileIO

        ''' <summary>
        ''' Expects InPaths and heights to be 1-based, and each curve's Points to list every vertex
        ''' once, because the closing edge is added here. Returns quads at 1..UBound, so an upper
        ''' bound of 0 means no quad was made.
        ''' </summary>
        Friend Function TessellationInY(ByRef InPaths() As udtSpArea, ByVal heights() As Double) As udtSpArea()
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer
            Dim m As Integer
            Dim NoOfCurves As Integer
            Dim NoOfLinesperCurve As Integer
            Dim Lines() As udtSpLine
            Dim n As Integer
            Dim points1() As udtSpPoint
            Dim totUpIntPts As Integer
            Dim totLwIntPts As Integer
            Dim UpIntPts() As udtSpLine, LwIntPts() As udtSpLine
            Dim LwIntPts1() As udtSpLine, UpIntPts1() As udtSpLine
            Dim totUpIntPts1 As Integer
            Dim totLwIntPts1 As Integer
            Dim p As Integer
            Dim h As Double
            Dim h1 As Double
            Dim x1 As Double
            Dim y1 As Double
            Dim x2 As Double
            Dim y2 As Double
            Dim LwPts() As udtSpPoint
            Dim upPts1() As udtSpPoint
            Dim ArrayNo As Integer
            Dim quadRegionS() As udtSpArea = New udtSpArea(0) {}


            ' UBound is used as the count, so InPaths(0) is never read.
            NoOfCurves = UBound(InPaths, 1)
            NoOfLinesperCurve = 0
            For i = 1 To NoOfCurves
                NoOfLinesperCurve = NoOfLinesperCurve + UBound(InPaths(i).Points, 1)
            Next i

            m = UBound(heights, 1)
            ArrayNo = 0
            For i = 1 To NoOfCurves
                ' The edge count equals the vertex count because the curve is treated as closed.
                NoOfLinesperCurve = UBound(InPaths(i).Points, 1)
                n = NoOfLinesperCurve
                ReDim Lines(n)
                p = 0
                ' Builds the closed edge loop: with 4 points the edges are 1-2, 2-3, 3-4 and 4-1,
                ' and the last edge wraps back to point 1.
                For j = 1 To UBound(InPaths(i).Points, 1)
                    p = p + 1
                    If (j = UBound(InPaths(i).Points, 1)) Then
                        Lines(p).pt1 = InPaths(i).Points(j).Clone()
                        Lines(p).Pt2 = InPaths(i).Points(1).Clone()
                    Else
                        Lines(p).pt1 = InPaths(i).Points(j).Clone()
                        Lines(p).Pt2 = InPaths(i).Points(j + 1).Clone()
                    End If
                Next j

                ' m heights give m-1 bands; with fewer than two heights the loop body never runs
                ' and no quads are made.
                For k = 1 To m - 1
                    h = heights(k)
                    h1 = heights(k + 1)
                    ' The piece arrays are reused from band to band; only the counts are reset,
                    ' and the ReDim Preserve calls in the separator resize each array to its new
                    ' count, so only entries 1..count are read.
                    totUpIntPts = 0
                    totLwIntPts = 0
                    totUpIntPts1 = 0
                    totLwIntPts1 = 0
                    For j = 1 To n
                        x1 = Lines(j).pt1.X
                        y1 = Lines(j).pt1.Y
                        x2 = Lines(j).Pt2.X
                        y2 = Lines(j).Pt2.Y
                        ' Each edge is tested against both lines of the band; below, only the
                        ' pieces ending on h from the Lw list and the pieces ending on h1 from the
                        ' Up list are read.
                        PathSepratorInYDirection(x1, y1, x2, y2, h, totUpIntPts, UpIntPts, totLwIntPts, LwIntPts)
                        PathSepratorInYDirection(x1, y1, x2, y2, h1, totUpIntPts1, UpIntPts1, totLwIntPts1, LwIntPts1)
                    Next j
                    LwPts = GetPointsInYDirection(totLwIntPts, LwIntPts, h)
                    upPts1 = GetPointsInYDirection(totUpIntPts1, UpIntPts1, h1)
                    ' Quads are built only when both lines meet the curve the same, even number of
                    ' times. If a vertex lies strictly inside the band, the counts can differ (for
                    ' example 2 on one line and 0 on the other) and that band gives nothing;
                    ' heights taken from every vertex avoid this.
                    If (totLwIntPts = totUpIntPts1) AndAlso totLwIntPts / 2 = Int(totLwIntPts / 2) Then

                        ' Sorted points are paired as spans: crossings at X = 1, 3, 6, 9 give
                        ' spans 1-3 and 6-9, so two quads come from this band.
                        For j = 1 To totLwIntPts / 2
                            ArrayNo = ArrayNo + 1
                            ReDim Preserve quadRegionS(ArrayNo)

                            ' Points(0) stays unused. The order is h1 left, h left, h right, h1
                            ' right, which walks around the quad without crossing itself.
                            ReDim quadRegionS(ArrayNo).Points(4)

                            quadRegionS(ArrayNo).Points(1) = upPts1(2 * j - 1).Clone
                            quadRegionS(ArrayNo).Points(2) = LwPts(2 * j - 1).Clone
                            quadRegionS(ArrayNo).Points(3) = LwPts(2 * j).Clone
                            quadRegionS(ArrayNo).Points(4) = upPts1(2 * j).Clone

                            quadRegionS(ArrayNo).factor = InPaths(i).factor
                            quadRegionS(ArrayNo).Weight = InPaths(i).Weight
                            quadRegionS(ArrayNo).Tag = InPaths(i).Tag
                        Next j
                    End If
                Next k
            Next i
            ' Index 0 of the result is the empty element created at declaration.
            TessellationInY = quadRegionS
        End Function
        ''' <summary>
        ''' Appends to the Lw list the part of the edge that lies at or below y and to the Up list
        ''' the part that lies at or above y. Each stored piece has one end exactly on the line. An
        ''' edge that neither touches nor crosses y adds nothing. Only the counts and arrays are
        ''' changed.
        ''' </summary>
        Private Sub PathSepratorInYDirection(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef y As Double, ByRef totUpIntPts As Integer, ByRef UpIntPts() As udtSpLine, ByRef totLwIntPts As Integer, ByRef LwIntPts() As udtSpLine)
            ' When an end point lies on the line, the whole edge goes to the side where its other
            ' end lies, with no cutting.
            If (y1 = y) Then
                If (y2 < y) Then
                    totLwIntPts = totLwIntPts + 1
                    ReDim Preserve LwIntPts(totLwIntPts)
                    LwIntPts(totLwIntPts).pt1.X = x1
                    LwIntPts(totLwIntPts).pt1.Y = y1
                    LwIntPts(totLwIntPts).Pt2.X = x2
                    LwIntPts(totLwIntPts).Pt2.Y = y2
                End If
                If (y2 > y) Then
                    totUpIntPts = totUpIntPts + 1
                    ReDim Preserve UpIntPts(totUpIntPts)
                    UpIntPts(totUpIntPts).pt1.X = x1
                    UpIntPts(totUpIntPts).pt1.Y = y1
                    UpIntPts(totUpIntPts).Pt2.X = x2
                    UpIntPts(totUpIntPts).Pt2.Y = y2
                End If
            End If
            If (y2 = y) Then
                If (y1 < y) Then
                    totLwIntPts = totLwIntPts + 1
                    ReDim Preserve LwIntPts(totLwIntPts)
                    LwIntPts(totLwIntPts).pt1.X = x1
                    LwIntPts(totLwIntPts).pt1.Y = y1
                    LwIntPts(totLwIntPts).Pt2.X = x2
                    LwIntPts(totLwIntPts).Pt2.Y = y2
                End If
                If (y1 > y) Then
                    totUpIntPts = totUpIntPts + 1
                    ReDim Preserve UpIntPts(totUpIntPts)
                    UpIntPts(totUpIntPts).pt1.X = x1
                    UpIntPts(totUpIntPts).pt1.Y = y1
                    UpIntPts(totUpIntPts).Pt2.X = x2
                    UpIntPts(totUpIntPts).Pt2.Y = y2
                End If
            End If

            ' A horizontal edge lying on the line adds nothing to either list, because neither
            ' inner test above matched.
            If (y1 = y) And (y2 = y) Then
                GoTo Section
            End If

            ' Upward crossing. For edge (0,0)-(4,8) and y = 2, the crossing X is 2*4/8+0 = 1. Lw
            ' gets (0,0)-(1,2) and Up gets (1,2)-(4,8).
            If (y1 < y) And (y2 > y) Then
                Dim intY As Double

                ' Linear interpolation of X along the edge; y2-y1 cannot be zero here because y1 <
                ' y < y2.
                intY = ((y - y1) * (x2 - x1)) / (y2 - y1) + x1
                totLwIntPts = totLwIntPts + 1
                ReDim Preserve LwIntPts(totLwIntPts)
                LwIntPts(totLwIntPts).pt1.X = x1
                LwIntPts(totLwIntPts).pt1.Y = y1
                LwIntPts(totLwIntPts).Pt2.X = intY
                ' Y is set to y itself rather than recomputed, so the exact equality test in
                ' GetPointsInYDirection finds this point.
                LwIntPts(totLwIntPts).Pt2.Y = y
                totUpIntPts = totUpIntPts + 1
                ReDim Preserve UpIntPts(totUpIntPts)
                UpIntPts(totUpIntPts).pt1.X = intY
                UpIntPts(totUpIntPts).pt1.Y = y
                UpIntPts(totUpIntPts).Pt2.X = x2
                UpIntPts(totUpIntPts).Pt2.Y = y2
            End If
            ' Downward crossing: the interpolation starts from pt2. The Lw piece runs from the
            ' crossing down to pt2, and the Up piece runs from pt1 down to the crossing.
            If (y1 > y) And (y2 < y) Then
                Dim intY As Double


                intY = ((y - y2) * (x1 - x2)) / (y1 - y2) + x2
                totLwIntPts = totLwIntPts + 1
                ReDim Preserve LwIntPts(totLwIntPts)
                LwIntPts(totLwIntPts).pt1.X = intY
                LwIntPts(totLwIntPts).pt1.Y = y
                LwIntPts(totLwIntPts).Pt2.X = x2
                LwIntPts(totLwIntPts).Pt2.Y = y2
                totUpIntPts = totUpIntPts + 1
                ReDim Preserve UpIntPts(totUpIntPts)
                UpIntPts(totUpIntPts).pt1.X = x1
                UpIntPts(totUpIntPts).pt1.Y = y1
                UpIntPts(totUpIntPts).Pt2.X = intY
                UpIntPts(totUpIntPts).Pt2.Y = y
            End If
Section:
        End Sub
        ''' <summary>
        ''' Every piece made by the separator has exactly one end on Height, so TotPts reaches
        ''' intPts and each slot 1..intPts is filled. Exact comparison works because the on-line Y
        ''' values were copied from Height or from an end point equal to it.
        ''' </summary>
        Private Function GetPointsInYDirection(ByRef intPts As Integer, ByRef IntLines() As udtSpLine, ByRef Height As Double) As udtSpPoint()
            Dim m As Integer
            Dim j As Integer
            Dim TotPts As Integer
            Dim temp As udtSpPoint
            Dim pts() As udtSpPoint
            ' With intPts = 0 the result holds only the unused element 0 and IntLines is never
            ' read, even if it was never allocated.
            ReDim pts(intPts)
            TotPts = 0
            For j = 1 To intPts
                If (IntLines(j).pt1.Y = Height) Then
                    TotPts = TotPts + 1
                    pts(TotPts) = IntLines(j).pt1.Clone()
                End If
                If (IntLines(j).Pt2.Y = Height) Then
                    TotPts = TotPts + 1
                    pts(TotPts) = IntLines(j).Pt2.Clone()
                End If
            Next j


            ' Exchange sort by ascending X. Each pass m moves the smallest remaining X into slot
            ' m, e.g. 6, 1, 3 becomes 1, 3, 6, so pairs (1,2), (3,4)... are left-to-right spans.
            For m = 1 To intPts
                For j = m To intPts
                    If (pts(j).X < pts(m).X) Then
                        temp = pts(m).Clone()
                        pts(m) = pts(j).Clone()
                        pts(j) = temp.Clone()
                    End If
                Next j
            Next m
            GetPointsInYDirection = pts
        End Function '*********************************************************************************************************

        ''' <summary>
        ''' Vertical counterpart of TessellationInY: xCoor plays the role of heights, and the points
        ''' are sorted by Y along each vertical line.
        ''' </summary>
        Friend Function TessellationInX(ByRef InPaths() As udtSpArea, ByVal xCoor() As Double) As udtSpArea()
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer
            Dim NoOfCurves As Integer
            Dim NoOfLinesperCurve As Integer
            Dim Lines() As udtSpLine
            Dim n As Integer
            Dim points1() As udtSpPoint
            Dim totUpIntPts As Integer
            Dim totLwIntPts As Integer
            Dim UpIntPts() As udtSpLine, LwIntPts() As udtSpLine
            Dim LwIntPts1() As udtSpLine, UpIntPts1() As udtSpLine
            Dim totUpIntPts1 As Integer
            Dim totLwIntPts1 As Integer
            Dim p As Integer
            Dim m As Integer
            Dim h As Double
            Dim h1 As Double
            Dim x1 As Double
            Dim y1 As Double
            Dim x2 As Double
            Dim y2 As Double
            Dim LwPts() As udtSpPoint
            Dim upPts1() As udtSpPoint
            Dim ArrayNo As Integer
            Dim quadRegionS() As udtSpArea = New udtSpArea(0) {}


            NoOfCurves = UBound(InPaths, 1)
            NoOfLinesperCurve = 0
            For i = 1 To NoOfCurves
                NoOfLinesperCurve = NoOfLinesperCurve + UBound(InPaths(i).Points, 1)
            Next i

            m = UBound(xCoor, 1)
            ArrayNo = 0
            For i = 1 To NoOfCurves
                NoOfLinesperCurve = UBound(InPaths(i).Points, 1)
                n = NoOfLinesperCurve
                ReDim Lines(n)
                p = 0
                For j = 1 To UBound(InPaths(i).Points, 1)
                    p = p + 1
                    If (j = UBound(InPaths(i).Points, 1)) Then
                        Lines(p).pt1 = InPaths(i).Points(j).Clone()
                        Lines(p).Pt2 = InPaths(i).Points(1).Clone()
                    Else
                        Lines(p).pt1 = InPaths(i).Points(j).Clone()
                        Lines(p).Pt2 = InPaths(i).Points(j + 1).Clone()
                    End If
                Next j

                For k = 1 To m - 1
                    h = xCoor(k)
                    h1 = xCoor(k + 1)
                    totUpIntPts = 0
                    totLwIntPts = 0
                    totUpIntPts1 = 0
                    totLwIntPts1 = 0
                    For j = 1 To n
                        x1 = Lines(j).pt1.X
                        y1 = Lines(j).pt1.Y
                        x2 = Lines(j).Pt2.X
                        y2 = Lines(j).Pt2.Y
                        ' Through the separator's parameter order, the Up lists receive pieces on
                        ' the greater-X side of the line and the Lw lists receive pieces on the
                        ' smaller-X side, matching the Y version's above/below.
                        PathSepratorInXDirection(x1, y1, x2, y2, h, totUpIntPts, UpIntPts, totLwIntPts, LwIntPts)
                        PathSepratorInXDirection(x1, y1, x2, y2, h1, totUpIntPts1, UpIntPts1, totLwIntPts1, LwIntPts1)
                    Next j
                    LwPts = GetPointsInXDirection(totLwIntPts, LwIntPts, h)
                    upPts1 = GetPointsInXDirection(totUpIntPts1, UpIntPts1, h1)
                    ' Same rule as the Y version: equal, even counts at xCoor(k) and xCoor(k+1),
                    ' otherwise this band of this curve gives no quad.
                    If (totLwIntPts = totUpIntPts1) AndAlso totLwIntPts / 2 = Int(totLwIntPts / 2) Then

                        For j = 1 To totLwIntPts / 2
                            ArrayNo = ArrayNo + 1
                            ReDim Preserve quadRegionS(ArrayNo)

                            ReDim quadRegionS(ArrayNo).Points(4)

                            quadRegionS(ArrayNo).Points(1) = upPts1(2 * j - 1).Clone
                            quadRegionS(ArrayNo).Points(2) = LwPts(2 * j - 1).Clone
                            quadRegionS(ArrayNo).Points(3) = LwPts(2 * j).Clone
                            quadRegionS(ArrayNo).Points(4) = upPts1(2 * j).Clone

                            quadRegionS(ArrayNo).factor = InPaths(i).factor
                            quadRegionS(ArrayNo).Weight = InPaths(i).Weight
                            quadRegionS(ArrayNo).Tag = InPaths(i).Tag
                        Next j
                    End If
                Next k
            Next i
            TessellationInX = quadRegionS
        End Function
        ''' <summary>
        ''' The Rt list gets the part of the edge at or left of x (smaller X), and the Lf list gets
        ''' the part at or right of x. Each piece ends exactly on the line, and an edge lying on the
        ''' line adds nothing.
        ''' </summary>
        Private Sub PathSepratorInXDirection(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x As Double, ByRef totLfIntPts As Integer, ByRef LfIntPts() As udtSpLine, ByRef totRtIntPts As Integer, ByRef RtIntPts() As udtSpLine)
            If (x1 = x) Then
                If (x2 < x) Then
                    totRtIntPts = totRtIntPts + 1
                    ReDim Preserve RtIntPts(totRtIntPts)
                    RtIntPts(totRtIntPts).pt1.X = x1
                    RtIntPts(totRtIntPts).pt1.Y = y1
                    RtIntPts(totRtIntPts).Pt2.X = x2
                    RtIntPts(totRtIntPts).Pt2.Y = y2
                End If
                If (x2 > x) Then
                    totLfIntPts = totLfIntPts + 1
                    ReDim Preserve LfIntPts(totLfIntPts)
                    LfIntPts(totLfIntPts).pt1.X = x1
                    LfIntPts(totLfIntPts).pt1.Y = y1
                    LfIntPts(totLfIntPts).Pt2.X = x2
                    LfIntPts(totLfIntPts).Pt2.Y = y2
                End If
            End If
            If (x2 = x) Then
                If (x1 < x) Then
                    totRtIntPts = totRtIntPts + 1
                    ReDim Preserve RtIntPts(totRtIntPts)
                    RtIntPts(totRtIntPts).pt1.X = x1
                    RtIntPts(totRtIntPts).pt1.Y = y1
                    RtIntPts(totRtIntPts).Pt2.X = x2
                    RtIntPts(totRtIntPts).Pt2.Y = y2
                End If
                If (x1 > x) Then
                    totLfIntPts = totLfIntPts + 1
                    ReDim Preserve LfIntPts(totLfIntPts)
                    LfIntPts(totLfIntPts).pt1.X = x1
                    LfIntPts(totLfIntPts).pt1.Y = y1
                    LfIntPts(totLfIntPts).Pt2.X = x2
                    LfIntPts(totLfIntPts).Pt2.Y = y2
                End If
            End If

            If (x1 = x) And (x2 = x) Then
                GoTo Section
            End If

            ' Rightward crossing. For edge (0,0)-(4,8) and x = 1, the crossing Y is 1*8/4+0 = 2.
            ' Rt gets (0,0)-(1,2) and Lf gets (1,2)-(4,8).
            If (x1 < x) And (x2 > x) Then
                Dim intX As Double

                intX = ((x - x1) * (y2 - y1)) / (x2 - x1) + y1
                totRtIntPts = totRtIntPts + 1
                ReDim Preserve RtIntPts(totRtIntPts)
                RtIntPts(totRtIntPts).pt1.X = x1
                RtIntPts(totRtIntPts).pt1.Y = y1
                RtIntPts(totRtIntPts).Pt2.X = x
                RtIntPts(totRtIntPts).Pt2.Y = intX
                totLfIntPts = totLfIntPts + 1
                ReDim Preserve LfIntPts(totLfIntPts)
                LfIntPts(totLfIntPts).pt1.X = x
                LfIntPts(totLfIntPts).pt1.Y = intX
                LfIntPts(totLfIntPts).Pt2.X = x2
                LfIntPts(totLfIntPts).Pt2.Y = y2
            End If
            If (x1 > x) And (x2 < x) Then
                Dim intX As Double


                ' Leftward crossing: the interpolation starts from pt2, and x1-x2 is nonzero
                ' because x2 < x < x1.
                intX = ((x - x2) * (y1 - y2)) / (x1 - x2) + y2
                totRtIntPts = totRtIntPts + 1
                ReDim Preserve RtIntPts(totRtIntPts)
                RtIntPts(totRtIntPts).pt1.X = x
                RtIntPts(totRtIntPts).pt1.Y = intX
                RtIntPts(totRtIntPts).Pt2.X = x2
                RtIntPts(totRtIntPts).Pt2.Y = y2
                totLfIntPts = totLfIntPts + 1
                ReDim Preserve LfIntPts(totLfIntPts)
                LfIntPts(totLfIntPts).pt1.X = x1
                LfIntPts(totLfIntPts).pt1.Y = y1
                LfIntPts(totLfIntPts).Pt2.X = x
                LfIntPts(totLfIntPts).Pt2.Y = intX
            End If
Section:
        End Sub

        ''' <summary>
        ''' Same extraction as GetPointsInYDirection, but it matches X against XCoor and sorts by
        ''' ascending Y, so pairs run from bottom to top along the vertical line.
        ''' </summary>
        Private Function GetPointsInXDirection(ByRef intPts As Integer, ByRef IntLines() As udtSpLine, ByRef XCoor As Double) As udtSpPoint()
            Dim m As Integer
            Dim j As Integer
            Dim TotPts As Integer
            Dim temp As udtSpPoint
            Dim pts() As udtSpPoint
            ReDim pts(intPts)
            TotPts = 0
            For j = 1 To intPts
                If (IntLines(j).pt1.X = XCoor) Then
                    TotPts = TotPts + 1
                    pts(TotPts) = IntLines(j).pt1.Clone()
                End If
                If (IntLines(j).Pt2.X = XCoor) Then
                    TotPts = TotPts + 1
                    pts(TotPts) = IntLines(j).Pt2.Clone()
                End If
            Next j


            For m = 1 To intPts
                For j = m To intPts
                    If (pts(j).Y < pts(m).Y) Then
                        temp = pts(m).Clone()
                        pts(m) = pts(j).Clone()
                        pts(j) = temp.Clone()
                    End If
                Next j
            Next m
            GetPointsInXDirection = pts
        End Function '*********************************************************************************************************

        ''' <summary>
        ''' Returns the distinct vertex Y values of all curves, largest first, at indices 1..k. A
        ''' positive MaximumSpacing also inserts evenly spaced values so that no gap exceeds it. The
        ''' first curve must have at least one point, because ArrHeight1(1) is read.
        ''' </summary>
        Private Function GetHeightCoordinates(ByRef InPaths() As udtSpArea, ByRef MaximumSpacing As Double) As Double()
            Dim NoOfCurves As Integer
            Dim NoOfLines As Integer
            Dim ArrHeight() As Double
            Dim ArrHeight1() As Double
            Dim i As Integer
            Dim ArrHeight2() As Double
            Dim j As Integer
            Dim k As Integer
            Dim CreateCoordinate As Boolean
            Dim temp As Double
            Dim NewCoorArray() As Double
            Dim a As Double
            Dim b As Double
            Dim c As Double
            Dim m As Integer
            Dim I1 As Integer
            Dim NoOfDivision As Integer
            Dim TotNoOfCoordinate As Integer
            Dim ArrayNo As Integer

            NoOfCurves = UBound(InPaths, 1)
            NoOfLines = 0
            For j = 1 To NoOfCurves
                NoOfLines = NoOfLines + UBound(InPaths(j).Points, 1)
            Next j
            ' Flattens every vertex Y of every curve into one list, in curve order.
            ReDim ArrHeight1(NoOfLines)
            k = 0
            For j = 1 To NoOfCurves
                m = UBound(InPaths(j).Points, 1)
                For i = 1 To m
                    k = k + 1
                    ArrHeight1(k) = InPaths(j).Points(i).Y
                Next i
            Next j
            k = 1
            ReDim ArrHeight2(1)
            ' Seeded with the first value; the loop below meets that value again and drops it as a
            ' duplicate.
            ArrHeight2(1) = ArrHeight1(1)
            For j = 1 To NoOfLines
                CreateCoordinate = True
                For i = 1 To k
                    ' A value within LengthTol of any value already kept is dropped, so of several
                    ' near-equal heights the one seen first in curve order survives.
                    If (System.Math.Abs(ArrHeight1(j) - ArrHeight2(i)) < (modMesh.Dimensions.LengthTol)) Then
                        CreateCoordinate = False
                        Exit For
                    End If
                Next
                If (CreateCoordinate = True) Then
                    k = k + 1
                    ReDim Preserve ArrHeight2(k)
                    ArrHeight2(k) = ArrHeight1(j)
                End If
            Next
            ' Exchange sort into descending order, e.g. 3, 10, 5 becomes 10, 5, 3, so each gap a -
            ' b below is positive.
            For j = 1 To k
                For i = j To k
                    If (ArrHeight2(i) > ArrHeight2(j)) Then
                        temp = ArrHeight2(j)
                        ArrHeight2(j) = ArrHeight2(i)
                        ArrHeight2(i) = temp
                    End If
                Next i
            Next j

            ' A zero or negative spacing means no subdivision; the merged vertex heights are
            ' returned as they are.
            If (MaximumSpacing <= 0) Then
                ArrHeight = ArrHeight2
            Else
                'find adaptive coordinate.
                TotNoOfCoordinate = 1
                ArrayNo = 1
                For j = 1 To (k - 1)
                    a = ArrHeight2(j)
                    b = ArrHeight2(j + 1)
                    c = a - b
                    ' Rounds the division count up. With a = 10, b = 3 and spacing 2, c/2 = 3.5,
                    ' so Int gives 3 and the count becomes 4.
                    NoOfDivision = Int(c / MaximumSpacing)
                    If (NoOfDivision <> c / MaximumSpacing) Then
                        NoOfDivision = Int(NoOfDivision) + 1
                    End If
                    TotNoOfCoordinate = TotNoOfCoordinate + NoOfDivision
                    ReDim Preserve ArrHeight(TotNoOfCoordinate)
                    For I1 = 0 To NoOfDivision
                        ' For that example the values written are 10, 8.25, 6.5, 4.75 and 3, at
                        ' ArrayNo..ArrayNo+4.
                        ArrHeight(ArrayNo + I1) = a - ((c / NoOfDivision) * I1)
                    Next I1
                    ' Writes b exactly, to drop rounding from the division. ArrayNo then moves to
                    ' b's slot, so the next gap starts by rewriting the same value there, and
                    ' neighbouring gaps share one entry.
                    ArrHeight(ArrayNo + NoOfDivision) = b
                    ArrayNo = ArrayNo + NoOfDivision
                Next j
            End If
            GetHeightCoordinates = ArrHeight
        End Function
        ''' <summary>
        ''' Same as GetHeightCoordinates but on vertex X values, also sorted largest first, giving
        ''' the vertical lines that TessellationInX expects.
        ''' </summary>
        Private Function GetHeightCoordinatesX(ByRef InPaths() As udtSpArea, ByRef MaximumSpacing As Double) As Double()
            Dim NoOfCurves As Integer
            Dim NoOfLines As Integer
            Dim ArrHeight() As Double
            Dim ArrHeight1() As Double
            Dim i As Integer
            Dim ArrHeight2() As Double
            Dim j As Integer
            Dim k As Integer
            Dim CreateCoordinate As Boolean
            Dim temp As Double
            Dim NewCoorArray() As Double
            Dim a As Double
            Dim b As Double
            Dim c As Double
            Dim m As Integer
            Dim I1 As Integer
            Dim NoOfDivision As Integer
            Dim TotNoOfCoordinate As Integer
            Dim ArrayNo As Integer

            NoOfCurves = UBound(InPaths, 1)
            NoOfLines = 0
            For j = 1 To NoOfCurves
                NoOfLines = NoOfLines + UBound(InPaths(j).Points, 1)
            Next j
            ReDim ArrHeight1(NoOfLines)
            k = 0
            For j = 1 To NoOfCurves
                m = UBound(InPaths(j).Points, 1)
                For i = 1 To m
                    k = k + 1
                    ArrHeight1(k) = InPaths(j).Points(i).X
                Next i
            Next j
            k = 1
            ReDim ArrHeight2(1)
            ArrHeight2(1) = ArrHeight1(1)
            For j = 1 To NoOfLines
                CreateCoordinate = True
                For i = 1 To k
                    If (System.Math.Abs(ArrHeight1(j) - ArrHeight2(i)) < (modMesh.Dimensions.LengthTol)) Then
                        CreateCoordinate = False
                        Exit For
                    End If
                Next
                If (CreateCoordinate = True) Then
                    k = k + 1
                    ReDim Preserve ArrHeight2(k)
                    ArrHeight2(k) = ArrHeight1(j)
                End If
            Next
            For j = 1 To k
                For i = j To k
                    If (ArrHeight2(i) > ArrHeight2(j)) Then
                        temp = ArrHeight2(j)
                        ArrHeight2(j) = ArrHeight2(i)
                        ArrHeight2(i) = temp
                    End If
                Next i
            Next j
            If (MaximumSpacing <= 0) Then
                ArrHeight = ArrHeight2
            Else
                'find adaptive coordinate.
                TotNoOfCoordinate = 1
                ArrayNo = 1
                For j = 1 To (k - 1)
                    a = ArrHeight2(j)
                    b = ArrHeight2(j + 1)
                    c = a - b
                    NoOfDivision = Int(c / MaximumSpacing)
                    If (NoOfDivision <> c / MaximumSpacing) Then
                        NoOfDivision = Int(NoOfDivision) + 1
                    End If
                    TotNoOfCoordinate = TotNoOfCoordinate + NoOfDivision
                    ReDim Preserve ArrHeight(TotNoOfCoordinate)
                    For I1 = 0 To NoOfDivision
                        ArrHeight(ArrayNo + I1) = a - ((c / NoOfDivision) * I1)
                    Next I1
                    ArrHeight(ArrayNo + NoOfDivision) = b
                    ArrayNo = ArrayNo + NoOfDivision
                Next j
            End If
            GetHeightCoordinatesX = ArrHeight
        End Function '*********************************************************************************************************

    End Structure
End Module
