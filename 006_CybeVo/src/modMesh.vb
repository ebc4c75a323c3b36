' Builds and maintains a flat mesh held in module-level arrays. MPoint holds coordinates and MLine
' holds pairs of MPoint indices; each has a count and a capacity, as does MArea, and
' CheckMMemoryPreserve and CheckMMemoryClear grow those capacities in DELTAMEMORY steps.
' AddLinetoMeshArrays reuses any point within LengthTol in x and y, and skips a line that already
' exists in either direction. The FillMeshPolyArrays routines triangulate a polygon or the mesh
' itself, then put into pp the MPoints on a given z plane that lie on or inside it, and into pl
' the MLines with both ends picked, displaying each stage. MakePolyTrianglesFromMPointsAndMLines
' adds non-crossing segments between point pairs, forms triangles from shared neighbours and
' writes them to PolyTriangle.
Option Strict Off
Option Explicit On
Imports System.Math

Partial Module modMesh
#Region " Declarations "
    ''' <summary>
    ''' Only LengthTol is read here: it is the tolerance for matching coordinates and for ignoring
    ''' intersections that fall near an endpoint.
    ''' </summary>
    Friend Dimensions As udtDimension
    ''' <summary>
    ''' Mesh points are used from index 1 to NumberMPoints, and index 0 stays unused. MaxMPoints is
    ''' the allocated upper bound, kept by CheckMMemoryPreserve and CheckMMemoryClear.
    ''' </summary>
    Friend MPoint() As TYMPOINT
    Friend NumberMPoints As Integer
    Friend MaxMPoints As Integer
    ''' <summary>
    ''' Mesh lines are 1-based like MPoint. Each line's point(1) and point(2) hold MPoint indices,
    ''' not coordinates.
    ''' </summary>
    Friend MLine() As TYMLINE
    Friend NumberMLines As Integer
    Friend MaxMLines As Integer
    Friend Edge() As TYEdge
    Friend vertex(,) As TYEdge
    ''' <summary>
    ''' In this file MArea is only resized, through the same capacity routines as MPoint and MLine.
    ''' </summary>
    Friend MArea() As TYMAREA
    Friend NumberMAreas As Integer
    Friend MaxMAreas As Integer
    Private PointC() As TYLINESATPOINT
    ''' <summary>
    ''' pp lists MPoint indices and pl lists MLine indices picked by the FillMeshPolyArrays
    ''' routines, filled from 1 to NPP and to npl. They keep their contents after those calls
    ''' return.
    ''' </summary>
    Private pp() As Integer
    Private pl() As Integer
    Private NPP As Integer
    Private npl As Integer
    Friend AreaObjectElementN() As Integer
    Friend AreaObjectElement() As TYAreaObjectElement
    Friend NumberAreaObjectElements As Integer
    ''' <summary>
    ''' Adds a line between two mesh points. When fromcoord is True, n1 and n2 are overwritten with
    ''' the indices of the found or new points at the two coordinates; otherwise they must already
    ''' be valid MPoint indices and the coordinates are ignored.
    ''' </summary>
    Friend Sub AddLinetoMeshArrays(ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef z2 As Double, ByRef n1 As Integer, ByRef n2 As Integer, ByRef fromcoord As Boolean)
        Dim i As Integer
        If fromcoord Then
            AddPointtoMeshArrays(n1, x1, y1, z1)
            AddPointtoMeshArrays(n2, x2, y2, z2)
        End If
        ' A line already stored with the same two points in either order is not added again:
        ' adding (3,7) and then (7,3) leaves one line.
        For i = 1 To NumberMLines
            If (MLine(i).point(1) = n1 And MLine(i).point(2) = n2) OrElse (MLine(i).point(1) = n2 And MLine(i).point(2) = n1) Then
                Exit Sub
            End If
        Next i
        ' Makes room for one more entry before the count is raised, so that MLine(NumberMLines)
        ' below is in range.
        CheckMMemoryPreserve("MLine", 1, NumberMLines, MaxMLines)
        NumberMLines = NumberMLines + 1
        With MLine(NumberMLines)
            .Initialize()
            .point(1) = n1
            .point(2) = n2
            .lobj = 0
            .LeftDone = False
            .LeftArea = 0
            .RightDone = False
            .RightArea = 0
            .alive = True
        End With
    End Sub
    ''' <summary>
    ''' Returns through n the index of a point at (x, y). An existing point within LengthTol on both
    ''' x and y is reused; otherwise a new point is appended. z is not compared, so a point at the
    ''' same x,y but another z gets the existing index and the stored z is left as it was. Example:
    ''' with LengthTol 0.001, (1.0005, 2) matches a stored (1, 2).
    ''' </summary>
    Friend Sub AddPointtoMeshArrays(ByRef n As Integer, ByRef x As Double, ByRef y As Double, ByRef z As Double)
        Dim i As Integer
        For i = 1 To NumberMPoints
            If Abs(x - MPoint(i).x) < Dimensions.LengthTol AndAlso Abs(y - MPoint(i).y) < Dimensions.LengthTol Then
                n = i
                Exit Sub
            End If
        Next i
        ' Growing first keeps MPoint(n) in range. n is set before the With block, so the caller
        ' receives the new index.
        CheckMMemoryPreserve("MPoint", 1, NumberMPoints, MaxMPoints)
        NumberMPoints = NumberMPoints + 1
        n = NumberMPoints
        With MPoint(n)
            .x = x
            .y = y
            .z = z
            .pobj = 0
            .alive = True
        End With
    End Sub
    ''' <summary>
    ''' Grows the named array, keeping its contents, so that size more entries fit after the Num
    ''' already used. Nothing happens when the current capacity is enough. Only the names MPoint,
    ''' MLine and MArea resize anything.
    ''' </summary>
    Friend Sub CheckMMemoryPreserve(ByRef Arrayname As String, ByRef size As Integer, ByRef Num As Integer, ByRef MaxNum As Integer)
        Dim i As Integer
        Dim NewNum As Integer
        AllClean = False
        On Error GoTo ErrHandler
        ' size + Num is the highest index that will be needed.
        If (size + Num) > MaxNum Then
            i = (size + Num - MaxNum)
            ' The shortfall is rounded up to whole DELTAMEMORY blocks. If DELTAMEMORY were 50,
            ' then size 1, Num 100 and MaxNum 100 give a shortfall of 1. That is 0 full blocks
            ' plus a remainder, so one block is added and the new bound is 150.
            NewNum = i \ DELTAMEMORY
            If i Mod DELTAMEMORY > 0 Then NewNum = NewNum + 1
            i = MaxNum + NewNum * DELTAMEMORY
            Select Case Arrayname
                Case "MPoint"
                    ReDim Preserve MPoint(i)
                Case "MLine"
                    ReDim Preserve MLine(i)
                Case "MArea"
                    ReDim Preserve MArea(i)
                ' An unknown name resizes nothing, and its message is suppressed when Silent is
                ' set.
                Case Else
                    If Not Silent Then PgmMsgBox("System memory preserve error", 1, "")
            End Select
            ' MaxNum is ByRef, so the caller's own capacity variable, such as MaxMLines, receives
            ' the new bound.
            MaxNum = i
        End If

        Exit Sub
' Any error calls CleanHouse(CleanForMemory) and resumes at the next statement, so the routine always returns
' to its caller.
ErrHandler:
        CleanHouse(CleanForMemory)
        Resume Next
    End Sub
    ''' <summary>
    ''' Discards the named array and reallocates it, with an upper bound of size rounded up to a
    ''' multiple of DELTAMEMORY. Unlike CheckMMemoryPreserve it takes no current count, because
    ''' nothing is kept. A size of 0 gives an upper bound of 0.
    ''' </summary>
    Friend Sub CheckMMemoryClear(ByRef Arrayname As String, ByRef size As Integer, ByRef MaxNum As Integer)
        Dim i, NewNum As Integer
        AllClean = False
        On Error GoTo ErrHandler
        '  only called when starting up a routine, therefore ReDim (Clear)
        '  doesn't destroy values from a previous array element

        '  determine amount to change dimensions
        NewNum = size \ DELTAMEMORY
        ' Uses the same ceiling as CheckMMemoryPreserve. If DELTAMEMORY were 50, size 120 gives 2
        ' full blocks, bumped to 3 by the remainder, so the bound is 150.
        If size Mod DELTAMEMORY > 0 Then NewNum = NewNum + 1
        i = NewNum * DELTAMEMORY
        Select Case Arrayname
            Case "MPoint"
                ReDim MPoint(i)
            Case "MLine"
                ReDim MLine(i)
            Case "MArea"
                ReDim MArea(i)
            Case Else
                If Not Silent Then PgmMsgBox("System memory clear error", 1, "")
        End Select
        ' The caller's capacity variable is replaced outright, because the array's old contents
        ' are gone.
        MaxNum = i
        Exit Sub
ErrHandler:
        CleanHouse(CleanForMemory)
        Resume Next

    End Sub
    ''' <summary>
    ''' Selects the part of the mesh covered by polygon (px, PY), with np vertices, on the plane z.
    ''' Matching points go to pp and lines with both ends matched go to pl, and each stage is
    ''' displayed. pp and pl are sized from the point and line counts at the time of the call.
    ''' </summary>
    Friend Sub FillMeshPolyArrays(ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer, ByRef z As Double)

        '  find the points on the polygon and interior
        Memory1Long(pp, NumberMPoints)
        Memory1Long(pl, NumberMLines)
        Dim j As Integer
        PolyTrianglesxy(px, PY, np)
        ' MeshingDisplayFormShowing is set to False around each display call in these routines.
        MeshingDisplayFormShowing = False
        ShowCookieCutPolyTriangles(np, px, PY, "Cookie cut poly triangles", True)
        MeshingDisplayFormShowing = False
        NPP = 0
        For i = 1 To NumberMPoints
            ' Only points whose z is within LengthTol of the requested plane are candidates. A
            ' point is picked when it coincides with a polygon vertex, and otherwise when
            ' FindPolyTxy accepts its x, y against the polygon. The add flag keeps each point from
            ' being entered twice.
            If Abs(z - MPoint(i).z) < Dimensions.LengthTol Then
                Dim add As Boolean = False
                For j = 1 To np
                    If Abs(MPoint(i).x - px(j)) < Dimensions.LengthTol AndAlso Abs(MPoint(i).y - PY(j)) < Dimensions.LengthTol Then
                        NPP += 1
                        pp(NPP) = i
                        add = True
                        Exit For
                    End If
                Next j
                If Not add Then
                    If FindPolyTxy(px, PY, np, MPoint(i).x, MPoint(i).y, Dimensions.LengthTol) Then
                        NPP += 1
                        pp(NPP) = i
                    End If
                End If

            End If
        Next i
        ' A line is kept only when both of its endpoint indices appear in pp; a line with one end
        ' outside the selection is dropped. Example: with pp = {2, 5, 9}, line (5, 2) is kept and
        ' line (5, 4) is not.
        npl = 0
        Dim in1 As Boolean
        Dim in2 As Boolean
        For i = 1 To NumberMLines
            in1 = False
            in2 = False
            For j = 1 To NPP
                If MLine(i).point(1) = pp(j) Then in1 = True
                If MLine(i).point(2) = pp(j) Then in2 = True
            Next j
            If in1 And in2 Then
                npl += 1
                pl(npl) = i
            End If
        Next i
        MeshingDisplayFormShowing = False
        ShowCookieCutLimited(NPP, pp, npl, pl, "Cookie cut Limited", True)
        MeshingDisplayFormShowing = False


    End Sub
    ''' <summary>
    ''' Works like FillMeshPolyArrays, except that px, PY and np are overwritten with every mesh
    ''' point, and the triangles come from the mesh points and lines rather than from a polygon.
    ''' Because px and PY now copy MPoint, each point on plane z matches its own entry in the vertex
    ''' loop. So every such point is picked, and FindPolyTxy is not reached for it.
    ''' </summary>
    Friend Sub FillMeshPolyArraysX(ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer, ByRef z As Double)

        '  find the points on the polygon and interior
        Memory1Long(pp, NumberMPoints)
        Memory1Long(pl, NumberMLines)
        Dim j As Integer
        np = NumberMPoints
        ' ReDim without Preserve replaces the caller's arrays; index 0 stays unused, as it does in
        ' MPoint.
        ReDim px(np)
        ReDim PY(np)
        For j = 1 To np
            px(j) = MPoint(j).x
            PY(j) = MPoint(j).y
        Next j

        ' Fills PolyTriangle from the current mesh; the Boolean result is not used here.
        MakePolyTrianglesFromMPointsAndMLines()
        MeshingDisplayFormShowing = False
        ShowCookieCutPolyTriangles(np, px, PY, "Cookie cut poly triangles", True)
        MeshingDisplayFormShowing = False
        NPP = 0
        For i = 1 To NumberMPoints
            If Abs(z - MPoint(i).z) < Dimensions.LengthTol Then
                Dim add As Boolean = False
                For j = 1 To np
                    If Abs(MPoint(i).x - px(j)) < Dimensions.LengthTol AndAlso Abs(MPoint(i).y - PY(j)) < Dimensions.LengthTol Then
                        NPP += 1
                        pp(NPP) = i
                        add = True
                        Exit For
                    End If
                Next j
                If Not add Then
                    If FindPolyTxy(px, PY, np, MPoint(i).x, MPoint(i).y, Dimensions.LengthTol) Then
                        NPP += 1
                        pp(NPP) = i
                    End If
                End If

            End If
        Next i
        npl = 0
        Dim in1 As Boolean
        Dim in2 As Boolean
        For i = 1 To NumberMLines
            in1 = False
            in2 = False
            For j = 1 To NPP
                If MLine(i).point(1) = pp(j) Then in1 = True
                If MLine(i).point(2) = pp(j) Then in2 = True
            Next j
            If in1 And in2 Then
                npl += 1
                pl(npl) = i
            End If
        Next i
        MeshingDisplayFormShowing = False
        ShowCookieCutLimited(NPP, pp, npl, pl, "Cookie cut Limited", True)
        MeshingDisplayFormShowing = False

    End Sub
    ''' <summary>
    ''' Triangulates all mesh points, using the existing MLines as fixed edges. It adds candidate
    ''' segments between point pairs in two passes, rejecting any that cross a kept segment away
    ''' from its endpoints or pass through another point. It then forms triangles from pairs of
    ''' segments that share a third point, and writes them to PolyTriangle as MPoint index triples.
    ''' ipx and ipy copy MPoint in the same order, so all indices here are MPoint indices.
    ''' </summary>
    Private Function MakePolyTrianglesFromMPointsAndMLines() As Boolean

        '  points
        Dim np As Integer = NumberMPoints   '  just for convenience
        Dim ltol As Double = Dimensions.LengthTol
        Dim ipx(np) As Double
        Dim ipy(np) As Double

        '  lines
        Dim numlines As Integer
        Dim maxnumlines As Integer
        Dim l1() As Integer
        Dim l2() As Integer

        '  triangles
        Dim maxnumtriangles As Integer
        Dim tri(,) As Integer
        Dim udtSpOriginal() As udtSpArea

        'cross
        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim d As Double
        Dim e As Boolean

        Dim px As Double
        Dim py As Double
        Dim bx As Double
        Dim bq As Double

        Dim ua As Double
        Dim ub As Double

        Dim stx As Double
        Dim sty As Double

        Dim j As Integer
        Dim k As Integer
        Dim m As Integer

        Dim dist1 As Double
        Dim dist2 As Double
        Dim totaldistance1 As Double

        For i = 1 To NumberMPoints
            ipx(i) = MPoint(i).x
            ipy(i) = MPoint(i).y
        Next i

        ReDim udtSpOriginal(0)

        ' Errors are trapped only in release mode; otherwise they propagate to the caller. Normal
        ' flow also reaches ErrorHandler, so in either case the function simply exits.
        If ProgramForRelease Then
            On Error GoTo ErrorHandler
        End If

        '  first stuff lines
        maxnumlines = np * 3
        ReDim Preserve l1(maxnumlines)
        ReDim Preserve l2(maxnumlines)

        numlines = NumberMLines
        For i = 1 To NumberMLines
            l1(i) = MLine(i).point(1)
            l2(i) = MLine(i).point(2)
        Next i

        ' First pass: every unordered pair (i, j) with i < j is a candidate segment from (a, b) to
        ' (c, d).
        For i = 1 To np
            a = ipx(i)
            b = ipy(i)
            For j = i + 1 To np
                c = ipx(j)
                d = ipy(j)

                '  first do line intersections
                e = False
                For k = 1 To numlines
                    ' A pair that already forms a kept segment is rejected as a duplicate.
                    If (i = l1(k) And j = l2(k)) Or (i = l2(k) And j = l1(k)) Then
                        e = True
                        Exit For
                    End If
                    px = ipx(l1(k))
                    py = ipy(l1(k))
                    bx = ipx(l2(k))
                    bq = ipy(l2(k))
                    ' ua is the position along the candidate segment and ub the position along the
                    ' kept one; the crossing point (stx, sty) is computed from ua.
                    If modQB.FindIntersectionPoint(a, b, c, d, px, py, bx, bq, ua, ub, False) Then
                        stx = a + (c - a) * ua
                        sty = b + (d - b) * ua
                        ' A crossing counts only when it lies more than ltol from all four
                        ' endpoints. So segments that share a point, or merely touch at an end, do
                        ' not block each other.
                        If Sqrt((a - stx) ^ 2 + (b - sty) ^ 2) > ltol Then
                            If Sqrt((c - stx) ^ 2 + (d - sty) ^ 2) > ltol Then
                                If Sqrt((px - stx) ^ 2 + (py - sty) ^ 2) > ltol Then
                                    If Sqrt((bx - stx) ^ 2 + (bq - sty) ^ 2) > ltol Then
                                        ' Either parameter lying strictly between 0 and 1 is
                                        ' enough to reject the candidate.
                                        If (ua > 0 And ua < 1) Or (ub > 0 And ub < 1) Then
                                            e = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next k
                '  see if points are in beween and line
                If Not e Then
                    ' Collinearity test: point k lies on segment i–j when its distances to i and
                    ' to j add up to the whole length, within ltol/10000. Example: i (0,0), j
                    ' (10,0) and k (4,0) give 10 − 4 − 6 = 0, so the pair is rejected because it
                    ' would pass through k.
                    totaldistance1 = Sqrt((ipx(i) - ipx(j)) ^ 2 + (ipy(i) - ipy(j)) ^ 2)
                    For k = 1 To np
                        If Not k = i And Not k = j Then
                            dist1 = Sqrt((ipx(i) - ipx(k)) ^ 2 + (ipy(i) - ipy(k)) ^ 2)
                            dist2 = Sqrt((ipx(j) - ipx(k)) ^ 2 + (ipy(j) - ipy(k)) ^ 2)
                            If Abs(totaldistance1 - dist1 - dist2) < ltol / 10000 Then
                                e = True
                                Exit For
                            End If
                        End If
                    Next k
                    '  next see if point is on another line
                    For k = 1 To np
                        For m = k + 1 To np
                            If Not (k = i And m = j) Then
                                If Not (k = j And m = i) Then
                                    px = ipx(k)
                                    py = ipy(k)
                                    bx = ipx(m)
                                    bq = ipy(m)
                                    ' The candidate is also rejected if it crosses a strictly
                                    ' shorter segment between two other points, even one that is
                                    ' not kept. Where two diagonals cross, the shorter one
                                    ' survives this test. With equal lengths neither blocks the
                                    ' other here, and whichever comes later is then stopped by the
                                    ' kept-segment test.
                                    If modQB.FindIntersectionPoint(a, b, c, d, px, py, bx, bq, ua, ub, False) Then
                                        stx = a + (c - a) * ua
                                        sty = b + (d - b) * ua
                                        If Sqrt((a - stx) ^ 2 + (b - sty) ^ 2) > ltol Then
                                            If Sqrt((c - stx) ^ 2 + (d - sty) ^ 2) > ltol Then
                                                If Sqrt((px - stx) ^ 2 + (py - sty) ^ 2) > ltol Then
                                                    If Sqrt((bx - stx) ^ 2 + (bq - sty) ^ 2) > ltol Then
                                                        If (ua > 0 And ua < 1) Or (ub > 0 And ub < 1) Then
                                                            dist1 = Sqrt((ipx(k) - ipx(m)) ^ 2 + (ipy(k) - ipy(m)) ^ 2)
                                                            If dist1 < totaldistance1 Then
                                                                e = True
                                                                Exit For
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next m
                    Next k
                End If
                If Not e Then
                    numlines = numlines + 1
                    ' l1 and l2 grow together, so they always share the same upper bound.
                    If numlines > maxnumlines Then
                        maxnumlines = maxnumlines + np
                        ReDim Preserve l1(maxnumlines)
                        ReDim Preserve l2(maxnumlines)
                    End If
                    l1(numlines) = i
                    l2(numlines) = j
                End If
            Next j
        Next i

        '-------------------------------------------------------------------------------------
        '  now we have lines and points set up - use them to find triangles
        '-------------------------------------------------------------------------------------

        '  first add manifold lines

        For i = 1 To np
            ' The second pass repeats the kept-segment and collinearity tests but drops the
            ' shorter-pair test. So a pair rejected earlier only because of a shorter crossing
            ' pair that was itself never kept can now be added.
            a = ipx(i)
            b = ipy(i)
            For j = i + 1 To np
                c = ipx(j)
                d = ipy(j)

                '  first do line intersections

                e = False
                For k = 1 To numlines
                    If (i = l1(k) And j = l2(k)) Or (i = l2(k) And j = l1(k)) Then
                        e = True
                        Exit For
                    End If
                    px = ipx(l1(k))
                    py = ipy(l1(k))
                    bx = ipx(l2(k))
                    bq = ipy(l2(k))
                    If modQB.FindIntersectionPoint(a, b, c, d, px, py, bx, bq, ua, ub, False) Then
                        stx = a + (c - a) * ua
                        sty = b + (d - b) * ua
                        If Sqrt((a - stx) ^ 2 + (b - sty) ^ 2) > ltol Then
                            If Sqrt((c - stx) ^ 2 + (d - sty) ^ 2) > ltol Then
                                If Sqrt((px - stx) ^ 2 + (py - sty) ^ 2) > ltol Then
                                    If Sqrt((bx - stx) ^ 2 + (bq - sty) ^ 2) > ltol Then
                                        If (ua > 0 And ua < 1) Or (ub > 0 And ub < 1) Then
                                            e = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next k
                '  see if points are in beween and line

                If Not e Then
                    totaldistance1 = Sqrt((ipx(i) - ipx(j)) ^ 2 + (ipy(i) - ipy(j)) ^ 2)
                    For k = 1 To np
                        If Not k = i And Not k = j Then
                            dist1 = Sqrt((ipx(i) - ipx(k)) ^ 2 + (ipy(i) - ipy(k)) ^ 2)
                            dist2 = Sqrt((ipx(j) - ipx(k)) ^ 2 + (ipy(j) - ipy(k)) ^ 2)
                            If Abs(totaldistance1 - dist1 - dist2) < ltol / 10000 Then
                                e = True
                                Exit For
                            End If
                        End If
                    Next k
                End If
                If Not e Then
                    numlines = numlines + 1
                    If numlines > maxnumlines Then
                        maxnumlines = maxnumlines + np
                        ReDim Preserve l1(maxnumlines)
                        ReDim Preserve l2(maxnumlines)
                    End If
                    l1(numlines) = i
                    l2(numlines) = j
                End If
            Next j
        Next i

        MeshingDisplayFormShowing = False
        ' Shows every kept segment, existing MLines included, before triangles are formed.
        DisplayLinesCutterLines(np, ipx, ipy, numlines, l1, l2, "Initial Lines", False)
        MeshingDisplayFormShowing = False

        Dim NumberSpTriangles As Integer
        Dim udtSpTriangle(0) As udtSpArea

        Dim p3 As Integer

        Dim counter1 As Integer
        Dim counter2 As Integer
        Dim ppp1() As Integer
        Dim ppp2() As Integer
        Dim les1() As Integer
        Dim les2() As Integer

        Dim lp3 As Integer

        Dim tolsq As Double

        Dim line1 As Integer
        Dim line2 As Integer

        ' tri holds point-index triples in rows 1 to 3; its capacity starts at the segment count
        ' and grows by that amount.
        maxnumtriangles = numlines
        ReDim tri(3, maxnumtriangles)

        '  fill area object
        For i = 1 To numlines
            ' line1 and line2 are the two point indices of segment i, not line numbers. The scan
            ' below collects into ppp1 and ppp2 every segment touching each end, segment i
            ' included.
            line1 = l1(i)
            line2 = l2(i)
            counter1 = 0
            counter2 = 0
            ReDim ppp1(0)
            ReDim ppp2(0)
            ReDim les1(0)
            ReDim les2(0)
            For j = 1 To numlines
                If line1 = l1(j) Then
                    counter1 = counter1 + 1
                    ReDim Preserve ppp1(counter1)
                    ReDim Preserve les1(counter1)
                    ppp1(counter1) = j
                    les1(counter1) = 2
                End If
                If line1 = l2(j) Then
                    counter1 = counter1 + 1
                    ReDim Preserve ppp1(counter1)
                    ReDim Preserve les1(counter1)
                    ppp1(counter1) = j
                    les1(counter1) = 2
                End If
                If line2 = l1(j) Then
                    counter2 = counter2 + 1
                    ReDim Preserve ppp2(counter2)
                    ReDim Preserve les2(counter2)
                    ppp2(counter2) = j
                    les2(counter2) = 2
                End If
                If line2 = l2(j) Then
                    counter2 = counter2 + 1
                    ReDim Preserve ppp2(counter2)
                    ReDim Preserve les2(counter2)
                    ppp2(counter2) = j
                    les2(counter2) = 2
                End If
            Next j
            ' les1 and les2 are always set to 2 here, so the next-point step always runs. l1 + l2
            ' − line1 gives the far end of a touching segment: segment (4, 9) seen from point 4
            ' gives 4 + 9 − 4 = 9.
            For j = 1 To counter1
                e = False

                '  determine next point to look at
                If les1(j) <> 1 Then
                    lp3 = l1(ppp1(j)) + l2(ppp1(j)) - line1
                End If

                '  don't look at same line
                If Not lp3 = line1 And Not lp3 = line2 Then
                    ' Skipping a far end equal to line2 leaves segment i itself out as a
                    ' neighbour.
                    For k = 1 To counter2
                        If les2(k) <> 1 Then
                            p3 = l1(ppp2(k)) + l2(ppp2(k)) - line2
                        End If
                        If Not p3 = line1 And Not p3 = line2 Then
                            ' A point reached from both ends closes the triangle (line1, line2,
                            ' lp3).
                            If lp3 = p3 Then
                                e = True
                                ' The triangle is discarded if any other neighbour of either end
                                ' lies inside it, tested with PointInTriangle against ltol
                                ' squared. So only triangles with no other neighbouring point
                                ' inside are kept.
                                For m = 1 To counter1
                                    If les1(m) <> 1 Then
                                        p3 = l1(ppp1(m)) + l2(ppp1(m)) - line1
                                    End If
                                    If Not p3 = lp3 And Not p3 = line2 Then
                                        tolsq = ltol ^ 2
                                        If PointInTriangle(ipx(p3), ipy(p3), ipx(line1), ipy(line1), ipx(line2), ipy(line2), ipx(lp3), ipy(lp3), tolsq) Then
                                            e = False
                                            Exit For
                                        End If

                                    End If
                                Next m
                                If e Then
                                    For m = 1 To counter2
                                        If les2(m) <> 1 Then
                                            p3 = l1(ppp2(m)) + l2(ppp2(m)) - line2
                                        End If
                                        If Not p3 = lp3 And Not p3 = line1 Then
                                            tolsq = ltol ^ 2
                                            If PointInTriangle(ipx(p3), ipy(p3), ipx(line1), ipy(line1), ipx(line2), ipy(line2), ipx(lp3), ipy(lp3), tolsq) Then
                                                e = False
                                                Exit For
                                            End If

                                        End If
                                    Next m
                                End If
                                If e Then
                                    Exit For
                                End If
                            End If
                        End If
                    Next k
                End If
                If e Then
                    ' SameTriangle rejects a triangle already stored under another vertex order,
                    ' because one triangle can be reached from more than one of its segments.
                    For m = 1 To NumberSpTriangles
                        If SameTriangle(tri(1, m), tri(2, m), tri(3, m), line1, line2, lp3) Then
                            e = False
                            Exit For
                        End If
                    Next m
                    If e Then
                        NumberSpTriangles = NumberSpTriangles + 1
                        If NumberSpTriangles > maxnumtriangles Then
                            maxnumtriangles = maxnumtriangles + numlines
                            ReDim Preserve tri(3, maxnumtriangles)
                        End If
                        tri(1, NumberSpTriangles) = line1
                        tri(2, NumberSpTriangles) = line2
                        tri(3, NumberSpTriangles) = lp3
                        ' udtSpTriangle is rebuilt from all stored triangles each time one is
                        ' added, only to feed the display. udtSpOriginal stays a single empty
                        ' entry.
                        ReDim udtSpTriangle(NumberSpTriangles)
                        For k = 1 To NumberSpTriangles
                            With udtSpTriangle(k)
                                .TotalPoints = 3
                                ReDim .Points(3)

                                For m = 1 To 3
                                    With .Points(m)
                                        .X = ipx(tri(m, k))
                                        .Y = ipy(tri(m, k))
                                        .n = tri(m, k)
                                    End With
                                Next m
                            End With
                        Next k
                        MeshingDisplayFormShowing = False
                        DisplayAreasForTestingForQuadAndTriangles("Triangle Formation -" & NumberSpTriangles, udtSpOriginal, udtSpTriangle, np, ipx, ipy, False, True, False)
                        MeshingDisplayFormShowing = True
                    End If
                End If
            Next j
        Next i
        MeshingDisplayFormShowing = False
        DisplayAreasForTestingForQuadAndTriangles("All triangles", udtSpOriginal, udtSpTriangle, np, ipx, ipy, False, True, True)
        MeshingDisplayFormShowing = True
        ' Publishes the result to PolyTriangle, 1-based, with j1 to j3 as point indices that match
        ' MPoint numbering.
        NumberPolyTriangles = NumberSpTriangles
        ReDim PolyTriangle(NumberSpTriangles)
        For k = 1 To NumberSpTriangles
            PolyTriangle(k).j1 = tri(1, k)
            PolyTriangle(k).j2 = tri(2, k)
            PolyTriangle(k).j3 = tri(3, k)
        Next k
ErrorHandler:
        Exit Function
    End Function
    ''' <summary>
    ''' Works like FillMeshPolyArrays for two polygons at once, and both are triangulated. A point
    ''' on plane z is picked when it coincides with a vertex of the first polygon, then the second;
    ''' failing that, when FindPolyTxy accepts it against the first, then the second. Lines are then
    ''' picked exactly as in the single-polygon version.
    ''' </summary>
    Friend Sub FillMeshPolyArraysForTwoPolys(ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer, ByRef px2() As Double, ByRef PY2() As Double, ByRef np2 As Integer, ByRef z As Double)

        '  find the points on the polygon and interior
        Memory1Long(pp, NumberMPoints)
        Memory1Long(pl, NumberMLines)
        Dim j As Integer
        Dim k As Integer
        PolyTrianglesxy(px, PY, np)
        SecondPolyTrianglesxy(px2, PY2, np2)
        MeshingDisplayFormShowing = False
        ShowCookieCutPolyTriangles(np, px, PY, "Cookie cut poly triangles", True)
        MeshingDisplayFormShowing = False
        NPP = 0
        For i = 1 To NumberMPoints
            ' PreviouslyAdded scans pp(1..NPP), so a point index already in the selection is not
            ' entered twice.
            If Not PreviouslyAdded(i) Then
                If Abs(z - MPoint(i).z) < Dimensions.LengthTol Then
                    Dim add As Boolean = False
                    For j = 1 To np
                        If Abs(MPoint(i).x - px(j)) < Dimensions.LengthTol AndAlso Abs(MPoint(i).y - PY(j)) < Dimensions.LengthTol Then
                            NPP += 1
                            pp(NPP) = i
                            add = True
                            Exit For
                        End If
                    Next j
                    If Not add Then
                        For k = 1 To np2
                            If Abs(MPoint(i).x - px2(k)) < Dimensions.LengthTol AndAlso Abs(MPoint(i).y - PY2(k)) < Dimensions.LengthTol Then
                                NPP += 1
                                pp(NPP) = i
                                add = True
                                Exit For
                            End If
                        Next k
                    End If
                    If Not add Then
                        If FindPolyTxy(px, PY, np, MPoint(i).x, MPoint(i).y, Dimensions.LengthTol) Then
                            NPP += 1
                            pp(NPP) = i
                            add = True
                        End If
                    End If
                    If Not add Then
                        If FindPolyTxy(px2, PY2, np2, MPoint(i).x, MPoint(i).y, Dimensions.LengthTol) Then
                            NPP += 1
                            pp(NPP) = i
                        End If
                    End If

                End If
            End If
        Next i
        npl = 0
        Dim in1 As Boolean
        Dim in2 As Boolean
        For i = 1 To NumberMLines
            in1 = False
            in2 = False
            For j = 1 To NPP
                If MLine(i).point(1) = pp(j) Then in1 = True
                If MLine(i).point(2) = pp(j) Then in2 = True
            Next j
            If in1 And in2 Then
                npl += 1
                pl(npl) = i
            End If
        Next i
        MeshingDisplayFormShowing = False
        ShowCookieCutLimited(NPP, pp, npl, pl, "Cookie cut Limited", True)
        MeshingDisplayFormShowing = False

    End Sub
    ''' <summary>
    ''' Linear search of the first NPP entries of pp; it returns False when NPP is 0.
    ''' </summary>
    Private Function PreviouslyAdded(ByVal j As Integer) As Boolean
        For i = 1 To NPP
            If j = pp(i) Then Return True
        Next i
        Return False
    End Function


#End Region
End Module
