' Splits mesh areas (polygons of udtSpArea points) into smaller triangles and quadrilaterals sized
' by the run's maximum mesh size. A shared table of unique points gives adjoining elements the
' same node numbers. DivideFurther3And4NodeAreas drives the work: it seeds the point table from
' the existing point numbers, densifies each live area's boundary, then either sweeps three- and
' four-sided areas into strips or falls back to DivideAreaForGoodInternalAngles or
' PerformTriangleMesh. Results are appended to the same array and replaced areas are marked dead.
' AddPointInPointArray hands out node numbers by coordinate match, FindKPartsOfLength picks strip
' counts, and DisplayAreasForTesting2 turns the result into node and element arrays for a display
' form.
Imports ZENLELIX.ZenvoTia

Partial Module modStrRalladorUtil

#Region "modStruct"

    Partial Structure udtSpArea
        Implements ZENLELIX.ZenvoTia.IFileIO

        ''' <summary>
        ''' Works in place on OutAreas(1..TotOutAreas): new elements are appended at the end with
        ''' alive set, and each area they replace has alive cleared. CleanAreas is run on the array
        ''' before returning. The subdivision size comes from RunMaxMeshSize, not from the MeshSize
        ''' argument. Every new or changed point is renumbered through AddPointInPointArray, so
        ''' equal coordinates get one node number across all areas. The function returns True on
        ''' every path.
        ''' </summary>
        Friend Function DivideFurther3And4NodeAreas(ByVal MeshSize As Double, ByRef TotOutAreas As Integer, ByRef OutAreas() As udtSpArea) As Boolean
            'Attempt to mesh the quad and triangles into quads (if possible)

            Dim LocalMeshSize As Double = RunMaxMeshSize
            ' Finds the largest point number in use, so the unique-point table can be indexed
            ' directly by n; the table grows later as AddPointInPointArray appends points past
            ' this bound.
            Dim TotalUniquePoints As Integer = 0
            For i = 1 To TotOutAreas
                For k = 1 To OutAreas(i).TotalPoints
                    If TotalUniquePoints < OutAreas(i).Points(k).n Then
                        TotalUniquePoints = OutAreas(i).Points(k).n
                    End If
                Next
            Next

            ' Each point is stored at its own number, so existing node numbers stay valid. Numbers
            ' no area uses stay as default entries with alive False, which AddPointInPointArray
            ' skips when matching. If two points share a number, the last one visited wins.
            Dim UniquePoints(TotalUniquePoints) As udtSpPoint
            For i = 1 To TotOutAreas
                For K = 1 To OutAreas(i).TotalPoints
                    UniquePoints(OutAreas(i).Points(K).n) = OutAreas(i).Points(K).Clone
                    UniquePoints(OutAreas(i).Points(K).n).alive = True
                Next
            Next

            ' The upper bound is read once when the For starts, so areas appended inside this loop
            ' are never visited again. Only areas present on entry are processed, and dead ones
            ' are skipped.
            For a = 1 To TotOutAreas
                If OutAreas(a).alive Then
                    Dim TotalPointsOriginal As Integer = OutAreas(a).TotalPoints
                    ' Boundary points are added at the local mesh size, then points closer than
                    ' three length tolerances are merged. The result is the densified outline used
                    ' for renumbering, for the triangle-to-quad check and for the fallback
                    ' subdivision.
                    Dim OneOutArea As udtSpArea = OutAreas(a).AddBoundaryPoints(LocalMeshSize)
                    OneOutArea = OneOutArea.CleanMe(3 * Dimensions.LengthTol)

                    For i = 1 To OneOutArea.TotalPoints
                        ' Looks up or appends each outline point by its coordinates, so points
                        ' shared with a neighbouring area get the same node number.
                        OneOutArea.Points(i).n = AddPointInPointArray(OneOutArea.Points(i).X, OneOutArea.Points(i).Y, TotalUniquePoints, UniquePoints)
                    Next
                    Dim TotalPointsNew As Integer = OneOutArea.TotalPoints
                    ' Only areas whose outline changed point count are subdivided; an area with
                    ' the same count after densifying is left untouched and stays alive.
                    If TotalPointsOriginal <> TotalPointsNew Then
                        Dim Quad_New As Boolean = False
                        ' A triangle that gained exactly one boundary point is already a
                        ' quadrilateral. Its densified outline is appended as a new area, and the
                        ' original is retired further down.
                        If TotalPointsOriginal = 3 And TotalPointsNew = 4 Then
                            TotOutAreas += 1
                            ' ReDim Preserve grows the array by one element per append, copying
                            ' the existing areas each time.
                            ReDim Preserve OutAreas(TotOutAreas)
                            OutAreas(TotOutAreas) = OneOutArea.Clone
                            OutAreas(TotOutAreas).alive = True
                            Quad_New = True
                        End If

                        ' The strip sweeps below read the original area OutAreas(a), not the
                        ' densified outline. Any Exit Select taken before Quad_New is set falls
                        ' through to the internal-angle subdivision.
                        If Not Quad_New Then
                            Select Case TotalPointsOriginal
                                Case 3
                                    Dim tri_len1, tri_len2, tri_len3 As Double
                                    ' Side lengths: tri_len1 is edge 1-2, tri_len2 is edge 2-3 and
                                    ' tri_len3 is edge 3-1.
                                    tri_len1 = Math.Sqrt(Math.Pow(OutAreas(a).Points(1).X - OutAreas(a).Points(1 + 1).X, 2) + Math.Pow(OutAreas(a).Points(1).Y - OutAreas(a).Points(1 + 1).Y, 2))
                                    tri_len2 = Math.Sqrt(Math.Pow(OutAreas(a).Points(2).X - OutAreas(a).Points(2 + 1).X, 2) + Math.Pow(OutAreas(a).Points(2).Y - OutAreas(a).Points(2 + 1).Y, 2))
                                    tri_len3 = Math.Sqrt(Math.Pow(OutAreas(a).Points(3).X - OutAreas(a).Points(1).X, 2) + Math.Pow(OutAreas(a).Points(3).Y - OutAreas(a).Points(1).Y, 2))

                                    ' Only the first short edge found is used. A count mismatch on
                                    ' it exits the Select, so the other edges are not tried. Here
                                    ' edge 1-2 is short, and the two edges meeting at point 3 must
                                    ' split into the same count for the strips to line up.
                                    If LocalMeshSize - tri_len1 > Dimensions.LengthTol Then
                                        '1 element length is less than the maxelementlength
                                        Dim f3, f4 As Integer
                                        Dim fx1, fx2, fy2 As Double
                                        ' With a mesh size of 10 and edges 2-3 and 3-1 both 25
                                        ' long, each splits into 3 parts, so the sweep makes two
                                        ' quads and a final triangle at point 3.
                                        f3 = FindKPartsOfLength(tri_len2, LocalMeshSize)
                                        f4 = FindKPartsOfLength(tri_len3, LocalMeshSize)
                                        If f3 <> f4 Then Exit Select
                                        Dim lastx1, lasty1, lastx2, lasty2 As Double
                                        Dim order As Double
                                        lastx1 = OutAreas(a).Points(1).X
                                        lasty1 = OutAreas(a).Points(1).Y
                                        lastx2 = OutAreas(a).Points(2).X
                                        lasty2 = OutAreas(a).Points(2).Y
                                        ' Step jj moves jj/f3 of the way from points 1 and 2
                                        ' toward point 3. The strip spans the previous pair of
                                        ' points and the new pair, and the new pair starts the
                                        ' next strip.
                                        For jj = 1 To f3
                                            fx1 = OutAreas(a).Points(1).X + (OutAreas(a).Points(3).X - OutAreas(a).Points(1).X) / f3 * jj
                                            ' In this branch, order holds the Y coordinate of the
                                            ' point on edge 1-3.
                                            order = OutAreas(a).Points(1).Y + (OutAreas(a).Points(3).Y - OutAreas(a).Points(1).Y) / f3 * jj
                                            fx2 = OutAreas(a).Points(2).X + (OutAreas(a).Points(3).X - OutAreas(a).Points(2).X) / f3 * jj
                                            fy2 = OutAreas(a).Points(2).Y + (OutAreas(a).Points(3).Y - OutAreas(a).Points(2).Y) / f3 * jj
                                            TotOutAreas += 1
                                            ReDim Preserve OutAreas(TotOutAreas)
                                            With OutAreas(TotOutAreas)
                                                .TotalPoints = 4
                                                ReDim .Points(4)
                                                .alive = True
                                                .Points(1).X = lastx1
                                                .Points(1).Y = lasty1
                                                .Points(2).X = lastx2
                                                .Points(2).Y = lasty2
                                                ' On the last step both new points would land on
                                                ' point 3, so the strip closes as a triangle on a
                                                ' copy of point 3 instead of a degenerate quad; f4
                                                ' equals f3 here.
                                                If jj = f4 Then
                                                    .TotalPoints = 3
                                                    ReDim Preserve .Points(3)
                                                    .Points(3) = OutAreas(a).Points(3).Clone
                                                Else
                                                    .Points(3).X = fx2
                                                    .Points(3).Y = fy2
                                                    .Points(4).X = fx1
                                                    .Points(4).Y = order
                                                End If

                                                ' Renumbers the new element's corners so strips
                                                ' share node numbers with each other and with
                                                ' neighbouring areas.
                                                For i_row = 1 To OutAreas(TotOutAreas).TotalPoints
                                                    OutAreas(TotOutAreas).Points(i_row).n = AddPointInPointArray(OutAreas(TotOutAreas).Points(i_row).X, OutAreas(TotOutAreas).Points(i_row).Y, TotalUniquePoints, UniquePoints)
                                                Next
                                            End With

                                            ' The far side of this strip becomes the near side of
                                            ' the next one.
                                            lastx1 = fx1
                                            lasty1 = order
                                            lastx2 = fx2
                                            lasty2 = fy2
                                        Next
                                        Quad_New = True
                                        Exit Select
                                    End If
                                    ' Edge 2-3 is short: strips run from edge 2-3 toward point 1,
                                    ' stepping along edges 2-1 and 3-1, which must give the same
                                    ' count.
                                    If LocalMeshSize - tri_len2 > Dimensions.LengthTol Then
                                        '2 elements length is less than the maxelementlength
                                        Dim f4, f2 As Integer
                                        Dim fx2, fy2, OutOrd As Double
                                        f4 = FindKPartsOfLength(tri_len3, LocalMeshSize)
                                        f2 = FindKPartsOfLength(tri_len1, LocalMeshSize)
                                        If f4 <> f2 Then Exit Select
                                        Dim lastx1, lasty1, lastx2, lasty2, order As Double
                                        lastx1 = OutAreas(a).Points(2).X
                                        lasty1 = OutAreas(a).Points(2).Y
                                        lastx2 = OutAreas(a).Points(3).X
                                        lasty2 = OutAreas(a).Points(3).Y
                                        For jj = 1 To f4
                                            fx2 = OutAreas(a).Points(2).X + (OutAreas(a).Points(1).X - OutAreas(a).Points(2).X) / f4 * jj
                                            fy2 = OutAreas(a).Points(2).Y + (OutAreas(a).Points(1).Y - OutAreas(a).Points(2).Y) / f4 * jj
                                            ' Here order and OutOrd are the X and Y of the point
                                            ' stepping from point 3 toward point 1.
                                            order = OutAreas(a).Points(3).X + (OutAreas(a).Points(1).X - OutAreas(a).Points(3).X) / f4 * jj
                                            OutOrd = OutAreas(a).Points(3).Y + (OutAreas(a).Points(1).Y - OutAreas(a).Points(3).Y) / f4 * jj
                                            TotOutAreas += 1
                                            ReDim Preserve OutAreas(TotOutAreas)
                                            With OutAreas(TotOutAreas)
                                                .TotalPoints = 4
                                                .alive = True
                                                ReDim .Points(4)
                                                .Points(1).X = lastx1
                                                .Points(1).Y = lasty1
                                                .Points(2).X = lastx2
                                                .Points(2).Y = lasty2
                                                ' The final step collapses both new points onto
                                                ' point 1, so the element closes as a triangle on a
                                                ' copy of it.
                                                If jj = f2 Then
                                                    .TotalPoints = 3
                                                    ReDim Preserve .Points(3)
                                                    .Points(3) = OutAreas(a).Points(1).Clone
                                                Else
                                                    .Points(3).X = order
                                                    .Points(3).Y = OutOrd
                                                    .Points(4).X = fx2
                                                    .Points(4).Y = fy2
                                                End If
                                                For i_row = 1 To OutAreas(TotOutAreas).TotalPoints
                                                    OutAreas(TotOutAreas).Points(i_row).n = AddPointInPointArray(OutAreas(TotOutAreas).Points(i_row).X, OutAreas(TotOutAreas).Points(i_row).Y, TotalUniquePoints, UniquePoints)
                                                Next
                                            End With
                                            lastx1 = fx2
                                            lasty1 = fy2
                                            lastx2 = order
                                            lasty2 = OutOrd
                                        Next
                                        Quad_New = True
                                        Exit Select
                                    End If
                                    ' Edge 3-1 is short: strips start from points 3 and 1 and step
                                    ' toward point 2 along edges 3-2 and 1-2, which must give the
                                    ' same count.
                                    If LocalMeshSize - tri_len3 > Dimensions.LengthTol Then
                                        '3 element lengths less than the maxelementlength
                                        Dim f1, f3 As Integer
                                        Dim fx3, fy3, OutOrd As Double
                                        f1 = FindKPartsOfLength(tri_len1, LocalMeshSize)
                                        f3 = FindKPartsOfLength(tri_len2, LocalMeshSize)
                                        If f1 <> f3 Then Exit Select
                                        Dim lastx1, lasty1, lastx2, lasty2, order As Double
                                        lastx1 = OutAreas(a).Points(3).X
                                        lasty1 = OutAreas(a).Points(3).Y
                                        lastx2 = OutAreas(a).Points(1).X
                                        lasty2 = OutAreas(a).Points(1).Y
                                        For jj = 1 To f1
                                            ' fx3 and fy3 step from point 3 toward point 2, while
                                            ' order and OutOrd are the X and Y stepping from point
                                            ' 1 toward point 2.
                                            fx3 = OutAreas(a).Points(3).X + (OutAreas(a).Points(2).X - OutAreas(a).Points(3).X) / f1 * jj
                                            fy3 = OutAreas(a).Points(3).Y + (OutAreas(a).Points(2).Y - OutAreas(a).Points(3).Y) / f1 * jj
                                            order = OutAreas(a).Points(1).X + (OutAreas(a).Points(2).X - OutAreas(a).Points(1).X) / f1 * jj
                                            OutOrd = OutAreas(a).Points(1).Y + (OutAreas(a).Points(2).Y - OutAreas(a).Points(1).Y) / f1 * jj
                                            TotOutAreas += 1
                                            ReDim Preserve OutAreas(TotOutAreas)
                                            With OutAreas(TotOutAreas)
                                                .TotalPoints = 4
                                                .alive = True
                                                ReDim .Points(4)
                                                .Points(1).X = lastx1
                                                .Points(1).Y = lasty1
                                                .Points(2).X = lastx2
                                                .Points(2).Y = lasty2
                                                ' The last strip ends at point 2, so it is closed as
                                                ' a triangle on a copy of that corner.
                                                If jj = f3 Then
                                                    .TotalPoints = 3
                                                    ReDim Preserve .Points(3)
                                                    .Points(3) = OutAreas(a).Points(2).Clone
                                                Else
                                                    .Points(3).X = order
                                                    .Points(3).Y = OutOrd
                                                    .Points(4).X = fx3
                                                    .Points(4).Y = fy3
                                                End If
                                                For i_row = 1 To OutAreas(TotOutAreas).TotalPoints
                                                    OutAreas(TotOutAreas).Points(i_row).n = AddPointInPointArray(OutAreas(TotOutAreas).Points(i_row).X, OutAreas(TotOutAreas).Points(i_row).Y, TotalUniquePoints, UniquePoints)
                                                Next
                                            End With
                                            lastx1 = fx3
                                            lasty1 = fy3
                                            lastx2 = order
                                            lasty2 = OutOrd
                                        Next
                                        Quad_New = True
                                        Exit Select
                                    End If
                                Case 4
                                    ' For four-node areas, f1 to f4 are the Double side lengths of
                                    ' edges 1-2, 2-3, 3-4 and 4-1, unlike the Integer counts of
                                    ' the same names in the triangle branches.
                                    Dim f1, f2, f3, f4 As Double
                                    f1 = Math.Sqrt(Math.Pow(OutAreas(a).Points(1).X - OutAreas(a).Points(2).X, 2) + Math.Pow(OutAreas(a).Points(1).Y - OutAreas(a).Points(2).Y, 2))
                                    f2 = Math.Sqrt(Math.Pow(OutAreas(a).Points(2).X - OutAreas(a).Points(3).X, 2) + Math.Pow(OutAreas(a).Points(2).Y - OutAreas(a).Points(3).Y, 2))
                                    f3 = Math.Sqrt(Math.Pow(OutAreas(a).Points(3).X - OutAreas(a).Points(4).X, 2) + Math.Pow(OutAreas(a).Points(3).Y - OutAreas(a).Points(4).Y, 2))
                                    f4 = Math.Sqrt(Math.Pow(OutAreas(a).Points(4).X - OutAreas(a).Points(1).X, 2) + Math.Pow(OutAreas(a).Points(4).Y - OutAreas(a).Points(1).Y, 2))

                                    ' When opposite sides 1-2 and 3-4 are both short, the area is
                                    ' cut into strips running from side 1-2 to side 3-4, and sides
                                    ' 2-3 and 4-1 must split into equal counts. Otherwise the pair
                                    ' 2-3 and 4-1 is tried. If neither pair is short, Quad_New
                                    ' stays False.
                                    If LocalMeshSize - f1 > Dimensions.LengthTol AndAlso LocalMeshSize - f3 > Dimensions.LengthTol Then
                                        '1st and 3rd are less than the maxelementlength
                                        Dim f2f3, f4f1 As Integer
                                        Dim fx1, fy1, fx2, fy2 As Double
                                        f2f3 = FindKPartsOfLength(f2, LocalMeshSize)
                                        f4f1 = FindKPartsOfLength(f4, LocalMeshSize)
                                        If f2f3 <> f4f1 Then Exit Select
                                        Dim lastx1, lasty1, lastx2, lasty2 As Double
                                        lastx1 = OutAreas(a).Points(1).X
                                        lasty1 = OutAreas(a).Points(1).Y
                                        lastx2 = OutAreas(a).Points(2).X
                                        lasty2 = OutAreas(a).Points(2).Y
                                        ' Step jj places points jj/f2f3 of the way from point 1 to
                                        ' point 4 and from point 2 to point 3. For example, sides
                                        ' of length 18 with mesh size 10 give Int(1.798)+1 = 2
                                        ' strips, each 9 long.
                                        For jj = 1 To f2f3
                                            fx1 = OutAreas(a).Points(1).X + (OutAreas(a).Points(4).X - OutAreas(a).Points(1).X) / f2f3 * jj
                                            fy1 = OutAreas(a).Points(1).Y + (OutAreas(a).Points(4).Y - OutAreas(a).Points(1).Y) / f2f3 * jj
                                            fx2 = OutAreas(a).Points(2).X + (OutAreas(a).Points(3).X - OutAreas(a).Points(2).X) / f2f3 * jj
                                            fy2 = OutAreas(a).Points(2).Y + (OutAreas(a).Points(3).Y - OutAreas(a).Points(2).Y) / f2f3 * jj
                                            TotOutAreas += 1
                                            ReDim Preserve OutAreas(TotOutAreas)
                                            With OutAreas(TotOutAreas)
                                                .TotalPoints = 4
                                                .alive = True
                                                ReDim .Points(4)
                                                .Points(1).X = lastx1
                                                .Points(1).Y = lasty1
                                                .Points(2).X = lastx2
                                                .Points(2).Y = lasty2
                                                ' The last strip takes copies of the original
                                                ' corners 3 and 4, so the closing edge reuses the
                                                ' original corners rather than recomputed
                                                ' coordinates.
                                                If jj = f4f1 Then
                                                    .Points(3) = OutAreas(a).Points(3).Clone
                                                    .Points(4) = OutAreas(a).Points(4).Clone
                                                Else
                                                    .Points(3).X = fx2
                                                    .Points(3).Y = fy2
                                                    .Points(4).X = fx1
                                                    .Points(4).Y = fy1
                                                End If
                                                For i_row = 1 To OutAreas(TotOutAreas).TotalPoints
                                                    OutAreas(TotOutAreas).Points(i_row).n = AddPointInPointArray(OutAreas(TotOutAreas).Points(i_row).X, OutAreas(TotOutAreas).Points(i_row).Y, TotalUniquePoints, UniquePoints)
                                                Next
                                            End With
                                            lastx1 = fx1
                                            lasty1 = fy1
                                            lastx2 = fx2
                                            lasty2 = fy2
                                        Next
                                        Quad_New = True
                                    ElseIf LocalMeshSize - f2 > Dimensions.LengthTol AndAlso LocalMeshSize - f4 > Dimensions.LengthTol Then
                                        '2nd and 4th are less than the maxelementlength
                                        Dim f1f4, f3f2 As Integer
                                        Dim fx2, fy2, fx3, fy3 As Double
                                        ' Sides 2-3 and 4-1 are short, so strips run from side 2-3
                                        ' toward side 4-1, stepping along sides 2-1 and 3-4, which
                                        ' must give the same count.
                                        f1f4 = FindKPartsOfLength(f1, LocalMeshSize)
                                        f3f2 = FindKPartsOfLength(f3, LocalMeshSize)
                                        If f1f4 <> f3f2 Then Exit Select
                                        Dim lastx1, lasty1, lastx2, lasty2 As Double
                                        lastx1 = OutAreas(a).Points(2).X
                                        lasty1 = OutAreas(a).Points(2).Y
                                        lastx2 = OutAreas(a).Points(3).X
                                        lasty2 = OutAreas(a).Points(3).Y
                                        For jj = 1 To f1f4
                                            fx2 = OutAreas(a).Points(2).X + (OutAreas(a).Points(1).X - OutAreas(a).Points(2).X) / f1f4 * jj
                                            fy2 = OutAreas(a).Points(2).Y + (OutAreas(a).Points(1).Y - OutAreas(a).Points(2).Y) / f1f4 * jj
                                            fx3 = OutAreas(a).Points(3).X + (OutAreas(a).Points(4).X - OutAreas(a).Points(3).X) / f1f4 * jj
                                            fy3 = OutAreas(a).Points(3).Y + (OutAreas(a).Points(4).Y - OutAreas(a).Points(3).Y) / f1f4 * jj
                                            TotOutAreas += 1
                                            ReDim Preserve OutAreas(TotOutAreas)
                                            With OutAreas(TotOutAreas)
                                                .TotalPoints = 4
                                                .alive = True
                                                ReDim .Points(4)
                                                .Points(1).X = lastx1
                                                .Points(1).Y = lasty1
                                                .Points(2).X = lastx2
                                                .Points(2).Y = lasty2
                                                ' The last strip closes on copies of the original
                                                ' corners 4 and 1.
                                                If jj = f3f2 Then
                                                    .Points(3) = OutAreas(a).Points(4).Clone
                                                    .Points(4) = OutAreas(a).Points(1).Clone
                                                Else
                                                    .Points(3).X = fx3
                                                    .Points(3).Y = fy3
                                                    .Points(4).X = fx2
                                                    .Points(4).Y = fy2
                                                End If
                                                For i_row = 1 To OutAreas(TotOutAreas).TotalPoints
                                                    OutAreas(TotOutAreas).Points(i_row).n = AddPointInPointArray(OutAreas(TotOutAreas).Points(i_row).X, OutAreas(TotOutAreas).Points(i_row).Y, TotalUniquePoints, UniquePoints)
                                                Next
                                            End With
                                            lastx1 = fx2
                                            lasty1 = fy2
                                            lastx2 = fx3
                                            lasty2 = fy3
                                        Next
                                        Quad_New = True
                                    End If
                            End Select
                        End If

                        ' An area already turned into new elements above is retired; its
                        ' replacements were appended and renumbered when they were built.
                        If Quad_New Then
                            ' done above with dividing of rectangular grid
                            OutAreas(a).alive = False
                        Else
                            ' Fallback: the densified outline is split at poor internal angles.
                            ' The split is accepted only when every piece has at most four points,
                            ' and a single larger piece rejects the whole split.
                            Dim TempAreas() As udtSpArea = OneOutArea.DivideAreaForGoodInternalAngles(LocalMeshSize)
                            Dim ubarea_new As Integer = UBound(TempAreas)
                            Dim FiniteElementsMet As Boolean
                            FiniteElementsMet = True
                            For bi = 1 To ubarea_new
                                If TempAreas(bi).TotalPoints > 4 Then
                                    FiniteElementsMet = False
                                    Exit For
                                End If
                            Next
                            If FiniteElementsMet = True Then
                                OutAreas(a).alive = False
                                ' The array is grown once for all pieces before appending, and
                                ' each piece's corners get node numbers from the shared table.
                                ReDim Preserve OutAreas(TotOutAreas + ubarea_new)
                                For bi = 1 To ubarea_new
                                    TotOutAreas += 1
                                    OutAreas(TotOutAreas) = TempAreas(bi).Clone
                                    OutAreas(TotOutAreas).alive = True
                                    For i_row = 1 To OutAreas(TotOutAreas).TotalPoints
                                        OutAreas(TotOutAreas).Points(i_row).n = AddPointInPointArray(OutAreas(TotOutAreas).Points(i_row).X, OutAreas(TotOutAreas).Points(i_row).Y, TotalUniquePoints, UniquePoints)
                                    Next
                                Next
                            ElseIf OneOutArea.TotalPoints > 4 Then
                                ' When some piece still has more than four points and the outline
                                ' itself has more than four, the outline goes to
                                ' PerformTriangleMesh instead. If neither holds, the original area
                                ' stays alive and unchanged.
                                TempAreas = PerformTriangleMesh(OneOutArea, 0, False)
                                OutAreas(a).alive = False
                                ubarea_new = UBound(TempAreas)
                                ReDim Preserve OutAreas(TotOutAreas + ubarea_new)
                                For bi = 1 To ubarea_new
                                    TotOutAreas += 1
                                    OutAreas(TotOutAreas) = TempAreas(bi).Clone
                                    OutAreas(TotOutAreas).alive = True
                                    For i_row = 1 To OutAreas(TotOutAreas).TotalPoints
                                        OutAreas(TotOutAreas).Points(i_row).n = AddPointInPointArray(OutAreas(TotOutAreas).Points(i_row).X, OutAreas(TotOutAreas).Points(i_row).Y, TotalUniquePoints, UniquePoints)
                                    Next
                                Next
                            End If
                        End If

                        MeshingDisplayFormShowing = False
                        If MeshingDisplayFormShowing Then
                            Dim Num_PX(TotalUniquePoints), Num_PY(TotalUniquePoints) As Double
                            Dim Num_PN(TotalUniquePoints) As Integer
                            Dim TempArea(1) As udtSpArea
                            TempArea(1) = OutAreas(a).Clone
                            For i = 1 To TotalUniquePoints
                                Num_PX(i) = UniquePoints(i).X
                                Num_PY(i) = UniquePoints(i).Y
                                Num_PN(i) = UniquePoints(i).n
                            Next

                            For i = 1 To TotOutAreas
                                For j = 1 To OutAreas(i).TotalPoints
                                    OutAreas(i).Points(j).Stress = OutAreas(i).Points(j).n
                                Next
                            Next
                            DisplayAreasForTesting2("Triangle Meshing", TempArea, OutAreas, TotalUniquePoints, Num_PX, Num_PY, Num_PN)
                            MeshingDisplayFormShowing = False
                        End If
                    End If

                End If
            Next
            ' CleanAreas is given the count and the array after every area has been processed. The
            ' block below reads OutAreas(1), so it runs only while the count is positive.
            CleanAreas(TotOutAreas, OutAreas)
            If TotOutAreas > 0 Then
                Dim Num_PX(TotalUniquePoints), Num_PY(TotalUniquePoints) As Double
                Dim Num_PN(TotalUniquePoints) As Integer
                Dim TempArea(1) As udtSpArea
                TempArea(1) = OutAreas(1).Clone
                For i = 1 To TotalUniquePoints
                    Num_PX(i) = UniquePoints(i).X
                    Num_PY(i) = UniquePoints(i).Y
                    Num_PN(i) = UniquePoints(i).n
                Next

                ' Copies each point's node number into its Stress field, which
                ' DisplayAreasForTesting2 reads as element node numbers; this overwrites Stress on
                ' every returned point.
                For i = 1 To TotOutAreas
                    For j = 1 To OutAreas(i).TotalPoints
                        OutAreas(i).Points(j).Stress = OutAreas(i).Points(j).n
                    Next
                Next
                MeshingDisplayFormShowing = False
                DisplayAreasForTesting2("Triangle Meshing", TempArea, OutAreas, TotalUniquePoints, Num_PX, Num_PY, Num_PN)
                MeshingDisplayFormShowing = False
            End If

            Return True

        End Function
        ''' <summary>
        ''' Returns the node number for a coordinate. It reuses an alive entry whose X and Y each
        ''' lie within Dimensions.LengthTol (a square test, not a distance), or else appends a new
        ''' entry. TotalPoints and Points are both updated in place when a point is added.
        ''' </summary>
        Friend Function AddPointInPointArray(ByVal X As Double, ByVal Y As Double, ByRef TotalPoints As Integer, ByRef Points() As udtSpPoint) As Integer
            ' Linear search over entries 1 to TotalPoints, so cost grows with the number of
            ' points, and entries past TotalPoints are never matched.
            For i = 1 To TotalPoints
                If Points(i).alive AndAlso _
                    Math.Abs(Points(i).X - X) < Dimensions.LengthTol AndAlso _
                    Math.Abs(Points(i).Y - Y) < Dimensions.LengthTol Then
                    'this value is already present in the array no further action is required
                    Return i
                End If
            Next i
            ' Capacity grows in blocks of 100. With TotalPoints 7 and an upper bound of 7, the
            ' next new point makes TotalPoints 8 and resizes the array to 107, so the following 99
            ' additions need no resize.
            Dim temp As Integer = UBound(Points)

            TotalPoints += 1
            If TotalPoints > temp Then ReDim Preserve Points(temp + 100)
            ' Only X, Y and alive are set; the entry's n and other fields keep their defaults, and
            ' the caller stores the returned index as the node number.
            Points(TotalPoints).X = X
            Points(TotalPoints).Y = Y
            Points(TotalPoints).alive = True
            Return TotalPoints
        End Function

        ''' <summary>
        ''' Results are never below 1. The sweeps above compare these counts for opposite edges to
        ''' decide whether a strip mesh fits.
        ''' </summary>
        Private Function FindKPartsOfLength(ByVal entity_length As Double, ByVal step_size As Double) As Integer

            'Returns the minimum number (interger) of equal parts into which a given
            'entity length can be divided such that the each part length < given step
            'size.

            Dim temp_multiple As Integer
            Dim min_parts As Integer
            Dim no_parts As Integer

            min_parts = 1

            If (entity_length / step_size) <= min_parts Then
                temp_multiple = min_parts

            Else

                ' The 0.999 factor keeps exact multiples from gaining an extra part. Length 20
                ' with step 10 gives Int(1.998)+1 = 2 parts of 10, and length 25 gives
                ' Int(2.4975)+1 = 3 parts of about 8.33.
                temp_multiple = Int(0.999 * entity_length / step_size)
                temp_multiple = temp_multiple + 1

            End If

            If temp_multiple < min_parts Then
                temp_multiple = min_parts
            End If

            no_parts = temp_multiple

            Return no_parts

        End Function
        ''' <summary>
        ''' Acts only while MeshingDisplayFormShowing is True. Each Quad area becomes a boundary
        ''' loop numbered by its points' n, and each Tri area becomes an element numbered by its
        ''' points' Stress, so callers fill Stress with node numbers first. Everything is then
        ''' handed to DisplayInformationByForm.
        ''' </summary>
        Friend Sub DisplayAreasForTesting2(
            ByVal Caption As String,
            ByVal Quad() As udtSpArea,
            ByVal Tri() As udtSpArea,
            ByVal NumberPoints As Integer,
            ByVal PX() As Double,
            ByVal PY() As Double,
            ByVal PN() As Integer,
            Optional ByVal ShowQuadNumber As Boolean = False)

            ' to display tri line near to innermost corners of quad
            If MeshingDisplayFormShowing Then
                Dim NumElems, NumPts, BoundLoops As Integer
                Dim N_array() As Type_Node
                Dim Tri_array() As Type_Element
                Dim BoundLoop() As Type_BoundLoop
                Dim NumQuad, NumTri As Integer
                NumQuad = UBound(Quad)
                NumTri = UBound(Tri)
                NumPts = NumberPoints
                BoundLoops = NumQuad

                NumElems = NumTri
                ReDim N_array(NumberPoints)
                For i = 1 To NumberPoints
                    N_array(i).x = PX(i)
                    N_array(i).y = PY(i)
                    ' Each node's label is its PN value with a leading space, stored as a
                    ' character array.
                    Dim A As String = " " & PN(i)
                    N_array(i).name = A.ToCharArray
                Next i
                ReDim BoundLoop(BoundLoops)
                BoundLoops = 0
                For i = 1 To NumQuad
                    BoundLoops = BoundLoops + 1
                    ' Each loop's length is its area's point count, and its nodes are the points'
                    ' n values in order.
                    BoundLoop(BoundLoops).i_loop_nodes = Quad(i).TotalPoints
                    ReDim BoundLoop(BoundLoops).loop_nodes(Quad(i).TotalPoints)
                    For j = 1 To Quad(i).TotalPoints
                        BoundLoop(BoundLoops).loop_nodes(j) = Quad(i).Points(j).n
                    Next j
                Next i
                ReDim Tri_array(NumElems)
                NumElems = 0
                For i = 1 To NumTri
                    NumElems = NumElems + 1
                    ' Three-point areas are stored as four-node elements by repeating node 1 as
                    ' node4.
                    If Tri(i).TotalPoints = 3 Then
                        Tri_array(NumElems).node1 = Tri(i).Points(1).Stress
                        Tri_array(NumElems).node2 = Tri(i).Points(2).Stress
                        Tri_array(NumElems).node3 = Tri(i).Points(3).Stress
                        Tri_array(NumElems).node4 = Tri(i).Points(1).Stress
                    Else
                        Tri_array(NumElems).node1 = Tri(i).Points(1).Stress
                        Tri_array(NumElems).node2 = Tri(i).Points(2).Stress
                        Tri_array(NumElems).node3 = Tri(i).Points(3).Stress
                        Tri_array(NumElems).node4 = Tri(i).Points(4).Stress
                    End If
                Next i
                ' ShowQuadNumber only changes the Boolean flags passed to the form: the second and
                ' fourth flags trade values between the two calls.
                If ShowQuadNumber = False Then
                    DisplayInformationByForm(NumPts, NumElems, BoundLoops, N_array, Tri_array, Caption, BoundLoop, True, False, False, True, False)
                Else
                    DisplayInformationByForm(NumPts, NumElems, BoundLoops, N_array, Tri_array, Caption, BoundLoop, True, True, False, False, False)
                End If
            End If

        End Sub

    End Structure

#End Region

End Module
