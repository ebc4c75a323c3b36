' Cuts a closed polygon into meshed pieces by using its mirror symmetry. Tessellation moves the
' polygon into a local frame: it shifts by the LTx and LTy values from GetBasicProperties, turns
' by Ang, rounds, and snaps the coordinates onto the xx and yy lists. It then tests symmetry about
' the local axes and clips the polygon to a half or a quarter with FindHalfSymmetricalAreaAboutY,
' FindHalfSymmetricalAreaAboutX or FindOneFourthSymmetricalAreaAboutXY, each of which densifies
' its boundary through FillPointsBetweenN1AndN2. The reduced piece is meshed with PerformMeshing,
' completed by CreateMirror and MirrorPoint, repaired where its first two corners coincide, and
' turned and shifted back into the caller's frame. Tessellation_Old uses the same frame steps but
' demands symmetry about both axes and splits with TessellationInX and TessellationInY instead.
Imports CybeVo.modMesh.Dimensions

Partial Module modStrRalladorUtil
    Partial Friend Structure udtSpArea
        Implements ZENLELIX.ZenvoTia.IFileIO
        ''' <summary>
        ''' Returns the pieces in an array whose loops start at index 1, and sets sucess to True
        ''' only on the full path. When the polygon is not symmetric about both local axes, it
        ''' returns a one-slot array with no pieces. Ang is in radians, as Math.Cos and Math.Sin
        ''' expect.
        ''' </summary>
        Friend Function Tessellation_Old(ByVal Ang As Double, ByRef sucess As Boolean) As udtSpArea()
            sucess = False
            Dim Areas(0) As udtSpArea
            Dim inAreas(1) As udtSpArea
            ReDim inAreas(1).Points(TotalPoints)
            ' Resets factor and Weight of this instance to 1 before anything else; because this is
            ' a structure method, these writes change the value the function is called on.
            factor = 1
            Weight = 1

            Dim Dummy As Double, cx As Double, cy As Double, UTy As Double, UTx As Double, cz As Double, LTy As Double, LTx As Double
            ' Only LTx and LTy from this call are used below: they become the origin of the local
            ' frame here and are added back at the end.
            GetBasicProperties(True, Dummy, cx, cy, UTy, UTx, cz, LTx, LTy)
            ' Each point is shifted so that (LTx, LTy) becomes the origin and is then turned
            ' counterclockwise by Ang. For example, with Ang = π/2 the shifted point (1, 0)
            ' becomes (0, 1). The result goes into the new array inAreas(1).Points, leaving
            ' Me.Points as they were.
            For i As Integer = 1 To Me.TotalPoints
                'translate and rotate
                Dim x2 As Double = Points(i).X - LTx
                Dim y2 As Double = Points(i).Y - LTy
                Dim x As Double, y As Double
                If Ang <> 0 Then
                    x = x2 * Math.Cos(-Ang) + y2 * Math.Sin(-Ang)
                    y = -x2 * Math.Sin(-Ang) + y2 * Math.Cos(-Ang)
                Else
                    x = x2
                    y = y2
                End If
                inAreas(1).Points(i).X = x
                inAreas(1).Points(i).Y = y
            Next i
            ' Rounding to 12 decimals turns trigonometric residues such as 1E-17 into exact zeros,
            ' so points meant to lie on an axis pass the sign and equality tests used later.
            For i As Integer = 1 To Me.TotalPoints
                inAreas(1).Points(i).X = Math.Round(inAreas(1).Points(i).X, 12)
                inAreas(1).Points(i).Y = Math.Round(inAreas(1).Points(i).Y, 12)
            Next i
            ' yy and xx are the coordinate lists that points are snapped to below and that
            ' TessellationInY and TessellationInX later split along; both are read from index 1.
            Dim yy() As Double = GetHeightCoordinates(inAreas, 0)
            Dim xx() As Double = GetHeightCoordinatesX(inAreas, 0)
            Dim uBY As Integer = UBound(xx)
            Dim uBX As Integer = UBound(yy)
            ' Each X is replaced by the first xx entry within LengthTol, and each Y by the first
            ' yy entry within LengthTol. Coordinates closer than the tolerance therefore become
            ' identical before the symmetry tests, and unmatched coordinates keep their rounded
            ' value.
            For i As Integer = 1 To Me.TotalPoints
                For j As Integer = 1 To uBY
                    If Math.Abs(inAreas(1).Points(i).X - xx(j)) < LengthTol Then
                        inAreas(1).Points(i).X = xx(j)
                        Exit For
                    End If
                Next j
                For j As Integer = 1 To uBX
                    If Math.Abs(inAreas(1).Points(i).Y - yy(j)) < LengthTol Then
                        inAreas(1).Points(i).Y = yy(j)
                        Exit For
                    End If
                Next j

            Next i
            Dim yDirMirror As Boolean = False

            ' Both symmetries are required here; a polygon symmetric about only one axis, or about
            ' neither, makes the function return with sucess False.
            If CheckSymmetryAboutYAxis(Me.TotalPoints, inAreas(1).Points) AndAlso
                    CheckSymmetryAboutXAxis(Me.TotalPoints, inAreas(1).Points) Then
                yDirMirror = True
            End If
            If Not yDirMirror Then
                sucess = False
                Return Areas
            End If
            ' Splits along the X list first, then cuts every resulting piece along the Y list.
            Areas = TessellationInX(inAreas, xx)
            Areas = TessellationInY(Areas, yy)
            Dim u As Integer = UBound(Areas)
            For i As Integer = 1 To u
                Dim uP As Integer = UBound(Areas(i).Points)
                For j As Integer = 1 To uP
                    Dim x1 As Double, x2 As Double, y1 As Double, y2 As Double
                    ' When the first two corners of a piece with at least four corners lie within
                    ' LengthTol, points 3 and 4 move down one slot and point 1 is copied into slot
                    ' 4; for example A, A, B, C becomes A, B, C, A. Corners after the fourth are
                    ' untouched. Because the test sits inside the j loop, it repeats once per
                    ' corner, so a run of coincident leading corners is removed pass by pass.
                    If uP >= 4 Then
                        With Areas(i)
                            x1 = .Points(1).X
                            x2 = .Points(2).X
                            y1 = .Points(1).Y
                            y2 = .Points(2).Y
                            If Math.Sqrt(((x1 - x2) ^ 2 + (y1 - y2) ^ 2)) < LengthTol Then
                                .Points(2) = .Points(3).Clone()
                                .Points(3) = .Points(4).Clone()
                                .Points(4) = .Points(1).Clone()
                            End If
                        End With
                    End If
                Next j
            Next i
            ' Inverse of the first transform: each point is turned clockwise by Ang and then
            ' shifted back by LTx and LTy. With Ang = π/2, the local point (0, 1) returns to (1,
            ' 0) before the shift.
            For i As Integer = 1 To u
                For j As Integer = 1 To UBound(Areas(i).Points)
                    Dim cx1 As Double = Areas(i).Points(j).X
                    Dim cy1 As Double = Areas(i).Points(j).Y
                    Dim x As Double, y As Double
                    If Ang <> 0 Then
                        x = cx1 * Math.Cos(Ang) + cy1 * Math.Sin(Ang)
                        y = -cx1 * Math.Sin(Ang) + cy1 * Math.Cos(Ang)
                    Else
                        x = cx1
                        y = cy1
                    End If
                    x = x + LTx
                    y = y + LTy
                    Areas(i).Points(j).X = x
                    Areas(i).Points(j).Y = y
                Next j
            Next i
            sucess = True
            Return Areas
        End Function
        ''' <summary>
        ''' Unlike Tessellation_Old, this accepts symmetry about one axis as well as about both. It
        ''' meshes only the half or quarter and rebuilds the rest by mirroring, and it returns
        ''' sucess False with an empty result when no symmetry is found.
        ''' </summary>
        Friend Function Tessellation(ByVal Ang As Double, ByRef sucess As Boolean, ByVal DonotProcessLessThan8Nodes As Boolean,
                                     Optional ByVal MeshSize As Double = Nothing) As udtSpArea()
            ' Nothing converts to 0 for a Double, so an omitted MeshSize and an explicit 0 both
            ' fall back to RunMaxMeshSize. FillPointsBetweenN1AndN2 divides by this value.
            If MeshSize = Nothing Then
                MeshSize = RunMaxMeshSize
            End If
            sucess = False
            Dim Areas(0) As udtSpArea
            Dim inAreas(1) As udtSpArea
            ' TotalPoints is copied so that the symmetry checks and the clip functions, which read
            ' inArea.TotalPoints, see the full point count.
            inAreas(1).TotalPoints = Me.TotalPoints
            ReDim inAreas(1).Points(TotalPoints)
            factor = 1
            Weight = 1
            Dim Dummy As Double, cx As Double, cy As Double, UTy As Double, UTx As Double, cz As Double, LTy As Double, LTx As Double
            GetBasicProperties(True, Dummy, cx, cy, UTy, UTx, cz, LTx, LTy)
            ' Same local frame as Tessellation_Old: shift by LTx and LTy, then a counterclockwise
            ' turn by Ang, followed by the same rounding and snapping.
            For i As Integer = 1 To Me.TotalPoints
                'translate and rotate
                Dim x2 As Double = Points(i).X - LTx
                Dim y2 As Double = Points(i).Y - LTy
                Dim x As Double, y As Double
                If Ang <> 0 Then
                    x = x2 * Math.Cos(-Ang) + y2 * Math.Sin(-Ang)
                    y = -x2 * Math.Sin(-Ang) + y2 * Math.Cos(-Ang)
                Else
                    x = x2
                    y = y2
                End If
                inAreas(1).Points(i).X = x
                inAreas(1).Points(i).Y = y
            Next i
            For i As Integer = 1 To Me.TotalPoints
                inAreas(1).Points(i).X = Math.Round(inAreas(1).Points(i).X, 12)
                inAreas(1).Points(i).Y = Math.Round(inAreas(1).Points(i).Y, 12)
            Next i
            Dim yy() As Double = GetHeightCoordinates(inAreas, 0)
            Dim xx() As Double = GetHeightCoordinatesX(inAreas, 0)
            Dim uBY As Integer = UBound(xx)
            Dim uBX As Integer = UBound(yy)
            For i As Integer = 1 To Me.TotalPoints
                For j As Integer = 1 To uBY
                    If Math.Abs(inAreas(1).Points(i).X - xx(j)) < LengthTol Then
                        inAreas(1).Points(i).X = xx(j)
                        Exit For
                    End If
                Next j
                For j As Integer = 1 To uBX
                    If Math.Abs(inAreas(1).Points(i).Y - yy(j)) < LengthTol Then
                        inAreas(1).Points(i).Y = yy(j)
                        Exit For
                    End If
                Next j
            Next i


            Dim MirrorPerformed As Boolean = False
            Dim MirrorX As Boolean
            Dim MirrorY As Boolean


            ' The quarter is taken when both symmetries hold; otherwise the half on the symmetric
            ' side is taken.
            MirrorX = CheckSymmetryAboutXAxis(Me.TotalPoints, inAreas(1).Points)
            MirrorY = CheckSymmetryAboutYAxis(Me.TotalPoints, inAreas(1).Points)
            If MirrorX AndAlso MirrorY Then
                Dim SymArea As udtSpArea = FindOneFourthSymmetricalAreaAboutXY(inAreas(1), MeshSize)
                ' The clipped piece replaces inAreas(1), so from here on TotalPoints counts the
                ' reduced boundary, including the points added for MeshSize.
                inAreas(1) = SymArea.Clone()
                MirrorPerformed = True
            ElseIf MirrorX Then
                Dim SymArea As udtSpArea = Me.FindHalfSymmetricalAreaAboutX(inAreas(1), MeshSize)
                inAreas(1) = SymArea.Clone()
                MirrorPerformed = True
            ElseIf MirrorY Then
                Dim SymArea As udtSpArea = Me.FindHalfSymmetricalAreaAboutY(inAreas(1), MeshSize)
                inAreas(1) = SymArea.Clone()
                MirrorPerformed = True
            End If
            If Not MirrorPerformed Then
                sucess = False
                Return Areas
            End If

            ' The 8-point limit applies only to the quarter case, and it counts the boundary after
            ' densification by MeshSize.
            If DonotProcessLessThan8Nodes AndAlso MirrorX AndAlso MirrorY AndAlso inAreas(1).TotalPoints <= 8 Then
                sucess = False
                Return Areas
            End If


            ' Meshing runs on the reduced piece alone; the other parts of the polygon are produced
            ' by mirroring this mesh.
            Areas = inAreas(1).PerformMeshing("", 0)
            ' The flags are passed crosswise. In CreateMirror and MirrorPoint the first flag
            ' negates X, which is the reflection for symmetry about the Y axis, and the second
            ' negates Y, the reflection for symmetry about the X axis.
            Areas = CreateMirror(Areas, MirrorY, MirrorX)
            Dim u As Integer = UBound(Areas)
            ' Same repair of pieces whose first two corners coincide as in Tessellation_Old. Here
            ' cx holds the second corner's X; its GetBasicProperties value is not read after this
            ' point.
            For i As Integer = 1 To u
                Dim uP As Integer = UBound(Areas(i).Points)
                For j As Integer = 1 To uP
                    Dim cx1 As Double, y1 As Double, y2 As Double
                    If uP >= 4 Then
                        With Areas(i)
                            cx1 = .Points(1).X
                            cx = .Points(2).X
                            y1 = .Points(1).Y
                            y2 = .Points(2).Y
                            If Math.Sqrt(((cx1 - cx) ^ 2 + (y1 - y2) ^ 2)) < LengthTol Then
                                .Points(2) = .Points(3).Clone()
                                .Points(3) = .Points(4).Clone()
                                .Points(4) = .Points(1).Clone()
                            End If
                        End With
                    End If
                Next j
            Next i
            ' Every piece, mirrored copies included, is turned clockwise by Ang and shifted back
            ' by LTx and LTy, so all pieces return in the caller's frame.
            For i As Integer = 1 To u
                For j As Integer = 1 To UBound(Areas(i).Points)
                    Dim cx1 As Double = Areas(i).Points(j).X
                    Dim cy1 As Double = Areas(i).Points(j).Y
                    Dim x As Double, y As Double
                    If Ang <> 0 Then
                        x = cx1 * Math.Cos(Ang) + cy1 * Math.Sin(Ang)
                        y = -cx1 * Math.Sin(Ang) + cy1 * Math.Cos(Ang)
                    Else
                        x = cx1
                        y = cy1
                    End If
                    x = x + LTx
                    y = y + LTy
                    Areas(i).Points(j).X = x
                    Areas(i).Points(j).Y = y
                Next j
            Next i
            sucess = True
            Return Areas
        End Function
        ''' <summary>
        ''' Builds the full set of pieces from those of one half or quarter. The output holds the
        ''' originals first; then, when both flags are set, copies with X and Y negated; then
        ''' X-negated copies; then Y-negated copies. For example, 3 pieces with both flags give 12,
        ''' in slots 1–3, 4–6, 7–9 and 10–12. Input and output are both used from index 1.
        ''' </summary>
        Friend Function CreateMirror(inAreas() As udtSpArea, MirrorX As Boolean, MirrorY As Boolean) As udtSpArea()
            Dim u1 As Integer = UBound(inAreas)
            Dim Areas() As udtSpArea
            ' TotMirror = u1 × (1 + one per set flag + one more when both are set).
            Dim TotMirror As Integer = u1
            If MirrorX Then
                TotMirror += u1
            End If
            If MirrorY Then
                TotMirror += u1
            End If
            If MirrorX = True Then
                If MirrorY Then
                    TotMirror += u1
                End If
            End If
            ReDim Areas(TotMirror)
            Dim kCount As Integer = 0
            For k As Integer = 1 To u1
                kCount = kCount + 1
                Areas(kCount) = inAreas(k).Clone()
            Next k
            If MirrorX Then
                If MirrorY Then
                    For k As Integer = 1 To u1
                        kCount = kCount + 1
                        ' The clone carries over every other field of the piece; only
                        ' Points(1..TotalPoints) are overwritten.
                        Areas(kCount) = inAreas(k).Clone()
                        For j As Integer = 1 To inAreas(k).TotalPoints
                            ' Negating both coordinates is a half-turn, which keeps the turning
                            ' sense of the corners, so points are copied in their original order.
                            Areas(kCount).Points(j) = MirrorPoint(inAreas(k).Points(j), True, True)
                        Next j
                    Next k
                End If
            End If
            If MirrorX Then
                For k As Integer = 1 To u1
                    kCount = kCount + 1
                    Areas(kCount) = inAreas(k).Clone()
                    For j As Integer = 1 To inAreas(k).TotalPoints
                        ' A single reflection reverses the winding direction, so points are read
                        ' backwards (j = 1 takes the last point) to give the copy the same turning
                        ' sense as the original.
                        Areas(kCount).Points(j) = MirrorPoint(inAreas(k).Points(inAreas(k).TotalPoints - j + 1), True, False)
                    Next j
                Next k
            End If
            If MirrorY Then
                For k As Integer = 1 To u1
                    kCount = kCount + 1
                    Areas(kCount) = inAreas(k).Clone()
                    For j As Integer = 1 To inAreas(k).TotalPoints
                        Areas(kCount).Points(j) = MirrorPoint(inAreas(k).Points(inAreas(k).TotalPoints - j + 1), False, True)
                    Next j
                Next k
            End If
            Return Areas
        End Function
        ''' <summary>
        ''' Returns a copy of inPt with X negated when MirrorX is set and Y negated when MirrorY is
        ''' set; with neither flag the copy is unchanged. Tag is assigned after the clone so that
        ''' the copy holds the input's Tag.
        ''' </summary>
        Friend Function MirrorPoint(inPt As udtSpPoint, MirrorX As Boolean, MirrorY As Boolean) As udtSpPoint
            Dim Pt As udtSpPoint = inPt.Clone
            Pt.Tag = inPt.Tag
            If MirrorX Then
                If MirrorY Then
                    Pt.X = -inPt.X
                    Pt.Y = -inPt.Y
                Else
                    Pt.X = -inPt.X
                    Pt.Y = inPt.Y
                End If
            Else
                If MirrorY Then
                    Pt.X = inPt.X
                    Pt.Y = -inPt.Y
                End If
            End If
            Return Pt
        End Function
        ''' <summary>
        ''' Clips the closed polygon inArea to its part with X &gt;= 0, replacing each boundary
        ''' crossing of X = 0 with a point on that axis. It then densifies every edge of the result,
        ''' the closing edge included, to MeshSize. The returned area is a clone of inArea with only
        ''' TotalPoints and Points replaced.
        ''' </summary>
        Friend Function FindHalfSymmetricalAreaAboutY(inArea As udtSpArea, MeshSize As Double) As udtSpArea
            Dim u As Integer = inArea.TotalPoints
            ' Sized to the input count; the closing-edge crossing below can exceed this size, so
            ' it grows the array with ReDim Preserve.
            Dim LimitedXPts(u) As udtSpPoint
            Dim Count1 As Integer = 0
            For i As Integer = 1 To u
                ' Until output starts, points with X < 0 are skipped. The first point with X >= 0
                ' starts the output, preceded by the crossing on its incoming edge when its
                ' predecessor (the last point when i = 1) has X < 0.
                If Count1 = 0 Then
                    If inArea.Points(i).X >= 0 Then
                        Dim i1 As Integer = i - 1 'if i = 1 then i1 = 0
                        If i1 = 0 Then
                            i1 = u
                        End If
                        Dim x1 As Double = inArea.Points(i1).X
                        If x1 < 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                            LimitedXPts(Count1).X = 0
                            ' The crossing comes from linear interpolation along the edge: Y = y0
                            ' + (y1 − y0)/(x1 − x0)·(0 − x0). For example, the edge from (−2, 0)
                            ' to (2, 4) crosses at (0, 2). The clone keeps the current point's
                            ' other fields.
                            LimitedXPts(Count1).Y = inArea.Points(i1).Y + (inArea.Points(i).Y - inArea.Points(i1).Y) / (inArea.Points(i).X - inArea.Points(i1).X) * (-inArea.Points(i1).X)
                        End If
                        Count1 = Count1 + 1
                        LimitedXPts(Count1) = inArea.Points(i).Clone()
                    End If
                Else
                    ' After output has started, each edge from i − 1 to i is handled by the signs
                    ' of its ends. Both on the kept side adds point i; entering from X < 0 records
                    ' the crossing on X = 0; leaving from X > 0 records the crossing. Leaving from
                    ' a point exactly on the axis adds nothing, since that point already lies on X
                    ' = 0.
                    Dim pt1 As udtSpPoint = LimitedXPts(Count1)
                    Dim Prev1X As Double = inArea.Points(i - 1).X
                    If inArea.Points(i).X >= 0 Then
                        If Prev1X >= 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                        Else
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                            LimitedXPts(Count1).X = 0
                            LimitedXPts(Count1).Y = inArea.Points(i - 1).Y + (inArea.Points(i).Y - inArea.Points(i - 1).Y) / (inArea.Points(i).X - inArea.Points(i - 1).X) * (-inArea.Points(i - 1).X)
                        End If
                    Else
                        If Prev1X > 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                            LimitedXPts(Count1).X = 0
                            LimitedXPts(Count1).Y = inArea.Points(i - 1).Y + (inArea.Points(i).Y - inArea.Points(i - 1).Y) / (inArea.Points(i).X - inArea.Points(i - 1).X) * (-inArea.Points(i - 1).X)
                        End If
                    End If
                End If
            Next i
            ' The loop only sees edges from i − 1 to i, so the closing edge from point u back to
            ' point 1 is tested here; if it leaves the kept side, its crossing ends the output.
            If inArea.Points(u).X > 0 AndAlso inArea.Points(1).X < 0 Then
                Count1 = Count1 + 1
                If Count1 > UBound(LimitedXPts) Then
                    ReDim Preserve LimitedXPts(Count1)
                End If
                LimitedXPts(Count1) = inArea.Points(1).Clone()
                LimitedXPts(Count1).X = 0
                LimitedXPts(Count1).Y = inArea.Points(u).Y + (inArea.Points(1).Y - inArea.Points(u).Y) / (inArea.Points(1).X - inArea.Points(u).X) * (-inArea.Points(u).X)
            End If
            ' Second pass: each kept point is copied and followed by evenly spaced points towards
            ' the next one, wrapping from the last point to the first; Count2 ends as the final
            ' boundary size.
            Dim Limted2Pts(Count1) As udtSpPoint
            Dim Count2 As Integer = 0
            For i As Integer = 1 To Count1
                Dim m0 As Integer = i
                Dim i1 As Integer = i + 1
                If i1 > Count1 Then i1 = 1
                Count2 = Count2 + 1
                If Count2 > UBound(Limted2Pts) Then
                    ReDim Preserve Limted2Pts(Count2)
                End If
                Limted2Pts(Count2) = LimitedXPts(i).Clone()
                FillPointsBetweenN1AndN2(m0, i1, MeshSize, LimitedXPts, Limted2Pts, Count2)
            Next i
            Dim halfArea As udtSpArea
            halfArea.Initialize()
            ' The clone of inArea carries over inArea's other fields; only the point list and its
            ' count are rebuilt below.
            halfArea = inArea.Clone()
            halfArea.TotalPoints = Count2
            ReDim halfArea.Points(Count2)
            For i As Integer = 1 To Count2
                halfArea.Points(i) = Limted2Pts(i).Clone()
            Next i
            Return halfArea
        End Function
        ''' <summary>
        ''' Same steps as FindHalfSymmetricalAreaAboutY with X and Y swapped: it keeps Y &gt;= 0,
        ''' places crossings on Y = 0 and interpolates their X. For example, the edge from (0, −2)
        ''' to (4, 2) crosses at (2, 0).
        ''' </summary>
        Friend Function FindHalfSymmetricalAreaAboutX(inArea As udtSpArea, MeshSize As Double) As udtSpArea
            Dim u As Integer = inArea.TotalPoints
            Dim LimitedXPts(u) As udtSpPoint
            Dim Count1 As Integer = 0
            For i As Integer = 1 To u
                If Count1 = 0 Then
                    If inArea.Points(i).Y >= 0 Then
                        Dim i1 As Integer = i - 1 'if i = 1 then i1 = 0
                        If i1 = 0 Then
                            i1 = u
                        End If
                        Dim y1 As Double = inArea.Points(i1).Y
                        If y1 < 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                            LimitedXPts(Count1).Y = 0
                            LimitedXPts(Count1).X = inArea.Points(i1).X + (inArea.Points(i).X - inArea.Points(i1).X) / (inArea.Points(i).Y - inArea.Points(i1).Y) * (-inArea.Points(i1).Y)
                        End If
                        Count1 = Count1 + 1
                        LimitedXPts(Count1) = inArea.Points(i).Clone()
                    End If
                Else
                    Dim pt1 As udtSpPoint = LimitedXPts(Count1)
                    Dim Prev1Y As Double = inArea.Points(i - 1).Y
                    If inArea.Points(i).Y >= 0 Then
                        If Prev1Y >= 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                        Else
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                            LimitedXPts(Count1).Y = 0
                            LimitedXPts(Count1).X = inArea.Points(i - 1).X + (inArea.Points(i).X - inArea.Points(i - 1).X) / (inArea.Points(i).Y - inArea.Points(i - 1).Y) * (-inArea.Points(i - 1).Y)
                        End If
                    Else
                        If Prev1Y > 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                            LimitedXPts(Count1).Y = 0
                            LimitedXPts(Count1).X = inArea.Points(i - 1).X + (inArea.Points(i).X - inArea.Points(i - 1).X) / (inArea.Points(i).Y - inArea.Points(i - 1).Y) * (-inArea.Points(i - 1).Y)
                        End If
                    End If
                End If
            Next i
            ' Closing edge from point u to point 1, handled as in the Y version but cut at Y = 0.
            If inArea.Points(u).Y > 0 AndAlso inArea.Points(1).Y < 0 Then
                Count1 = Count1 + 1
                If Count1 > UBound(LimitedXPts) Then
                    ReDim Preserve LimitedXPts(Count1)
                End If
                LimitedXPts(Count1) = inArea.Points(1).Clone()
                LimitedXPts(Count1).Y = 0
                LimitedXPts(Count1).X = inArea.Points(u).X + (inArea.Points(1).X - inArea.Points(u).X) / (inArea.Points(1).Y - inArea.Points(u).Y) * (-inArea.Points(u).Y)
            End If
            Dim Limted2Pts(Count1) As udtSpPoint
            Dim Count2 As Integer = 0
            For i As Integer = 1 To Count1
                Dim m0 As Integer = i
                Dim i1 As Integer = i + 1
                If i1 > Count1 Then i1 = 1
                Count2 = Count2 + 1
                If Count2 > UBound(Limted2Pts) Then
                    ReDim Preserve Limted2Pts(Count2)
                End If
                Limted2Pts(Count2) = LimitedXPts(i).Clone()
                FillPointsBetweenN1AndN2(m0, i1, MeshSize, LimitedXPts, Limted2Pts, Count2)
            Next i
            Dim halfArea As udtSpArea
            halfArea.Initialize()
            halfArea = inArea.Clone()
            halfArea.TotalPoints = Count2
            ReDim halfArea.Points(Count2)
            For i As Integer = 1 To Count2
                halfArea.Points(i) = Limted2Pts(i).Clone()
            Next i
            Return halfArea
        End Function
        ''' <summary>
        ''' Clips inArea to the quadrant X &gt;= 0, Y &gt;= 0. Crossings are placed on whichever
        ''' axis an edge passes through, and the origin is used where an edge jumps between the
        ''' third and first quadrants. The origin is then put into the boundary between its points
        ''' on the positive axes, and every edge is densified by MeshSize as in the half versions.
        ''' </summary>
        Friend Function FindOneFourthSymmetricalAreaAboutXY(inArea As udtSpArea, MeshSize As Double) As udtSpArea
            Dim u As Integer = inArea.TotalPoints
            Dim LimitedXPts(u) As udtSpPoint
            Dim Count1 As Integer = 0
            For i As Integer = 1 To u
                If Count1 = 0 Then
                    ' The first point with both coordinates >= 0 starts the output, and its
                    ' incoming edge decides what goes before it. The origin goes first when the
                    ' predecessor is strictly in the third quadrant and the point strictly in the
                    ' first. A crossing on X = 0 goes first when only X changes sign, and a
                    ' crossing on Y = 0 when only Y does.
                    If inArea.Points(i).Y >= 0 AndAlso inArea.Points(i).X >= 0 Then
                        Dim i1 As Integer = i - 1 'if i = 1 then i1 = 0
                        If i1 = 0 Then
                            i1 = u
                        End If
                        Dim x0 As Double = inArea.Points(i1).X
                        Dim y0 As Double = inArea.Points(i1).Y
                        If x0 < 0 AndAlso y0 < 0 AndAlso
                            inArea.Points(i).X > 0 AndAlso inArea.Points(i).Y > 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                            LimitedXPts(Count1).Y = 0 'set value to zero for backward substitution
                            LimitedXPts(Count1).X = 0 'set value to zero for backward substitution

                        ElseIf x0 < 0 AndAlso inArea.Points(i).X > 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                            LimitedXPts(Count1).X = 0 'set value to zero for backward substitution
                            LimitedXPts(Count1).Y = inArea.Points(i1).Y + (inArea.Points(i).Y - inArea.Points(i1).Y) / (inArea.Points(i).X - inArea.Points(i1).X) * (-inArea.Points(i1).X)
                        ElseIf y0 < 0 AndAlso inArea.Points(i).Y > 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                            LimitedXPts(Count1).Y = 0 'set value to zero for backward substitution
                            LimitedXPts(Count1).X = inArea.Points(i1).X + (inArea.Points(i).X - inArea.Points(i1).X) / (inArea.Points(i).Y - inArea.Points(i1).Y) * (-inArea.Points(i1).Y)
                        End If
                        Count1 = Count1 + 1
                        LimitedXPts(Count1) = inArea.Points(i).Clone()
                        ' When the start point is the last input point, slots 1–3 are overwritten
                        ' with the box corners (x, 0), (x, y) and (0, y) of that point, and Count1
                        ' becomes 3. For example, (−2, 1), (−2, −1), (2, −1), (2, 1) yields (2,
                        ' 0), (2, 1), (0, 1), and the origin added below completes the rectangle.
                        If i = u Then
                            Count1 = 1
                            LimitedXPts(Count1).Y = 0 'set value to zero for backward substitution
                            LimitedXPts(Count1).X = inArea.Points(i).X
                            Count1 = 2
                            LimitedXPts(Count1).Y = inArea.Points(i).Y
                            LimitedXPts(Count1).X = inArea.Points(i).X
                            Count1 = 3
                            LimitedXPts(Count1).Y = inArea.Points(i).Y
                            LimitedXPts(Count1).X = 0
                        End If

                    End If
                Else
                    ' Later edges entering or staying in the quadrant are handled as follows. From
                    ' inside, point i is added; from the third quadrant, the origin is recorded;
                    ' from X < 0, the crossing on X = 0; from Y < 0, the crossing on Y = 0. As in
                    ' the half versions, the entering cases record the crossing point.
                    Dim pt1 As udtSpPoint = LimitedXPts(Count1)
                    Dim x0 As Double = inArea.Points(i - 1).X
                    Dim y0 As Double = inArea.Points(i - 1).Y
                    If inArea.Points(i).Y >= 0 AndAlso inArea.Points(i).X >= 0 Then
                        If y0 >= 0 AndAlso x0 >= 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                        ElseIf x0 < 0 AndAlso y0 < 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                            LimitedXPts(Count1).Y = 0 'set value to zero for backward substitution
                            LimitedXPts(Count1).X = 0 'set value to zero for backward substitution
                        ElseIf x0 < 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                            LimitedXPts(Count1).X = 0
                            LimitedXPts(Count1).Y = inArea.Points(i - 1).Y + (inArea.Points(i).Y - inArea.Points(i - 1).Y) / (inArea.Points(i).X - inArea.Points(i - 1).X) * (-inArea.Points(i - 1).X)
                        ElseIf y0 < 0 Then
                            Count1 = Count1 + 1
                            LimitedXPts(Count1) = inArea.Points(i).Clone()
                            LimitedXPts(Count1).Y = 0
                            LimitedXPts(Count1).X = inArea.Points(i - 1).X + (inArea.Points(i).X - inArea.Points(i - 1).X) / (inArea.Points(i).Y - inArea.Points(i - 1).Y) * (-inArea.Points(i - 1).Y)
                        End If
                    Else
                        ' For edges leaving the quadrant, only a predecessor with both coordinates
                        ' strictly positive produces a point. The origin is recorded when point i
                        ' has X <= 0 and Y <= 0, the crossing on X = 0 when point i still has Y >=
                        ' 0, and the crossing on Y = 0 when it still has X >= 0.
                        If y0 > 0 OrElse x0 > 0 Then
                            If inArea.Points(i).X <= 0 OrElse inArea.Points(i).Y <= 0 Then
                                If y0 > 0 AndAlso x0 > 0 AndAlso inArea.Points(i).X <= 0 AndAlso inArea.Points(i).Y <= 0 Then
                                    Count1 = Count1 + 1
                                    LimitedXPts(Count1) = inArea.Points(i).Clone()
                                    LimitedXPts(Count1).Y = 0 'set value to zero for backward substitution
                                    LimitedXPts(Count1).X = 0 'set value to zero for backward substitution
                                ElseIf x0 > 0 AndAlso y0 > 0 AndAlso inArea.Points(i).Y >= 0 Then
                                    Count1 = Count1 + 1
                                    LimitedXPts(Count1) = inArea.Points(i).Clone()
                                    LimitedXPts(Count1).X = 0
                                    LimitedXPts(Count1).Y = inArea.Points(i - 1).Y + (inArea.Points(i).Y - inArea.Points(i - 1).Y) / (inArea.Points(i).X - inArea.Points(i - 1).X) * (-inArea.Points(i - 1).X)
                                ElseIf y0 > 0 AndAlso x0 > 0 AndAlso inArea.Points(i).X >= 0 Then
                                    Count1 = Count1 + 1
                                    LimitedXPts(Count1) = inArea.Points(i).Clone()
                                    LimitedXPts(Count1).Y = 0
                                    LimitedXPts(Count1).X = inArea.Points(i - 1).X + (inArea.Points(i).X - inArea.Points(i - 1).X) / (inArea.Points(i).Y - inArea.Points(i - 1).Y) * (-inArea.Points(i - 1).Y)
                                End If
                            End If
                        End If
                    End If
                End If
            Next i
            ' The closing edge from a last point inside the quarter back to a first point outside
            ' it crosses an axis too. The slot after the crossing is kept for the origin below.
            Dim xu As Double = LimitedXPts(Count1).X, yu As Double = LimitedXPts(Count1).Y
            If xu > 0 AndAlso yu > 0 AndAlso (inArea.Points(1).X < 0 OrElse inArea.Points(1).Y < 0) AndAlso
                    (inArea.Points(1).X >= 0 OrElse inArea.Points(1).Y >= 0) Then
                Count1 = Count1 + 1
                If Count1 + 1 > UBound(LimitedXPts) Then
                    ReDim Preserve LimitedXPts(Count1 + 1)
                End If
                LimitedXPts(Count1) = inArea.Points(1).Clone()
                ' A first point with Y >= 0 must have X < 0, so the edge leaves through X = 0 and
                ' its Y is interpolated; otherwise it leaves through Y = 0 and its X is
                ' interpolated.
                If inArea.Points(1).Y >= 0 Then
                    LimitedXPts(Count1).X = 0
                    LimitedXPts(Count1).Y = yu + (inArea.Points(1).Y - yu) / (inArea.Points(1).X - xu) * (-xu)
                Else
                    LimitedXPts(Count1).Y = 0
                    LimitedXPts(Count1).X = xu + (inArea.Points(1).X - xu) / (inArea.Points(1).Y - yu) * (-yu)
                End If
            End If
            ' The origin is placed between a point on the positive Y axis and the next point on
            ' the positive X axis (or the reverse), and later points shift up one slot; if no such
            ' pair exists, the origin is appended. For example, in (0, 1), (2, 1), (2, 0) the
            ' wrapping pair (2, 0) → (0, 1) sits at index 3, so the origin becomes slot 4.
            If Count1 > 1 Then
                Dim iStartX As Integer = 0
                For i As Integer = 1 To Count1
                    Dim m0 As Integer = i
                    Dim i1 As Integer = i + 1
                    If i1 > Count1 Then i1 = 1
                    If LimitedXPts(m0).X = 0 AndAlso LimitedXPts(m0).Y > 0 AndAlso
                            LimitedXPts(i1).X > 0 AndAlso LimitedXPts(i1).Y = 0 Then
                        iStartX = i
                        Exit For
                    End If
                    If LimitedXPts(m0).X > 0 AndAlso LimitedXPts(m0).Y = 0 AndAlso
                            LimitedXPts(i1).X = 0 AndAlso LimitedXPts(i1).Y > 0 Then
                        iStartX = i
                        Exit For
                    End If
                Next i
                If iStartX > 0 Then
                    ' Shifting runs from the top down so each point is copied before its slot is
                    ' overwritten; the topmost copy lands in slot Count1 + 1.
                    For i As Integer = Count1 To iStartX + 1 Step -1
                        LimitedXPts(i + 1) = LimitedXPts(i).Clone()
                    Next i
                    Count1 = Count1 + 1
                    LimitedXPts(iStartX + 1).X = 0
                    LimitedXPts(iStartX + 1).Y = 0

                Else
                    Count1 = Count1 + 1
                    LimitedXPts(Count1).X = 0
                    LimitedXPts(Count1).Y = 0
                End If
            End If

            ' Densifies as in the half versions; the boundary now includes the origin corner.
            Dim Limted2Pts(Count1) As udtSpPoint
            Dim Count2 As Integer = 0
            For i As Integer = 1 To Count1
                Dim m0 As Integer = i
                Dim i1 As Integer = i + 1
                If i1 > Count1 Then i1 = 1
                Count2 = Count2 + 1
                If Count2 > UBound(Limted2Pts) Then
                    ReDim Preserve Limted2Pts(Count2)
                End If

                Limted2Pts(Count2) = LimitedXPts(i).Clone()

                FillPointsBetweenN1AndN2(m0, i1, MeshSize, LimitedXPts, Limted2Pts, Count2)
            Next i

            Dim halfArea As udtSpArea
            halfArea.Initialize()
            halfArea = inArea.Clone()
            halfArea.TotalPoints = Count2
            ReDim halfArea.Points(Count2)
            For i As Integer = 1 To Count2
                halfArea.Points(i) = Limted2Pts(i).Clone()
            Next i

            Return halfArea
        End Function

        ''' <summary>
        ''' Appends after count2 the interior points that split the edge from Pts(n1) to Pts(n2)
        ''' into equal parts no longer than MeshSize. The edge's end points are not added, so
        ''' callers copy Pts(n1) before the call. count2 advances by the number of points added and
        ''' Newpts grows as needed; the results come back through these two ByRef arguments.
        ''' </summary>
        Private Function FillPointsBetweenN1AndN2(ByVal n1 As Integer, ByVal n2 As Integer, ByVal MeshSize As Double,
                                                  ByVal Pts() As udtSpPoint,
                                                  ByRef Newpts() As udtSpPoint, ByRef count2 As Integer) As Boolean
            Dim L1 As Double = Math.Sqrt((Pts(n1).X - Pts(n2).X) ^ 2 + (Pts(n1).Y - Pts(n2).Y) ^ 2)
            ' Edges no longer than MeshSize + LengthTol are left unsplit.
            If L1 - MeshSize > LengthTol Then
                ' The edge gets tote = Int(0.999·L1/MeshSize) + 1 equal parts. L1 = 10 with
                ' MeshSize = 3 gives Int(3.33) + 1 = 4 parts of 2.5 and 3 new points. L1 = 9 gives
                ' Int(2.997) + 1 = 3 parts of 3; the factor 0.999 keeps an exact multiple from
                ' getting an extra, shorter part.
                Dim tote As Integer = CInt(Int(0.999 * L1 / MeshSize))
                tote = tote + 1
                For ie As Integer = 1 To tote - 1
                    count2 = count2 + 1
                    If count2 > UBound(Newpts) Then
                        ReDim Preserve Newpts(count2)
                    End If
                    ' Only X and Y are written to each inserted point; it takes no other data from
                    ' the edge's end points.
                    Newpts(count2).X = Pts(n1).X + (Pts(n2).X - Pts(n1).X) / tote * ie
                    Newpts(count2).Y = Pts(n1).Y + (Pts(n2).Y - Pts(n1).Y) / tote * ie

                Next ie
            End If
        End Function
        ''' <summary>
        ''' Returns True only when every point's X lies between XCoor(totx) and XCoor(1) and within
        ''' LengthTol of some XCoor entry, and its Y meets the same test against YCoor. The first
        ''' failing point returns False. The first entries act as upper bounds and the last as lower
        ''' bounds, so the lists are read as descending. With totPts = 0 it returns True.
        ''' </summary>
        Private Function IsGoodForTessellation(ByVal totPts As Integer,
                                           ByVal Pts() As udtSpPoint, ByVal totx As Integer, ByVal XCoor() As Double,
                                   ByVal totY As Integer, ByVal YCoor() As Double) As Boolean
            For i As Integer = 1 To totPts
                Dim cx1 As Double = Pts(i).X
                Dim y1 As Double = Pts(i).Y
                Dim xOK As Boolean = False
                'check 1 : x coordinate is within limits
                If cx1 > XCoor(1) OrElse cx1 < XCoor(totx) Then
                    Return False
                End If
                'check 2 :x coordinate is on line of x coordinate
                For j As Integer = 1 To totx
                    If Math.Abs(cx1 - XCoor(j)) < LengthTol Then
                        xOK = True
                        Exit For
                    End If
                Next j
                If xOK = False Then Return False
                'check 3 : y coordinate is within limits
                Dim yOK As Boolean = False
                If y1 > YCoor(1) OrElse y1 < YCoor(totY) Then
                    Return False
                End If
                'check 4 :y coordinate is on line of y coordinate
                For j As Integer = 1 To totY
                    If Math.Abs(y1 - YCoor(j)) < LengthTol Then
                        yOK = True
                        Exit For
                    End If
                Next j

                If yOK = False Then
                    Return False
                End If
            Next i
            Return True
        End Function
        ''' <summary>
        ''' Returns True when every point farther than LengthTol/10 from the Y axis has some other
        ''' point with the opposite X and the same Y, both within LengthTol/10; points on the axis
        ''' need no partner. For example, (1, 2), (−1, 2), (0, 5) passes, while (1, 2), (−1, 3)
        ''' fails.
        ''' </summary>
        Private Function CheckSymmetryAboutYAxis(ByVal totPts As Integer, ByVal Pts() As udtSpPoint) As Boolean
            For i As Integer = 1 To totPts
                Dim xi As Double = Pts(i).X
                Dim yi As Double = Pts(i).Y
                If Math.Abs(xi) > LengthTol / 10 Then
                    Dim OK As Boolean = False
                    ' Partners are only looked up, not paired off, so one point can match several
                    ' others. The nested loops make totPts² comparisons.
                    For j As Integer = 1 To totPts
                        If i <> j Then
                            Dim xj As Double = -Pts(j).X
                            Dim yj As Double = Pts(j).Y
                            ' The tolerance is a tenth of the snapping tolerance, so mirrored
                            ' points must agree almost exactly after rounding and snapping.
                            If Math.Abs(yi - yj) < LengthTol / 10 AndAlso
                                    Math.Abs(xi - xj) < LengthTol / 10 Then
                                OK = True
                                Exit For
                            End If

                        End If
                    Next j
                    If Not OK Then
                        Return False
                    End If
                End If
            Next i
            Return True
        End Function

    End Structure
End Module
