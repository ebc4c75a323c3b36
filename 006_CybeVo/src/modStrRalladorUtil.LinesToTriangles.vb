' Planar geometry helpers for udtSpArea work on 1-based arrays of lines, points and areas whose
' slot 0 is left unused. DivideLinesIntersectionBased finds crossings between alive lines, adds
' the crossing points and records each crossing pair with its parameters. It then hands those
' records to DivideLinesPointBased, which replaces every line having more than one node on it with
' its pieces and compacts the array. AddLines links points from a neighbour index into new lines
' through LineExists and AddOneLine, refusing links that duplicate, cross or pass through other
' points. MakeTriangles turns an edge list into three-point areas, and the remaining members
' clean, filter or test the vertices of one area; the intersection and on-line tests use only X
' and Y.
Imports ZENLELIX.ZenvoTia
Imports Microsoft.VisualBasic.FileIO
Partial Friend Module modStrRalladorUtil
    Partial Friend Structure udtSpArea
        Implements IFileIO

        ''' <summary>
        ''' Tests every pair of alive lines for a crossing, adds each crossing as a point, records
        ''' which two lines crossed and where along each, then passes everything to
        ''' DivideLinesPointBased to do the splitting.
        ''' </summary>
        Friend Sub DivideLinesIntersectionBased(ByRef NumberLines As Integer, ByRef InLines() As udtSpLine, ByRef NumberPoints As Integer, ByRef Points() As udtSpPoint)
            Dim N1 As Integer
            Dim N2 As Integer
            Dim n3 As Integer
            Dim n4 As Integer
            Dim X1 As Double
            Dim Y1 As Double
            Dim Z1 As Double
            Dim X2 As Double
            Dim Y2 As Double
            Dim Z2 As Double
            Dim I As Integer
            Dim j As Integer

            Dim t1 As Double
            Dim t2 As Double
            Dim ip As Double
            Dim Intersection As Boolean
            Dim XI As Double
            Dim YI As Double
            Dim ZI As Double
            Dim icc As Integer
            Dim TotIntersections As Integer
            Dim cnt As Integer
            Dim CheckElement As Integer
            Dim newMax As Integer
            Dim ElementLine() As Integer
            Dim ElementLineI() As Integer
            Dim ElementLineJ() As Integer
            Dim ElementLineIRD() As Double
            Dim ElementLineJRD() As Double
            cnt = 0
            newMax = NumberLines
            ' The record arrays start with one slot per line and are enlarged in steps of
            ' NumberLines when more crossings are found.
            ReDim ElementLine(newMax), ElementLineI(newMax), ElementLineJ(newMax), ElementLineIRD(newMax), ElementLineJRD(newMax)
            ReDim ElementLine(newMax), ElementLineI(newMax), ElementLineJ(newMax), ElementLineIRD(newMax), ElementLineJRD(newMax)

            Dim TotalElementLinesFound As Integer
            Dim ElementLineFound As Boolean
            Dim NIndex As Integer
            Dim tVal() As Double
            Dim tNode() As Integer
            TotalElementLinesFound = NumberLines
            ReDim tVal(NumberPoints)
            ReDim tNode(NumberPoints)
            For I = 1 To NumberLines
                If InLines(I).alive Then
                    N1 = InLines(I).pt1.n
                    X1 = Points(N1).X
                    Y1 = Points(N1).Y
                    Z1 = Points(N1).Z
                    N2 = InLines(I).Pt2.n
                    X2 = Points(N2).X
                    Y2 = Points(N2).Y
                    Z2 = Points(N2).Z
                    ' Starting j at I + 1 tests each unordered pair once, so a crossing is
                    ' recorded a single time.
                    For j = I + 1 To NumberLines
                        If InLines(j).alive Then
                            n3 = InLines(j).pt1.n
                            n4 = InLines(j).Pt2.n
                            ' Lines sharing an endpoint index already meet at that node, so they
                            ' are not tested for a crossing.
                            If N1 <> n3 And N2 <> n4 And N1 <> n4 And N2 <> n3 Then
                                If FindIntersectionPoint(X1, Y1, X2, Y2, Points(n3).X, Points(n3).Y, Points(n4).X, Points(n4).Y, t1, t2, False) Then
                                    ' The crossing is rebuilt from line I's parameter, e.g. X1 =
                                    ' 0, X2 = 10, t1 = 0.3 gives XI = 3; no Z value is computed
                                    ' for it.
                                    XI = X1 + t1 * (X2 - X1)
                                    YI = Y1 + t1 * (Y2 - Y1)
                                    ' The crossing is handed to AddPointInPointArray together with
                                    ' the point count and array, before DivideLinesPointBased
                                    ' scans Points for nodes on each line.
                                    AddPointInPointArray(XI, YI, NumberPoints, Points)

                                    cnt = cnt + 1
                                    ' Growth example: with NumberLines = 4 the fifth crossing
                                    ' raises the capacity from 4 to 8, and Preserve keeps the
                                    ' records already stored.
                                    If cnt > TotalElementLinesFound Then
                                        TotalElementLinesFound = TotalElementLinesFound + NumberLines
                                        ReDim Preserve ElementLine(TotalElementLinesFound), ElementLineI(TotalElementLinesFound), ElementLineJ(TotalElementLinesFound), ElementLineIRD(TotalElementLinesFound), ElementLineJRD(TotalElementLinesFound)
                                    End If
                                    ElementLine(cnt) = CheckElement
                                    ' DivideLinesPointBased matches a line index against either of
                                    ' these two fields, then takes the parameter from the same
                                    ' side.
                                    ElementLineI(cnt) = I
                                    ElementLineJ(cnt) = j
                                    ElementLineIRD(cnt) = t1
                                    ElementLineJRD(cnt) = t2

                                End If
                            End If
                        End If
                    Next
                End If
            Next
            ' Only the first cnt entries of the record arrays are meaningful; the arrays may be
            ' longer.
            DivideLinesPointBased(NumberLines, InLines, NumberPoints, Points, cnt, ElementLine, ElementLineI, ElementLineJ, ElementLineIRD, ElementLineJRD)
        End Sub
''' <summary>
''' Splits each alive line at every node found on it, appends the pieces through
''' AddLinetoLineArrays, marks the original dead, and finally packs the alive lines to the front and
''' shrinks the array.
''' </summary>
Friend Sub DivideLinesPointBased(ByRef NumberLines As Integer, ByRef InLines() As udtSpLine, ByRef NumberPoints As Integer, ByRef Points() As udtSpPoint, ByVal TotalIntersections As Integer, ByVal IntersectionPoint() As Integer, ByVal IntersectionLineI() As Integer, ByVal IntersectionLineJ() As Integer, ByVal IntersectionLineIRD() As Double, ByVal IntersectionLineJRD() As Double, Optional ByVal SameLineCheck As Boolean = True)
        Dim N1 As Integer
        Dim N2 As Integer
        Dim n3 As Integer
        Dim n4 As Integer
        Dim I As Integer
        Dim X1 As Double
        Dim Y1 As Double
        Dim Z1 As Double
        Dim X2 As Double
        Dim Y2 As Double
        Dim Z2 As Double
        Dim NewRelativeDistance As Double
        Dim Total As Integer
        Dim ArrayUBound As Integer
        Dim J As Integer
        ' These per-line buffers are sized from NumberPoints at entry and reused for every line,
        ' with Total reset to 0 each time.
        Dim RelativeDistance(NumberPoints) As Double
        Dim NodeNumber(NumberPoints) As Integer
        Dim NumTotalPoints As Integer
        Dim RDLast As Double

        ' The For bound is read once, so pieces appended during the loop are not themselves split
        ' in this pass.
        For I = 1 To NumberLines
            If InLines(I).alive Then
                ' The on-line test uses the coordinates stored in the line itself rather than
                ' looking them up in Points.
                X1 = InLines(I).pt1.X
                Y1 = InLines(I).pt1.Y
                Z1 = InLines(I).pt1.Z
                X2 = InLines(I).Pt2.X
                Y2 = InLines(I).Pt2.Y
                Z2 = InLines(I).Pt2.Z
                N1 = InLines(I).pt1.n
                N2 = InLines(I).Pt2.n
                Total = 0
                For J = 1 To NumberPoints

                    With Points(J)
                        n3 = 0
                        n4 = 0
                        RDLast = 0.0#
                        ' Z is passed as 0 throughout, so a point counts as on the line by its X
                        ' and Y alone; its position along the line comes back in
                        ' NewRelativeDistance.
                        If PointOnLineOld(.X, .Y, 0, X1, Y1, 0, X2, Y2, 0, NewRelativeDistance) Then
                            Total = Total + 1
                            RelativeDistance(Total) = NewRelativeDistance
                            NodeNumber(Total) = J
                        End If
                    End With
                Next J

                For J = 1 To TotalIntersections
                    n3 = 0
                    NewRelativeDistance = 0.0#
                    If IntersectionLineI(J) = I Then
                        n3 = IntersectionPoint(J)
                        NewRelativeDistance = IntersectionLineIRD(J)
                    ElseIf IntersectionLineJ(J) = I Then
                        n3 = IntersectionPoint(J)
                        NewRelativeDistance = IntersectionLineJRD(J)
                    End If
                    If n3 > 0 Then
                        Dim Same As Boolean = False
                        ' A node already gathered by the point scan is not added a second time.
                        For NIdx As Integer = 1 To Total
                            If n3 = NodeNumber(NIdx) Then
                                Same = True
                                Exit For
                            End If
                        Next
                        If Same = False Then
                            Total = Total + 1
                            RelativeDistance(Total) = NewRelativeDistance
                            NodeNumber(Total) = n3
                        End If
                    End If
                Next J
                ' The gathered nodes, their relative distances and the line's two endpoint numbers
                ' go to FillEdge before the list is walked in pairs.
                FillEdge(RelativeDistance, NodeNumber, Total, N1, N2)
                ' With 0 or 1 node the line is left as it is and stays alive.
                If Total > 1 Then
                    For J = 1 To Total
                        ' Each entry is joined to the entry after it in the array; SameLineCheck
                        ' is passed through so an existing pair can be skipped.
                        AddLinetoLineArrays(NumberLines, InLines, Points, NodeNumber(J), NodeNumber(J + 1), SameLineCheck)
                    Next
                    ' The original is retired only after its pieces are appended, and it is
                    ' removed in the compaction below.
                    InLines(I).alive = False
                End If
            End If
        Next I
        ''now remove non alive lines
        J = 0
        For I = 1 To NumberLines
            If InLines(I).alive Then
                J = J + 1
                If I <> J Then
                    InLines(J) = InLines(I).Clone()

                End If
            End If
        Next I
        NumberLines = J
        ' Preserve keeps slots 0 to NumberLines and drops the rest, including retired lines.
        ReDim Preserve InLines(NumberLines)
        Return
    End Sub

    ''' <summary>
    ''' Appends one alive line between point numbers n1 and n2, growing InLines when needed, unless
    ''' SameLineCheck finds the pair already present in either direction.
    ''' </summary>
    Private Sub AddLinetoLineArrays(ByRef NumberLines As Integer, ByRef InLines() As udtSpLine, Points() As udtSpPoint, ByRef n1 As Integer, ByRef n2 As Integer, Optional ByVal SameLineCheck As Boolean = True)
        Dim I As Integer
        If SameLineCheck Then
            For I = 1 To NumberLines
                ' And binds tighter than OrElse, so this reads as (n1 to n2) OrElse (n2 to n1).
                If InLines(I).pt1.n = n1 And InLines(I).Pt2.n = n2 OrElse InLines(I).pt1.n = n2 And InLines(I).Pt2.n = n1 Then
                    Return 'Skip this aLine..it is already Inline array
                End If
            Next I
        End If
        ' Growth adds headroom, e.g. NumberLines = 10 with UBound 10 resizes to 111, so later
        ' appends do not resize each time.
        If NumberLines + 1 > UBound(InLines) Then
            ReDim Preserve InLines(NumberLines + 1 + 100)
        End If
        NumberLines = NumberLines + 1
        With InLines(NumberLines)
            ' The slot is reset before it is filled, so no field from an earlier value remains.
            .Initialize()
            .alive = True
            .pt1 = Points(n1).Clone()
            ' The n fields hold point numbers, which the endpoint comparisons above and elsewhere
            ' rely on.
            .pt1.n = n1
            .Pt2 = Points(n2).Clone()
            .Pt2.n = n2
        End With
    End Sub


    ''' <summary>
    ''' Builds new lines from each point to its indexed neighbours, capping how many lines may meet
    ''' a point and refusing links that duplicate, cross or pass through other points. It always
    ''' returns True.
    ''' </summary>
    Private Shared Function AddLines(ByVal totpts As Integer, ByVal pts() As udtSpPoint, ByVal distIndex() As UdtDistanceIndex, ByRef totlines As Integer, ByRef maxlines As Integer, ByRef lines() As udtSpLine, ByVal MinComonToLimit As Integer, Optional ByVal DoFor2Points As Boolean = False) As Boolean
        ''This makes sure that all Lines have their limits set
        For I = 1 To totlines
            ' Lines added below get their limits in AddOneLine, so after this loop every line in
            ' the list has them.
            If lines(I).LimitsAvailable = False Then
                lines(I).CalculateLimits()
            End If
        Next I
        Dim ptUsed() As Integer
        ReDim ptUsed(totpts) 'the ptUsed method is not efficient pertaining to blend lines, but considering it speeds up the
        'mesh for blend lines too much, it will be left out.  Note that the ptused method will pick up only the closer
        'points from lines that tange to a LINE
        Dim TotalPoints As Integer
        Dim Pt1 As Integer
        Dim pt2 As Integer
        Dim X1 As Double
        Dim Y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim Distance As Double
        Dim Tot As Integer
        Dim J As Integer
        Dim i2 As Integer
        Dim rd As Double
        Dim RdCutoff As Double
        Dim TotalDistIndex As Integer
        Dim k As Integer
        Dim Pt As Integer
        Dim LinkExists As Boolean
        Dim cutoff As Double
        Dim cutoff1 As Double
        Dim cutoffX As Double
        Dim cutoffY As Double
        Dim I3 As Integer
        Dim Pt3 As Integer
        Dim TotalIDX As Integer
        Dim IDX As Integer
        Dim xi As Double
        Dim yi As Double
        Dim X3 As Double
        Dim Y3 As Double
        Dim xx As Double
        Dim yy As Double
        Dim distPtPt1 As Double
        Dim distPtPt2 As Double
        Dim distPt1Pt2 As Double

        ' Counts the lines ending at each point, e.g. a point at the end of 3 lines gets ptUsed =
        ' 3; the ElseIf counts a line whose two ends are the same point once. The cost is totpts
        ' times totlines.
        For i2 = 1 To totpts
            For I = 1 To totlines
                If lines(I).pt1.n = i2 Then
                    ptUsed(lines(I).pt1.n) += 1
                ElseIf lines(I).Pt2.n = i2 Then
                    ptUsed(lines(I).Pt2.n) += 1
                End If
            Next
        Next
        For i2 = 1 To totpts
            Pt1 = i2
            ' A point already used by more than MinComonToLimit lines gets no new links, e.g. with
            ' a limit of 2 a point on 3 lines is skipped.
            If ptUsed(i2) <= MinComonToLimit Then
                TotalDistIndex = distIndex(Pt1).Total
                ' DoFor2Points caps the links made from one point at 2, or fewer if it has fewer
                ' neighbours.
                If DoFor2Points Then
                    TotalDistIndex = Math.Min(2, distIndex(Pt1).Total)
                End If
                ' J counts the links added from Pt1 and is compared with the cap after each
                ' neighbour.
                J = 0
                For k = 1 To distIndex(Pt1).Total
                    Pt = distIndex(Pt1).Index(k)
                    ' Counts rise as links are added, so a neighbour can reach the limit partway
                    ' through the scan and be refused afterwards.
                    If ptUsed(Pt) <= MinComonToLimit Then
                        If Pt <> Pt1 Then
                            ' Only the higher-numbered neighbour is linked, so each pair is tried
                            ' once, from its lower index.
                            If Pt > Pt1 Then
                                X1 = pts(Pt1).X
                                Y1 = pts(Pt1).Y
                                x2 = pts(Pt).X
                                y2 = pts(Pt).Y
                                Distance = Math.Sqrt((x2 - X1) ^ 2.0# + (y2 - Y1) ^ 2.0#)
                                LinkExists = False
                                LinkExists = LineExists(totlines, lines, Pt1, Pt)
                                If LinkExists = False Then
                                    ' The crossing test is called on lines(0) as its receiver and
                                    ' is given the whole line list.
                                    LinkExists = lines(0).LineIntersectingLinesX(X1, Y1, x2, y2, totlines, lines, False)
                                End If
                                'This check makes sure that a different point do not project it self on this aLine
                                If LinkExists = False Then
                                    ''Check if a Point exists close to this line that is not on this line, this
                                    'would indicate a point that is not connecting
                                    cutoff = Math.Sqrt((x2 - X1) ^ 2.0# + (y2 - Y1) ^ 2.0#)
                                    ' Scans Pt1's neighbours and stops at the first one whose
                                    ' stored distance is not less than the candidate's length.
                                    For I3 = 1 To distIndex(Pt1).Total
                                        Pt3 = distIndex(Pt1).Index(I3)
                                        If cutoff <= distIndex(Pt1).Distance(Pt3) Then
                                            Exit For
                                        End If
                                        If Pt3 <> Pt1 AndAlso Pt3 <> Pt Then
                                            X3 = pts(Pt3).X
                                            Y3 = pts(Pt3).Y
                                            ' A point within 3 LengthTol of the candidate line
                                            ' blocks it only if it also lies between the ends. For
                                            ' a link from (0,0) to (4,0), a point at (1,0) gives 3
                                            ' + 1 = 4, which blocks it, while (5,0) gives 1 + 5 =
                                            ' 6, which does not.
                                            If DistanceBetweenLineAndPoint(X1, Y1, x2, y2, X3, Y3) < (3.0# * Dimensions.LengthTol) Then
                                                cutoffX = Math.Sqrt((x2 - X3) ^ 2.0# + (y2 - Y3) ^ 2.0#)
                                                cutoffY = Math.Sqrt((X3 - X1) ^ 2.0# + (Y3 - Y1) ^ 2.0#)
                                                If Math.Abs(Distance - cutoffX - cutoffY) < Dimensions.LengthTol Then
                                                    LinkExists = True
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next I3
                                End If
                                If LinkExists = False Then
                                    ' A second check with the tighter LengthTol looks at Pt1's
                                    ' neighbours listed before Pt and ends if Pt itself is met.
                                    For IDX = 1 To k - 1
                                        Dim Idx1 As Integer = distIndex(Pt1).Index(IDX)
                                        If Idx1 <> Pt1 Then
                                            If Idx1 = Pt Then
                                                Exit For
                                            End If
                                            xi = pts(Idx1).X
                                            yi = pts(Idx1).Y
                                            If DistanceBetweenLineAndPoint(X1, Y1, x2, y2, xi, yi) < Dimensions.LengthTol Then
                                                distPtPt2 = Math.Sqrt((x2 - xi) ^ 2.0# + (y2 - yi) ^ 2.0#)
                                                distPtPt1 = Math.Sqrt((xi - X1) ^ 2.0# + (yi - Y1) ^ 2.0#)
                                                If Math.Abs(Distance - distPtPt2 - distPtPt1) < Dimensions.LengthTol Then
                                                    LinkExists = True
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next IDX
                                End If
                                If LinkExists = False Then
                                    ' The same check is then made from Pt's side, over its
                                    ' neighbours up to Pt1.
                                    For IDX = 1 To distIndex(Pt).Total
                                        Dim Idx1 As Integer = distIndex(Pt).Index(IDX)
                                        If Idx1 <> Pt Then
                                            If Idx1 = Pt1 Then
                                                Exit For
                                            End If
                                            xx = pts(Idx1).X
                                            yy = pts(Idx1).Y
                                            If DistanceBetweenLineAndPoint(X1, Y1, x2, y2, xx, yy) < Dimensions.LengthTol Then
                                                distPtPt2 = Math.Sqrt((x2 - xx) ^ 2.0# + (y2 - yy) ^ 2.0#)
                                                distPtPt1 = Math.Sqrt((xx - X1) ^ 2.0# + (yy - Y1) ^ 2.0#)
                                                If Math.Abs(Distance - distPtPt2 - distPtPt1) < Dimensions.LengthTol Then
                                                    LinkExists = True
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next IDX
                                End If

                                If LinkExists = False Then
                                    J = J + 1
                                    ' Both counts are raised at once so the limit test above
                                    ' applies to later candidates.
                                    AddOneLine(Pt1, Pt, pts, totlines, maxlines, lines)
                                    ptUsed(Pt1) += 1
                                    ptUsed(Pt) += 1
                                End If
                            End If
                        End If 'If Pt <> Pt1
                    End If 'If ptUsed(Pt) <= MinComonToLimit
                    ' Without DoFor2Points the cap equals the neighbour count, so in practice the
                    ' scan runs through the whole list.
                    If J = TotalDistIndex Then Exit For
                Next k
            End If 'If ptUsed(Pt1) <= MinComonToLimit Then
        Next i2
        Return True
    End Function


    ''' <summary>
    ''' Reports whether a line joins the two point numbers in either direction.
    ''' </summary>
    Private Shared Function LineExists(ByVal TotLines As Integer, ByVal Lines() As udtSpLine, ByVal Pt1 As Integer, ByVal pt2 As Integer) As Boolean
        For I = 1 To TotLines
            If Lines(I).pt1.n = Pt1 Then
                If Lines(I).Pt2.n = pt2 Then
                    Return True
                End If
            ElseIf Lines(I).pt1.n = pt2 Then
                If Lines(I).Pt2.n = Pt1 Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Appends a line between two point numbers and returns the new count. Capacity doubles when
    ''' exceeded, e.g. MaxLines = 50 becomes 100 on the 51st line. Limits are computed at once, as
    ''' AddLines expects.
    ''' </summary>
    Private Shared Function AddOneLine(ByVal Pt1 As Integer, ByVal Pt2 As Integer, ByVal pts() As udtSpPoint, ByRef TotLines As Integer, ByRef MaxLines As Integer, ByRef Lines() As udtSpLine) As Integer
        TotLines = TotLines + 1

        If TotLines > MaxLines Then
            MaxLines = MaxLines * 2
            ReDim Preserve Lines(MaxLines)
        End If
        With Lines(TotLines)
            .pt1 = pts(Pt1).Clone()
            .pt1.n = Pt1
            .Pt2 = pts(Pt2).Clone()
            .Pt2.n = Pt2
            .Tag = 0
            .CalculateLimits()
        End With

        Return TotLines
    End Function

    ''' <summary>
    ''' For each edge (pt1, pt2), looks for a third point joined by edges to both ends and keeps it
    ''' when no other neighbour of pt1 or pt2 lies strictly inside the triangle. Each accepted
    ''' triangle becomes a three-point area; the returned array holds them from slot 1.
    ''' </summary>
    Private Shared Function MakeTriangles(ByVal NumberPoints As Integer, ByVal PX() As Double, ByVal PY() As Double, ByVal NumberELines As Integer, ByVal ELineI() As Integer, ByVal ELineJ() As Integer) As udtSpArea()
        Dim MaxLines As Integer
        Dim pt1 As Integer
        Dim pt2 As Integer
        Dim pt3 As Integer
        Dim pt0 As Integer
        Dim J As Integer
        Dim I As Integer
        Dim Triangles(,) As Integer
        Dim TotalTriangles As Integer
        Dim pt3List() As Integer
        Dim pt0List() As Integer
        MaxLines = NumberELines
        ' Each column K holds the three vertex numbers of triangle K in rows 1 to 3.
        ReDim Triangles(3, MaxLines)
        Dim udtAreas() As udtSpArea
        Dim bGoodTriangle As Boolean
        Dim Total0 As Integer
        Dim Total3 As Integer
        Dim minX As Double
        Dim maxX As Double
        Dim minY As Double
        Dim maxY As Double

        ReDim udtAreas(NumberELines)
        Dim Tol As Double = Dimensions.LengthTol
        For I = 1 To NumberELines
            pt1 = ELineI(I)
            pt2 = ELineJ(I)
            Total0 = 0
            Total3 = 0
            ReDim pt0List(0)
            ReDim pt3List(0)
            minX = PX(pt1)
            maxX = PX(pt1)
            minY = PY(pt1)
            maxY = PY(pt1)
            If PX(pt2) < minX Then
                minX = PX(pt2)
            ElseIf PX(pt2) > maxX Then
                maxX = PX(pt2)
            End If
            If PY(pt2) < minY Then
                minY = PY(pt2)
            ElseIf PY(pt2) > maxY Then
                maxY = PY(pt2)
            End If
            ' Collects the indices of edges touching pt1 (pt0List) and edges touching pt2
            ' (pt3List).
            For J = 1 To NumberELines
                If pt1 = ELineI(J) Then
                    Total0 = Total0 + 1
                    ReDim Preserve pt0List(Total0)
                    pt0List(Total0) = J
                End If
                If pt1 = ELineJ(J) Then
                    Total0 = Total0 + 1
                    ReDim Preserve pt0List(Total0)
                    pt0List(Total0) = J
                End If
                If pt2 = ELineI(J) Then
                    Total3 = Total3 + 1
                    ReDim Preserve pt3List(Total3)
                    pt3List(Total3) = J
                End If
                If pt2 = ELineJ(J) Then
                    Total3 = Total3 + 1
                    ReDim Preserve pt3List(Total3)
                    pt3List(Total3) = J
                End If
            Next
            For J = 1 To Total0
                bGoodTriangle = False
                ' Because the edge touches pt1, the sum of its ends minus pt1 is its other end,
                ' e.g. edge (7, 12) with pt1 = 7 gives 12. The edge pt1 to pt2 itself yields pt2
                ' and is skipped.
                pt0 = ELineI(pt0List(J)) + ELineJ(pt0List(J)) - pt1
                If pt0 <> pt1 And pt0 <> pt2 Then
                    For K = 1 To Total3
                        pt3 = ELineI(pt3List(K)) + ELineJ(pt3List(K)) - pt2
                        If pt3 <> pt1 And pt3 <> pt2 Then
                            ' pt0 is a neighbour of both ends, so the three edges close a
                            ' triangle.
                            If pt0 = pt3 Then
                                bGoodTriangle = True
                                ' Neighbours of pt1 lying on or near an edge are ignored; any
                                ' other one strictly inside the triangle, within the squared
                                ' tolerance, rejects it.
                                For Km = 1 To Total0
                                    pt3 = ELineI(pt0List(Km)) + ELineJ(pt0List(Km)) - pt1
                                    If pt3 <> pt0 And pt3 <> pt2 Then
                                        If PointCloseToTriangle(PX(pt3), PY(pt3), PX(pt1), PY(pt1), PX(pt2), PY(pt2), PX(pt0), PY(pt0)) = False Then
                                            If PointInTriangle(PX(pt3), PY(pt3), PX(pt1), PY(pt1), PX(pt2), PY(pt2), PX(pt0), PY(pt0), Tol ^ 2.0#) Then
                                                bGoodTriangle = False
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next Km
                                If bGoodTriangle Then
                                    ' The same rejection test is repeated for the neighbours of
                                    ' pt2.
                                    For Km = 1 To Total3
                                        pt3 = ELineI(pt3List(Km)) + ELineJ(pt3List(Km)) - pt2
                                        If pt3 <> pt0 And pt3 <> pt1 Then
                                            If PointCloseToTriangle(PX(pt3), PY(pt3), PX(pt1), PY(pt1), PX(pt2), PY(pt2), PX(pt0), PY(pt0)) = False Then
                                                If PointInTriangle(PX(pt3), PY(pt3), PX(pt1), PY(pt1), PX(pt2), PY(pt2), PX(pt0), PY(pt0), Tol ^ 2.0#) Then
                                                    bGoodTriangle = False
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next Km
                                End If
                                ' Once one closing edge gives a valid triangle for this pt0, the
                                ' remaining candidates are not checked.
                                If bGoodTriangle Then Exit For
                            End If
                        End If
                    Next K
                End If 'If pt0 <> pt1 And pt0 <> pt2
                ' A triangle whose three edges are all in the list is found from each edge, so one
                ' already stored is not added again.
                For K = 1 To TotalTriangles
                    Dim Stored() As Integer = {Triangles(1, K), Triangles(2, K), Triangles(3, K)}
                    If Stored.Contains(pt1) AndAlso Stored.Contains(pt2) AndAlso Stored.Contains(pt0) Then bGoodTriangle = False
                Next K
                If bGoodTriangle Then
                    TotalTriangles = TotalTriangles + 1
                    ' Triangles and udtAreas grow together by NumberELines, so their indices stay
                    ' aligned.
                    If TotalTriangles > MaxLines Then
                        MaxLines = MaxLines + NumberELines
                        ReDim Preserve Triangles(3, MaxLines), udtAreas(MaxLines)
                    End If
                    Triangles(1, TotalTriangles) = pt1
                    Triangles(2, TotalTriangles) = pt2
                    Triangles(3, TotalTriangles) = pt0
                    With udtAreas(TotalTriangles)
                        ' Only X, Y and n are set on the three vertices, in the order pt1, pt2,
                        ' pt0.
                        .TotalPoints = 3
                        ReDim .Points(3)
                        For K = 1 To 3
                            With .Points(K)
                                .X = PX(Triangles(K, TotalTriangles))
                                .Y = PY(Triangles(K, TotalTriangles))
                                .n = Triangles(K, TotalTriangles)
                            End With
                        Next K
                    End With
                End If 'If bGoodTriangle Then
            Next J
        Next I
        ' Trims to the triangles found; with none, only the unused slot 0 remains.
        ReDim Preserve udtAreas(TotalTriangles)
        Return udtAreas
    End Function
    ''' <summary>
    ''' True when the point lies within LengthTol of the line through any of the three sides, as
    ''' measured by DistanceBetweenLineAndPoint.
    ''' </summary>
    Private Shared Function PointCloseToTriangle(ByVal x As Double, ByVal y As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double) As Boolean
        If DistanceBetweenLineAndPoint(x1, y1, x2, y2, x, y) < Dimensions.LengthTol Then
            Return True
        ElseIf DistanceBetweenLineAndPoint(x2, y2, x3, y3, x, y) < Dimensions.LengthTol Then
            Return True
        ElseIf DistanceBetweenLineAndPoint(x3, y3, x1, y1, x, y) < Dimensions.LengthTol Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Reduces a four-point area that has near-coincident neighbouring vertices. It keeps the start
    ''' vertex of each side longer than tol, and returns False with an unchanged copy when the area
    ''' has more than 4 points or fewer than 3 long sides.
    ''' </summary>
    Friend Shared Function CleaningFor4Points(ByVal InArea As udtSpArea, ByRef outArea As udtSpArea, ByVal tol As Double) As Boolean
        Dim J As Integer
        Dim K As Integer
        Dim i1 As Boolean
        Dim i2 As Boolean
        Dim i3 As Boolean
        Dim i4 As Boolean
        With InArea
            If .TotalPoints > 4 Then
                outArea = .Clone
                Return False
            End If
            ' Sides are checked around the ring 1-2, 2-3, 3-4, 4-1, and List records the start
            ' index of each long side.
            i1 = .DistanceBetweenPoints(1, 2) > tol
            i2 = .DistanceBetweenPoints(2, 3) > tol
            i3 = .DistanceBetweenPoints(3, 4) > tol
            i4 = .DistanceBetweenPoints(4, 1) > tol
            Dim List(4) As Integer
            Dim TotalList As Integer
            TotalList = 0
            If i1 Then
                TotalList = TotalList + 1
                List(TotalList) = 1
            End If
            If i2 Then
                TotalList = TotalList + 1
                List(TotalList) = 2
            End If
            If i3 Then
                TotalList = TotalList + 1
                List(TotalList) = 3
            End If
            If i4 Then
                TotalList = TotalList + 1
                List(TotalList) = 4
            End If
            If TotalList < 3 Then
                outArea = .Clone
                Return False
            End If
            ' With exactly 3 long sides the first kept vertex is repeated, e.g. points 2 and 3
            ' coinciding give List 1, 3, 4, 1, so the output still fills four slots.
            If TotalList = 3 Then
                TotalList = TotalList + 1
                List(TotalList) = List(1)
            End If
            '' 1 because the polygon index start from point 1 (area(1).point(1))
            outArea = .Clone
            outArea.Points(1) = InArea.Points(List(1)).Clone
            outArea.Points(2) = InArea.Points(List(2)).Clone
            outArea.Points(3) = InArea.Points(List(3)).Clone
            outArea.Points(4) = InArea.Points(List(4)).Clone
        End With
        Return True
    End Function

    ''' <summary>
    ''' Straight-line distance in X, Y and Z between two vertices, taken by their 1-based indices.
    ''' </summary>
    Friend Function DistanceBetweenPoints(ByVal i As Integer, ByVal j As Integer) As Double
        With Me
            Return Math.Sqrt((.Points(i).X - .Points(j).X) ^ 2 + (.Points(i).Y - .Points(j).Y) ^ 2 + (.Points(i).Z - .Points(j).Z) ^ 2)
        End With

    End Function
    ''' <summary>
    ''' Tests a point against the polygon of this area's vertices through a GraphicsPath, returning
    ''' False when there are fewer than 3 vertices.
    ''' </summary>
    Friend Function PointInArea(ByVal inX As Double, ByVal InY As Double) As Boolean
        Dim gpath As New System.Drawing.Drawing2D.GraphicsPath
        Dim pt As New PointF(inX, InY)
        Dim pts(TotalPoints - 1) As PointF
        If TotalPoints <= 2 Then Return False
        Dim muliplier As Single = 1.0#
        ' For metre databases the point and every vertex are scaled by the same 1000, so
        ' containment is judged on the same shape in a larger Single range.
        If DatabaseUnitsLength = cUnits.eLength.Meters Then
            muliplier = 1000.0#
            pt.X = pt.X * muliplier
            pt.Y = pt.Y * muliplier
        End If
        For I = 1 To TotalPoints
            ' The 1-based Points are shifted into the 0-based PointF array that AddPolygon takes.
            pts(I - 1) = New PointF(Points(I).X * muliplier, Points(I).Y * muliplier)
        Next
        gpath.AddPolygon(pts)
        ' A GraphicsPath made this way uses the alternate fill mode, so a self-crossing outline is
        ' tested by the even-odd rule.
        If gpath.IsVisible(pt) Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Same test without unit scaling; it also passes the Graphics from GetCurrentGraphics to
    ''' IsVisible.
    ''' </summary>
    Friend Function PointInArea(ByVal ipw As Integer, ByVal inX As Double, ByVal InY As Double) As Boolean
        Dim g As Graphics = GetCurrentGraphics(ipw)
        Dim gpath As New System.Drawing.Drawing2D.GraphicsPath
        Dim pt As New PointF(inX, InY)
        Dim pts(TotalPoints - 1) As PointF
        If TotalPoints <= 2 Then Return False
        For I = 1 To TotalPoints
            pts(I - 1) = New PointF(Points(I).X, Points(I).Y)
        Next
        gpath.AddPolygon(pts)

        If gpath.IsVisible(pt, g) Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns Nothing for any ipw, so the overload above passes Nothing as its Graphics.
    ''' </summary>
    Friend Function GetCurrentGraphics(ByVal ipw As Integer) As Graphics
        Return Nothing
    End Function

    ''' <summary>
    ''' This removes both the colinear points inside the screen and colinear evemn the start and end point (unlike for 2D) ,since they are same.
    ''' Since all parents areas have only 3 points
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function RemoveColinearPoints3D(Optional ByVal IsClosed As Boolean = True) As Boolean
        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim TotalNewPoints As Integer
        Dim NewPoints() As udtSpPoint
        Dim PX(), PY(), PZ() As Double
        Dim N As Integer = TotalPoints
        Dim NewTotalPoint As Integer
        Dim NewPtsIndex() As Integer
        Dim OutPtsIndex() As Integer
        ' The coordinate and index arrays are 1-based, matching Points, with slot 0 unused.
        ReDim PX(N), PY(N), PZ(N), NewPtsIndex(N)
        For I = 1 To TotalPoints
            NewPtsIndex(I) = I
            PX(I) = Points(I).X
            PY(I) = Points(I).Y
            PZ(I) = Points(I).Z
        Next
        ' The open flag is the inverse of IsClosed; the surviving original indices come back in
        ' OutPtsIndex with their count in NewTotalPoint.
        PolyRemoveColinearPoints3D(N, NewPtsIndex, PX, PY, PZ, NewTotalPoint, OutPtsIndex, Not IsClosed)

        ' Survivors are gathered in a separate buffer first, because Points is resized before
        ' being refilled.
        ReDim NewPoints(NewTotalPoint)
        For I = 1 To NewTotalPoint
            NewPoints(I) = Points(OutPtsIndex(I)).Clone
        Next
        TotalPoints = NewTotalPoint
        ReDim Points(TotalPoints)
        For I = 1 To TotalPoints
            Points(I) = NewPoints(I).Clone
        Next
        ' With no vertices left there is nothing more to filter.
        If TotalPoints = 0 Then
            Return True
        End If
        TotalNewPoints = 0
        ReDim NewPoints(TotalPoints)
        TotalNewPoints = TotalNewPoints + 1
        NewPoints(TotalNewPoints) = Points(1).Clone
        For I = 2 To TotalPoints
            ' The value compared with LengthTol is the squared gap to the last kept point, e.g.
            ' points 0.02 apart give 0.0004, so with a LengthTol of 0.001 the second point is
            ' dropped.
            If Math.Abs((NewPoints(TotalNewPoints).X - Points(I).X) ^ 2 + (NewPoints(TotalNewPoints).Y - Points(I).Y) ^ 2 + (NewPoints(TotalNewPoints).Z - Points(I).Z) ^ 2) > Dimensions.LengthTol Then
                TotalNewPoints = TotalNewPoints + 1
                NewPoints(TotalNewPoints) = Points(I).Clone
            End If
        Next
        TotalPoints = TotalNewPoints
        ReDim Points(TotalNewPoints)
        For I = 1 To TotalNewPoints
            Points(I) = NewPoints(I).Clone
        Next I
        ' True is returned on every path.
        Return True
    End Function

End Structure
End Module
