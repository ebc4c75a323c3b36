' Intersection tests between line segments, plus geometry for closed polygons built from numbered
' points: edge lookup, bounds, point containment, areas and centroids, and the combined
' triangulation of several polygons. The segment methods feed endpoint coordinates into
' modQB.FindIntersectionPoint and use its two output parameters to decide whether a crossing at a
' segment end counts. Most polygon methods walk Points from 1 to TotalPoints and wrap from the
' last point back to point 1, so index 0 of Points and of every array built here is unused.
' PointInSide and LineIntersectingLinesX test against stored Limits before doing exact work, so
' Updatelimits must run after any change to the points. AreasTriangles chains the edge,
' de-duplication, splitting, line-adding and MakeTriangles steps into one pipeline and displays
' the lines between steps.
Option Strict On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.ZenvoTia.cException

Partial Module modStrRalladorUtil

    Partial Public Structure udtSpLine

        Implements ZENLELIX.ZenvoTia.IFileIO


        ''' <summary>
        ''' Intersects this segment with line2 and, on success, writes the crossing point into
        ''' outpoint by moving the fraction P along this segment from pt1. Example: pt1 (0,0), Pt2
        ''' (4,0) and P = 0.25 give outpoint (1,0). When EndPointsInclusive is False, a crossing
        ''' where both segments are at one of their ends returns False. A T junction, where only one
        ''' parameter is 0 or 1, still returns True. When the modQB call fails, outpoint is left
        ''' unchanged even if True is returned.
        ''' </summary>
        Friend Function FindIntersectionPoint2D(ByVal line2 As udtSpLine, _
        ByRef outpoint As udtSpPoint, ByVal EndPointsInclusive As Boolean, Optional ByVal ExtraCheck As Boolean = False) As Boolean

            ' The endpoints are copied through Clone, and only their coordinates are read below,
            ' so Me is not changed.
            Dim line1 As udtSpLine
            line1.pt1 = Me.pt1.Clone
            line1.Pt2 = Me.Pt2.Clone

            Dim x1 As Double = line1.pt1.X
            Dim y1 As Double = line1.pt1.Y
            Dim x2 As Double = line1.Pt2.X
            Dim y2 As Double = line1.Pt2.Y
            Dim x3 As Double = line2.pt1.X
            Dim y3 As Double = line2.pt1.Y
            Dim x4 As Double = line2.Pt2.X
            Dim y4 As Double = line2.Pt2.Y

            Dim QBOUTPutP As Double
            Dim QBOUTPutM As Double
            Dim temp1 As Double
            Dim temp2 As Double

            ' ExtraCheck is passed straight through to modQB.FindIntersectionPoint. QBOUTPutP is
            ' the fraction along this segment that is used to place the point. QBOUTPutM is tested
            ' against 0 and 1 in the same way.
            If (modQB.FindIntersectionPoint(x1, y1, x2, y2, x3, y3, x4, y4, QBOUTPutP, QBOUTPutM, ExtraCheck) = True) Then
                If EndPointsInclusive = False Then
                    ' Rounding to 12 decimals lets values such as 0.9999999999999998 compare equal
                    ' to 1 in the endpoint test.
                    temp1 = System.Math.Round(QBOUTPutP, 12)
                    temp2 = System.Math.Round(QBOUTPutM, 12)
                    ' Both conditions must hold. For example, P = 1 and M = 0 (the segments meet
                    ' end to end) is rejected, while P = 1 and M = 0.5 is kept.
                    If (temp1 = 1.0# OrElse temp1 = 0.0#) AndAlso (temp2 = 1.0# OrElse temp2 = 0.0#) Then
                        Return False
                    End If
                End If

                outpoint.X = x1 + (x2 - x1) * QBOUTPutP
                outpoint.Y = y1 + (y2 - y1) * QBOUTPutP
                Return True
            Else
                ' When the modQB call reports no crossing, inclusive mode still returns True if
                ' either rounded parameter sits exactly at 0 or 1. QBOUTPutP and QBOUTPutM start
                ' at 0, so if the call leaves them untouched, the first test here already
                ' succeeds.
                If EndPointsInclusive = True Then
                    temp1 = System.Math.Round(QBOUTPutP, 12)
                    temp2 = System.Math.Round(QBOUTPutM, 12)
                    If temp1 = 1.0# OrElse temp1 = 0.0# Then
                        Return True
                    ElseIf temp2 = 1.0# OrElse temp2 = 0.0# Then
                        Return True
                    End If
                End If
                Return False
            End If

        End Function
        ''' <summary>
        ''' Same as FindIntersectionPoint2D, except on the failure path. Here the endpoint test runs
        ''' only when at least one parameter is non-zero, so a failed call whose outputs both remain
        ''' 0 returns False even in inclusive mode.
        ''' </summary>
        Friend Function FindIntersectionPoint2DX(ByVal line2 As udtSpLine, _
        ByRef outpoint As udtSpPoint, ByVal EndPointsInclusive As Boolean, Optional ByVal ExtraCheck As Boolean = False) As Boolean

            Dim line1 As udtSpLine
            line1.pt1 = Me.pt1.Clone
            line1.Pt2 = Me.Pt2.Clone

            Dim x1 As Double = line1.pt1.X
            Dim y1 As Double = line1.pt1.Y
            Dim x2 As Double = line1.Pt2.X
            Dim y2 As Double = line1.Pt2.Y
            Dim x3 As Double = line2.pt1.X
            Dim y3 As Double = line2.pt1.Y
            Dim x4 As Double = line2.Pt2.X
            Dim y4 As Double = line2.Pt2.Y

            Dim QBOUTPutP As Double
            Dim QBOUTPutM As Double
            Dim temp1 As Double
            Dim temp2 As Double

            If (modQB.FindIntersectionPoint(x1, y1, x2, y2, x3, y3, x4, y4, QBOUTPutP, QBOUTPutM, ExtraCheck) = True) Then
                If EndPointsInclusive = False Then
                    temp1 = System.Math.Round(QBOUTPutP, 12)
                    temp2 = System.Math.Round(QBOUTPutM, 12)
                    If (temp1 = 1.0# OrElse temp1 = 0.0#) AndAlso (temp2 = 1.0# OrElse temp2 = 0.0#) Then
                        Return False
                    End If
                End If

                outpoint.X = x1 + (x2 - x1) * QBOUTPutP
                outpoint.Y = y1 + (y2 - y1) * QBOUTPutP
                Return True
            Else
                ' The test is exact, with no rounding. A parameter of 1e-20 counts as non-zero and
                ' lets the endpoint test run.
                If QBOUTPutP <> 0.0# OrElse QBOUTPutM <> 0.0# Then
                    If EndPointsInclusive = True Then

                        temp1 = System.Math.Round(QBOUTPutP, 12)
                        temp2 = System.Math.Round(QBOUTPutM, 12)
                        If temp1 = 1.0# OrElse temp1 = 0.0# Then
                            Return True
                        ElseIf temp2 = 1.0# OrElse temp2 = 0.0# Then
                            Return True
                        End If
                    End If
                End If
                Return False
            End If

        End Function
        ''' <summary>
        ''' Returns True as soon as the segment (x1,y1)-(x2,y2) crosses any of
        ''' Lines(1..NumberLines). Lines is read as 1-based, so Lines(0) is ignored and NumberLines
        ''' must not exceed its upper bound. ExtraCheck is always passed as True here.
        ''' </summary>
        Friend Function LineIntersectingLines(ByVal x1 As Double, ByVal y1 As Double, _
        ByVal x2 As Double, ByVal y2 As Double, ByVal NumberLines As Int32, ByVal Lines() As udtSpLine, _
        ByVal IncludeEndPoints As Boolean) As Boolean

            Dim I As Int32
            Dim X3 As Double
            Dim Y3 As Double
            Dim x4 As Double
            Dim y4 As Double
            Dim outMP As Double
            Dim outMLi As Double

            ' A test segment of zero length is rejected before any line is examined.
            If System.Math.Sqrt(System.Math.Pow(x2 - x1, 2.0#) + System.Math.Pow(y2 - y1, 2.0#)) = 0.0# Then Return False

            For I = 1 To NumberLines

                X3 = Lines(I).pt1.X
                Y3 = Lines(I).pt1.Y
                x4 = Lines(I).Pt2.X
                y4 = Lines(I).Pt2.Y

                If modQB.FindIntersectionPoint(x1, y1, x2, y2, X3, Y3, x4, y4, outMP, outMLi, True) = True Then
                    ' With IncludeEndPoints set, any crossing reported by modQB is enough,
                    ' including one at a segment end.
                    If IncludeEndPoints Then Return True
                    ' Without endpoints, both parameters must lie strictly between 0 and 1 after
                    ' rounding to 12 decimals. For example, P = 0.5 and M = 1e-13 rounds M to 0,
                    ' and that line is skipped.
                    outMP = System.Math.Round(outMP, 12)
                    outMLi = System.Math.Round(outMLi, 12)
                    If outMP > 0.0# AndAlso outMP < 1.0# Then
                        If outMLi > 0.0# AndAlso outMLi < 1.0# Then
                            Return True
                        End If
                    End If
                End If

            Next I
            Return False

        End Function
        ''' <summary>
        ''' Variant of LineIntersectingLines that first skips any line lying wholly outside its own
        ''' Limits box, and that rounds the parameters to 8 decimals instead of 12. It relies on
        ''' each line's Limits having been filled beforehand.
        ''' </summary>
        Friend Function LineIntersectingLinesX(ByVal x1 As Double, _
        ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, _
        ByVal NumberLines As Int32, ByVal Lines() As udtSpLine, _
        ByVal IncludeEndPoints As Boolean) As Boolean

            Dim I As Int32
            Dim X3 As Double
            Dim Y3 As Double
            Dim x4 As Double
            Dim y4 As Double
            Dim outMP As Double
            Dim outMLi As Double

            If System.Math.Sqrt(System.Math.Pow((x2 - x1), 2.0#) + _
                          System.Math.Pow((y2 - y1), 2.0#)) = 0.0# Then Return False

            Dim PointOk As Boolean

            For I = 1 To NumberLines

                X3 = Lines(I).pt1.X
                Y3 = Lines(I).pt1.Y
                x4 = Lines(I).Pt2.X
                y4 = Lines(I).Pt2.Y

                PointOk = True
                ' A line is skipped only when both of its endpoints fall beyond the same side of
                ' its Limits. Limits left at all zeros would skip, for example, every line with
                ' both X values above 0.
                If X3 > Lines(I).Limits.MaxX AndAlso x4 > Lines(I).Limits.MaxX Then
                    PointOk = False
                ElseIf X3 < Lines(I).Limits.MinX AndAlso x4 < Lines(I).Limits.MinX Then
                    PointOk = False
                ElseIf Y3 > Lines(I).Limits.MaxY AndAlso y4 > Lines(I).Limits.MaxY Then
                    PointOk = False
                ElseIf Y3 < Lines(I).Limits.MinY AndAlso y4 < Lines(I).Limits.MinY Then
                    PointOk = False
                End If


                If PointOk AndAlso modQB.FindIntersectionPoint(x1, y1, x2, y2, _
                X3, Y3, x4, y4, outMP, outMLi, True) = True Then

                    If IncludeEndPoints Then Return True

                    ' With 8 decimals, a parameter within about 5e-9 of 0 or 1 counts as an
                    ' endpoint and does not produce a hit.
                    outMP = System.Math.Round(outMP, 8)
                    outMLi = System.Math.Round(outMLi, 8)
                    If outMP <> 0.0# AndAlso outMP <> 1.0# Then

                        If outMLi <> 0.0# AndAlso outMLi <> 1.0# Then

                            If outMP > 0.0# AndAlso outMP < 1.0# Then
                                If outMLi > 0.0# AndAlso outMLi < 1.0# Then
                                    Return True
                                End If
                            End If
                        End If
                    End If
                End If

            Next I
            Return False

        End Function



    End Structure

    ' General 3-D limits
    Public Structure udtSpLimits
        Public MaxX As Double
        Public MinX As Double
        Public MaxY As Double
        Public MinY As Double
        Public MaxZ As Double
        Public MinZ As Double

        ''' <summary>
        ''' Sets all six bounds to zero. Updatelimits does not start from these values; it seeds the
        ''' bounds from the first point instead.
        ''' </summary>
        Friend Sub initialize()
            Me.MaxX = 0
            Me.MinX = 0
            Me.MaxY = 0
            Me.MinY = 0
            Me.MaxZ = 0
            Me.MinZ = 0
        End Sub
        ''' <summary>
        ''' Copies every bound field. The structure holds only Doubles, so the copy shares nothing
        ''' with the original.
        ''' </summary>
        Friend Function Clone() As udtSpLimits
            Dim t As New udtSpLimits
            t.MaxX = Me.MaxX
            t.MinX = Me.MinX
            t.MaxY = Me.MaxY
            t.MinY = Me.MinY
            t.MaxZ = Me.MaxZ
            t.MinZ = Me.MinZ
            Return t
        End Function


    End Structure


    ' 3-D area
    Partial Structure udtSpArea

        Implements ZENLELIX.ZenvoTia.IFileIO

        ''' <summary>
        ''' Fields below are written and read by WriteSelf and ReadSelf, except Limits, which
        ''' neither method stores.
        ''' </summary>
        Public n As Int32
        Public alive As Boolean
        Public MatTag As String ' tag for the material number used for the area
        Public IDName As String
        ''' <summary>
        ''' Stored and reloaded as a whole array. No method in this structure reads it.
        ''' </summary>
        Public wallPoints() As Int32 ' points that makes the wall if it is added automatically from generated
        Public Limits As udtSpLimits
        ''' <summary>
        ''' Stored and reloaded as is. CalculateAreaXY does not update it.
        ''' </summary>
        Public GeometryArea As Double '- area calculated by making only the nodes a line not more nor less not as DSP itself

        ''' <summary>
        ''' The identifier returned to the IFileIO framework is the fixed string "Display".
        ''' </summary>
        Private ReadOnly Property ClassID() As String Implements ZENLELIX.ZenvoTia.IFileIO.ClassID
            Get
                Return "Display"
            End Get
        End Property

        ''' <summary>
        ''' Always False, so the framework is told this record cannot be skipped.
        ''' </summary>
        Private ReadOnly Property CanSkip() As Boolean Implements ZENLELIX.ZenvoTia.IFileIO.CanSkip
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Restores the fields in exactly the order WriteSelf stores them. Limits is not restored,
        ''' so Updatelimits must run before any bounds-based test on a loaded area.
        ''' </summary>
        Friend Sub ReadSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamRead) _
        Implements ZENLELIX.ZenvoTia.IFileIO.ReadSelf
            If stream Is Nothing Then
                Throw New cException(eType.ParameterError)
            End If
            With stream

                Dim ClassVersion As Int32
                .Read("ClassVersion", ClassVersion)

                ' Only ClassVersion 1 is accepted. 0, negative values or any higher value raise an
                ' internal cException before any field is read.
                If ClassVersion <= 0 OrElse ClassVersion > 1 Then _
                Throw New cException(eType.Internal)

                ' After the check above this branch is always taken. The Else is kept as the place
                ' for a second format version.
                If ClassVersion <= 1 Then
                    .Read("n", Me.n)
                    .Read("TotalPoints", Me.TotalPoints)
                    .ReadStr("Points", Me.Points)
                    .Read("factor", Me.factor)
                    .Read("Weight", Me.Weight)
                    .Read("Tag", Me.Tag)
                    .Read("alive", Me.alive)
                    .Read("MatTag", Me.MatTag)
                    .Read("IDName", Me.IDName)
                    .Read("wallPoints", Me.wallPoints)
                    .Read("GeometryArea", Me.GeometryArea)
                Else
                    Throw New cException(eType.Internal)
                End If

            End With
        End Sub
        ''' <summary>
        ''' Writes ClassVersion 1 followed by the fields in the same sequence that ReadSelf expects.
        ''' Reordering either list breaks reading of existing files.
        ''' </summary>
        Friend Sub WriteSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamWrite) _
        Implements ZENLELIX.ZenvoTia.IFileIO.WriteSelf

            If stream Is Nothing Then
                Throw New cException(eType.ParameterError)
            End If

            With stream
                .Write("ClassVersion", 1)
                .Write("n", Me.n)
                .Write("TotalPoints", Me.TotalPoints)
                .WriteStr("Points", Me.Points)
                .Write("factor", Me.factor)
                .Write("Weight", Me.Weight)
                .Write("Tag", Me.Tag)
                .Write("alive", Me.alive)
                .Write("MatTag", MatTag)
                .Write("IDName", Me.IDName)
                .Write("wallPoints", Me.wallPoints)
                .Write("GeometryArea", Me.GeometryArea)
            End With
        End Sub


        ''' <summary>
        ''' Compares point numbers (n) rather than coordinates, in either direction, and treats the
        ''' polygon as closed. Example: with points numbered 5, 7, 9, ContainsEdge(9,5) returns 3,
        ''' the closing edge, and ContainsEdge(7,9) returns 2.
        ''' </summary>
        Friend Function ContainsEdge(ByVal Pt1 As Int32, ByVal Pt2 As Int32) As Int32
            ' check if this Area contains Edge made of Point1 and Point2
            ' It returns 0 if the area does not contain the Edge
            Dim j As Int32
            For j = 1 To Me.TotalPoints
                ' The last index pairs with point 1 so the closing edge is tested too. With no
                ' points the loop does not run and 0 is returned.
                If j = Me.TotalPoints Then
                    If (Me.Points(j).n = Pt1 AndAlso Me.Points(1).n = Pt2) _
                    OrElse (Me.Points(j).n = Pt2 AndAlso Me.Points(1).n = Pt1) Then
                        Return j
                    End If
                Else
                    If (Me.Points(j).n = Pt1 AndAlso Me.Points(j + 1).n = Pt2) _
                    OrElse (Me.Points(j).n = Pt2 AndAlso Me.Points(j + 1).n = Pt1) Then
                        Return j
                    End If
                End If
            Next
            Return 0
        End Function
        Friend Function EdgeLines() As udtSpLine()
            ' translates Nodal Line to Lines object
            Dim OutLine() As udtSpLine
            Dim MaxLines As Int32
            MaxLines = Me.TotalPoints

            ' ReDim to TotalPoints gives indexes 0 to TotalPoints. Slot 0 stays a default line,
            ' which keeps the array 1-based like Points.
            ReDim OutLine(MaxLines)
            Dim I As Int32
            For I = 1 To Me.TotalPoints
                OutLine(I).pt1 = Me.Points(I).Clone
                If I = Me.TotalPoints Then
                    OutLine(I).Pt2 = Me.Points(1).Clone
                Else
                    OutLine(I).Pt2 = Me.Points(I + 1).Clone
                End If
            Next
            EdgeLines = OutLine
        End Function
        ''' <summary>
        ''' Returns the X values in a 1-based array with slot 0 left at 0. YCoords does the same for
        ''' Y.
        ''' </summary>
        Friend Function XCoords() As Double()
            Dim MaxLines As Int32
            MaxLines = Me.TotalPoints

            Dim CoordArray(MaxLines) As Double
            Dim I As Int32 = 0
            For I = 1 To MaxLines
                CoordArray(I) = Me.Points(I).X
            Next
            XCoords = CoordArray
        End Function
        Friend Function YCoords() As Double()
            Dim MaxLines As Int32
            MaxLines = Me.TotalPoints
            Dim CoordArray(MaxLines) As Double
            Dim I As Int32 = 0
            For I = 1 To MaxLines
                CoordArray(I) = Me.Points(I).Y
            Next
            YCoords = CoordArray
        End Function

        ''' <summary>
        ''' Compares point numbers only: True when both areas list the same numbers in the same
        ''' cyclic order, read forwards or backwards, starting anywhere. An empty area never
        ''' matches.
        ''' </summary>
        Friend Function SameAs(ByVal InArea As udtSpArea) As Boolean
            'COMMENT: Returns true if Areas have the same Number
            If Me.TotalPoints = 0 Then Return False
            If (Me.TotalPoints <> InArea.TotalPoints) Then Return False


            Dim I As Int32
            Dim J As Int32
            For I = 1 To Me.TotalPoints
                ' Finds where this area's first point number appears in InArea. If it is absent, J
                ' stays 0 and the result is False. With duplicate numbers, the first occurrence is
                ' used.
                If InArea.Points(I).n = Me.Points(1).n Then
                    J = I
                    Exit For
                End If
            Next I

            If J > 0 Then
                Dim ok As Boolean

                ok = True
                For I = 1 To Me.TotalPoints

                    Dim i1 As Int32 = I
                    ' Forward check with wrap. Example: Me = 1,2,3,4 and InArea = 3,4,1,2 give J =
                    ' 3, then pairs (1,3), (2,4), (3,1), (4,2), all equal.
                    Dim i2 As Int32 = J + I - 1
                    If i2 > Me.TotalPoints Then i2 = i2 - Me.TotalPoints

                    If Me.Points(i1).n <> InArea.Points(i2).n Then
                        ok = False
                        Exit For
                    End If
                Next I

                If ok = False Then
                    ok = True
                    For I = 1 To Me.TotalPoints
                        Dim i1 As Int32 = I
                        ' Backward check. Example: Me = 1,2,3,4 and InArea = 3,2,1,4 give J = 3,
                        ' then InArea indexes 3, 2, 1 and then 0 wrapped to 4, reading 1, 2, 3, 4.
                        Dim i2 As Int32 = J - I + 1
                        If i2 < 1 Then i2 = Me.TotalPoints + i2
                        If Me.Points(i1).n <> InArea.Points(i2).n Then
                            ok = False
                            Exit For
                        End If
                    Next I
                End If
                If ok = True Then Return True
            End If
            Return False

        End Function

        ''' <summary>
        ''' Returns the smallest value from EdgeLengths, or 0 for an empty area. Ties keep the first
        ''' edge found.
        ''' </summary>
        Friend Function FindShortestLength() As Double
            If Me.TotalPoints <= 0 Then
                Return 0
            End If
            Dim TempEdgeLenths() As Double = Me.EdgeLengths()
            Dim I As Int32 = 1
            Dim J As Int32
            For J = 1 To Me.TotalPoints

                If TempEdgeLenths(I) > TempEdgeLenths(J) Then
                    I = J
                End If
            Next J
            FindShortestLength = TempEdgeLenths(I)
            Return FindShortestLength
        End Function
        ''' <summary>
        ''' True when every vertex of inArea passes Me.PointInSide. Only vertices are tested, not
        ''' the edges between them. inArea is a copy, so its refreshed Limits do not reach the
        ''' caller.
        ''' </summary>
        Friend Function AreaInside(ByVal inArea As udtSpArea, Optional ByVal DOUpdateLimits As Boolean = True) As Boolean

            If DOUpdateLimits Then
                Me.Updatelimits()
                inArea.Updatelimits()
            End If
            Dim I As Int32
            For I = 1 To inArea.TotalPoints
                If Me.PointInSide(inArea.Points(I).X, inArea.Points(I).Y) = False Then Return False
            Next
            Return True
        End Function
        ''' <summary>
        ''' The cheap bounding-box test runs first, and only points inside Me.Limits reach
        ''' modQB.InsidePath. Stale Limits can therefore reject points that lie inside.
        ''' </summary>
        Friend Function PointInSide(ByVal inPoint As udtSpPoint) As Boolean
            ' inpoint may be on the perimiter
            Dim inpointX As Double
            Dim inpointY As Double
            inpointX = inPoint.X
            inpointY = inPoint.Y
            If inpointY > Me.Limits.MaxY OrElse inpointY < Me.Limits.MinY _
            OrElse inpointX > Me.Limits.MaxX OrElse inpointX < Me.Limits.MinX Then Return False

            Return modQB.InsidePath(Me, inPoint, False)

        End Function
        ''' <summary>
        ''' Builds a point with only X and Y set, leaving the other members at their defaults, and
        ''' then runs the same box and path test.
        ''' </summary>
        Friend Function PointInSide(ByVal inPointX As Double, ByVal InPointY As Double) As Boolean

            Dim inPoint As udtSpPoint
            inPoint.X = inPointX
            inPoint.Y = InPointY

            Return Me.PointInSide(inPoint)

        End Function
        ''' <summary>
        ''' Widens the bounding box by Tol on every side. A point that the path test rejects is
        ''' still accepted if it lies closer than Tol to any edge. Example: with Tol = 0.01, a point
        ''' 0.005 outside an edge returns True, while one 0.01 outside does not, because the
        ''' comparison is strict.
        ''' </summary>
        Friend Function PointInSide(ByVal inPointX As Double, ByVal InPointY As Double, ByVal Tol As Double) As Boolean
            ' inpoint may be on the perimiter
            Dim inPoint As udtSpPoint
            inPoint.X = inPointX
            inPoint.Y = InPointY

            If inPoint.Y > Me.Limits.MaxY + Tol OrElse inPoint.Y < Me.Limits.MinY - Tol _
            OrElse inPoint.X > Me.Limits.MaxX + Tol OrElse inPoint.X < Me.Limits.MinX - Tol Then Return False
            PointInSide = modQB.InsidePath(Me, inPoint, False)
            If PointInSide Then Return True
            ' now check if it is close to one of the edges of the polygon

            Dim I As Int32
            Dim J As Int32
            ' J wraps to 1 on the last pass so the closing edge is measured as well.
            For I = 1 To Me.TotalPoints
                J = I + 1
                If J > Me.TotalPoints Then J = 1
                If modQB.DistanceBetweenLineAndPoint(Me.Points(I).X, Me.Points(I).Y, Me.Points(J).X, Me.Points(J).Y, inPointX, InPointY) < Tol Then Return True
            Next
            Return False
        End Function


        ''' <summary>
        ''' Recomputes the X, Y and Z bounds from all points. Returns False for an empty area and
        ''' leaves Limits unchanged in that case.
        ''' </summary>
        Friend Function Updatelimits() As Boolean
            ' COMMENTS: Updates the Limits of the area
            If Me.TotalPoints <= 0 Then
                Return False
            End If

            ' Seeding from point 1, not from zero, keeps the box correct when all points lie away
            ' from the origin. For example, points at x = 5 and x = 7 give MinX 5 rather than 0.
            Me.Limits.MaxX = Me.Points(1).X
            Me.Limits.MinX = Me.Points(1).X
            Me.Limits.MaxY = Me.Points(1).Y
            Me.Limits.MinY = Me.Points(1).Y
            Me.Limits.MaxZ = Me.Points(1).Z
            Me.Limits.MinZ = Me.Points(1).Z

            Dim I As Int32
            For I = 2 To Me.TotalPoints
                If Me.Points(I).X < Me.Limits.MinX Then Me.Limits.MinX = Me.Points(I).X
                If Me.Points(I).X > Me.Limits.MaxX Then Me.Limits.MaxX = Me.Points(I).X

                If Me.Points(I).Y < Me.Limits.MinY Then Me.Limits.MinY = Me.Points(I).Y
                If Me.Points(I).Y > Me.Limits.MaxY Then Me.Limits.MaxY = Me.Points(I).Y

                If Me.Points(I).Z < Me.Limits.MinZ Then Me.Limits.MinZ = Me.Points(I).Z
                If Me.Points(I).Z > Me.Limits.MaxZ Then Me.Limits.MaxZ = Me.Points(I).Z
            Next I
            Return True

        End Function




        ''' <summary>
        ''' Same closed-polygon edge search as ContainsEdge. When no edge matches, the loop ends
        ''' without a Return, and the function gives the Int32 default 0.
        ''' </summary>
        Friend Function FindEdgeIJ(ByVal I As Int32, ByVal J As Int32) As Int32
            ' COMMENTS: Checks if the Edge connecting point I to J is in the area.If yes,
            ' It return the point number of the start point of Edge, If no then it returns 0
            ' Used in seperating Triangles
            Dim T As Int32
            For T = 1 To Me.TotalPoints
                Dim t1 As Int32
                Dim t2 As Int32
                If T = Me.TotalPoints Then
                    t1 = Me.TotalPoints
                    t2 = 1
                Else
                    t1 = T
                    t2 = T + 1
                End If
                If ((Me.Points(t1).n = I AndAlso Me.Points(t2).n = J) _
                OrElse (Me.Points(t1).n = J AndAlso Me.Points(t2).n = I)) Then
                    Return T
                End If
            Next T

        End Function

        ''' <summary>
        ''' Returns the point numbers in a 1-based array. An empty area yields a one-element array
        ''' holding only slot 0.
        ''' </summary>
        Public Function ListOfPointNumber() As Int32()
            Dim Output() As Int32
            ReDim Output(Me.TotalPoints)
            Dim I As Int32
            For I = 1 To Me.TotalPoints
                Output(I) = Me.Points(I).n
            Next I
            Return Output
        End Function


        ''' <summary>
        ''' Projects the polygon onto the XY plane by ignoring Z. Fewer than three points give 0
        ''' whatever KeepSign is.
        ''' </summary>
        Friend Function CalculateAreaXY(Optional ByVal KeepSign As Boolean = False) As Double
            ' COMMENTS: returns the area in XY PLANE
            If Me.TotalPoints = 0 Then
                Return 0
            ElseIf Me.TotalPoints <= 2 Then
                Return 0
            End If
            Dim CordX() As Double
            Dim CordY() As Double

            ReDim CordX(Me.TotalPoints)
            ReDim CordY(Me.TotalPoints)

            Dim I As Int32
            For I = 1 To Me.TotalPoints
                CordX(I) = Me.Points(I).X
                CordY(I) = Me.Points(I).Y
            Next I

            ' KeepSign returns the signed result from CalculateAreaForChecking.
            ' CalculateCentroidForChecking uses that sign to decide whether to reverse the point
            ' order.
            If KeepSign = True Then
                Return modQB.CalculateAreaForChecking(CordX, CordY)
            Else
                Return System.Math.Abs(modQB.CalculateAreaForChecking(CordX, CordY))
            End If
        End Function

        ''' <summary>
        ''' Produces three copies of this area with rotated coordinates: AreaYZ holds (Y,Z,X) and
        ''' AreaZX holds (Z,X,Y). XY-only methods such as CalculateAreaXY therefore work in the YZ
        ''' and ZX planes when called on those copies. An empty area returns False after the copies
        ''' have already been assigned.
        ''' </summary>
        Friend Function FindAreasInPlanes(ByRef AreaXY As modStrRalladorUtil.udtSpArea, ByRef AreaYZ As modStrRalladorUtil.udtSpArea, ByRef AreaZX As modStrRalladorUtil.udtSpArea) As Boolean
            AreaXY.Initialize()
            AreaYZ.Initialize()
            AreaZX.Initialize()
            AreaXY = Me.Clone
            AreaYZ = Me.Clone
            AreaZX = Me.Clone
            Dim i As Int32

            If Me.TotalPoints = 0 Then
                Return False
            End If
            Dim CordX() As Double
            Dim CordY() As Double
            Dim CordZ() As Double

            ReDim CordX(Me.TotalPoints)
            ReDim CordY(Me.TotalPoints)
            ReDim CordZ(Me.TotalPoints)

            For i = 1 To Me.TotalPoints
                CordX(i) = Me.Points(i).X
                CordY(i) = Me.Points(i).Y
                CordZ(i) = Me.Points(i).Z
            Next i

            ' The rotation is cyclic, so each copy keeps the handedness of the original axes, and
            ' the third coordinate of each copy holds the axis left out of its plane.
            For i = 1 To Me.TotalPoints
                AreaXY.Points(i).X = Me.Points(i).X
                AreaYZ.Points(i).X = Me.Points(i).Y
                AreaZX.Points(i).X = Me.Points(i).Z

                AreaXY.Points(i).Y = Me.Points(i).Y
                AreaYZ.Points(i).Y = Me.Points(i).Z
                AreaZX.Points(i).Y = Me.Points(i).X

                AreaXY.Points(i).Z = Me.Points(i).Z
                AreaYZ.Points(i).Z = Me.Points(i).X
                AreaZX.Points(i).Z = Me.Points(i).Y
            Next i
            Return True

        End Function

        ''' <summary>
        ''' Gives the absolute area of the polygon projected onto each coordinate plane. All three
        ''' outputs stay 0 and False is returned when there are no points.
        ''' </summary>
        Friend Function CalculateAreaIn3Planes(ByRef AreaXY As Double, ByRef AreaYZ As Double, ByRef AreaZX As Double) As Boolean
            AreaXY = 0
            AreaYZ = 0
            AreaZX = 0
            Dim CordX() As Double
            Dim CordY() As Double
            Dim CordZ() As Double

            Dim i As Int32

            If Me.TotalPoints = 0 Then
                Return False
            End If

            ReDim CordX(Me.TotalPoints)
            ReDim CordY(Me.TotalPoints)
            ReDim CordZ(Me.TotalPoints)

            For i = 1 To Me.TotalPoints
                CordX(i) = Me.Points(i).X
                CordY(i) = Me.Points(i).Y
                CordZ(i) = Me.Points(i).Z
            Next i

            ' Each call passes the pair of coordinates that spans the plane. For ZX, Z is used as
            ' the first axis, matching the rotation in FindAreasInPlanes.
            AreaXY = System.Math.Abs(modQB.CalculateAreaForChecking(CordX, CordY))
            AreaYZ = System.Math.Abs(modQB.CalculateAreaForChecking(CordY, CordZ))
            AreaZX = System.Math.Abs(modQB.CalculateAreaForChecking(CordZ, CordX))
            Return True

        End Function

        ''' <summary>
        ''' Returns the XY centroid, with Z left at its Initialize value. An empty area returns the
        ''' initialized point. The Boolean from CalculateCentroidForChecking is not checked.
        ''' </summary>
        Friend Function GetCentroidXY() As udtSpPoint
            ' COMMENTS: returns the centroid coordinates calculated in XY plane
            Dim pointtemp As udtSpPoint
            pointtemp.Initialize()

            If Me.TotalPoints = 0 Then
                Return pointtemp
            End If
            Dim CordX() As Double
            Dim CordY() As Double
            Dim xc As Double
            Dim yc As Double

            ReDim CordX(Me.TotalPoints)
            ReDim CordY(Me.TotalPoints)

            Dim I As Int32
            For I = 1 To Me.TotalPoints
                CordX(I) = Me.Points(I).X
                CordY(I) = Me.Points(I).Y
            Next I
            CalculateCentroidForChecking(CordX, CordY, xc, yc)
            pointtemp.X = xc
            pointtemp.Y = yc
            Return pointtemp
        End Function

        ''' <summary>
        ''' Computes the centroid of the 1-based polygon CordX/CordY. Polygons of up to four points
        ''' use the plain vertex average, which equals the area centroid for a triangle. Larger
        ''' polygons are split into vertical strips, one per edge, and their area moments are
        ''' summed.
        ''' </summary>
        Friend Function CalculateCentroidForChecking(ByRef CordX() As Double, ByRef CordY() As Double, _
        ByRef xc As Double, ByRef yc As Double) As Boolean

            Dim totp As Int32
            ' UBound is taken as the point count, which assumes slot 0 is unused. An array holding
            ' only slot 0 returns False with xc and yc unchanged.
            totp = UBound(CordX)
            Dim Ax As Double
            Dim bx As Double
            Dim Cx As Double
            Dim Cy As Double
            If totp = 0 Then Return False

            Dim t1 As Int32
            Dim t2 As Int32
            Dim b As Double
            Dim ca As Double
            Dim cap As Double
            Dim capp As Double
            Dim JJ As Double = 1.0#
            Dim TotalArea As Double
            Dim TempX As Double
            Dim TempY As Double
            ' With 4 or fewer points there is no area weighting. For example, (0,0), (2,0), (0,2)
            ' gives (0.667, 0.667).
            If totp <= 4 Then
                For t1 = 1 To totp
                    TempX += CordX(t1)
                    TempY += CordY(t1)
                Next
                xc = TempX / totp
                yc = TempY / totp
                Return True
            End If


            Dim Area As Double = modQB.CalculateAreaForChecking(CordX, CordY)
            Dim X(totp) As Double
            Dim Y(totp) As Double
            ' A negative signed area makes the copy run in reverse order. Otherwise the order is
            ' kept, so the strip sums below always run in the same direction.
            If Area < 0 Then
                t2 = 0
                For t1 = totp To 1 Step -1
                    t2 += 1
                    X(t2) = CordX(t1)
                    Y(t2) = CordY(t1)
                Next
            Else
                For t1 = 1 To totp
                    X(t1) = CordX(t1)
                    Y(t1) = CordY(t1)
                Next
            End If

            ' The last edge closes from point totp back to point 1.
            For t1 = 1 To totp
                If t1 < totp Then
                    Ax = X(t1)
                    bx = Y(t1)
                    Cx = X(t1 + 1)
                    Cy = Y(t1 + 1)
                Else
                    Ax = X(t1)
                    bx = Y(t1)
                    Cx = X(1)
                    Cy = Y(1)
                End If
                ' All coordinates are shifted so that point 1 is the origin. This keeps products
                ' small when the polygon lies far from (0,0), and X(1) and Y(1) are added back at
                ' the end.
                Ax = Ax - X(1)
                bx = bx - Y(1)
                Cx = Cx - X(1)
                Cy = Cy - Y(1)

                ' Each strip is a rectangle of width b and height ca, plus a triangle of width b
                ' and height cap. Cx is reused to hold the rectangle area b*ca, and capp is the
                ' triangle area. Example edge from (1,0) to (3,2): b = 2, ca = 0 and cap = 2 give
                ' a rectangle of 0 and a triangle of 2.
                b = Cx - Ax
                ca = bx
                cap = Cy - bx
                capp = 0.5 * b * cap
                Cx = b * ca

                ' The rectangle centroid is at x = Ax + b/2 and the triangle centroid at x = Ax +
                ' 2b/3. In the example the triangle adds 2 * (1 + 4/3), about 4.667, to TempX. JJ
                ' is a constant factor of 1.
                TempX = TempX + JJ * Cx * (Ax + b / 2.0#) + JJ * capp * (Ax + 2.0# * b / 3.0#)
                TempY = TempY + JJ * Cx * ca / 2.0#
                ' In y, the rectangle centroid sits at ca/2 and the triangle centroid at ca +
                ' cap/3, measured from the shifted origin.
                TempY = TempY + JJ * capp * (ca + cap / 3.0#)
                TotalArea += capp + Cx
            Next t1

            ' Strips for edges with negative b carry negative area, so the sums net out to the
            ' polygon itself. A polygon whose total is 0 makes this division give a non-finite
            ' Double.
            xc = TempX / TotalArea + X(1)
            yc = TempY / TotalArea + Y(1)
            Return True
        End Function


        ''' <summary>
        ''' Averages X, Y and Z over 1 to 4 points. Any other count returns False, with all three
        ''' outputs set to 0.
        ''' </summary>
        Friend Function GetQuickCentroidForQuadOrtriangle(ByRef Xc As Double, ByRef Yc As Double, _
        ByRef Zc As Double) As Boolean
            Xc = 0
            Yc = 0
            Zc = 0
            If Me.TotalPoints < 1 OrElse Me.TotalPoints > 4 Then Return False

            Dim I As Int32
            For I = 1 To Me.TotalPoints
                Xc = Xc + Me.Points(I).X
                Yc = Yc + Me.Points(I).Y
                Zc = Zc + Me.Points(I).Z
            Next I

            Xc = Xc / Me.TotalPoints
            Yc = Yc / Me.TotalPoints
            Zc = Zc / Me.TotalPoints
            Return True
        End Function
        ''' <summary>
        ''' Joins several 1-based areas into one line network, removes shared edges, splits lines at
        ''' points and crossings, adds connecting lines, and triangulates the result with
        ''' MakeTriangles. The triangles are returned. Each display call shows the current lines
        ''' between steps.
        ''' </summary>
        Friend Function AreasTriangles(ByVal TotAreas As Int32, ByVal Areas() As udtSpArea) As udtSpArea()
            Dim TempTotalLines As Int32 = 0
            Dim TempTotalPoints As Int32 = 0
            Dim TempPoint() As udtSpPoint
            Dim TempAreaX As udtSpArea
            ' TempTotalLines takes the upper bound of the point array from AddPointNumbers, so
            ' from here it holds the number of points, not lines.
            TempPoint = TempAreaX.AddPointNumbers(TotAreas, Areas)
            TempTotalLines = UBound(TempPoint)
            TempTotalPoints = 0
            Dim I As Int32
            ' The total vertex count across all areas equals the total edge count, because each
            ' closed polygon has as many edges as points.
            For I = 1 To TotAreas
                TempTotalPoints = TempTotalPoints + Areas(I).TotalPoints
            Next I
            'now make all the lines of the areass
            Dim LineTempTemp() As udtSpLine
            ReDim LineTempTemp(TempTotalPoints)
            TempTotalPoints = 0
            Dim J As Int32
            For I = 1 To TotAreas
                For J = 1 To Areas(I).TotalPoints

                    TempTotalPoints = TempTotalPoints + 1
                    ' Each edge is cloned from its area's points and closes back to point 1. Tag
                    ' stores the source area index as text.
                    LineTempTemp(TempTotalPoints).pt1 = Areas(I).Points(J).Clone
                    If J = Areas(I).TotalPoints Then
                        LineTempTemp(TempTotalPoints).Pt2 = Areas(I).Points(1).Clone
                    Else
                        LineTempTemp(TempTotalPoints).Pt2 = Areas(I).Points(J + 1).Clone
                    End If
                    LineTempTemp(TempTotalPoints).Tag = CStr(I)
                    LineTempTemp(TempTotalPoints).alive = True
                Next J

            Next I

            MeshingDisplayFormShowing = False
            DisplayLines(LineTempTemp, TempPoint, "lines")
            MeshingDisplayFormShowing = True
            ' An edge is treated as a duplicate when it joins the same two point numbers, in
            ' either direction. Only the first copy stays alive. Example: area 1 has edge 2 to 3
            ' and area 2 has edge 3 to 2, so the second is marked dead.
            For I = 1 To TempTotalPoints
                If LineTempTemp(I).alive Then
                    For J = I + 1 To TempTotalPoints
                        If LineTempTemp(J).alive = True Then
                            If LineTempTemp(I).pt1.n = LineTempTemp(J).pt1.n AndAlso _
                            LineTempTemp(I).Pt2.n = LineTempTemp(J).Pt2.n Then
                                LineTempTemp(J).alive = False

                            ElseIf LineTempTemp(I).pt1.n = LineTempTemp(J).Pt2.n AndAlso _
                            LineTempTemp(I).Pt2.n = LineTempTemp(J).pt1.n Then
                                LineTempTemp(J).alive = False

                            End If
                        End If
                    Next J
                End If
            Next I
            Dim TempLineX() As udtSpLine

            Dim TempTotalPoints2 As Int32
            TempTotalPoints2 = TempTotalPoints
            ReDim TempLineX(TempTotalPoints)
            ' Each line is cloned into TempLineX before the alive lines are copied back to the
            ' front of LineTempTemp. Dead lines are dropped, and the order of the survivors is
            ' kept.
            For I = 1 To TempTotalPoints
                TempLineX(I) = LineTempTemp(I).Clone
            Next I
            TempTotalPoints = 0
            For I = 1 To TempTotalPoints2
                If TempLineX(I).alive Then
                    TempTotalPoints = TempTotalPoints + 1
                    LineTempTemp(TempTotalPoints) = TempLineX(I).Clone
                End If
            Next I

            ' Trims the array to the surviving lines so the splitting routines see only live
            ' edges.
            ReDim Preserve LineTempTemp(TempTotalPoints)
            Call DivideLinesPointBased(TempTotalPoints, LineTempTemp, TempTotalLines, TempPoint, 0, Nothing, Nothing, Nothing, Nothing, Nothing, True)
            Call DivideLinesIntersectionBased(TempTotalPoints, LineTempTemp, TempTotalLines, TempPoint)
            Dim TotalCount As Int32

            ' Room for twice the current line count is reserved before AddLines. TotalCount is
            ' passed to AddLines along with the array.
            TotalCount = TempTotalPoints * 2
            ReDim Preserve LineTempTemp(TotalCount)


            Dim TempLine2DIStance() As UdtDistanceIndex
            ' Distances between all points are built once from the shared point list and reused by
            ' both AddLines calls.
            TempLine2DIStance = modStrRalladorUtil.udtSpPoint.EstablishDistanceMatrixForPoints(TempTotalLines, TempPoint)

            MeshingDisplayFormShowing = False
            DisplayLines(LineTempTemp, TempPoint, "lines")
            MeshingDisplayFormShowing = True
            AddLines(TempTotalLines, TempPoint, TempLine2DIStance, _
            TempTotalPoints, TotalCount, LineTempTemp, 2, True)
            MeshingDisplayFormShowing = False
            DisplayLines(LineTempTemp, TempPoint, "lines")
            MeshingDisplayFormShowing = True
            ' The second pass passes twice the point count and False in place of the 2 and True
            ' used in the first.
            AddLines(TempTotalLines, TempPoint, TempLine2DIStance, _
            TempTotalPoints, TotalCount, LineTempTemp, TempTotalLines * 2, False)

            MeshingDisplayFormShowing = True
            DisplayLines(LineTempTemp, TempPoint, "lines")
            MeshingDisplayFormShowing = True
            Dim XCord() As Double
            Dim YCord() As Double
            ReDim XCord(TempTotalLines)
            ReDim YCord(TempTotalLines)
            ' MakeTriangles takes separate 1-based coordinate arrays built from the point list.
            For I = 1 To TempTotalLines
                XCord(I) = TempPoint(I).X
                YCord(I) = TempPoint(I).Y
            Next I
            Dim EP1() As Int32
            Dim EP2() As Int32
            ReDim EP1(TempTotalPoints)
            ReDim EP2(TempTotalPoints)
            ' Each line is reduced to its two endpoint numbers, EP1 and EP2, indexed the same way
            ' as the lines.
            For I = 1 To TempTotalPoints

                EP1(I) = LineTempTemp(I).pt1.n
                EP2(I) = LineTempTemp(I).Pt2.n
            Next I
            ' I have the last condition to insert is that mesh shoud not alter the original mesh
            ' I must check all the triangular sub areas with all origianl areas
            Dim TempSubAreas() As modStrRalladorUtil.udtSpArea
            MeshingDisplayFormShowing = False
            DisplayLines(LineTempTemp, TempPoint, "lines")
            MeshingDisplayFormShowing = True
            ' The resulting sub-areas are built from the final line set, which still includes the
            ' edges of the original areas.
            TempSubAreas = MakeTriangles(TempTotalLines, XCord, YCord, TempTotalPoints, EP1, EP2)

            MeshingDisplayFormShowing = True
            DisplayLinesAreas(TempSubAreas, LineTempTemp, TempPoint, "Lines+Areas", True)
            MeshingDisplayFormShowing = True

            Return TempSubAreas
        End Function
    End Structure
End Module
