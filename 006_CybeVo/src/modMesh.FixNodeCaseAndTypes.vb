Imports System.Drawing.Design

Imports Microsoft.Win32.SafeHandles


Partial Friend Module modMesh


    ''' <summary>
    ''' Traces one closed boundary from unordered lines. Returns an area with TotalPoints 0 when a
    ''' point touches more than two lines or fewer than two, so callers must check the point count.
    ''' </summary>
    Private Function GetAreaFromLines(ByVal InLines() As modStrRalladorUtil.udtSpLine) As modStrRalladorUtil.udtSpArea

        ' Pass in lines that are assumed connected and not intersecting.
        ' They should also not include any points that act as vertices

        ' First renumber the line points

        Dim TotalLinesPassedIn As Integer = UBound(InLines)
        Dim OutArea As New modStrRalladorUtil.udtSpArea
        ' Points are 1-based; index 0 stays unused here and in RL, PT and the point tables below.
        ReDim OutArea.Points(0) ' since this will start counting at one.

        ' Works on copies so that renumbering pt1.n and Pt2.n does not touch the caller's lines.
        Dim RL(TotalLinesPassedIn) As modStrRalladorUtil.udtSpLine

        For j As Integer = 1 To TotalLinesPassedIn
            RL(j) = InLines(j).Clone
        Next j

        ' Renumber the points
        Dim TotalPoints As Integer = 0
        Dim PT() As modStrRalladorUtil.udtSpPoint
        ReDim PT(0)

        For j As Integer = 1 To TotalLinesPassedIn
            ' The point table below is indexed by these numbers, so endpoints shared by two lines
            ' must come back with the same number.
            RL(j).pt1.n = OutArea.AddPointForNumbering(RL(j).pt1.X, RL(j).pt1.Y, TotalPoints, PT)
            RL(j).Pt2.n = OutArea.AddPointForNumbering(RL(j).Pt2.X, RL(j).Pt2.Y, TotalPoints, PT)
        Next j

        MeshingDisplayFormShowing = False
        DisplayLines(RL, PT, "Column Mesh Outer lines")
        MeshingDisplayFormShowing = True


        ' Make a table of which points each point is connected to
        ' The i'th point is connected to the points tblPointLineInfo(i, 1) and tblPointLineInfo(i, 2)
        ' Both entries should be non zero.

        ' If we end up with a point for which an entry of tblPointLineInfo is zero, then
        ' we have an error in the input data
        Dim tblPointLineInfo(TotalPoints, 2) As Integer
        ' Each point records at most two neighbour points; slot value 0 means "not yet filled".
        Dim ErrorFlag As Boolean = False
        For j As Integer = 1 To TotalLinesPassedIn
            Dim n1 As Integer = RL(j).pt1.n
            Dim n2 As Integer = RL(j).Pt2.n
            ' now we need to see if this matches earlier data
            If tblPointLineInfo(n1, 1) = 0 Then
                tblPointLineInfo(n1, 1) = n2
            ElseIf tblPointLineInfo(n1, 2) = 0 Then
                tblPointLineInfo(n1, 2) = n2
            Else
                ' We have a mistake here. This point touches more than two lines
                ErrorFlag = True
                Exit For
            End If
            ' now we need to see if this matches earlier data
            If tblPointLineInfo(n2, 1) = 0 Then
                tblPointLineInfo(n2, 1) = n1
            ElseIf tblPointLineInfo(n2, 2) = 0 Then
                tblPointLineInfo(n2, 2) = n1
            Else
                ' We have a mistake here. This point touches more than two lines
                ErrorFlag = True
                Exit For
            End If
        Next j

        If Not ErrorFlag Then
            ' See if any points don't get a full set of lines.
            For Point As Integer = 1 To TotalPoints
                ' A point with fewer than two neighbours means the lines form an open chain rather
                ' than a loop.
                If tblPointLineInfo(Point, 1) = 0 OrElse tblPointLineInfo(Point, 2) = 0 Then
                    ErrorFlag = True
                    Exit For
                End If
            Next Point
        End If

        If ErrorFlag Then
            ' We have a mistake here. The lines do not form a single closed boundary
            GetAreaFromLines = OutArea
            Exit Function
        End If

        ' We now have a point table. Each point should touch exactly two lines

        ' Since each line connects with two other lines at its points, we can traverse the entire
        ' boundary simply by following both points of each line
        Dim PointOrder(TotalPoints) As Integer
        Dim ICurrent As Integer = 0
        Dim CurrentLine As Integer = 1
        Dim PreviousLine As Integer = 0

        Dim Counter As Integer = 0
        While ICurrent <> TotalPoints
            If PreviousLine = 0 Then
                ICurrent += 1
                ' The walk starts at point 1 and steps first to its slot-1 neighbour. The
                ' direction is arbitrary; MakeCounterClockWise below fixes the orientation.
                PointOrder(ICurrent) = CurrentLine
                PreviousLine = CurrentLine
                CurrentLine = tblPointLineInfo(CurrentLine, 1)
            Else
                ICurrent += 1
                PointOrder(ICurrent) = CurrentLine
                Dim Temp As Integer = CurrentLine
                ' The next point is the neighbour we did not come from. For example, with
                ' neighbours 3 and 7 and a previous point of 3, the sum 3 + 7 - 3 gives 7.
                CurrentLine = tblPointLineInfo(CurrentLine, 1) + tblPointLineInfo(CurrentLine, 2) - PreviousLine
                PreviousLine = Temp
            End If
            Counter += 1
            If Counter > TotalPoints Then
                ' Escape this if something messed up
                Exit While
            End If
        End While

        If ICurrent <> TotalPoints Then

            ' Something has gone wrong here. We have not come back to the starting line
            GetAreaFromLines = OutArea
            Exit Function
        End If

        ' Now using the array PointOrder(), we can fill the output area OutArea;

        ReDim Preserve OutArea.Points(TotalPoints)
        OutArea.TotalPoints = TotalPoints
        For j As Integer = 1 To TotalPoints
            OutArea.Points(j) = PT(PointOrder(j)).Clone
        Next j

        OutArea.MakeCounterClockWise()

        GetAreaFromLines = OutArea

    End Function

    ''' <summary>
    ''' Replaces area i1 with the outer boundary of the areas in adjMesh, and retires those areas.
    ''' It returns True only if the merged area is an adequate triangle or quad; otherwise Mesh is
    ''' left unchanged.
    ''' </summary>
    Friend Function HandleOneFixNodeCase(ByVal i1 As Integer, ByVal j1 As Integer,
                                         ByRef TotalMesh As Integer, ByRef Mesh() As modStrRalladorUtil.udtSpArea,
                                         ByVal adjMesh() As Integer, ByRef totPts As Integer, ByRef Pts1() As modStrRalladorUtil.udtSpPoint) _
                                         As Boolean
        ' This case arises when two points coincide in the region to be merged.
        ' For the moment, only one point is assumed to be the culprit.
        ' However, since there may be more than one mesh involved, all lines from the adjacent meshes shall
        ' be collected and the merging done as if both points were identical.
        ' For the moment, the output is expected to have 3 or 4 lines.

        Dim TotalMeshingAreas As Integer = UBound(adjMesh) ' number of adjacent areas, not including i1
        ' Without adjacent areas there is nothing to merge, so the mesh is left as it is.
        If TotalMeshingAreas = 0 Then
            HandleOneFixNodeCase = False
            Exit Function
        End If

        ' Saved now because Mesh(i1) is overwritten by Area1 below, and Area1 does not carry
        ' MatTag.
        Dim MatTag As String = Mesh(i1).MatTag ' Material type to use

        ' Collect the lines and points from all the areas
        Dim TotalLines As Integer = TotalMeshingAreas
        Dim ML(TotalMeshingAreas) As modStrRalladorUtil.udtSpArea ' temporary area to store the lines to be merged

        For j As Integer = 1 To TotalMeshingAreas
            ML(j) = Mesh(adjMesh(j)).Clone
        Next j

        ' Now merge these lines to obtain the outer boundary
        Dim Area1 As modStrRalladorUtil.udtSpArea = GetAreaFromLines(FindOuterBoundaryFromAreas(TotalLines, ML, totPts, Pts1, False))

        For j As Integer = 1 To Area1.TotalPoints
            ' Renumbers each boundary point against the global point list. Where the number
            ' matches a point of an adjacent area, that point's record is copied in, so the merged
            ' area reuses the existing node.
            Area1.Points(j).n = Area1.AddPointForNumbering(Area1.Points(j).X, Area1.Points(j).Y, totPts, Pts1)
            Dim flg As Boolean = False
            For i As Integer = 1 To TotalMeshingAreas
                For k As Integer = 1 To ML(i).TotalPoints
                    If Area1.Points(j).n = ML(i).Points(k).n Then
                        ' This should be the location for an error in the adjacent area
                        Area1.Points(j) = ML(i).Points(k).Clone()
                        flg = True
                        Exit For
                    End If
                Next k

                If flg Then
                    Exit For
                End If
            Next i
        Next j

        ' The merged area keeps i1's Tag and factor. MatTag is restored separately after the
        ' replacement.
        Area1.Tag = Mesh(i1).Tag
        Area1.factor = Mesh(i1).factor

        Dim AreaOK As Boolean = False

        Area1.InnerAngles(True)
        ' Only 3 or 4 boundary points are accepted. Any other count, including the empty error
        ' area, leaves Mesh(i1) and the adjacent areas untouched.
        Select Case Area1.TotalPoints
            Case 3
                AreaOK = modMesh.TriangleIsAdequate(Area1)
                If AreaOK Then
                    Mesh(i1) = Area1.Clone()
                End If
            Case 4
                AreaOK = modMesh.QuadIsAdequate(Area1)
                If AreaOK Then
                    Mesh(i1) = Area1.Clone
                End If
        End Select

        If AreaOK Then
            ' Area1 is a suitable replacement for the existing area
            For j As Integer = 1 To TotalMeshingAreas
                ' Adjacent areas are marked dead rather than removed, so mesh indices held
                ' elsewhere stay valid.
                Mesh(adjMesh(j)).alive = False
            Next j
            ' This is set after the loop, so i1 stays alive even if it also appears in adjMesh.
            Mesh(i1).alive = True
            Mesh(i1).MatTag = MatTag

            ' Show this area
            MeshingDisplayFormShowing = False
            DisplayMeshForMergedAreas5OrModeNodes(i1, Mesh, Area1)
            MeshingDisplayFormShowing = True
        End If

        HandleOneFixNodeCase = AreaOK
    End Function
    Friend Function QuadIsAdequate(ByVal InArea As modStrRalladorUtil.udtSpArea) As Boolean

        ' Assuming InArea with four points, make sure all angles are far away from zero or 180 degrees
        If InArea.TotalPoints <> 4 Then
            QuadIsAdequate = False
            Exit Function
        End If
        Dim Ang() As Double = InArea.InnerAngles(True)
        Dim OK As Boolean = True
        For i As Integer = 1 To InArea.TotalPoints
            ' The bounds are strict. 30 or 150 exactly fails, while a rectangle (90, 90, 90, 90)
            ' passes.
            If Not (Ang(i) > 30 And Ang(i) < 150) Then
                OK = False
            End If
        Next i

        QuadIsAdequate = OK
    End Function

    Friend Function TriangleIsAdequate(ByVal InArea As modStrRalladorUtil.udtSpArea) As Boolean

        ' Assuming InArea with three points, make sure all angles are far away from zero or 180 degrees
        If InArea.TotalPoints <> 3 Then
            TriangleIsAdequate = False
            Exit Function
        End If
        Dim Ang() As Double = InArea.InnerAngles(True)
        Dim OK As Boolean = True
        For i As Integer = 1 To InArea.TotalPoints
            ' The bounds are strict. Because the angles sum to 180, two angles of 30 force a third
            ' of 120, which fails. Angles of 50, 60 and 70 pass.
            If Not (Ang(i) > 20 And Ang(i) < 120) Then
                OK = False
            End If
        Next i

        TriangleIsAdequate = OK
    End Function

    Public Structure TYMPOINT
        Public x As Double
        Public y As Double
        Public z As Double
        Public commonto As Integer
        Public pobj As Integer
        Public alive As Boolean

        ''' <summary>
        ''' Every field is a value type, so a plain field copy gives an independent point.
        ''' </summary>
        Public Function Clone() As TYMPOINT
            Dim Copy As TYMPOINT
            Copy.x = x
            Copy.y = y
            Copy.z = z
            Copy.commonto = commonto
            Copy.pobj = pobj
            Copy.alive = alive
            Clone = Copy
        End Function

        Public Function Initialize() As Boolean
            x = 0
            y = 0
            z = 0
            commonto = 0
            pobj = 0
            alive = False
            Initialize = True
        End Function
    End Structure

    Public Structure TYMLINE
        Public point() As Integer
        Public lobj As Integer
        Public LeftDone As Boolean
        Public LeftArea As Integer
        Public RightDone As Boolean
        Public RightArea As Integer
        Public alive As Boolean

        ''' <summary>
        ''' Calling point.Clone on Nothing throws, so Initialize must run before Clone. The copied
        ''' Integer array does not share storage with the original.
        ''' </summary>
        Public Function Clone() As TYMLINE
            Dim Copy As TYMLINE
            Copy.point = DirectCast(point.Clone(), Integer())
            Copy.lobj = lobj
            Copy.LeftDone = LeftDone
            Copy.LeftArea = LeftArea
            Copy.RightDone = RightDone
            Copy.RightArea = RightArea
            Copy.alive = alive
            Clone = Copy
        End Function

        Public Function Initialize() As Boolean
            ' Gives indices 0 to 2.
            ReDim point(2)
            lobj = 0
            LeftDone = False
            LeftArea = 0
            RightDone = False
            RightArea = 0
            alive = False
            Initialize = True
        End Function
    End Structure

    Public Structure TYEdge
        Public jn As Integer
        Public RD As Double
        Public x As Double
        Public y As Double
        Public z As Double
        Public tag As String

        Public Function Clone() As TYEdge
            Dim Copy As TYEdge
            Copy.jn = jn
            Copy.RD = RD
            Copy.x = x
            Copy.y = y
            Copy.z = z
            ' Strings are immutable, so sharing the reference is enough.
            Copy.tag = tag
            Clone = Copy
        End Function

        Public Function Initialize() As Boolean
            jn = 0
            RD = 0
            x = 0
            y = 0
            z = 0
            tag = ""
            Initialize = True
        End Function
    End Structure

    Public Structure TYMAREA
        Public numpnts As Integer
        Public point() As Integer
        Public lelm() As Integer
        Public aelm As Integer
        Public aobj As Integer
        Public meshed As Boolean
        Public alive As Boolean

        ''' <summary>
        ''' Both point and lelm must be allocated, for example by Initialize, before Clone is
        ''' called, or Clone throws.
        ''' </summary>
        Public Function Clone() As TYMAREA
            Dim Copy As TYMAREA
            Copy.numpnts = numpnts
            Copy.point = DirectCast(point.Clone(), Integer())
            Copy.lelm = DirectCast(lelm.Clone(), Integer())
            Copy.aelm = aelm
            Copy.aobj = aobj
            Copy.meshed = meshed
            Copy.alive = alive
            Clone = Copy
        End Function

        Public Function Initialize() As Boolean
            numpnts = 0
            ReDim point(0)
            ReDim lelm(0)
            aelm = 0
            aobj = 0
            meshed = False
            alive = False
            Initialize = True
        End Function
    End Structure

    Public Structure TYLINESATPOINT
        Public numlines As Integer
        Public lines() As Integer
        Public angles() As Double

        ''' <summary>
        ''' lines and angles must be allocated before Clone is called, or it throws.
        ''' </summary>
        Public Function Clone() As TYLINESATPOINT
            Dim Copy As TYLINESATPOINT
            Copy.numlines = numlines
            Copy.lines = DirectCast(lines.Clone(), Integer())
            Copy.angles = DirectCast(angles.Clone(), Double())
            Clone = Copy
        End Function

        Public Function Initialize() As Boolean
            numlines = 0
            ReDim lines(0)
            ReDim angles(0)
            Initialize = True
        End Function
    End Structure

    Public Structure TYAreaObjectElement
        Public numpnts As Integer
        Public x() As Integer
        Public y() As Integer
        Public z() As Integer
        Public aobj As Integer
        Public alive As Boolean

        ''' <summary>
        ''' x, y and z must be allocated before Clone is called, or it throws.
        ''' </summary>
        Public Function Clone() As TYAreaObjectElement
            Dim Copy As TYAreaObjectElement
            Copy.numpnts = numpnts
            Copy.x = DirectCast(x.Clone(), Integer())
            Copy.y = DirectCast(y.Clone(), Integer())
            Copy.z = DirectCast(z.Clone(), Integer())
            Copy.aobj = aobj
            Copy.alive = alive
            Clone = Copy
        End Function

        Public Function Initialize() As Boolean
            numpnts = 0
            ReDim x(0)
            ReDim y(0)
            ReDim z(0)
            aobj = 0
            alive = False
            Initialize = True
        End Function
    End Structure

    Public Structure udtDimension
        Public LengthTol As Double
    End Structure

End Module
