''' <summary>
''' The two ends of the cookie cut that Class1 runs around FillMeshPolyArrays and MeshPoly:
''' loading the slab's lines into the mesh arrays, and meshing the areas that MeshPoly traced.
''' </summary>
Partial Module modMesh

    ''' <summary>
    ''' Clears the mesh arrays and loads them with Points (numbered as the lines' pt1.n and Pt2.n
    ''' give them) and the live lines of InLines (from index 1), then cuts every line where it
    ''' crosses another or passes through a point, so MPoint(1..NumberMPoints) and
    ''' MLine(1..NumberMLines) hold the cut lines.
    ''' </summary>
    Friend Sub ProcessSlabLinesForCookieCut(ByVal InLines() As udtSpLine, ByVal Points() As udtSpPoint)
        Dim totalPoints As Integer = 0
        For i = 1 To UBound(InLines)
            totalPoints = Math.Max(totalPoints, Math.Max(InLines(i).pt1.n, InLines(i).Pt2.n))
        Next
        NumberMPoints = 0
        NumberMLines = 0
        NumberMAreas = 0
        CheckMMemoryClear("MPoint", totalPoints + 1, MaxMPoints)
        CheckMMemoryClear("MLine", UBound(InLines) + 1, MaxMLines)
        CheckMMemoryClear("MArea", 1, MaxMAreas)
        For i = 1 To totalPoints
            CheckMMemoryPreserve("MPoint", 1, NumberMPoints, MaxMPoints)
            NumberMPoints += 1
            With MPoint(NumberMPoints)
                .x = Points(i).X
                .y = Points(i).Y
                .z = Points(i).Z
                .pobj = 0
                .alive = True
            End With
        Next
        For i = 1 To UBound(InLines)
            If Not InLines(i).alive Then Continue For
            Dim n1 As Integer = InLines(i).pt1.n, n2 As Integer = InLines(i).Pt2.n
            If n1 < 1 OrElse n2 < 1 OrElse n1 = n2 Then Continue For
            AddLinetoMeshArrays(0, 0, 0, 0, 0, 0, n1, n2, False)
        Next
        DivideMeshLinesatIntersections()
    End Sub

    ''' <summary>
    ''' Meshes the live areas that MeshPoly traced: each area's outline is divided so that no
    ''' edge is longer than the run's maximum mesh size (an edge shared by two areas is divided
    ''' alike on both sides), and areas of more than four corners are meshed into quads and
    ''' triangles (FillMeshesForUdtAreas). Returns the elements from index 1.
    ''' </summary>
    Friend Function PerformGeneralMeshingAfterCookieCut() As udtSpArea()
        CleanMareas()
        CleanMAreasDuplicatePoints()
        Dim careas(NumberMAreas) As udtSpArea
        Dim total As Integer = 0
        For i = 1 To NumberMAreas
            If Not MArea(i).alive OrElse MArea(i).numpnts < 3 Then Continue For
            Dim xs As New List(Of Double), ys As New List(Of Double)
            For j = 1 To MArea(i).numpnts
                Dim a As TYMPOINT = MPoint(MArea(i).point(j))
                Dim b As TYMPOINT = MPoint(MArea(i).point(If(j = MArea(i).numpnts, 1, j + 1)))
                Dim pieces As Integer = 1
                If RunMaxMeshSize > 0 Then pieces = Math.Max(1, CInt(Math.Ceiling(Math.Sqrt((b.x - a.x) ^ 2 + (b.y - a.y) ^ 2) / RunMaxMeshSize - 0.000001)))
                For k = 0 To pieces - 1
                    xs.Add(a.x + (b.x - a.x) * k / pieces)
                    ys.Add(a.y + (b.y - a.y) * k / pieces)
                Next
            Next
            total += 1
            With careas(total)
                .Initialize()
                .TotalPoints = xs.Count
                ReDim .Points(.TotalPoints)
                For j = 1 To .TotalPoints
                    .Points(j) = New udtSpPoint(xs(j - 1), ys(j - 1), 0)
                    .Points(j).n = j
                    .Points(j).alive = True
                Next
                .alive = True
                .factor = 1
                .Weight = 1
                .Updatelimits()
            End With
        Next
        Dim ans(0) As udtSpArea
        Dim size As Integer = 0, totalMeshes As Integer = 0
        FillMeshesForUdtAreas(0, total, careas, size, totalMeshes, ans, RunMaxMeshSize)
        ReDim Preserve ans(totalMeshes)
        Return ans
    End Function

End Module
