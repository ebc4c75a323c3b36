' Improves the quality of a 2D mesh of triangular and quadrilateral areas that share numbered
' points. ImproveMeshQuality drops areas whose size is below the squared length tolerance and tags
' each point FIX or FREE. It shows the mesh, runs ImproveMeshQualityMain, compacts the surviving
' areas, copies point tags back into the areas and shows the result. laplas1 builds a
' point-to-area table and, in up to three passes, asks Best to move the FREE neighbours of quad
' corners whose angle lies outside 20 to 160 degrees. The helpers split a quad into triangles,
' merge two points, and find areas that share an edge or a point, counting only areas whose alive
' flag is set.
#Region "Imports"

Imports CybeVo.modNodalPoint
Imports CybeVo.modPointOrdering
Imports CybeVo.modAreaSelection

Imports System.Math
Imports CybeVo.Utility
Imports CybeVo.modStrRalladorUtil
Imports CybeVo.modLAPLAS1
Imports CybeVo.modSupportIO
Imports System.Windows.Forms
Imports CybeVo.modGlobal
Imports CybeVo.modArc.udtSpArc
Imports CybeVo.modD_ANGLE
Imports CybeVo.modESD
Imports CybeVo.modQB
Imports CybeVo.modSupportMain
Imports CybeVo.modClipboardData
Imports CybeVo.modDisplayingWindow
Imports CybeVo.modSupportMain.udt_Line
#End Region

Partial Module modMesh

    ''' <summary>
    ''' Returns False as soon as the adjacency table overflows or any Best call fails. It returns
    ''' True after the passes even if some angles are still out of range. Only the neighbours B and
    ''' F of a corner are handed to Best; the corner itself is never repositioned here.
    ''' </summary>
    Private Function laplas1(ByRef TotPts As Integer, ByRef Pts() As udtSpPoint, ByRef TotAreas As Integer, ByRef Areas() As udtSpArea) As Boolean
        ' Corner angles are kept between ANGLE_MIN and ANGLE_MAX degrees and are converted to
        ' radians wherever they are compared, because d_angle results are measured against radian
        ' bounds.
        Const MAX_ELMS_TO_NODE As Integer = 20
        Const ANGLE_MAX As Double = 160.0
        Const ANGLE_MIN As Double = 20.0
        Dim Nodes() As Type_Node2
        ' Indexed by point number, so every Points(k).n in Areas must lie in 1..TotPts; index 0 is
        ' not used.
        ReDim Nodes(TotPts + 1)
        For ii As Integer = 1 To TotPts
            Nodes(ii).num_elms = 0
            ReDim Nodes(ii).ielms(MAX_ELMS_TO_NODE)
        Next ii

        Dim POINTS_PER_ELM As Integer = 3

        ' Builds the reverse map from each point to the areas that use it, so the smoothing loop
        ' can visit every area around a point.
        For i As Integer = 1 To TotAreas
            For iii As Integer = 1 To Areas(i).TotalPoints
                Nodes(Areas(i).Points(iii).n).num_elms += 1
                ' A point used by more than MAX_ELMS_TO_NODE areas aborts the whole routine before
                ' any point is moved.
                If Nodes(Areas(i).Points(iii).n).num_elms > MAX_ELMS_TO_NODE Then
                    If Not xGlobal.Silent Then
                        PgmMsgBox(" Increase MAX_ELMS_TO_NODE from %i in laplas1().\n", 1, "")
                    End If
                    laplas1 = False
                    Exit Function
                End If
                Nodes(Areas(i).Points(iii).n).ielms(Nodes(Areas(i).Points(iii).n).num_elms) = i
            Next iii
        Next i

        ' At most POINTS_PER_ELM (three) smoothing passes; after each pass the range check below
        ' may end the loop early.
        For iii As Integer = 1 To POINTS_PER_ELM
            For i As Integer = 1 To TotPts
                For elm As Integer = 1 To Nodes(i).num_elms
                    Dim el As Integer = Nodes(i).ielms(elm)

                    Dim nodeB, nodeF, nodeI As Integer
                    ' Only quadrilateral areas are adjusted; triangles are skipped here but still
                    ' take part in the range check.
                    If Areas(el).TotalPoints = 4 Then
                        If i = Areas(el).Points(1).n Then
                            nodeB = Areas(el).Points(4).n
                            nodeF = Areas(el).Points(2).n
                            nodeI = Areas(el).Points(3).n
                        End If
                        If i = Areas(el).Points(2).n Then
                            nodeB = Areas(el).Points(1).n
                            nodeF = Areas(el).Points(3).n
                            nodeI = Areas(el).Points(4).n
                        End If
                        If i = Areas(el).Points(3).n Then
                            nodeB = Areas(el).Points(2).n
                            nodeF = Areas(el).Points(4).n
                            nodeI = Areas(el).Points(1).n
                        End If
                        If i = Areas(el).Points(4).n Then
                            nodeB = Areas(el).Points(3).n
                            nodeF = Areas(el).Points(1).n
                            nodeI = Areas(el).Points(2).n
                        End If
                        Dim xC As Double = Pts(i).X
                        Dim yC As Double = Pts(i).Y
                        Dim xB As Double = Pts(nodeB).X
                        Dim yB As Double = Pts(nodeB).Y
                        Dim xF As Double = Pts(nodeF).X
                        Dim yF As Double = Pts(nodeF).Y
                        Dim xI As Double = Pts(nodeI).X
                        Dim yI As Double = Pts(nodeI).Y
                        ' Coordinates are read again on every visit, so any change Best makes to
                        ' Pts during a pass is seen by later corners in the same pass.
                        Dim startAngle As Double = d_angle(xC, yC, xF, yF, xB, yB)
                        Dim rotateAngle As Double
                        Dim length As Double
                        Dim newPointX As Double
                        Dim newPointY As Double
                        Dim Add As Double
                        Dim x0 As Double
                        Dim y0 As Double
                        Dim x As Double
                        Dim y As Double
                        If (startAngle < (ANGLE_MAX * PI / 180)) Then
                            rotateAngle = Atan2(yI - yC, xI - xC)
                            length = Hypot((yI - yC), (xI - xC))
                            ' Acute case: the shortfall is damped by 10; a 10 degree corner gives
                            ' a rotation of (20-10)/10 = 1 degree. Each candidate sits on a ray
                            ' from C turned by that amount, at 0.9, 1.0 and 1.1 times the original
                            ' neighbour distance.
                            If startAngle <= (ANGLE_MIN * PI / 180) Then
                                rotateAngle = (ANGLE_MIN * PI / 180) - startAngle
                                rotateAngle = rotateAngle / 10
                                ' When both neighbours are FREE, each is turned by half the
                                ' rotation, B and F in opposite senses about C; a 1 degree
                                ' rotation moves each by 0.5 degree.
                                If Pts(nodeB).Tag = "FREE" And Pts(nodeF).Tag = "FREE" Then
                                    Add = Atan2(yB - yC, xB - xC)
                                    length = Hypot((yB - yC), (xB - xC))
                                    x0 = xC + ((0.9 * length) * Cos(Add + (rotateAngle / 2)))
                                    y0 = yC + ((0.9 * length) * Sin(Add + (rotateAngle / 2)))
                                    newPointX = xC + ((1.0 * length) * Cos(Add + (rotateAngle / 2)))
                                    newPointY = yC + ((1.0 * length) * Sin(Add + (rotateAngle / 2)))
                                    x = xC + ((1.1 * length) * Cos(Add + (rotateAngle / 2)))
                                    y = yC + ((1.1 * length) * Sin(Add + (rotateAngle / 2)))
                                    If Not Best(nodeB, x0, y0, newPointX, newPointY, x, y, Pts, Nodes, Areas) Then
                                        If Not xGlobal.Silent Then PgmMsgBox(" (1) Unsuccessful return from Best() in laplas1().\n", 1, "")
                                        laplas1 = False
                                        Exit Function
                                    End If
                                    Add = Atan2(yF - yC, xF - xC)
                                    length = Hypot((yF - yC), (xF - xC))
                                    x0 = xC + ((0.9 * length) * Cos(Add - (rotateAngle / 2)))
                                    y0 = yC + ((0.9 * length) * Sin(Add - (rotateAngle / 2)))
                                    newPointX = xC + ((1.0 * length) * Cos(Add - (rotateAngle / 2)))
                                    newPointY = yC + ((1.0 * length) * Sin(Add - (rotateAngle / 2)))
                                    x = xC + ((1.1 * length) * Cos(Add - (rotateAngle / 2)))
                                    y = yC + ((1.1 * length) * Sin(Add - (rotateAngle / 2)))
                                    If Not Best(nodeF, x0, y0, newPointX, newPointY, x, y, Pts, Nodes, Areas) Then
                                        If Not xGlobal.Silent Then PgmMsgBox(" (2) Unsuccessful return from Best() in laplas1().\n", 1, "")
                                        laplas1 = False
                                        Exit Function
                                    End If

                                End If
                                ' When only one neighbour is FREE, it takes the full rotation by
                                ' itself; FIX neighbours are never passed to Best.
                                If (Pts(nodeB).Tag <> "FREE") And Pts(nodeF).Tag = "FREE" Then
                                    Add = Atan2(yF - yC, xF - xC)
                                    length = Hypot((yF - yC), (xF - xC))
                                    x0 = xC + ((0.9 * length) * Cos(Add - rotateAngle))
                                    y0 = yC + ((0.9 * length) * Sin(Add - rotateAngle))
                                    newPointX = xC + ((1.0 * length) * Cos(Add - rotateAngle))
                                    newPointY = yC + ((1.0 * length) * Sin(Add - rotateAngle))
                                    x = xC + ((1.1 * length) * Cos(Add - rotateAngle))
                                    y = yC + ((1.1 * length) * Sin(Add - rotateAngle))
                                    If Not Best(nodeF, x0, y0, newPointX, newPointY, x, y, Pts, Nodes, Areas) Then
                                        If Not xGlobal.Silent Then PgmMsgBox(" (3) Unsuccessful return from Best() in laplas1().\n", 1, "")
                                        laplas1 = False
                                        Exit Function
                                    End If
                                End If
                                If Pts(nodeB).Tag = "FREE" And Pts(nodeF).Tag <> "FREE" Then
                                    Add = Atan2(yB - yC, xB - xC)
                                    length = Hypot((yB - yC), (xB - xC))
                                    x0 = xC + ((0.9 * length) * Cos(Add + rotateAngle))
                                    y0 = yC + ((0.9 * length) * Sin(Add + rotateAngle))
                                    newPointX = xC + ((1.0 * length) * Cos(Add + rotateAngle))
                                    newPointY = yC + ((1.0 * length) * Sin(Add + rotateAngle))
                                    x = xC + ((1.1 * length) * Cos(Add + rotateAngle))
                                    y = yC + ((1.1 * length) * Sin(Add + rotateAngle))
                                    If Not Best(nodeB, x0, y0, newPointX, newPointY, x, y, Pts, Nodes, Areas) Then
                                        If Not xGlobal.Silent Then PgmMsgBox(" (4) Unsuccessful return from Best() in laplas1().\n", 1, "")
                                        laplas1 = False
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                        ' Obtuse case, with no damping: a 170 degree corner gives a 10 degree
                        ' rotation, or 5 degrees each if both neighbours are FREE. The rotation
                        ' senses are the reverse of those in the acute case.
                        If (startAngle >= (ANGLE_MAX * PI / 180)) Then
                            rotateAngle = startAngle - (ANGLE_MAX * PI / 180)
                            If Pts(nodeB).Tag = "FREE" And Pts(nodeF).Tag = "FREE" Then
                                Add = Atan2(yB - yC, xB - xC)
                                length = Hypot((yB - yC), (xB - xC))
                                x0 = xC + ((0.9 * length) * Cos(Add - (rotateAngle / 2)))
                                y0 = yC + ((0.9 * length) * Sin(Add - (rotateAngle / 2)))
                                newPointX = xC + ((1.0 * length) * Cos(Add - (rotateAngle / 2)))
                                newPointY = yC + ((1.0 * length) * Sin(Add - (rotateAngle / 2)))
                                x = xC + ((1.1 * length) * Cos(Add - (rotateAngle / 2)))
                                y = yC + ((1.1 * length) * Sin(Add - (rotateAngle / 2)))
                                If Not Best(nodeB, x0, y0, newPointX, newPointY, x, y, Pts, Nodes, Areas) Then
                                    If Not xGlobal.Silent Then PgmMsgBox(" (5) Unsuccessful return from Best() in laplas1().\n", 1, "")
                                    laplas1 = False
                                    Exit Function
                                End If
                                Add = Atan2(yF - yC, xF - xC)
                                length = Hypot((yF - yC), (xF - xC))
                                x0 = xC + ((0.9 * length) * Cos(Add + (rotateAngle / 2)))
                                y0 = yC + ((0.9 * length) * Sin(Add + (rotateAngle / 2)))
                                newPointX = xC + ((1.0 * length) * Cos(Add + (rotateAngle / 2)))
                                newPointY = yC + ((1.0 * length) * Sin(Add + (rotateAngle / 2)))
                                x = xC + ((1.1 * length) * Cos(Add + (rotateAngle / 2)))
                                y = yC + ((1.1 * length) * Sin(Add + (rotateAngle / 2)))
                                If Not Best(nodeF, x0, y0, newPointX, newPointY, x, y, Pts, Nodes, Areas) Then
                                    If Not xGlobal.Silent Then PgmMsgBox(" (6) Unsuccessful return from Best() in laplas1().\n", 1, "")
                                    laplas1 = False
                                    Exit Function
                                End If
                            End If
                            If (Pts(nodeB).Tag <> "FREE") And Pts(nodeF).Tag = "FREE" Then
                                Add = Atan2(yF - yC, xF - xC)
                                length = Hypot((yF - yC), (xF - xC))
                                x0 = xC + ((0.9 * length) * Cos(Add + rotateAngle))
                                y0 = yC + ((0.9 * length) * Sin(Add + rotateAngle))
                                newPointX = xC + ((1.0 * length) * Cos(Add + rotateAngle))
                                newPointY = yC + ((1.0 * length) * Sin(Add + rotateAngle))
                                x = xC + ((1.1 * length) * Cos(Add + rotateAngle))
                                y = yC + ((1.1 * length) * Sin(Add + rotateAngle))
                                If Not Best(nodeF, x0, y0, newPointX, newPointY, x, y, Pts, Nodes, Areas) Then
                                    If Not xGlobal.Silent Then PgmMsgBox(" (7) Unsuccessful return from Best() in laplas1().\n", 1, "")
                                    laplas1 = False
                                    Exit Function
                                End If
                            End If
                            If Pts(nodeB).Tag = "FREE" And Pts(nodeF).Tag <> "FREE" Then
                                Add = Atan2(yB - yC, xB - xC)
                                length = Hypot((yB - yC), (xB - xC))
                                x0 = xC + ((0.9 * length) * Cos(Add - rotateAngle))
                                y0 = yC + ((0.9 * length) * Sin(Add - rotateAngle))
                                newPointX = xC + ((1.0 * length) * Cos(Add - rotateAngle))
                                newPointY = yC + ((1.0 * length) * Sin(Add - rotateAngle))
                                x = xC + ((1.1 * length) * Cos(Add - rotateAngle))
                                y = yC + ((1.1 * length) * Sin(Add - rotateAngle))
                                If Not Best(nodeB, x0, y0, newPointX, newPointY, x, y, Pts, Nodes, Areas) Then
                                    If Not xGlobal.Silent Then PgmMsgBox(" (8) Unsuccessful return from Best() in laplas1().\n", 1, "")
                                    laplas1 = False
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                Next elm
            Next i

            ' Checks every area after the pass; the first corner outside the range ends the scan.
            Dim allAnglesInRange As Boolean = True
            For i As Integer = 1 To TotAreas
                Dim nodeB As Integer = Areas(i).Points(1).n
                Dim nodeF As Integer = Areas(i).Points(2).n
                Dim nodeI As Integer = Areas(i).Points(3).n
                Dim nodeR As Integer
                If Areas(i).TotalPoints = 4 Then
                    nodeR = Areas(i).Points(4).n
                Else
                    ' For a triangle the fourth corner R repeats the first corner, so the four
                    ' d_angle calls still run on valid point numbers.
                    nodeR = Areas(i).Points(1).n
                End If
                Dim xB As Double = Pts(nodeB).X
                Dim yB As Double = Pts(nodeB).Y
                Dim xF As Double = Pts(nodeF).X
                Dim yF As Double = Pts(nodeF).Y
                Dim xI As Double = Pts(nodeI).X
                Dim yI As Double = Pts(nodeI).Y
                Dim xR As Double = Pts(nodeR).X
                Dim yR As Double = Pts(nodeR).Y
                Dim angleAdd1 As Double = d_angle(xB, yB, xF, yF, xR, yR)
                Dim angleAdd2 As Double = d_angle(xF, yF, xI, yI, xB, yB)
                Dim angleAdd3 As Double = d_angle(xI, yI, xR, yR, xF, yF)
                Dim angleAdd4 As Double = d_angle(xR, yR, xB, yB, xI, yI)
                ' A tolerance of 0.001 degree keeps corners that land on the bounds from failing;
                ' e.g. 160.0005 degrees passes.
                If (((angleAdd1 > ((ANGLE_MAX + 0.001) * PI / 180)) Or (angleAdd1 < ((ANGLE_MIN - 0.001) * PI / 180))) Or ((angleAdd2 > ((ANGLE_MAX + 0.001) * PI / 180)) Or (angleAdd2 < ((ANGLE_MIN - 0.001) * PI / 180))) Or ((angleAdd3 > ((ANGLE_MAX + 0.001) * PI / 180)) Or (angleAdd3 < ((ANGLE_MIN - 0.001) * PI / 180))) Or ((angleAdd4 > ((ANGLE_MAX + 0.001) * PI / 180)) Or (angleAdd4 < ((ANGLE_MIN - 0.001) * PI / 180)))) Then
                    allAnglesInRange = False
                    Exit For
                End If
            Next i
            ' Skips the remaining passes once the whole mesh is within range.
            If allAnglesInRange Then Exit For
        Next iii


        ' Reaching this line means no abort happened, whatever the final angles are.
        laplas1 = True


    End Function
    ''' <summary>
    ''' Operates on Mesh and Pts1 in place and shrinks totalMesh to the number of surviving areas.
    ''' The point count is taken from the upper bound of Pts1, so point slot 0 is not counted. The
    ''' column, boundary, wall and area-point arrays are used only by MarkPointBoundaries.
    ''' </summary>
    Friend Function ImproveMeshQuality(ByRef totalMesh As Integer, ByRef Mesh() As udtSpArea, ByVal r As Integer, ByVal CPn As Integer, ByVal CPx() As Double,
                                    ByVal CPy() As Double,
                                    ByVal BLn As Integer,
                                    ByVal BPx1() As Double, ByVal BPx2() As Double,
                                    ByVal BPy1() As Double, ByVal BPy2() As Double,
                                    ByVal WLn As Integer,
                                    ByVal WPx1() As Double, ByVal WPx2() As Double,
                                    ByVal WPy1() As Double, ByVal WPy2() As Double,
                                    ByVal nAreasin As Integer,
                                    ByVal APPn() As Integer, ByVal APPx() As Double, ByVal APPy() As Double,
                                    ByRef Pts1() As udtSpPoint) As Boolean

        Dim mysite1 As udtSpArea
        For i As Integer = 1 To totalMesh
            Mesh(i).alive = True
            ' An area counts as degenerate when its absolute area is below LengthTol squared; e.g.
            ' with a tolerance of 0.01, anything under 0.0001 is marked dead.
            If (Abs(Mesh(i).CalculateAreaXY(False)) < (Dimensions.LengthTol ^ 2)) Then
                Mesh(i).alive = False
            End If
        Next i
        mysite1.CleanAreas(totalMesh, Mesh)


        ' Every point starts alive before tagging; points are numbered 1..TotPts1.
        Dim TotPts1 As Integer = UBound(Pts1)
        For i As Integer = 1 To TotPts1
            Pts1(i).alive = True
        Next i

        For i As Integer = 1 To totalMesh
            If Mesh(i).alive Then
                ' Points of alive COLUMN or WALL areas are pinned as FIX before the boundary
                ' marking runs.
                If Mesh(i).Tag = "COLUMN" OrElse Mesh(i).Tag = "WALL" Then
                    For j As Integer = 1 To Mesh(i).TotalPoints
                        Pts1(Mesh(i).Points(j).n).Tag = "FIX"
                    Next j
                End If
            End If
        Next i

        MarkPointBoundaries(Pts1, CPn, CPx, CPy, BLn, BPx1, BPx2, BPy1, BPy2, WLn, WPx1, WPx2, WPy1, WPy2, nAreasin, APPn, APPx, APPy)
        ' Any point left without a tag after boundary marking becomes FREE and so may be moved or
        ' merged later.
        For i As Integer = 1 To TotPts1
            If Pts1(i).Tag = "" Then Pts1(i).Tag = "FREE"
        Next i

        Dim pALines(0) As udtSpLine
        ' The display flag is cleared both before and after each display call, so the call begins
        ' and ends with the flag False.
        MeshingDisplayFormShowing = False
        DisplayLinesAreas(Mesh, pALines, Pts1, "Before refinement", True)
        MeshingDisplayFormShowing = False


        ' All of the actual improvement happens inside this call, on the tagged points and the
        ' cleaned areas.
        Call ImproveMeshQualityMain(totalMesh, Mesh, TotPts1, Pts1)

        Dim mC As Integer
        mC = 0
        ' Compacts alive areas to the front while keeping their order; mC never passes i, so no
        ' unread entry is overwritten. E.g. alive flags T,F,T copy Mesh(3) into slot 2 and set
        ' totalMesh to 2. Slots beyond the new count are left as they were.
        For i As Integer = 1 To totalMesh
            If Mesh(i).alive Then
                mC = mC + 1
                If mC <> i Then Mesh(mC) = Mesh(i).Clone
            End If
        Next i
        totalMesh = mC
        ' Copies each point's final tag from Pts1 into the area's own copy of that point, so the
        ' area records match the shared point table.
        For i As Integer = 1 To totalMesh
            For iic As Integer = 1 To Mesh(i).TotalPoints
                Mesh(i).Points(iic).Tag = Pts1(Mesh(i).Points(iic).n).Tag
            Next iic
        Next i

        MeshingDisplayFormShowing = False
        DisplayLinesAreas(Mesh, pALines, Pts1, "After refinement", True)
        MeshingDisplayFormShowing = False

        Return True
    End Function

    ''' <summary>
    ''' Does nothing and returns False unless the meshing display form is showing.
    ''' </summary>
    Friend Function DisplayMeshForMergedAreas(ByVal pts() As udtSpPoint, ByVal i1 As Integer, ByVal j1 As Integer, ByVal Mesh() As udtSpArea) As Boolean
        If MeshingDisplayFormShowing = False Then Return False
        Dim A As udtSpArea
        Dim Area2(2) As udtSpArea
        ' Builds a quad from pts in the order 1, 2, 4, 3 and displays it against area i1 of Mesh.
        A.TotalPoints = 4
        ReDim A.Points(4)
        A.Points(1) = pts(1).Clone
        A.Points(2) = pts(2).Clone
        A.Points(3) = pts(4).Clone
        A.Points(4) = pts(3).Clone

        Area2(1) = Mesh(i1).Clone
        Area2(2) = Mesh(j1).Clone
        Call DisplayAreasForTestingUsePointsNumber(i1, A, Mesh, True, True)
    End Function

    ''' <summary>
    ''' Displays bArea against area i1 of Mesh only while the meshing display form is showing.
    ''' </summary>
    Friend Function DisplayMeshForMergedAreas5OrModeNodes(ByVal i1 As Integer, ByVal Mesh() As udtSpArea, ByVal bArea As udtSpArea) As Boolean
        If MeshingDisplayFormShowing = False Then Return False
        Call DisplayAreasForTestingUsePointsNumber(i1, bArea, Mesh, True, True)
    End Function
    ''' <summary>
    ''' Splits a quad along a diagonal into two triangles that both contain the two diagonal points.
    ''' BreakPoint 1 or 3 cuts along 1-3, and 2 or 4 along 2-4. Any other value leaves both
    ''' triangles with unset points yet still returns True.
    ''' </summary>
    Friend Function BearkAreaIntoTwo(ByVal InArea As udtSpArea, ByVal BreakPoint As Integer, ByRef OutArea1 As udtSpArea, ByRef outArea2 As udtSpArea) As Boolean
        OutArea1.TotalPoints = 3
        ReDim OutArea1.Points(3)
        outArea2.TotalPoints = 3
        ReDim outArea2.Points(3)
        OutArea1.alive = True
        outArea2.alive = True

        ' E.g. BreakPoint 2 gives (2,3,4) and (4,1,2); the first output starts at the break
        ' corner.
        Select Case BreakPoint
            Case 1
                OutArea1.Points(1) = InArea.Points(1).Clone
                OutArea1.Points(2) = InArea.Points(2).Clone
                OutArea1.Points(3) = InArea.Points(3).Clone
                outArea2.Points(1) = InArea.Points(3).Clone
                outArea2.Points(2) = InArea.Points(4).Clone
                outArea2.Points(3) = InArea.Points(1).Clone
            Case 2
                OutArea1.Points(1) = InArea.Points(2).Clone
                OutArea1.Points(2) = InArea.Points(3).Clone
                OutArea1.Points(3) = InArea.Points(4).Clone
                outArea2.Points(1) = InArea.Points(4).Clone
                outArea2.Points(2) = InArea.Points(1).Clone
                outArea2.Points(3) = InArea.Points(2).Clone
            Case 3
                OutArea1.Points(1) = InArea.Points(3).Clone
                OutArea1.Points(2) = InArea.Points(4).Clone
                OutArea1.Points(3) = InArea.Points(1).Clone

                outArea2.Points(1) = InArea.Points(1).Clone
                outArea2.Points(2) = InArea.Points(2).Clone
                outArea2.Points(3) = InArea.Points(3).Clone
            Case 4
                OutArea1.Points(1) = InArea.Points(4).Clone
                OutArea1.Points(2) = InArea.Points(1).Clone
                OutArea1.Points(3) = InArea.Points(2).Clone

                outArea2.Points(1) = InArea.Points(2).Clone
                outArea2.Points(2) = InArea.Points(3).Clone
                outArea2.Points(3) = InArea.Points(4).Clone
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Replaces two points with a single point in every area up to totalMesh, dead areas included.
    ''' </summary>
    Friend Function MergeN1AndN2(ByVal PointN1 As udtSpPoint, ByVal PointN2 As udtSpPoint, ByRef totalMesh As Integer, ByRef Mesh() As udtSpArea) As Boolean
        Dim MergedPoint As udtSpPoint
        ' Both FREE: the result sits at the midpoint and keeps N1's number; e.g. (0,0) and (2,0)
        ' give (1,0). If only one is FREE, the other point's position and number win. If neither
        ' is FREE, it returns False before touching the mesh.
        If PointN1.Tag = "FREE" AndAlso PointN2.Tag = "FREE" Then
            MergedPoint.X = (PointN1.X + PointN2.X) / 2.0
            MergedPoint.Y = (PointN1.Y + PointN2.Y) / 2.0
            MergedPoint.n = PointN1.n
        ElseIf PointN1.Tag = "FREE" Then
            MergedPoint.X = PointN2.X
            MergedPoint.Y = PointN2.Y
            MergedPoint.n = PointN2.n
        ElseIf PointN2.Tag = "FREE" Then
            MergedPoint.X = PointN1.X
            MergedPoint.Y = PointN1.Y
            MergedPoint.n = PointN1.n
        Else
            Return False
        End If
        ' Matching is by point number only, so every area that used either point now holds a copy
        ' of the merged point.
        For i As Integer = 1 To totalMesh
            For iic As Integer = 1 To Mesh(i).TotalPoints
                If Mesh(i).Points(iic).n = PointN1.n Then
                    Mesh(i).Points(iic) = MergedPoint.Clone
                ElseIf Mesh(i).Points(iic).n = PointN2.n Then
                    Mesh(i).Points(iic) = MergedPoint.Clone
                End If
            Next iic
        Next i
        Return True
    End Function
    ''' <summary>
    ''' Returns, for each edge from corner i1 to the next corner (the last wraps to the first), the
    ''' index of the alive area sharing that edge, or 0. For a quad the edges are 1-2, 2-3, 3-4 and
    ''' 4-1. Index 0 of the result is not used.
    ''' </summary>
    Friend Function FindAdjacentAreas(ByVal I As Integer, ByVal totalMesh As Integer, ByVal Mesh() As udtSpArea) As Integer()
        Dim rArea(Mesh(I).TotalPoints) As Integer
        Dim mIJ As Integer
        Dim nPt1 As Integer
        Dim nPt2 As Integer
        For i1 As Integer = 1 To Mesh(I).TotalPoints
            nPt1 = Mesh(I).Points(i1).n
            mIJ = i1 + 1
            If mIJ > Mesh(I).TotalPoints Then mIJ = 1
            nPt2 = Mesh(I).Points(mIJ).n
            rArea(i1) = FindEdge(nPt1, nPt2, I, totalMesh, Mesh)
        Next i1
        Return rArea
    End Function
    ''' <summary>
    ''' Collects the indices of alive areas that use point nIndex. The list is returned only if
    ''' every one of them has Tag InTag and factor InFactor.
    ''' </summary>
    Friend Function FindAdjacentAreasJointBased(ByVal InTag As String, ByVal InFactor As Integer, ByVal nIndex As Integer, ByVal totalMesh As Integer, ByVal Mesh() As udtSpArea) As Integer()
        Dim rArea(100) As Integer
        Dim iCounter As Integer = 0
        For i As Integer = 1 To totalMesh
            If Mesh(i).alive Then
                For i1 As Integer = 1 To Mesh(i).TotalPoints
                    ' Each area is counted at most once, even if the point appears in it more than
                    ' once.
                    If nIndex = Mesh(i).Points(i1).n Then
                        iCounter += 1
                        If (UBound(rArea) > iCounter) Then
                            ReDim Preserve rArea(iCounter + 100)
                        End If
                        rArea(iCounter) = i
                        Exit For
                    End If
                Next i1
            End If
        Next i
        ' Trims the list so its upper bound equals the number of areas found; entries start at
        ' index 1.
        ReDim Preserve rArea(iCounter)
        Dim flag As Boolean = True
        For i As Integer = 1 To iCounter
            If (InTag <> Mesh(rArea(i)).Tag) OrElse (InFactor <> Mesh(rArea(i)).factor) Then
                flag = False
                Exit For
            End If
        Next i
        ' A single mismatch, or no matching area at all, yields an array holding only index 0,
        ' meaning an empty result.
        If flag = False Then ReDim rArea(0)

        Return rArea

    End Function
    Friend Function FindEdge(ByVal I As Integer, ByVal J As Integer, ByVal K As Integer, ByVal totalMesh As Integer, ByVal Mesh() As udtSpArea) As Integer
        Dim nPt1 As Integer
        Dim nPt2 As Integer
        For k1 As Integer = 1 To totalMesh
            If k1 <> K Then
                If Mesh(k1).alive Then
                    For i1 As Integer = 1 To Mesh(k1).TotalPoints
                        nPt1 = Mesh(k1).Points(i1).n
                        Dim mmm As Integer = i1 + 1
                        If mmm > Mesh(k1).TotalPoints Then mmm = 1
                        nPt2 = Mesh(k1).Points(mmm).n
                        ' The edge matches in either direction, because neighbouring areas usually
                        ' run along a shared edge in opposite order.
                        If ((I = nPt1) AndAlso (J = nPt2)) OrElse ((nPt1 = J) AndAlso (nPt2 = I)) Then
                            Return k1
                        End If
                    Next i1
                End If
            End If
        Next k1
        Return 0
    End Function
End Module
