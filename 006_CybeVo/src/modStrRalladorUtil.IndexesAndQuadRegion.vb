' Builds and queries a spatial subdivision over a model's points, lines and areas: each element
' becomes an axis-aligned box (array slots 1..3 are the three axes), boxes go into a tree whose
' regions split into four quadrants on the first two axes, and queries collect element ids from
' leaves that overlap a search box. The tree arrays, their counts, MaxElements and
' OctRegionsNotPossible are state shared across the partial structure. The Create routines rebuild
' a tree from scratch, AddtoOctRegionUDTPoint keeps the point tree current, and KillOctRegions
' switches to a fallback where FindNeighborPoints lists every alive point. The line and area trees
' take their outer bounds from the point tree's root, so the point tree is built first when
' missing.
Imports Microsoft.VisualBasic.Logging
Imports System.Threading.Thread
Imports System.Security
Imports System.Security.Permissions

Partial Module modStrRalladorUtil
    ''' <summary>
    ''' Growable 1-based list of distinct integers: Value(1..Total) holds the entries, slot 0 is
    ''' unused, and the array may run past Total as spare capacity.
    ''' </summary>
    Structure UdtIntegerIndex
        Public Total As Integer
        Public Value() As Integer
        ''' <summary>
        ''' Copies the count and an independent copy of the Integer array, so adding to the clone
        ''' leaves the original's entries untouched.
        ''' </summary>
        Friend Function Clone() As UdtIntegerIndex
            Dim IntInd As New UdtIntegerIndex
            IntInd.Total = Me.Total
            IntInd.Value = Me.Value.Clone
            Return IntInd
        End Function
        ''' <summary>
        ''' Allocates Value with upper bound index and empties the list; this must run before
        ''' AddValue, which reads UBound(Value).
        ''' </summary>
        Friend Sub Intialize(index As Integer)
            Me.Total = 0
            ReDim Me.Value(index)
        End Sub
        ''' <summary>
        ''' Adds InValue only when absent and returns its 1-based position either way. Example: with
        ''' Total 3 and Value(1..3) = 5, 7, 9, AddValue(7) returns 2 with no change, while
        ''' AddValue(4) makes Total 4, stores 4 at position 4 and returns 4.
        ''' </summary>
        Friend Function AddValue(InValue As Integer) As Integer
            Dim i As Integer, Found As Boolean
            Found = False
            ' Linear scan, so each call costs O(Total); the first match's position is returned at
            ' once.
            For i = 1 To Me.Total
                If InValue = Me.Value(i) Then
                    Found = True
                    AddValue = i
                    Exit Function
                End If
            Next i
            If Not Found Then
                Me.Total += 1
                ' Grows by 21 slots at a time rather than one, so ReDim Preserve copies the array
                ' only every 21 additions; e.g. UBound 3 with Total 4 becomes 0..24.
                If UBound(Me.Value) < Me.Total Then
                    ReDim Preserve Me.Value(0 To Me.Total + 20)
                End If
                Me.Value(Me.Total) = InValue
                AddValue = Me.Total
            Else
                AddValue = 0
            End If
        End Function
        ''' <summary>
        ''' Trims spare capacity so UBound(Value) equals Total; a later AddValue grows it again.
        ''' </summary>
        Friend Sub Compress()
            ReDim Preserve Me.Value(0 To Me.Total)
        End Sub
    End Structure

    ''' <summary>
    ''' Same 1-based count-plus-array layout as UdtIntegerIndex, holding Double entries and with no
    ''' add helper.
    ''' </summary>
    Structure UdtDoubleIndex
        Public Total As Integer
        Public Value() As Double
        Friend Function Clone() As UdtDoubleIndex
            Dim DblInd As New UdtDoubleIndex
            DblInd.Total = Me.Total
            DblInd.Value = Me.Value.Clone
            Return DblInd
        End Function
    End Structure

    ''' <summary>
    ''' Index holds positions into Distance, so SortedDistance(k) returns the distance stored at
    ''' Index(k); e.g. Index(1) = 4 makes SortedDistance(1) return Distance(4).
    ''' </summary>
    Structure UdtDistanceIndex
        Public Total As Integer
        Public Index() As Integer
        Public Distance() As Double
        Friend Function SortedDistance(ByVal value As Integer) As Double
            SortedDistance = Me.Distance(Me.Index(value))
        End Function
    End Structure

    ''' <summary>
    ''' Counted 1-based list of Double index lists, one sub-list per SubValue slot.
    ''' </summary>
    Structure UdtDoubleIndexCollection
        Public Total As Integer
        Public SubValue() As UdtDoubleIndex
    End Structure

    ''' <summary>
    ''' Counted 1-based list of integer index lists, one sub-list per SubValue slot.
    ''' </summary>
    Structure UdtIntegerIndexcollection
        Public Total As Integer
        Public SubValue() As UdtIntegerIndex
    End Structure

    Partial Structure QuadRegionForUDTPointLineArea

        ''' <summary>
        ''' Finds the deepest region, starting from startn, that fully contains the element box.
        ''' startn itself only needs to overlap the box; if it does not, 0 is returned. The loop
        ''' then moves into the first subregion, in SubRegion order, that fully contains the box,
        ''' and stops when none does, because ri then equals ir. Example: a box straddling the
        ''' midline of startn's quadrants fits no child, so startn is returned.
        ''' </summary>
        Private Function ElementRegion(ByRef OctRegion() As TYOctRegion, startn As Integer, ByRef Emax() As Double, ByRef Emin() As Double) As Integer

            Dim ri As Integer, ib As Integer, ir As Integer

            If ElementInorTraversesRegion(Emax, Emin, OctRegion(startn).max, OctRegion(startn).min) Then
                ir = startn
                ElementRegion = ir
            Else
                ElementRegion = 0
                Exit Function
            End If

            Do
                ri = ir
                With OctRegion(ri)
                    If .NumberofSubRegions > 0 Then
                        For ib = 1 To .NumberofSubRegions
                            If ElementinRegion(Emax, Emin, OctRegion(.SubRegion(ib)).max, OctRegion(.SubRegion(ib)).min) Then
                                ir = OctRegion(ri).SubRegion(ib)
                                Exit For
                            End If
                        Next ib
                    End If
                End With

            Loop While ri <> ir
            ElementRegion = ir

        End Function

        ''' <summary>
        ''' Containment test on axes 1..3 with inclusive bounds: a box touching a region face still
        ''' counts as inside.
        ''' </summary>
        Private Function ElementinRegion(ByRef Emax() As Double, ByRef Emin() As Double, ByRef max() As Double, ByRef min() As Double) As Boolean
            Dim i As Integer
            'determines if an element is within a region
            ElementinRegion = False
            For i = 1 To 3
                If Emax(i) > max(i) Then Exit Function
                If Emin(i) < min(i) Then Exit Function
            Next i
            ElementinRegion = True

        End Function

        ''' <summary>
        ''' Splits region r into four children at the midpoints of axes 1 and 2; axis 3 keeps the
        ''' parent's full range. The children are appended at the end of OctRegion, and
        ''' NumberOctRegions grows by 4 through ByRef.
        ''' </summary>
        Private Sub DivideRegion(ByRef OctRegion() As TYOctRegion, ByRef NumberOctRegions As Integer, ByVal r As Integer)
            Dim oct As Integer, n As Integer, ir As Integer, i As Integer, j As Integer, in1 As Integer
            'divide one region to 4 subregions (corresponding octregion is implied)

            Dim max(3) As Double, min(3) As Double
            n = NumberOctRegions

            ' Preserve keeps the existing regions at their indexes, which parents store in
            ' SubRegion, so those links stay valid.
            ReDim Preserve OctRegion(0 To n + 4)

            For i = n + 1 To n + 4
                OctRegion(i).Initialize()
            Next i

            NumberOctRegions = n + 4

            OctRegion(r).NumberofSubRegions = 4
            ReDim OctRegion(r).SubRegion(0 To 4)

            ' oct numbers the children 1..4 in the order (low 1, low 2), (low 1, high 2), (high 1,
            ' low 2), (high 1, high 2). Example: parent axis 1 in 0..10 and axis 2 in 0..4 gives
            ' 0..5 x 0..2, 0..5 x 2..4, 5..10 x 0..2, 5..10 x 2..4.
            oct = 0

            For i = 1 To 2
                If i = 1 Then
                    min(1) = OctRegion(r).min(1)
                    max(1) = (OctRegion(r).min(1) + OctRegion(r).max(1)) / 2
                Else
                    min(1) = (OctRegion(r).min(1) + OctRegion(r).max(1)) / 2
                    max(1) = OctRegion(r).max(1)
                End If

                For j = 1 To 2
                    If j = 1 Then
                        min(2) = OctRegion(r).min(2)
                        max(2) = (OctRegion(r).min(2) + OctRegion(r).max(2)) / 2
                    Else
                        min(2) = (OctRegion(r).min(2) + OctRegion(r).max(2)) / 2
                        max(2) = OctRegion(r).max(2)
                    End If

                    ' Runs once, so axis 3 is never halved.
                    For in1 = 1 To 1

                        min(3) = OctRegion(r).min(3)
                        max(3) = OctRegion(r).max(3)

                        oct = oct + 1
                        n = n + 1

                        ' Clone gives each child its own bounds; without it all four children
                        ' would share the reused max and min arrays and end up with the last
                        ' quadrant's bounds.
                        OctRegion(n).max = max.Clone
                        OctRegion(n).min = min.Clone
                        OctRegion(n).Level = OctRegion(r).Level + 1
                        OctRegion(n).NumberofSubRegions = 0
                        OctRegion(n).NumberofElements = 0

                        OctRegion(r).SubRegion(oct) = n
                        Dim E As Integer
                        ' Each parent element is copied into every child its box overlaps, so an
                        ' element crossing or touching a midpoint lands in two or four children.
                        For E = 1 To OctRegion(r).NumberofElements
                            Dim Emax() As Double = OctRegion(r).Element(E).max.Clone
                            Dim Emin() As Double = OctRegion(r).Element(E).min.Clone
                            If ElementInorTraversesRegion(Emax, Emin, max, min) Then
                                OctRegion(n).NumberofElements += 1
                                ir = OctRegion(n).NumberofElements
                                ReDim Preserve OctRegion(n).Element(0 To ir)
                                OctRegion(n).Element(ir) = OctRegion(r).Element(E).Clone
                            End If
                        Next
                    Next in1
                Next j
            Next i

            ' The parent keeps no elements after the split, which GetNeighbors relies on: a region
            ' holding elements is treated as a leaf and its children are not visited.
            OctRegion(r).NumberofElements = 0
            ReDim OctRegion(r).Element(0)


        End Sub

        '''''''''''''''''''''''''''''''''''''
        '''''''''''''new called'''''''''''''
        '''''''''''''''''''''''''''''''''''''

        Private Function ElementInorTraversesRegion(ByRef Emax() As Double, ByRef Emin() As Double, ByRef max() As Double, ByRef min() As Double) As Boolean
            Dim i As Integer

            'determines if an element is within or traverses a region

            ElementInorTraversesRegion = False

            'this is for inclusion or traversal
            For i = 1 To 3
                ' Overlap test with inclusive bounds: the boxes miss only when on some axis one
                ' lies wholly beyond the other, so element 0..1 against region 1..2 on every axis
                ' counts as overlapping.
                If Emin(i) > max(i) Then Exit Function
                If Emax(i) < min(i) Then Exit Function
            Next i
            ElementInorTraversesRegion = True

        End Function

        ''' <summary>
        ''' Removes duplicate ids from neighbors(1..nneighbors), updates nneighbors and trims the
        ''' array. Ids must be positive because 0 marks a removed entry, and the table branch also
        ''' needs them within 1..nItems.
        ''' </summary>
        Private Sub CleanNeighbors(ByRef neighbors() As Integer, ByRef nneighbors As Integer, nItems As Integer)
            Dim i1 As Integer, i As Integer, i2 As Integer, j As Integer, Exist As Boolean

            '
            'get rid of any duplicates
            'this procedure was modified from vector rejection
            '

            If nneighbors < System.Math.Sqrt(nItems) Or nneighbors < 200 Then
                ' Small lists, under 200 entries or under the square root of nItems, use a
                ' pairwise O(n²) scan that keeps each id's first occurrence in original order.
                ' Example: 3, 7, 3, 2, 7 becomes 3, 7, 2 with nneighbors 3.
                Exist = False
                For i1 = 1 To nneighbors - 1
                    For i = i1 + 1 To nneighbors
                        If neighbors(i1) = neighbors(i) Then
                            Exist = True
                            neighbors(i) = 0
                        End If
                    Next i
                Next i1

                If Exist Then
                    'compress item array
                    j = 0
                    ' Shifts the nonzero entries down in place; j never passes i, so no entry is
                    ' overwritten before it is read.
                    For i = 1 To nneighbors
                        If neighbors(i) > 0 Then
                            j = j + 1
                            neighbors(j) = neighbors(i)
                        End If
                    Next i
                    nneighbors = j
                    ReDim Preserve neighbors(0 To nneighbors)
                End If
            Else
                ' Large lists set one flag per id in a table of nItems + 1 entries and rebuild
                ' neighbors from it, costing O(nneighbors + nItems) and returning ids in ascending
                ' order rather than collection order.
                Dim NonUnique() As Boolean = New Boolean(0 To nItems) {}

                For i = 1 To nneighbors
                    NonUnique(neighbors(i)) = True
                Next i

                If Array.Exists(NonUnique, Function(x) x = False) Then
                    i2 = 0
                    ' Duplicates set the same flag, so i2 ends at the number of distinct ids,
                    ' never more than nneighbors, and rewriting neighbors in place stays within
                    ' its bounds.
                    For i = 1 To nItems
                        If NonUnique(i) Then
                            i2 = i2 + 1
                            neighbors(i2) = i
                        End If
                    Next i
                    nneighbors = i2
                    ReDim Preserve neighbors(0 To nneighbors)
                End If
            End If
        End Sub


        ''' <summary>
        ''' Recursively appends the ids (Element.r) of elements stored in leaves that overlap the
        ''' query box, starting at region n. It adds to the existing nneighbors instead of resetting
        ''' it, so the caller must zero it first. Ids can repeat because one element may sit in
        ''' several leaves, and an element is returned when its leaf overlaps the query even if its
        ''' own box does not.
        ''' </summary>
        Private Sub GetNeighbors(ByRef OctRegion() As TYOctRegion, n As Integer, ByRef neighbor() As Integer, ByRef nneighbors As Integer, ByRef Emax() As Double, ByRef Emin() As Double)
            Dim nl As Integer, in2 As Integer

            'get all neighbor elements at a coordinates max and min
            Dim max() As Double = OctRegion(n).max.Clone
            Dim min() As Double = OctRegion(n).min.Clone

            If ElementInorTraversesRegion(Emax, Emin, max, min) Then
                If OctRegion(n).NumberofElements > 0 Then
                    ' Grows the array once for the whole leaf before the copy loop.
                    ReDim Preserve neighbor(0 To nneighbors + OctRegion(n).NumberofElements)
                    For nl = 1 To OctRegion(n).NumberofElements
                        nneighbors = nneighbors + 1
                        neighbor(nneighbors) = OctRegion(n).Element(nl).r
                    Next nl
                ElseIf OctRegion(n).NumberofSubRegions > 0 Then
                    'no elements, so must go deeper
                    For nl = 1 To OctRegion(n).NumberofSubRegions
                        ' Only reached for a region with no elements, which after DivideRegion is
                        ' an inner region; children that miss the query box add nothing.
                        in2 = OctRegion(n).SubRegion(nl)
                        GetNeighbors(OctRegion, in2, neighbor, nneighbors, Emax, Emin)
                    Next nl
                End If

            End If
        End Sub

        ''' <summary>
        ''' Rebuilds the point tree from scratch: root region 1 takes the bounds, then every alive
        ''' point is inserted as a zero-extent box (tolerance 0). With maxmingiven the caller's box
        ''' is only widened, never shrunk, to cover the padded point bounds, and the final bounds go
        ''' back through the ByRef max and min.
        ''' </summary>
        Friend Sub CreateOctTreePoints(ByRef max() As Double, ByRef min() As Double, maxmingiven As Boolean)
            Dim i As Integer, ir As Integer

            ' Once trees are killed, nothing is rebuilt until ClearOctRegions resets the flag.
            If OctRegionsNotPossible Then Exit Sub

            Dim Npamax() As Double = New Double(0 To 3) {}
            Dim Npamin() As Double = New Double(0 To 3) {}

            GetMaxMinPoints(Npamax, Npamin)

            If maxmingiven Then
                For i = 1 To 3
                    If max(i) < Npamax(i) Then max(i) = Npamax(i)
                    If min(i) > Npamin(i) Then min(i) = Npamin(i)
                Next i
            Else
                max = Npamax.Clone
                min = Npamin.Clone
            End If

            'set the MaxElements to get less deeees of tree
            If MaxElements = 0 Then MaxElements = 100
            ' MaxElements 0, as left by ClearOctRegions, becomes 100 just above, while a value
            ' doubled by AddtoOctRegionUDTPoint is kept across rebuilds. Slot 0 is initialized but
            ' unused; the root is region 1, as GetNeighbors, GetMaxMin and AddtoOctRegionUDTPoint
            ' assume.
            NumberOctRegionPoints = 1
            ReDim OctRegionPoints(0 To NumberOctRegionPoints)
            For i = 0 To NumberOctRegionPoints
                OctRegionPoints(i).Initialize()
            Next i

            With OctRegionPoints(1)
                .Level = 1
                .max = max.Clone
                .min = min.Clone
                For i = 1 To Me.TotalPoints
                    If Points(i).alive Then
                        Dim EMax() As Double, EMin() As Double ' this is just to test for an element within the region
                        MaxMinPointr(EMax, EMin, i, 0)
                        ir = 1 ' all points go in the same octree

                        ' The first failed insert drops all trees through KillOctRegions, and
                        ' FindNeighborPoints then falls back to listing every alive point.
                        If Not AddElementtoOctRegion(OctRegionPoints, NumberOctRegionPoints, ir, i, EMax, EMin) Then
                            KillOctRegions()
                            Exit Sub
                        End If
                    End If
                Next i
            End With

        End Sub

        ''' <summary>
        ''' Same build as CreateOctTreePoints for alive lines, each boxed around its two endpoints;
        ''' the root bounds come from GetMaxMin, that is the point tree's root, not from the line
        ''' coordinates.
        ''' </summary>
        Friend Sub CreateOctTreeLines(ByRef max() As Double, ByRef min() As Double, maxmingiven As Boolean, UseLinePointCoordinates As Boolean)
            Dim i As Integer, ir As Integer

            If OctRegionsNotPossible Then Exit Sub

            Dim Nlamax() As Double = New Double(0 To 3) {}
            Dim Nlamin() As Double = New Double(0 To 3) {}

            GetMaxMin(Nlamax, Nlamin)
            ' GetMaxMin may have had to build the point tree and failed, setting the flag; exiting
            ' here avoids building over its unfilled zero bounds.
            If OctRegionsNotPossible Then Exit Sub

            If maxmingiven Then
                For i = 1 To 3
                    If max(i) < Nlamax(i) Then max(i) = Nlamax(i)
                    If min(i) > Nlamin(i) Then min(i) = Nlamin(i)
                Next i
            Else
                max = Nlamax.Clone
                min = Nlamin.Clone
            End If

            'set the MaxElements to get less degreees of tree
            If MaxElements = 0 Then MaxElements = 100
            NumberOctRegionLines = 1
            ReDim OctRegionLines(0 To NumberOctRegionLines)
            For i = 0 To NumberOctRegionLines
                OctRegionLines(i).Initialize()
            Next i

            With OctRegionLines(1)
                .Level = 1
                .max = max.Clone
                .min = min.Clone
                For i = 1 To Me.TotalLines
                    If Lines(i).alive Then
                        Dim EMax() As Double, EMin() As Double ' this is just to test for an element within the region
                        ' UseLinePointCoordinates picks the line's own stored endpoint coordinates
                        ' instead of looking them up in Points.
                        MaxMinLiner(EMax, EMin, i, 0, UseLinePointCoordinates)
                        ir = 1 ' all points go in the same octree

                        If Not AddElementtoOctRegion(OctRegionLines, NumberOctRegionLines, ir, i, EMax, EMin) Then
                            KillOctRegions()
                            Exit Sub
                        End If
                    End If
                Next i
            End With

        End Sub

        ''' <summary>
        ''' Area version of the same build: each alive area is boxed around its vertices, and the
        ''' outer bounds again come from the point tree's root.
        ''' </summary>
        Friend Sub CreateOctTreeAreas(ByRef max() As Double, ByRef min() As Double, maxmingiven As Boolean, UseAreaPointCoordinates As Boolean)
            Dim i As Integer, ir As Integer

            If OctRegionsNotPossible Then Exit Sub

            Dim Naamax() As Double = New Double(0 To 3) {}
            Dim Naamin() As Double = New Double(0 To 3) {}

            GetMaxMin(Naamax, Naamin)
            ' Same check as for lines: a failed point-tree build inside GetMaxMin leaves Naamax
            ' and Naamin at zero.
            If OctRegionsNotPossible Then Exit Sub

            If maxmingiven Then
                For i = 1 To 3
                    If max(i) < Naamax(i) Then max(i) = Naamax(i)
                    If min(i) > Naamin(i) Then min(i) = Naamin(i)
                Next i
            Else
                max = Naamax.Clone
                min = Naamin.Clone
            End If

            'set the MaxElements to get less degrees of tree
            If MaxElements = 0 Then MaxElements = 100
            NumberOctRegionAreas = 1
            ReDim OctRegionAreas(0 To NumberOctRegionAreas)
            For i = 0 To NumberOctRegionAreas
                OctRegionAreas(i).Initialize()
            Next i

            With OctRegionAreas(1)
                .Level = 1
                .max = max.Clone
                .min = min.Clone
                For i = 1 To Me.TotalAreas
                    If Areas(i).alive Then
                        Dim EMax() As Double, EMin() As Double ' this is just to test for an element within the region
                        ' An area with no vertices gets an all-zero box from MaxMinArear.
                        MaxMinArear(EMax, EMin, i, 0, UseAreaPointCoordinates)
                        ir = 1 ' all points go in the same octree

                        If Not AddElementtoOctRegion(OctRegionAreas, NumberOctRegionAreas, ir, i, EMax, EMin) Then
                            KillOctRegions()
                            Exit Sub
                        End If
                    End If
                Next i
            End With

        End Sub

        ''' <summary>
        ''' Returns in neighbor(1..nneighbors) distinct ids of alive points as candidates for the
        ''' box Emax/Emin. With a tree they come from overlapping leaves; without one every alive
        ''' point id is returned in ascending order, so the result can hold points outside the box.
        ''' </summary>
        Friend Sub FindNeighborPoints(ByRef neighbor() As Integer, ByRef nneighbors As Integer, _
                                ByRef Emax() As Double, ByRef Emin() As Double)

            'get neighbors from Octree
            Dim r As Integer

            If OctRegionsNotPossible Then

                ' Provisional count, replaced below by the number of alive points; with no points
                ' neighbor is left as passed and nneighbors is 0.
                nneighbors = TotalPoints
                If TotalPoints > 0 Then
                    ReDim neighbor(0 To TotalPoints)

                    Dim Nonalive As Integer = 0

                    For r = 1 To Me.TotalPoints
                        If Points(r).alive Then
                            Nonalive = Nonalive + 1
                            neighbor(Nonalive) = r
                        End If
                    Next
                    nneighbors = Nonalive

                    ' Trims slots left spare by dead points; e.g. 5 points with point 2 dead give
                    ' neighbor(1..4) = 1, 3, 4, 5.
                    ReDim Preserve neighbor(0 To Nonalive)
                End If

            Else
                ' The tree is built lazily on the first query after it was cleared.
                If NumberOctRegionPoints = 0 Then
                    Dim max() As Double = New Double(0 To 3) {}, min() As Double = New Double(0 To 3) {} 'initialize to 0
                    CreateOctTreePoints(max, min, False)
                    ' Same fallback as the branch above when the lazy build failed.
                    If OctRegionsNotPossible Then 'meaning you had to many portions in the octRegions, kill them all
                        nneighbors = Me.TotalPoints
                        If Me.TotalPoints > 0 Then 'meaning there are points in the object
                            'redim neighbor array
                            ReDim neighbor(0 To Me.TotalPoints)
                            Dim Nonalive As Integer = 0

                            For r = 1 To Me.TotalPoints
                                If Me.Points(r).alive Then
                                    Nonalive = Nonalive + 1
                                    neighbor(Nonalive) = r
                                End If
                            Next
                            nneighbors = Nonalive

                            ReDim Preserve neighbor(0 To Nonalive)
                        End If
                        Exit Sub
                    End If
                End If

                'do not call element region at start to prevent bug in while(r!=in1)
                r = 1
                ' GetNeighbors appends, so the count must start at 0.
                nneighbors = 0
                GetNeighbors(OctRegionPoints, r, neighbor, nneighbors, Emax, Emin) 'this procedure gets finds all points within region

                ' Needed because DivideRegion copies straddling points into more than one leaf.
                CleanNeighbors(neighbor, nneighbors, TotalPoints) 'get rid of repeated points

            End If

        End Sub

        ''' <summary>
        ''' Outer bounds shared by the line and area trees: the point tree's root box, building that
        ''' tree first when absent. If the tree cannot be built, max and min are left as passed.
        ''' </summary>
        Private Sub GetMaxMin(ByRef max() As Double, ByRef min() As Double)
            If NumberOctRegionPoints = 0 Then CreateOctTreePoints(max, min, False)
            If OctRegionsNotPossible Then Exit Sub
            max = OctRegionPoints(1).max.Clone
            min = OctRegionPoints(1).min.Clone
        End Sub

        ''' <summary>
        ''' Bounding box of the alive points, padded by 50 * LengthTol on the high side and
        ''' LengthTol on the low side; the first alive point seeds it and later ones widen it.
        ''' Example: points (0,0,0) and (2,1,5) with LengthTol 0.001 give max (2.05, 1.05, 5.05) and
        ''' min -0.001 on each axis.
        ''' </summary>
        Private Sub GetMaxMinPoints(ByRef max() As Double, ByRef min() As Double)
            Dim i As Integer, j As Integer

            max = New Double(0 To 3) {}
            min = New Double(0 To 3) {}

            For i = 1 To TotalPoints
                If Points(i).alive Then
                    max(1) = Points(i).X
                    max(2) = Points(i).Y
                    max(3) = Points(i).Z
                    min(1) = Points(i).X
                    min(2) = Points(i).Y
                    min(3) = Points(i).Z
                    Exit For
                End If
            Next i

            ' Starts after the seed point, already in the box. With no alive point the loop above
            ' leaves i at TotalPoints + 1, this loop does not run, and the result is zero padded:
            ' max 50 * LengthTol, min -LengthTol.
            For j = i + 1 To TotalPoints
                If Points(j).alive Then
                    If max(1) < Points(j).X Then max(1) = Points(j).X
                    If max(2) < Points(j).Y Then max(2) = Points(j).Y
                    If max(3) < Points(j).Z Then max(3) = Points(j).Z
                    If min(1) > Points(j).X Then min(1) = Points(j).X
                    If min(2) > Points(j).Y Then min(2) = Points(j).Y
                    If min(3) > Points(j).Z Then min(3) = Points(j).Z
                End If
            Next j

            For i = 1 To 3
                max(i) = max(i) + 50 * Dimensions.LengthTol
                min(i) = min(i) - Dimensions.LengthTol
            Next i
        End Sub

        ''' <summary>
        ''' Widens max and min in place to include the point; the work goes through the ByRef
        ''' arrays, and callers here discard the returned value.
        ''' </summary>
        Private Function MaxMinCheckForOnePointCoordinates(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByRef max() As Double, ByRef min() As Double) As Boolean
            Dim tempX As Double = x
            Dim tempY As Double = y
            Dim tempZ As Double = z

            If max(1) < tempX Then max(1) = tempX
            If max(2) < tempY Then max(2) = tempY
            If max(3) < tempZ Then max(3) = tempZ
            If min(1) > tempX Then min(1) = tempX
            If min(2) > tempY Then min(2) = tempY
            If min(3) > tempZ Then min(3) = tempZ
        End Function

        ''' <summary>
        ''' Same widening with the point grown by ltol in each direction, matching the boxes from
        ''' MaxMinPointr.
        ''' </summary>
        Private Function MaxMinCheckForOnePointCoordinates(ByVal x As Double, ByVal y As Double, ByVal z As Double, _
                                    ltol As Double, ByRef max() As Double, ByRef min() As Double) As Boolean
            Dim tempX As Double = x
            Dim tempY As Double = y
            Dim tempZ As Double = z

            If max(1) < tempX + ltol Then max(1) = tempX + ltol
            If max(2) < tempY + ltol Then max(2) = tempY + ltol
            If max(3) < tempZ + ltol Then max(3) = tempZ + ltol
            If min(1) > tempX - ltol Then min(1) = tempX - ltol
            If min(2) > tempY - ltol Then min(2) = tempY - ltol
            If min(3) > tempZ - ltol Then min(3) = tempZ - ltol
        End Function


        ''' <summary>
        ''' Box of point r with ltol on every side; with ltol 0, as in the tree builders, Emax
        ''' equals Emin. Fresh arrays are assigned, so the caller's arrays are replaced rather than
        ''' filled.
        ''' </summary>
        Private Sub MaxMinPointr(ByRef Emax() As Double, ByRef Emin() As Double, ByVal r As Integer, ltol As Double)

            Emax = New Double(0 To 3) {}
            Emin = New Double(0 To 3) {}

            Emax(1) = Points(r).X + ltol
            Emin(1) = Points(r).X - ltol
            Emax(2) = Points(r).Y + ltol
            Emin(2) = Points(r).Y - ltol
            Emax(3) = Points(r).Z + ltol
            Emin(3) = Points(r).Z - ltol
        End Sub

        ''' <summary>
        ''' Box of line r from its two endpoints widened by ltol: the first endpoint seeds it and
        ''' the loop widens it with the second. Example: endpoints (0,2,1) and (3,-1,1) with ltol 0
        ''' give Emax (3,2,1) and Emin (0,-1,1).
        ''' </summary>
        Private Sub MaxMinLiner(ByRef Emax() As Double, ByRef Emin() As Double, ByVal r As Integer, _
                                       ltol As Double, UseLinePointCoordinates As Boolean)
            Emax = New Double(0 To 3) {}
            Emin = New Double(0 To 3) {}
            Dim n As Integer, in1 As Integer
            n = 2
            Dim X() As Double = New Double(0 To n) {}
            Dim Y() As Double = New Double(0 To n) {}
            Dim Z() As Double = New Double(0 To n) {}
            If Not UseLinePointCoordinates Then
                ' pt1.n and Pt2.n serve as indexes into Points.
                X(1) = Points(Lines(r).pt1.n).X
                Y(1) = Points(Lines(r).pt1.n).Y
                Z(1) = Points(Lines(r).pt1.n).Z

                X(2) = Points(Lines(r).Pt2.n).X
                Y(2) = Points(Lines(r).Pt2.n).Y
                Z(2) = Points(Lines(r).Pt2.n).Z
            Else
                X(1) = Lines(r).pt1.X
                Y(1) = Lines(r).pt1.Y
                Z(1) = Lines(r).pt1.Z

                X(2) = Lines(r).Pt2.X
                Y(2) = Lines(r).Pt2.Y
                Z(2) = Lines(r).Pt2.Z
            End If
            Emax(1) = X(1) + ltol
            Emin(1) = X(1) - ltol
            Emax(2) = Y(1) + ltol
            Emin(2) = Y(1) - ltol
            Emax(3) = Z(1) + ltol
            Emin(3) = Z(1) - ltol

            For in1 = 2 To n
                MaxMinCheckForOnePointCoordinates(X(in1), Y(in1), Z(in1), _
                                                    ltol, Emax, Emin)
            Next in1
        End Sub

#Disable Warning IDE1006 ' Naming Styles
        ''' <summary>
        ''' Two-point box from explicit coordinates, the same result as MaxMinLiner without reading
        ''' Lines or Points.
        ''' </summary>
        Private Sub MaxMinLineXY(ByRef Emax() As Double, ByRef Emin() As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double,
                                                                                  ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ltol As Double)
#Enable Warning IDE1006 ' Naming Styles

            Emax = New Double(0 To 3) {}
            Emin = New Double(0 To 3) {}

            Emax(1) = x1 + ltol
            Emin(1) = x1 - ltol
            Emax(2) = y1 + ltol
            Emin(2) = y1 - ltol
            Emax(3) = z1 + ltol
            Emin(3) = z1 - ltol

            If Emax(1) < x2 + ltol Then Emax(1) = x2 + ltol
            If Emin(1) > x2 - ltol Then Emin(1) = x2 - ltol
            If Emax(2) < y2 + ltol Then Emax(2) = y2 + ltol
            If Emin(2) > y2 - ltol Then Emin(2) = y2 - ltol
            If Emax(3) < z2 + ltol Then Emax(3) = z2 + ltol
            If Emin(3) > z2 - ltol Then Emin(3) = z2 - ltol
        End Sub

        ''' <summary>
        ''' Box around n vertices in 1-based arrays x, y, z with slot 0 ignored; n must be at least
        ''' 1, and each vertex widens the box by ltol.
        ''' </summary>
        Private Sub MaxMinLinesXY(ByRef Emax() As Double, ByRef Emin() As Double, ByVal n As Integer, ByRef x() As Double, ByRef y() As Double, ByRef z() As Double,
             ltol As Double)

            Emax = New Double(0 To 3) {}
            Emin = New Double(0 To 3) {}

            Dim i As Integer
            Emax(1) = x(1) + ltol
            Emin(1) = x(1) - ltol
            Emax(2) = y(1) + ltol
            Emin(2) = y(1) - ltol
            Emax(3) = z(1) + ltol
            Emin(3) = z(1) - ltol

            For i = 2 To n
                If Emax(1) < x(i) + ltol Then Emax(1) = x(i) + ltol
                If Emin(1) > x(i) - ltol Then Emin(1) = x(i) - ltol
                If Emax(2) < y(i) + ltol Then Emax(2) = y(i) + ltol
                If Emin(2) > y(i) - ltol Then Emin(2) = y(i) - ltol
                If Emax(3) < z(i) + ltol Then Emax(3) = z(i) + ltol
                If Emin(3) > z(i) - ltol Then Emin(3) = z(i) - ltol
            Next i
        End Sub

        ''' <summary>
        ''' Box around vertices 1..TotalPoints of area r, read from Points through each vertex's n
        ''' or from the area's own coordinates, widened by ltol.
        ''' </summary>
        Private Sub MaxMinArear(ByRef Emax() As Double, ByRef Emin() As Double, ByVal r As Integer, _
                                                        ltol As Double, UseAreaPointCoordinates As Boolean)
            Emax = New Double(0 To 3) {}
            Emin = New Double(0 To 3) {}

            If Areas(r).TotalPoints = 0 Then Exit Sub 'must be killed

            Dim in1 As Integer
            With Areas(r)
                If Not UseAreaPointCoordinates Then
                    Emax(1) = Points(.Points(1).n).X + ltol
                    Emin(1) = Points(.Points(1).n).X - ltol
                    Emax(2) = Points(.Points(1).n).Y + ltol
                    Emin(2) = Points(.Points(1).n).Y - ltol
                    Emax(3) = Points(.Points(1).n).Z + ltol
                    Emin(3) = Points(.Points(1).n).Z - ltol
                Else
                    Emax(1) = Areas(r).Points(1).X + ltol
                    Emin(1) = Areas(r).Points(1).X - ltol
                    Emax(2) = Areas(r).Points(1).Y + ltol
                    Emin(2) = Areas(r).Points(1).Y - ltol
                    Emax(3) = Areas(r).Points(1).Z + ltol
                    Emin(3) = Areas(r).Points(1).Z - ltol

                End If

                For in1 = 2 To (.TotalPoints)
                    If Not UseAreaPointCoordinates Then
                        MaxMinCheckForOnePointCoordinates(Points(.Points(in1).n).X, _
                                              Points(.Points(in1).n).Y, Points(.Points(in1).n).Z, _
                                              ltol, Emax, Emin)
                    Else
                        MaxMinCheckForOnePointCoordinates(Areas(r).Points(in1).X, _
                                              Areas(r).Points(in1).Y, Areas(r).Points(in1).Z, _
                                              ltol, Emax, Emin)
                    End If

                Next in1
            End With
        End Sub
        ''' <summary>
        ''' Clears all trees and then sets the flag; the order matters because ClearOctRegions
        ''' resets OctRegionsNotPossible to False.
        ''' </summary>
        Private Sub KillOctRegions()
            'kill if overflow of too many regions
            ClearOctRegions()
            OctRegionsNotPossible = True
        End Sub

        ''' <summary>
        ''' Empties all three trees and resets MaxElements to 0 so the next build starts from 100;
        ''' clearing OctRegionsNotPossible also lets trees be built again after KillOctRegions.
        ''' </summary>
        Friend Sub ClearOctRegions()
            OctRegionsNotPossible = False
            MaxElements = 0
            ReDim OctRegionPoints(0)
            NumberOctRegionPoints = 0
            ReDim OctRegionLines(0)
            NumberOctRegionLines = 0
            ReDim OctRegionAreas(0)
            NumberOctRegionAreas = 0

        End Sub

        ''' <summary>
        ''' Keeps the point tree current for point R. With no tree it builds one from all points. A
        ''' point outside the root box triggers a full rebuild over a root box widened with the same
        ''' padding GetMaxMinPoints uses; otherwise R is inserted at the root.
        ''' </summary>
        Friend Sub AddtoOctRegionUDTPoint(R As Integer)
            Dim max() As Double, min() As Double,
                Emax() As Double, Emin() As Double, i As Integer
            If OctRegionsNotPossible Then Exit Sub

            MaxMinPointr(Emax, Emin, R, 0)

            If NumberOctRegionPoints = 0 Then
                CreateOctTreePoints(max, min, False)
                Exit Sub
            End If

            max = OctRegionPoints(1).max.Clone
            min = OctRegionPoints(1).min.Clone

            ' Example: root max(1) = 10 and a point at x = 12 with LengthTol 0.001 give new max(1)
            ' = 12.05, and every alive point is reinserted.
            If Not ElementinRegion(Emax, Emin, max, min) Then
                For i = 1 To 3
                    If max(i) < Emax(i) + 50 * Dimensions.LengthTol Then max(i) = Emax(i) + 50 * Dimensions.LengthTol
                    If min(i) > Emin(i) - Dimensions.LengthTol Then min(i) = Emin(i) - Dimensions.LengthTol
                Next
                CreateOctTreePoints(max, min, True)
            Else
                ' When insertion fails, MaxElements doubles, e.g. 100 to 200, and the tree is
                ' rebuilt over the current root bounds; once the doubled value passes
                ' AbsMaxElements the trees are killed instead.
                If Not AddElementtoOctRegion(OctRegionPoints, NumberOctRegionPoints, 1, R, Emax, Emin) Then
                    'or just create the whole doggone thing
                    MaxElements *= 2
                    If MaxElements > AbsMaxElements Then
                        KillOctRegions()
                        Exit Sub
                    End If
                    ' CreateOctTreePoints keeps the doubled MaxElements because it only replaces a
                    ' zero value.
                    NumberOctRegionPoints = 0
                    CreateOctTreePoints(max, min, True)
                End If
            End If


        End Sub

    End Structure
End Module

''' <summary>
''' Shared flags with fixed defaults: Silent starts True and ProgramForRelease starts False.
''' </summary>
Class xGlobal
    Friend Shared Property Silent As Boolean = True
    Friend Shared ProgramForRelease As Boolean = False
End Class
