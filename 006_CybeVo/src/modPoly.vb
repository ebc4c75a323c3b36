' Polygon utilities for a meshing program, working on 1-based coordinate arrays px and PY whose
' index 0 is never used. PolyTrianglesxy splits a simple polygon into triangles by clipping one
' ear at a time through PolyRemoveVertexxy, which relies on PolyLineAnglexy,
' PolyFindLineIntersectionxy and PolyFindPointinTrianglexy. The triangles are kept in the module's
' PolyTriangle and NumberPolyTriangles, and FindPolyTxy hit-tests points against them with
' FindArea and FindLine. PolyOffsetxy shifts one edge per call and keeps the original shape in the
' module arrays h and q between calls; it accepts a result only if PolyCheckxy finds no
' near-duplicate pair beyond one and no crossing edges. PolyRemoveColinearPoints3D thins a closed
' or open loop of 3D point indices.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Module modPoly

    ''' <summary>
    ''' One triangle as three 1-based vertex indices into the px/PY arrays the triangulation was
    ''' built from; Clone copies the three indices, and Initialize zeroes them and returns True.
    ''' </summary>
    Public Structure TYTriangles
        Dim j1 As Integer
        Dim j2 As Integer
        Dim j3 As Integer

        Public Function Clone() As TYTriangles
            Clone.j1 = j1
            Clone.j2 = j2
            Clone.j3 = j3
        End Function

        Public Function Initialize() As Boolean
            j1 = 0
            j2 = 0
            j3 = 0
            Initialize = True
        End Function

    End Structure

    Public Structure TYPPoint

        Dim X As Double
        Dim y As Double
        Dim r As Integer
        Dim alive As Boolean

        Public Function Clone() As TYPPoint
            Clone.X = X
            Clone.y = y
            Clone.r = r
            Clone.alive = alive
        End Function

        Public Function Initialize() As Boolean
            X = 0.0
            y = 0.0
            r = 0
            alive = False
            Initialize = True
        End Function

    End Structure

    Public Structure TYPLine

        Dim i As Integer
        Dim j As Integer
        Dim r As Integer
        Dim alive As Boolean


        Public Function Clone() As TYPLine
            Clone.i = i
            Clone.j = j
            Clone.r = r
            Clone.alive = alive
        End Function

        Public Function Initialize() As Boolean
            i = 0
            j = 0
            r = 0
            alive = False
            Initialize = True
        End Function

    End Structure

    ''' <summary>
    ''' Triangles from the last PolyTrianglesxy run, stored from index 1 to NumberPolyTriangles with
    ''' index 0 never filled; the first FindPolyTxy overload reads them directly.
    ''' </summary>
    Friend PolyTriangle() As TYTriangles
    Friend NumberPolyTriangles As Integer
    Dim PPoint() As TYPPoint 'holds all the points (original + all intersection points)
    Dim NumberPPoints As Integer
    Dim PLine() As TYPLine 'holds all the lines (original + pieces)
    Dim NumberPLines As Integer
    Dim Poly1() As Integer 'holds pointing to pp
    Dim Number1 As Integer 'number
    Dim Poly2() As Integer 'holds pointing to pp
    Dim Number2 As Integer 'number
    Dim poly() As Integer 'temporary to switch
    Dim number As Integer 'temporary

    ''' <summary>
    ''' Ear clipping: ppoly lists the vertex numbers still in the polygon, and each
    ''' PolyRemoveVertexxy call cuts one triangle and shortens that list through m. np-2 calls
    ''' therefore use up the polygon, so a pentagon gives 5-2 = 3 triangles.
    ''' </summary>
    Friend Sub PolyTrianglesxy(ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer)
        'input
        '  x() of poly counterclockwise (or clockwise)
        '  y() of poly counterclockwise (or clockwise)
        '  np = number of poly vertex

        'output
        ' number of triangles and triangles (PolyTriangle)

        Dim i As Integer
        Dim direction As Integer
        Dim convex As Boolean
        Dim ppoly() As Integer
        Dim m As Integer

        NumberPolyTriangles = 0
        On Error GoTo Error_Renamed

        ' ppoly(i) starts as i so that the triangles store original vertex numbers rather than
        ' positions in the shrinking list.
        ReDim ppoly(np)

        For i = 1 To np
            ppoly(i) = i
        Next i

        'poly is defined in clockwise direction
        PolyDirectionxy(px, PY, np, direction, convex)

        'remove vertex one by one (np-3 cuts)
        m = np
        ' m drops by one per call, and the last call sees m = 3 and takes the remaining triangle
        ' without any tests.
        For i = 1 To np - 2
            PolyRemoveVertexxy(ppoly, px, PY, m, direction)
        Next i
        Exit Sub

' Any runtime error during the cuts reports no triangles at all, even if some were already
' appended.
Error_Renamed:
        NumberPolyTriangles = 0

    End Sub

    ''' <summary>
    ''' Searches the cyclic list pp(1..np) for an ear, which is three consecutive entries meeting
    ''' three tests. The turn at the middle entry must have the polygon's orientation sign or lie
    ''' within 1e-6 of straight. The diagonal pp(im)-pp(ipp) must cross no remaining edge, and the
    ''' triangle must contain no other remaining vertex. The ear is appended to PolyTriangle, its
    ''' middle vertex is deleted from pp, and np is lowered for the caller.
    ''' </summary>
    Friend Sub PolyRemoveVertexxy(ByRef pp() As Integer, ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer, ByRef direction As Integer)
        Dim i, j, im, ip, ipp As Integer

        ' With fewer than three vertices nothing is cut and np is left as it is.
        If np < 3 Then Exit Sub

        If np = 3 Then
            im = 1
            ip = 2
            ipp = 3
            GoTo Break
        End If

        For i = 1 To np

            im = i
            ip = i + 1

            ' Wrap-around: for np = 5 and i = 4, ip = 5 and ipp = 6 - 5 = 1.
            If ip > np Then ip -= np

            ipp = i + 2

            If ipp > np Then ipp -= np

            ' The tests run cheapest first, so a concave corner is rejected before the two full
            ' scans.
            If PolyLineAnglexy(px(pp(im)), PY(pp(im)), px(pp(ip)), PY(pp(ip)), px(pp(ipp)), PY(pp(ipp))) * direction > -0.000001 Then
                If Not PolyFindLineIntersectionxy(pp, px, PY, np, pp(im), pp(ipp)) Then
                    If Not PolyFindPointinTrianglexy(pp, px, PY, np, pp(im), pp(ip), pp(ipp)) Then
                        GoTo Break
                    End If
                End If
            End If

        Next i

' If the loop ends with no ear, im, ip and ipp still hold the last candidate (np, 1, 2), and that
' triangle is cut.
Break:
        NumberPolyTriangles = NumberPolyTriangles + 1
        ReDim Preserve PolyTriangle(NumberPolyTriangles)
        PolyTriangle(NumberPolyTriangles).j1 = pp(im)
        PolyTriangle(NumberPolyTriangles).j2 = pp(ip)
        PolyTriangle(NumberPolyTriangles).j3 = pp(ipp)

        ' Deletes position ip by shifting later entries down. When ip = np nothing is shifted, and
        ' the decrement of np alone drops the last entry.
        For i = 1 To np - 1

            If i = ip Then
                For j = ip To np - 1
                    pp(j) = pp(j + 1)
                Next j
                Exit For
            End If
        Next i

        np = np - 1

    End Sub
    ''' <summary>
    ''' Adds up PolyLineAnglexy over every corner i, i+1, i+2, wrapping at np. Orientation comes
    ''' from the sign of the sum: a negative sum gives direction -1, and anything else, zero
    ''' included, gives 1. Indices here are raw vertex numbers, not a pp list, and convex is only
    ''' ever set to True.
    ''' </summary>
    Friend Sub PolyDirectionxy(ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer, ByRef direction As Integer, ByRef convex As Boolean)

        Dim i, j, im, ip As Integer

        Dim area As Double

        convex = True

        area = 0.0

        For i = 1 To np

            im = i
            ip = i + 1

            If ip > np Then ip -= np

            j = i + 2

            If j > np Then j -= np

            ' Example: for the square (0,0),(1,0),(1,1),(0,1), each corner has edge vectors such
            ' as (1,0) then (0,1), so ATN2 receives cross product 1 and dot product 0 at all four
            ' corners.
            area += PolyLineAnglexy(px(im), PY(im), px(ip), PY(ip), px(j), PY(j))

        Next i

        If area < 0.0 Then
            direction = -1
        Else
            direction = 1
        End If


    End Sub

    ''' <summary>
    ''' Builds the edge vectors (dd, cc) = p2 - p1 and (z1, z2) = p3 - p2, then returns ATN2 of
    ''' their cross product and their dot product as the turn at p2. The inputs are copied first, so
    ''' reusing y1c and x1c for the results leaves the ByRef arguments untouched.
    ''' </summary>
    Friend Function PolyLineAnglexy(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef Y2 As Double, ByRef x3 As Double, ByRef Y3 As Double) As Double

        Dim z1, z2 As Double
        Dim X, dd, cc, y1c, x1c, x2c, y2c, x3c, y3C As Double

        x1c = x1
        y1c = y1
        x2c = x2
        y2c = Y2
        x3c = x3
        y3C = Y3

        dd = x2c - x1c
        cc = y2c - y1c
        z1 = x3c - x2c
        z2 = y3C - y2c

        y1c = dd * z2 - z1 * cc
        x1c = dd * z1 + cc * z2
        X = ATN2(y1c, x1c)

        PolyLineAnglexy = X

    End Function

    ''' <summary>
    ''' Checks whether the candidate diagonal j1-j3 meets any edge of the remaining polygon
    ''' pp(1..np), where the last edge wraps from pp(np) to pp(1). Edges touching j1 or j3 are
    ''' skipped because they share an endpoint with the diagonal. Returns True at the first edge for
    ''' which modQB.FindIntersectionPoint returns True; the intersection coordinates are discarded.
    ''' </summary>
    Friend Function PolyFindLineIntersectionxy(ByRef pp() As Integer, ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer, ByRef j1 As Integer, ByRef j3 As Integer) As Boolean

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Dim xi1 As Double
        Dim yi1 As Double
        Dim xi3 As Double
        Dim Yi3 As Double
        Dim xj, yj, xj1, yj1 As Double
        Dim xii, Yii As Double

        PolyFindLineIntersectionxy = False

        xi1 = px(j1)
        yi1 = PY(j1)
        xi3 = px(j3)
        Yi3 = PY(j3)

        For i = 1 To np

            j = pp(i)

            If i < np Then
                k = pp(i + 1)
            Else
                k = pp(1)
            End If

            If j <> j1 And k <> j1 And j <> j3 And k <> j3 Then

                xj = px(j)
                yj = PY(j)
                xj1 = px(k)
                yj1 = PY(k)

                If modQB.FindIntersectionPoint(xi1, yi1, xi3, Yi3, xj, yj, xj1, yj1, xii, Yii, False) Then
                    PolyFindLineIntersectionxy = True
                    Exit For
                End If
            End If
        Next i

    End Function

    ''' <summary>
    ''' Checks whether any remaining vertex other than the three corners lies in triangle j1, j2,
    ''' j3. It calls FindArea with the third corner repeated as the fourth and a zero edge
    ''' tolerance, so a vertex lying exactly on an edge also blocks the ear.
    ''' </summary>
    Friend Function PolyFindPointinTrianglexy(ByRef pp() As Integer, ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer, ByRef j1 As Integer, ByRef j2 As Integer, ByRef j3 As Integer) As Boolean

        Dim i, j, k As Integer
        Dim xi1, yi1 As Double
        Dim xi2, yi2 As Double
        Dim xi3, Yi3 As Double
        Dim xj, yj As Double
        Dim Dis As Double

        PolyFindPointinTrianglexy = False

        xi1 = px(j1)
        yi1 = PY(j1)
        xi2 = px(j2)
        yi2 = PY(j2)
        xi3 = px(j3)
        Yi3 = PY(j3)

        For i = 1 To np

            k = pp(i)

            If k <> j1 And k <> j2 And k <> j3 Then

                xj = px(k)
                yj = PY(k)
                If FindArea(xj, yj, xi1, yi1, xi2, yi2, xi3, Yi3, xi3, Yi3, Dis, 0.0#) Then
                    PolyFindPointinTrianglexy = True
                    Exit For
                End If
            End If

        Next

    End Function

    ''' <summary>
    ''' Point test against the quadrilateral 1-2-3-4. The signs of GetAreaCross for the point
    ''' against each edge are counted into ss (positive) and tt (negative), and the point is inside
    ''' when no two nonzero signs disagree; zero signs count on neither side. If that fails,
    ''' FindLine tests each edge within distance db. Dis ends as the value of the last FindLine call
    ''' made, or 0 if the sign test decided.
    ''' </summary>
    Function FindArea(ByRef X As Double, ByRef y As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef Y2 As Double, ByRef x3 As Double, ByRef Y3 As Double, ByRef x4 As Double, ByRef Y4 As Double, ByRef Dis As Double, ByRef db As Double) As Boolean

        FindArea = False
        Dis = 0.0
        Dim ss As Integer
        ss = 0
        Dim tt As Integer
        tt = 0
        Dim cr1 As Integer
        cr1 = Sign(GetAreaCross(X, y, x1, y1, x2, Y2))
        If cr1 > 0 Then ss += 1
        If cr1 < 0 Then tt += 1
        Dim cr2 As Integer
        cr2 = Sign(GetAreaCross(X, y, x2, Y2, x3, Y3))
        If cr2 > 0 Then ss += 1
        If cr2 < 0 Then tt += 1
        ' A triangle passed with point 4 equal to point 3 has a zero-length edge 3-4, which is
        ' skipped here, and edge 4-1 then acts as edge 3-1.
        If x3 <> x4 Or Y3 <> Y4 Then
            Dim cr3 As Integer
            cr3 = Sign(GetAreaCross(X, y, x3, Y3, x4, Y4))
            If cr3 > 0 Then ss += 1
            If cr3 < 0 Then tt += 1
        End If
        Dim cr4 As Integer
        cr4 = Sign(GetAreaCross(X, y, x4, Y4, x1, y1))
        If cr4 > 0 Then ss += 1
        If cr4 < 0 Then tt += 1
        Dim RD As Double
        ' And binds tighter than Or, so this reads (ss>0 And tt=0) Or (ss=0 And tt>0). When all
        ' signs are zero, neither part holds and only the edge checks can succeed.
        If ss > 0 And tt = 0 Or ss = 0 And tt > 0 Then
            FindArea = True
        ElseIf FindLine(X, y, x1, y1, x2, Y2, Dis, RD, db) Then
            FindArea = True
        ElseIf FindLine(X, y, x2, Y2, x3, Y3, Dis, RD, db) Then
            FindArea = True
        ElseIf FindLine(X, y, x3, Y3, x4, Y4, Dis, RD, db) Then
            FindArea = True
        ElseIf FindLine(X, y, x4, Y4, x1, y1, Dis, RD, db) Then
            FindArea = True
        End If

    End Function

    ''' <summary>
    ''' Tests whether (xp, yp) lies within db of segment i-j. A box around the segment, grown by db
    ''' on every side, rejects points first. Inside the box, dis is the perpendicular distance to
    ''' the line through i and j, or the distance to point i when the segment has zero length. RD is
    ''' the foot's position clamped to 0 at i and 1 at j. Example: segment (0,0)-(2,0), point
    ''' (1,0.05) and db 0.1 give dis 0.05, RD 0.5 and True.
    ''' </summary>
    Function FindLine(ByRef xp As Double, ByRef yp As Double, ByRef XI As Double, ByRef yi As Double, ByRef xj As Double, ByRef Yj As Double, ByRef dis As Double, ByRef RD As Double, ByRef db As Double) As Boolean
        Dim a As Double
        Dim b As Double
        Dim l As Double
        Dim m As Double
        Dim l1 As Double
        Dim m1 As Double
        Dim x1 As Double
        Dim y1 As Double

        FindLine = False
        dis = 0.0
        RD = 0.0

        If XI < xj Then
            x1 = XI - db
            m = xj + db
        Else
            x1 = xj - db
            m = XI + db
        End If

        ' Here x1 and m hold the box's x limits, and y1 and l its y limits; these names are reused
        ' for other values below.
        If Not (xp < x1 Or xp > m) Then
            If yi < Yj Then
                y1 = yi - db
                l = Yj + db
            Else
                y1 = Yj - db
                l = yi + db
            End If

            If Not (yp < y1 Or yp > l) Then
                b = xj - XI
                a = Yj - yi
                m1 = Sqrt(b * b + a * a)
                l1 = xp - XI
                x1 = yp - yi
                y1 = Sqrt(l1 * l1 + x1 * x1)
                If m1 = 0.0 Then
                    dis = y1
                Else
                    ' Cross product of the segment vector (b, a) with the point vector (l1, x1),
                    ' divided by the segment length.
                    dis = (b * x1 - l1 * a) / m1
                    dis = Abs(dis)
                End If
                RD = 0.0
                If m1 <> 0.0 Then
                    RD = (b * l1 + a * x1) / (m1 * m1)
                    If RD < 0.0 Then
                        RD = 0.0
                    ElseIf RD > 1.0 Then
                        RD = 1.0
                    End If
                End If
                ' Not (dis > db) accepts equality, so db = 0 still accepts a point exactly on the
                ' line inside the box.
                If Not (dis > db) Then
                    FindLine = True
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Hit test against the module's PolyTriangle list, where px and PY must be the coordinates
    ''' that triangulation used. At the first triangle FindArea accepts with edge tolerance db, it
    ''' shows that triangle and the point through ShowPointAndArea and returns True; otherwise it
    ''' returns False. MeshingDisplayFormShowing is set False both before and after the display.
    ''' </summary>
    Friend Function FindPolyTxy(ByRef px() As Double, ByRef PY() As Double, ByRef n As Integer, ByRef X As Double, ByRef y As Double, ByRef db As Double) As Boolean

        'check if point is within triangles

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim x3 As Double
        Dim y3 As Double
        Dim Dis As Double

        For i = 1 To NumberPolyTriangles

            x1 = px(PolyTriangle(i).j1)
            y1 = PY(PolyTriangle(i).j1)
            x2 = px(PolyTriangle(i).j2)
            y2 = PY(PolyTriangle(i).j2)
            x3 = px(PolyTriangle(i).j3)
            y3 = PY(PolyTriangle(i).j3)

            If FindArea(X, y, x1, y1, x2, y2, x3, y3, x3, y3, Dis, db) Then
                FindPolyTxy = True
                MeshingDisplayFormShowing = False
                ShowPointAndArea("Point in Triangle", X, y, x1, y1, x2, y2, x3, y3, True)

                MeshingDisplayFormShowing = False
                Exit Function
            End If

        Next i

        FindPolyTxy = False

    End Function

    ''' <summary>
    ''' Builds a one-off display model and hands it to DisplayInformationByForm. Nodes 1 to 3 are
    ''' the triangle corners, node 4 is the tested point, there are no elements, and one boundary
    ''' loop runs through nodes 1, 2 and 3. The arrays are 1-based, so index 0 of each stays empty.
    ''' </summary>
    Friend Sub ShowPointAndArea(ByVal caption As String, ByVal x As Double, ByVal y As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, Optional ByVal DisplayBoundaryName As Boolean = True)

        Dim Node() As Type_Node
        Dim Element() As Type_Element
        Dim BoundLoop() As Type_BoundLoop
        Dim n_Node As Integer
        Dim n_BoundLoop As Integer
        Dim n_Element As Integer
        Dim i1 As Integer
        Dim i As Integer

        n_Node = 4
        n_BoundLoop = 1
        n_Element = 0

        ReDim Node(n_Node)
        ReDim Element(n_Element)
        ReDim BoundLoop(n_BoundLoop)

        With Node(1)
            .x = x1
            .y = y1
            .name = " " & 1
        End With
        With Node(2)
            .x = x2
            .y = y2
            .name = " " & 2
        End With
        With Node(3)
            .x = x3
            .y = y3
            .name = " " & 3
        End With
        With Node(4)
            .x = x
            .y = y
            .name = " " & 4
        End With

        For i1 = 1 To n_BoundLoop
            With BoundLoop(i1)
                .i_loop_nodes = 3
                ReDim .loop_nodes(3)
                For i = 1 To 3
                    .loop_nodes(i) = i
                Next
            End With
        Next i1

        DisplayInformationByForm(n_Node, n_Element, n_BoundLoop, Node, Element, caption, BoundLoop, True, DisplayBoundaryName, False, False, False)

    End Sub

    ''' <summary>
    ''' The same hit test without any display, taking the triangle list as arguments so it can check
    ''' any triangulation. It returns False when either coordinate array is Nothing or their upper
    ''' bounds differ. A triangle with an index above UBound(px) is skipped and reported only when
    ''' ProgramForRelease is False.
    ''' </summary>
    Function FindPolyTxy(ByVal NumberPolyTriangles As Integer, ByVal PolyTriangle() As TYTriangles, ByVal px() As Double, ByVal PY() As Double, ByVal n As Integer, ByVal X As Double, ByVal y As Double, ByVal DB As Double) As Boolean

        'check if point is within triangles

        Dim i As Integer
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim x3 As Double
        Dim y3 As Double
        Dim nx, ny As Integer
        Dim Dis As Double

        FindPolyTxy = False
        If px Is Nothing Then GoTo ErrorHandler
        If PY Is Nothing Then GoTo ErrorHandler

        nx = UBound(px)
        ny = UBound(PY)
        If nx <> ny Then GoTo ErrorHandler

        For i = 1 To NumberPolyTriangles

            If PolyTriangle(i).j1 <= nx And PolyTriangle(i).j2 <= nx And PolyTriangle(i).j3 <= nx Then

                x1 = px(PolyTriangle(i).j1)
                y1 = PY(PolyTriangle(i).j1)
                x2 = px(PolyTriangle(i).j2)
                y2 = PY(PolyTriangle(i).j2)
                x3 = px(PolyTriangle(i).j3)
                y3 = PY(PolyTriangle(i).j3)

                If FindArea(X, y, x1, y1, x2, y2, x3, y3, x3, y3, Dis, DB) Then
                    FindPolyTxy = True
                    Exit Function
                End If

            Else
                'integrity error
                If Not ProgramForRelease Then MsgBox("Something wong in PolyTriangle in FindPolyTxy() !", MsgBoxStyle.ApplicationModal)
            End If

        Next i

        Exit Function

ErrorHandler:
        If Not ProgramForRelease Then MsgBox("Something wrong in FindPolyTxy() !", MsgBoxStyle.ApplicationModal)
    End Function
    ''' <summary>
    ''' Displays a whole triangulation: every polygon point becomes a node named by its index, and
    ''' each triangle becomes a three-node boundary loop. The loop uses the triangle's indices
    ''' directly, which works because node i holds point i.
    ''' </summary>
    Private Sub ShowCookieCut(ByVal NumberPolyTriangles As Integer, ByVal PolyTriangle() As TYTriangles, ByVal px() As Double, ByVal PY() As Double, ByVal n As Integer, ByVal caption As String, Optional ByVal DisplayBoundaryName As Boolean = True)

        Dim Node() As Type_Node
        Dim Element() As Type_Element
        Dim BoundLoop() As Type_BoundLoop
        Dim n_Node As Integer
        Dim n_BoundLoop As Integer
        Dim n_Element As Integer
        Dim i1 As Integer
        Dim i As Integer

        n_Node = n
        n_BoundLoop = NumberPolyTriangles
        n_Element = 0

        ReDim Node(n_Node)
        ReDim Element(n_Element)
        ReDim BoundLoop(n_BoundLoop)

        For i = 1 To n
            With Node(i)
                .x = px(i)
                .y = PY(i)
                .name = " " & i
            End With
        Next
        For i1 = 1 To n_BoundLoop
            With BoundLoop(i1)
                .i_loop_nodes = 3
                ReDim .loop_nodes(3)
                .loop_nodes(1) = PolyTriangle(i1).j1
                .loop_nodes(2) = PolyTriangle(i1).j2
                .loop_nodes(3) = PolyTriangle(i1).j3
            End With
        Next i1

        DisplayInformationByForm(n_Node, n_Element, n_BoundLoop, Node, Element, caption, BoundLoop, True, DisplayBoundaryName, False, False, False)

    End Sub

    ''' <summary>
    ''' Original polygon coordinates saved by PolyOffsetxy when n = 1 or EnteringFirstTime is True.
    ''' They persist across calls, so later slope checks see the unmodified shape; u is the saved
    ''' count.
    ''' </summary>
    Dim h() As Double
    Dim q() As Double
    Dim u As Integer

    ''' <summary>
    ''' Moves edge n, from vertex n to vertex n+1 (wrapping to 1), sideways by Offset and reshapes
    ''' its two end vertices so the edge still meets its neighbours. All work happens on the copies
    ''' bx and by; px and PY are overwritten, and True returned, only if PolyCheckxy accepts the
    ''' result. A zero area from modQB.CalculateAreaForChecking, np below 3 or a runtime error gives
    ''' False with px and PY unchanged. h and q must already be filled, which happens when n = 1 or
    ''' EnteringFirstTime is True.
    ''' </summary>
    Friend Function PolyOffsetxy(ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer, ByVal n As Integer, ByRef Offset As Double, ByVal EnteringFirstTime As Boolean) As Boolean
        Dim direction As Integer
        Dim convex As Boolean
        Dim x1, x2, y1, y2 As Double
        Dim im, ip As Integer
        Dim dx, dy, Dis As Double
        Dim xi, yi, xj, yj, xij, yij As Double
        Dim i As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim bx() As Double
        Dim by() As Double
        'bisection points to calculate direction of line
        Dim xk1 As Double, yk1 As Double
        Dim xk2 As Double, yk2 As Double
        'find intersection point
        Dim aL1 As Double
        Dim bL1 As Double
        Dim cL1 As Double
        Dim dL1 As Double
        PolyOffsetxy = False
        If modQB.CalculateAreaForChecking(px, PY) = 0 Then Exit Function

        On Error GoTo Break
        'poly is defined in clockwise direction

        If np < 3 Then Exit Function

        'keep original coordinates if offset calculation is numerically incorrect
        If n = 1 Or EnteringFirstTime Then
            ' ReDim discards the previous saved copy, and h and q are refreshed only here.
            ReDim h(np)
            ReDim q(np)
            u = np

            For i = 1 To u
                h(i) = px(i)
                q(i) = PY(i)
            Next i

        End If

        ReDim bx(np)
        ReDim by(np)

        For i = 1 To np
            bx(i) = px(i)
            by(i) = PY(i)
        Next i

        ' Including direction makes the side of the shift independent of the vertex order.
        PolyDirectionxy(px, PY, np, direction, convex)
        im = n
        ip = n + 1

        If ip > np Then ip = 1
        xi = bx(im)
        yi = by(im)
        xj = bx(ip)
        yj = by(ip)
        dx = xj - xi
        dy = yj - yi
        Dis = Sqrt(dx * dx + dy * dy)
        'offset vertex
        xi = xi + direction * Offset * dy / Dis
        xj = xj + direction * Offset * dy / Dis
        yi = yi - direction * Offset * dx / Dis
        yj = yj - direction * Offset * dx / Dis

        'offset previous line
        i2 = n - 1
        ' Wrap-around: for n = 1 the previous edge starts at vertex np.
        If i2 < 1 Then i2 = np
        im = n

        'use original coords to check for same slope (insensitive to accumulation of errors in original codes)


        If CheckSameSlope(im, ip, i2, im, h, q) Then

            ' When the previous edge runs in the same direction there is no corner to meet. Both
            ' ends are then offset from the saved originals in h and q rather than from the
            ' current, possibly already moved, points.
            xk1 = h(im)
            yk1 = q(im)
            xk2 = h(ip)
            yk2 = q(ip)
            Dis = Sqrt((xk2 - xk1) ^ 2 + (yk2 - yk1) ^ 2)
            If Dis > 0 Then
                xi = h(im) + direction * Offset * (yk2 - yk1) / Dis
                yi = q(im) - direction * Offset * (xk2 - xk1) / Dis
                xj = h(ip) + direction * Offset * (yk2 - yk1) / Dis
                yj = q(ip) - direction * Offset * (xk2 - xk1) / Dis
            End If
        Else
            'make parallel lines meeting at one point
            x1 = bx(i2)
            y1 = by(i2)
            x2 = bx(im)
            y2 = by(im)
            ' FindIntersectionPoint is given the previous edge in current coordinates and the
            ' offset edge. The values it leaves in aL1 and bL1 are then used as positions along
            ' those two segments.
            FindIntersectionPoint(x1, y1, x2, y2, xi, yi, xj, yj, aL1, bL1, False)
            ' Unless aL1 <= 0 or bL1 >= 1, the start moves to fraction bL1 of the way from (xi,
            ' yi) toward (xj, yj); with bL1 = 0.25 it moves a quarter of the edge's length.
            If Not (aL1 <= 0 Or bL1 >= 1) Then
                xi = xi + bL1 * (xj - xi)
                yi = yi + bL1 * (yj - yi)

            End If
        End If

        'offset next line
        i2 = n + 1
        If i2 > np Then i2 -= np
        i3 = n + 2
        If i3 > np Then i3 -= np

        ' Compares the next edge's saved direction with that of edge n; if they run the same way,
        ' only the end point is re-offset from its saved position.
        If CheckSameSlope(i2, i3, n, ip, h, q) Then
            xk1 = h(n)
            yk1 = q(n)
            xk2 = h(ip)
            yk2 = q(ip)
            Dis = Sqrt((xk2 - xk1) ^ 2 + (yk2 - yk1) ^ 2)
            If Dis > 0 Then
                xj = h(ip) + direction * Offset * (yk2 - yk1) / Dis
                yj = q(ip) - direction * Offset * (xk2 - xk1) / Dis
            End If

        Else

            'make parallel lines meeting at one point
            x1 = bx(i2)
            y1 = by(i2)
            x2 = bx(i3)
            y2 = by(i3)
            ' xi and yi may already have been moved by the previous-edge step, so this
            ' intersection uses the updated start.
            FindIntersectionPoint(x1, y1, x2, y2, xi, yi, xj, yj, aL1, bL1, False)
            ' When aL1 >= 1 or bL1 <= 0, placement uses whichever value lies in 0..1. The aL1
            ' placement is applied first, and the bL1 placement then works from that result;
            ' otherwise the end moves to fraction bL1 along the offset edge.
            If aL1 >= 1 Or bL1 <= 0 Then
                If aL1 <= 1 And aL1 >= 0 Then
                    xj = x1 + aL1 * (x2 - x1)
                    yj = y1 + aL1 * (y2 - y1)
                End If
                If bL1 <= 1 And bL1 >= 0 Then
                    xj = xi + bL1 * (xj - xi)
                    yj = yi + bL1 * (yj - yi)
                End If
            Else
                xj = xi + bL1 * (xj - xi)
                yj = yi + bL1 * (yj - yi)

            End If

        End If

        ' Only the two end vertices of edge n change, and every other vertex keeps its current
        ' position.
        bx(im) = xi
        by(im) = yi
        bx(ip) = xj
        by(ip) = yj

        ' PolyCheckxy may delete one near-duplicate point and lower np through ByRef, so the copy
        ' below uses the new count.
        If PolyCheckxy(bx, by, np, False) Then

            For i = 1 To np
                px(i) = bx(i)
                PY(i) = by(i)
            Next i

            PolyOffsetxy = True

        End If
Break:
        ' Reached on success, on failure and after an error alike, and shrinks the work copies.
        ReDim bx(1)
        ReDim by(1)

    End Function

    ''' <summary>
    ''' Compares the x and y components of the unit directions n1-n2 and n3-n4 within 1e-12. Either length
    ''' being zero gives False.
    ''' </summary>
    Friend Function CheckSameSlope(ByVal n1 As Integer, ByVal n2 As Integer, ByVal n3 As Integer, ByVal n4 As Integer, ByVal px() As Double, ByVal PY() As Double) As Boolean

        Dim X1 As Double
        Dim Y1 As Double
        Dim X2 As Double
        Dim y2 As Double
        Dim Dis As Double
        Dim x3 As Double
        Dim y3 As Double
        Dim x4 As Double
        Dim y4 As Double
        Dim Dis1 As Double

        X1 = px(n1)
        Y1 = PY(n1)
        X2 = px(n2)
        y2 = PY(n2)

        x3 = px(n3)
        y3 = PY(n3)
        x4 = px(n4)
        y4 = PY(n4)
        Dis = Sqrt((X2 - X1) ^ 2 + (y2 - Y1) ^ 2)
        Dis1 = Sqrt((x4 - x3) ^ 2 + (y4 - y3) ^ 2)

        ' Opposite directions differ by twice each nonzero unit component, so a reversed edge
        ' never counts as the same slope.
        If Dis > 0 And Dis1 > 0 Then
            If Abs((X2 - X1) / Dis - (x4 - x3) / Dis1) < 0.000000000001 And Abs((y2 - Y1) / Dis - (y4 - y3) / Dis1) < 0.000000000001 Then
                CheckSameSlope = True
            Else
                CheckSameSlope = False
            End If
        Else
            CheckSameSlope = False
        End If

    End Function

    ''' <summary>
    ''' Validates a closed polygon (Line False) or an open polyline (Line True) and returns True
    ''' only if every test passes. There must be enough points, at most one pair closer than
    ''' modMesh.Dimensions.LengthTol (that pair's later point is deleted), and no consecutive points
    ''' closer than 1e-6. No two non-adjacent edges may make FindIntersectionPoint return True. px,
    ''' PY and np are changed in place when a point is deleted.
    ''' </summary>
    Friend Function PolyCheckxy(ByRef px() As Double, ByRef PY() As Double, ByRef np As Integer, ByRef Line As Boolean) As Boolean

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim x3 As Double
        Dim y3 As Double
        Dim x4 As Double
        Dim y4 As Double
        Dim x5 As Double
        Dim y5 As Double

        PolyCheckxy = False
        If (np < 3) And Not Line Then Exit Function
        If np < 2 Then Exit Function

        'check for repeated points - very similar to check for lines intersecting with zero length offset, actually
        If (np >= 4) Then
            Dim found_one As Boolean
            found_one = False
            For i = 1 To np - 1 Step 1
                For j = i + 1 To np Step 1
                    If Sqrt((px(i) - px(j)) ^ 2 + (PY(i) - PY(j)) ^ 2) < modMesh.Dimensions.LengthTol Then
                        If found_one Then
                            GoTo Break
                        End If
                        found_one = True
                        k = j

                    End If
                Next j
            Next i

            If found_one Then
                np = np - 1
                ' Shifts the points after k down one place; the old last entry stays in the arrays
                ' past the new np.
                For i = k To np
                    px(i) = px(i + 1)
                    PY(i) = PY(i + 1)
                Next i
            End If

        End If

        'check for intersecting lines

        j = np
        ' For an open polyline, the closing edge from np to 1 is left out of the crossing test.
        If Line Then j = np - 1

        For i = 1 To np
            x1 = px(i)
            y1 = PY(i)

            If i < np Then
                x2 = px(i + 1)
                y2 = PY(i + 1)
            Else
                x2 = px(1)
                y2 = PY(1)
            End If

            'Distance between point i and i+1
            If Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2) < 0.000001 Then GoTo Break

        Next i

        ' Edge i, from i to i+1, is compared with edges starting at i+2 or later, which skips the
        ' neighbour sharing vertex i+1. Edge 1 and edge np share vertex 1, hence the extra skip
        ' inside.
        For i = 1 To np - 2
            x1 = px(i)
            y1 = PY(i)
            x2 = px(i + 1)
            y2 = PY(i + 1)

            For k = i + 2 To j

                If i = 1 And k = np Then Exit For

                x3 = px(k)
                y3 = PY(k)
                If k < np Then
                    x4 = px(k + 1)
                    y4 = PY(k + 1)
                Else
                    x4 = px(1)
                    y4 = PY(1)
                End If

                If FindIntersectionPoint(x1, y1, x2, y2, x3, y3, x4, y4, x5, y5, False) Then GoTo Break

            Next k

        Next i


        PolyCheckxy = True

Break:

    End Function

    ''' <summary>
    ''' Removes boundary points that lie in line with their neighbours from an index list into X, y
    ''' and z. For each point j, it forms vectors from the previous point to j and from j to the
    ''' next, wrapping unless notclosed is set; an open loop's end points are never tested. j is
    ''' removed when Vector succeeds for both vectors and CrossProduct with the constant 0.01
    ''' returns False.
    ''' </summary>
    Friend Sub PolyRemoveColinearPoints3D(ByRef numpntsin As Integer, ByRef pointin() As Integer, ByRef X() As Double, ByRef y() As Double, ByRef z() As Double, ByRef numpntsout As Integer, ByRef pointout() As Integer, ByRef notclosed As Boolean)

        'input: vector of mesh boundary points
        'output: vector of mesh boundary points where offsets that are colinear are removed
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim r As Integer
        Dim istart As Integer
        Dim iend As Integer
        Dim ip As Integer
        Dim im As Integer
        Dim v1(3) As Double
        Dim v2(3) As Double
        Dim v3(3) As Double
        Dim vl As Double

        numpntsout = numpntsin
        ' Array assignment copies the reference, so pointout and pointin are the same array and
        ' removals also appear in the caller's pointin.
        pointout = pointin


        Do
            istart = 1
            iend = numpntsout

            If notclosed Then
                istart = 2
                iend = numpntsout - 1
            End If

            For i = istart To iend
                j = pointout(i)
                If i = 1 Then
                    im = pointout(numpntsout)
                Else
                    im = pointout(i - 1)
                End If

                If i = numpntsout Then
                    ip = pointout(1)
                Else
                    ip = pointout(i + 1)
                End If

                If Vector(v1, vl, X(im), y(im), z(im), X(j), y(j), z(j)) Then

                    If Vector(v2, vl, X(j), y(j), z(j), X(ip), y(ip), z(ip)) Then

                        Const dot As Double = 0.01
                        If Not CrossProduct(v1, v2, v3, dot) Then

                            ' Shifting left keeps the remaining points in order, and the entry
                            ' past the new count is left stale.
                            For k = i To numpntsout - 1
                                pointout(k) = pointout(k + 1)
                            Next k

                            numpntsout = numpntsout - 1
                            ' Jumps to the end of the Do body, so a fresh pass starts on the
                            ' shortened list; the old pass's indices would be off by one after the
                            ' shift.
                            GoTo Again

                        End If

                    End If

                End If

            Next i

            ' Reached only when a full pass finds nothing to remove.
            Exit Do

Again:
        Loop

    End Sub

End Module
