' Wraps module-level meshing routines behind an instance API. Properties and indexers read and
' write node and element arrays held in modMainQB, initialize copies the instance settings into
' modQB and modMesh, and DoMeshing forwards straight to the main meshing routine.
' GetCookieCutLines and GetMeshLines take boundary points, column points and line endpoint indices
' as 1-based arrays, split the lines at their intersections through modMeshLines, run the
' cookie-cut step in modMesh, and copy the results into aPoint, aLine and aQuad arrays.
' GetMeshLines also orders the main boundary into a loop, meshes and smooths it, drops degenerate
' elements and, when the main area uses every line, turns each column point into a mesh node by
' splitting the element that holds it. Elements that are replaced are not removed; their alive
' flag is cleared, and new ones are appended by ReDim Preserve.
Imports System.Drawing.Drawing2D
Imports ZENLELIX.ZenvoTia
Imports CybeVo.modMainQB
Imports CybeVo.modQB

''' <summary>
''' Holds only settings; node and element data live in module-level arrays, so every instance reads
''' and writes the same mesh.
''' </summary>
Public Class Class1
    ''' <summary>
    ''' Copied into modQB.RunMaxMeshSize by initialize; the meshing code in this class does not read
    ''' it directly.
    ''' </summary>
    Public Property Run_MaxMeshSize As Double
    Public Property Program_Name As String
    ''' <summary>
    ''' Shared across all instances. It goes to modQB and modMesh through initialize, and is also
    ''' passed as the tolerance to every GetLinesForSlabForStory call below.
    ''' </summary>
    Public Shared Property Dimensions_LengthTol As Double '' For Convert units
    ''' <summary>
    ''' Serves two purposes in this class: the per-axis distance within which a column point snaps
    ''' onto an existing node, and, squared, the smallest element area kept. For example, 0.01 gives
    ''' a cutoff area of 0.0001.
    ''' </summary>
    Public Property PointTolerance As Double

    Public Property DatabaseUnits_Length As cUnits.eLength

    ''' <summary>
    ''' Output point record. n carries the mesh node number when one is assigned; GetCookieCutLines
    ''' leaves it at 0.
    ''' </summary>
    Structure aPoint
        Public x As Double
        Public y As Double
        Public z As Double
        Public n As Integer
    End Structure

    ''' <summary>
    ''' Output line record. GetCookieCutLines fills only pt1.n and pt2.n, which index into the
    ''' points array returned with it.
    ''' </summary>
    Structure aLine
        Public pt1 As aPoint
        Public pt2 As aPoint
    End Structure

    ''' <summary>
    ''' Output element record from GetMeshLines: NumberPoints is 3 or 4, Points is 1-based with slot
    ''' 0 unused, and GeometryArea is the absolute enclosed area.
    ''' </summary>
    Structure aQuad
        Public NumberPoints As Integer
        Public Points() As aPoint
        Public MatTag As String
        Public GeometryArea As Double
    End Structure

    ''' <summary>
    ''' Reads and writes the module counter directly, so setting it here changes the count that
    ''' every instance sees.
    ''' </summary>
    Public Property NumberNodes As Integer
        Get
            Return modMainQB.NumberNodes
        End Get
        Set(value As Integer)
            modMainQB.NumberNodes = value
        End Set
    End Property

    Public Property NumberElements As Integer
        Get
            Return modMainQB.NumberElements
        End Get
        Set(value As Integer)
            modMainQB.NumberElements = value
        End Set
    End Property
#Region "NodeData"
    ''' <summary>
    ''' As the default property, obj(i) reads or writes the X coordinate of node i in the shared
    ''' module array. Index range checks are left to that array.
    ''' </summary>
    Default Public Property CordX(index As Integer) As Double
        Get
            Return modMainQB.CordX(index)
        End Get
        Set(value As Double)
            modMainQB.CordX(index) = value
        End Set
    End Property

    Public Property CordY(index As Integer) As Double
        Get
            Return modMainQB.CordY(index)
        End Get
        Set(value As Double)
            modMainQB.CordY(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to the shared per-node type array; the class does not interpret the values.
    ''' </summary>
    Public Property NodeType(index As Integer) As Integer
        Get
            Return modMainQB.NodeType(index)
        End Get
        Set(value As Integer)
            modMainQB.NodeType(index) = value
        End Set
    End Property

#End Region ''NodeData

#Region "ElementData"
    ''' <summary>
    ''' ElemNodeI through ElemNodeL forward to the four shared per-element node arrays, which give
    ''' one node number for each corner slot of element index.
    ''' </summary>
    Public Property ElemNodeI(index As Integer) As Integer
        Get
            Return modMainQB.ElemNodeI(index)
        End Get
        Set(value As Integer)
            modMainQB.ElemNodeI(index) = value
        End Set
    End Property

    Public Property ElemNodeJ(index As Integer) As Integer
        Get
            Return modMainQB.ElemNodeJ(index)
        End Get
        Set(value As Integer)
            modMainQB.ElemNodeJ(index) = value
        End Set
    End Property

    Public Property ElemNodeK(index As Integer) As Integer
        Get
            Return modMainQB.ElemNodeK(index)
        End Get
        Set(value As Integer)
            modMainQB.ElemNodeK(index) = value
        End Set
    End Property
    Public Property ElemNodeL(index As Integer) As Integer
        Get
            Return modMainQB.ElemNodeL(index)
        End Get
        Set(value As Integer)
            modMainQB.ElemNodeL(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to the shared per-element identifier array.
    ''' </summary>
    Public Property ElemID(index As Integer) As Integer
        Get
            Return modMainQB.ElemID(index)
        End Get
        Set(value As Integer)
            modMainQB.ElemID(index) = value
        End Set
    End Property
#End Region ''ElementData

    ''' <summary>
    ''' Copies the instance settings into module-level state that the meshing modules read. Values
    ''' set on the properties take effect in those modules only after this runs, and they stay until
    ''' the next call. It also switches the modules to release mode and turns information display
    ''' off.
    ''' </summary>
    Public Sub initialize()
        modQB.ProgramName = Program_Name
        modQB.RunMaxMeshSize = Run_MaxMeshSize
        modQB.DimensionsLengthTol = Dimensions_LengthTol
        modQB.tolerance = PointTolerance
        ' modMesh keeps its own length tolerance, so it is updated from the value just stored in
        ' modQB to keep the two in step.
        modMesh.Dimensions.LengthTol = modQB.DimensionsLengthTol
        modQB.DatabaseUnitsLength = DatabaseUnits_Length

        xGlobal.ProgramForRelease = True
        modQB.xGlobal.ProgramForRelease = True
        modQB.DisplayInformation = False
    End Sub

    ''' <summary>
    ''' Pure pass-through. Every argument is ByRef so the module routine can fill or resize the
    ''' caller's arrays and counters, and its Boolean result is returned unchanged.
    ''' </summary>
    Public Function DoMeshing(ByRef ConstLinAuto As Integer, ByRef DenseSparse As Integer, ByRef StandardCad As Integer, ByRef FastRigorous As Integer, ByRef MinBand As Integer, ByRef totMPoint As Integer, ByRef totMTPoint As Integer, ByRef totMLine As Integer, ByRef totMSub As Integer, ByRef DivideLine As Integer, ByRef pNo() As Integer, ByRef x() As Double, ByRef y() As Double, ByRef TNo() As Integer, ByRef xt() As Double, ByRef yt() As Double, ByRef Rno() As Integer, ByRef TStp() As Double, ByRef rad() As Double, ByRef LNo() As Integer, ByRef pt1() As Integer, ByRef Pt2() As Integer, ByRef STP() As Double, ByRef seg() As Integer, ByRef SNo() As Integer, ByRef [ref]() As Double, ByRef stype() As Integer, ByRef list() As Integer, ByRef Start() As Integer, ByRef Last() As Integer, ByRef etype() As Integer, ByRef EstSize() As Integer, ByRef RetC() As Integer) As Boolean
        Return modMainQB.DoMain3Win32Direct(ConstLinAuto, DenseSparse, StandardCad, FastRigorous, MinBand, totMPoint, totMTPoint, totMLine, totMSub, DivideLine, pNo, x, y, TNo, xt, yt, Rno, TStp, rad, LNo, pt1, Pt2, STP, seg, SNo, [ref], stype, list, Start, Last, etype, EstSize, RetC)
    End Function

    ''' <summary>
    ''' Splits the input lines at their intersections and at column points, runs the cookie-cut
    ''' step, and returns the resulting point coordinates and line connectivity. Arrays are 1-based;
    ''' pt1(i) and Pt2(i) are indices into X and Y. Any exception returns False, with outputs left
    ''' as whatever they held when it happened.
    ''' </summary>
    Public Function GetCookieCutLines(totMPoint As Integer, ByVal X() As Double, ByVal Y() As Double, totMTPoint As Integer, ByVal xt() As Double, ByVal yt() As Double, totMLine As Integer, ByVal pt1() As Integer, ByRef Pt2() As Integer, ByVal MainAreaLines As Integer, ByRef points() As aPoint, ByRef Lines() As aLine) As Boolean
        ' Both outputs are reset first, so a failure before the copy-out leaves single-slot arrays
        ' rather than the caller's previous contents.
        ReDim points(0)
        ReDim Lines(0)
        '' Resize to main Area's components
        Try
            Dim TotLines As Integer = MainAreaLines
            Dim ColLineX1(TotLines) As Double
            Dim ColLineY1(TotLines) As Double

            For i = 1 To TotLines
                ColLineX1(i) = X(pt1(i))
                ColLineY1(i) = Y(pt1(i))
            Next

            ' Boundary nodes are copied into fresh 1-based arrays sized to totMPoint; slot 0 stays
            ' 0.
            Dim Nodes As Integer = totMPoint

            '''' Load Nodes
            Dim ColNodesX(Nodes) As Double
            Dim ColNodesY(Nodes) As Double

            For i = 1 To Nodes
                ColNodesX(i) = X(i)
                ColNodesY(i) = Y(i)
            Next i

            ' Polyline descriptor for GetLinesForSlabForStory: a single boundary made of
            ' MainAreaLines segments.
            Dim f(1) As Integer
            f(1) = MainAreaLines

            '''' LOad Column Points
            '''' File / Get Column Points
            Dim TotColPoints As Integer
            TotColPoints = totMTPoint

            Dim ColPointX(TotColPoints) As Double
            Dim ColPointY(TotColPoints) As Double
            Dim ColPointNo(TotColPoints) As Integer

            ' Column points keep their input order. ColPointNo(i) = i gives each one its 1-based
            ' input index as its number.
            For i = 1 To totMTPoint
                ColPointX(i) = xt(i)
                ColPointY(i) = yt(i)
                ColPointNo(i) = i
            Next

            '''' Load lines
            '''' File / Get Column, Beam and Brace Lines

            Dim TotColLines As Integer = totMLine
            ReDim ColLineX1(TotColLines)
            ReDim ColLineY1(TotColLines)
            Dim ColLineX2(TotColLines) As Double
            Dim ColLineY2(TotColLines) As Double

            ' Endpoints of every line, taken from X and Y through the pt1 and Pt2 indices, not
            ' from the column point arrays.
            For i = 1 To TotColLines
                ColLineX1(i) = X(pt1(i))
                ColLineY1(i) = Y(pt1(i))
                ColLineX2(i) = X(Pt2(i))
                ColLineY2(i) = Y(Pt2(i))
            Next

            ' Empty placeholders for the optional possible-line arguments, which are disabled by
            ' the False passed alongside them.
            Dim ColPossLine1X(0) As Double
            Dim ColPossLine1Y(0) As Double
            Dim ColPossLine2X(0) As Double
            Dim ColPossLine2Y(0) As Double
            Dim PossLineIndex(0) As Integer

            ''''' Run Calculate Intersections using Column Lines and Column Points
            Dim ColLines() As udtSpLine
            ' Returns the split segments as a 1-based array. Its upper bound is used below as the
            ' segment count.
            ColLines = modMeshLines.GetLinesForSlabForStory(Dimensions_LengthTol, ColNodesX, ColNodesY, f, ColPointX, ColPointY, ColPointNo, totMTPoint, totMLine, ColLineX1, ColLineX2, ColLineY1, ColLineY2, False, ColPossLine1X, ColPossLine2X, ColPossLine1Y, ColPossLine2Y, PossLineIndex)

            Dim UBCols As Integer = UBound(ColLines)

            ' Each segment takes two coordinate slots for display: segment i uses 2i-1 and 2i. For
            ' example, 3 segments need 6 slots, and segment 2 uses slots 3 and 4.
            Dim TotColLines2 As Integer = UBCols * 2
            Dim ColLineX() As Double
            Dim ColLineY() As Double
            Dim Line1IndexX() As Integer
            Dim Line2IndexX() As Integer
            ReDim ColLineX(TotColLines2), ColLineY(TotColLines2), Line1IndexX(UBCols), Line2IndexX(UBCols)

            Dim UsedPoints(0) As udtSpPoint
            Dim TotUsedPoints As Integer = 0

            For iCol = 1 To UBCols
                ColLineX(iCol * 2 - 1) = ColLines(iCol).pt1.X
                ColLineY(iCol * 2 - 1) = ColLines(iCol).pt1.Y
                ColLineX(iCol * 2) = ColLines(iCol).Pt2.X
                ColLineY(iCol * 2) = ColLines(iCol).Pt2.Y
                Line1IndexX(iCol) = iCol * 2 - 1
                Line2IndexX(iCol) = iCol * 2
                ' Registers each endpoint in UsedPoints and stores the number it returns as the
                ' endpoint's N. TotUsedPoints and UsedPoints are ByRef, so the list grows across
                ' iterations. The cookie-cut step then receives segments and point list with
                ' matching numbers.
                ColLines(iCol).pt1.N = modMesh.AddPointInPointArray(ColLines(iCol).pt1.X, ColLines(iCol).pt1.Y, TotUsedPoints, UsedPoints)
                ColLines(iCol).Pt2.N = modMesh.AddPointInPointArray(ColLines(iCol).Pt2.X, ColLines(iCol).Pt2.Y, TotUsedPoints, UsedPoints)
            Next
            ' The display flag is cleared before and after every display call in this class, so
            ' each call starts with it cleared and leaves it cleared.
            modQB.MeshingDisplayFormShowing = False
            modStrRalladorUtil.DisplayLinesCutterLines(TotColLines2, ColLineX, ColLineY, UBCols, Line1IndexX, Line2IndexX, "xx", False)
            modQB.MeshingDisplayFormShowing = False

            ' Fills modMesh's MPoint/MLine tables and their counts, which are copied out below.
            modMesh.ProcessSlabLinesForCookieCut(ColLines, UsedPoints)

            ReDim points(modMesh.NumberMPoints)
            For i = 1 To modMesh.NumberMPoints
                With points(i)
                    .x = modMesh.MPoint(i).x
                    .y = modMesh.MPoint(i).y
                End With
            Next

            ' Only node numbers are copied; coordinates stay in points, which uses the same
            ' 1-based numbering as MPoint.
            ReDim Lines(modMesh.NumberMLines)
            For i = 1 To modMesh.NumberMLines
                With Lines(i)
                    .pt1.n = modMesh.MLine(i).point(1)
                    .pt2.n = modMesh.MLine(i).point(2)
                End With
            Next

            Return True

        Catch ex As Exception
            GoTo cleanup
        End Try
cleanup:
        Return False
    End Function

    ''' <summary>
    ''' Chains the edges into one ordered node loop. It starts with edge 1, then keeps taking the
    ''' first unused edge that touches the current end node, walking it in whichever direction fits.
    ''' It returns True only when the count of collected nodes reaches TotEdges. Example: edges
    ''' (1,2),(3,4),(2,3),(4,1) give 1,2,3,4. The closing edge (4,1) is never walked, because the
    ''' count reaches 4 first. A gap or branch stops the walk early and returns False.
    ''' </summary>
    Private Function FindMainAreaConnectivityFromLines(TotEdges As Integer, eii() As Integer, ejj() As Integer, ByRef OutIndex() As Integer) As Boolean
        If TotEdges = 0 Then
            Return False
        End If
        ReDim OutIndex(TotEdges)
        ' Used(i) marks edges already placed in the loop, so no edge is walked twice.
        Dim Used() As Boolean = New Boolean(TotEdges) {}

        Dim TotNodesInLoop As Integer = 0
        TotNodesInLoop += 1
        OutIndex(TotNodesInLoop) = eii(1)
        TotNodesInLoop += 1
        OutIndex(TotNodesInLoop) = ejj(1)

        Dim LookFurther As Integer = ejj(1)
        Used(1) = True
        Do While TotNodesInLoop <> TotEdges
            Dim Reiterate As Boolean = False
            For i As Integer = 1 To TotEdges
                If Used(i) = False Then
                    If eii(i) = LookFurther Then
                        TotNodesInLoop += 1
                        OutIndex(TotNodesInLoop) = ejj(i)
                        Used(i) = True
                        LookFurther = ejj(i)
                        Reiterate = True
                        Exit For
                    ElseIf ejj(i) = LookFurther Then
                        TotNodesInLoop += 1
                        OutIndex(TotNodesInLoop) = eii(i)
                        Used(i) = True
                        LookFurther = eii(i)
                        Reiterate = True
                        Exit For
                    End If
                End If
            Next
            ' One full pass with no edge joining the current end means the chain cannot grow any
            ' further.
            If Not Reiterate Then Exit Do
        Loop
        If TotNodesInLoop = TotEdges Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Full meshing pipeline for one area: order the boundary, split lines, cookie-cut, mesh,
    ''' clean, smooth and improve quality, then insert column points when the main area is every
    ''' line. Surviving elements and all numbered points are copied out. Any exception returns
    ''' False. Areas and points may then be unset or partly filled.
    ''' </summary>
    Public Function GetMeshLines(totMPoint As Integer, ByVal X() As Double, ByVal Y() As Double, totMTPoint As Integer, ByVal xt() As Double, ByVal yt() As Double, totMLine As Integer, ByVal pt1() As Integer, ByRef Pt2() As Integer, ByVal MainAreaLines As Integer, ByRef points() As aPoint, ByRef Areas() As aQuad) As Boolean
        Dim SpArea As udtSpArea
        Dim TotalArea As Double
        Dim FrameX() As Double
        Dim FrameY() As Double
        Dim TotLinesArea As Double
        TotLinesArea = 0
        Dim MainAreaIsWholeArea As Boolean = False
        ' When every line belongs to the main area there are no inner lines. Column points are
        ' then kept out of line splitting and inserted into the finished mesh later.
        If MainAreaLines = totMLine Then
            MainAreaIsWholeArea = True
        End If

        Try
            Dim LocalZ As Double = 0

            Dim Elems As Integer
            Elems = totMPoint

            '''' Load Nodes
            Dim ColNodesX(Elems) As Double
            Dim ColNodesY(Elems) As Double
            Dim ColLine1Index(MainAreaLines) As Integer
            Dim ColLine2Index(MainAreaLines) As Integer

            For i = 1 To Elems
                ColNodesX(i) = X(i)
                ColNodesY(i) = Y(i)
            Next i

            For i = 1 To MainAreaLines
                ColLine1Index(i) = pt1(i)
                ColLine2Index(i) = Pt2(i)
            Next

            modQB.MeshingDisplayFormShowing = False
            modStrRalladorUtil.DisplayLinesCutterLines(totMPoint, ColNodesX, ColNodesY, MainAreaLines, ColLine1Index, ColLine2Index, "Initial Lines", True)
            modQB.MeshingDisplayFormShowing = False

            Dim ColLinePointsInOrder(0) As Integer
            ' The boundary must form one closed chain. Otherwise there is no ordered polygon to
            ' measure or mesh, so the method returns False at once.
            If Not FindMainAreaConnectivityFromLines(MainAreaLines, ColLine1Index, ColLine2Index, ColLinePointsInOrder) Then
                Return False
            End If

            ' Boundary coordinates in walk order. CalculateArea, FillMeshPolyArrays and MeshPoly
            ' all rely on this order, because the original line order need not follow the outline.
            Dim MainAreaX(MainAreaLines) As Double
            Dim MainAreaY(MainAreaLines) As Double
            For i = 1 To MainAreaLines
                MainAreaX(i) = X(ColLinePointsInOrder(i))
                MainAreaY(i) = Y(ColLinePointsInOrder(i))
            Next

            Dim f(1) As Integer
            f(1) = MainAreaLines
            ' The absolute value makes the reference area independent of the boundary's winding
            ' direction.
            TotalArea = Math.Abs(modQB.CalculateArea(MainAreaX, MainAreaY))

            '''' LOad Column Points
            '''' File / Get Column Points
            Dim TotColPoints As Integer
            TotColPoints = totMTPoint

            Dim ColPointX(TotColPoints) As Double
            Dim ColPointY(TotColPoints) As Double
            Dim ColPointNo(TotColPoints) As Integer

            For i = 1 To totMTPoint
                ColPointX(i) = xt(i)
                ColPointY(i) = yt(i)
                ColPointNo(i) = i
            Next

            '''' Load lines
            '''' File / Get Column, Beam and Brace Lines
            Dim TotColLines As Integer
            TotColLines = totMLine

            Dim ColLineX1(TotColLines) As Double
            Dim ColLineY1(TotColLines) As Double
            Dim ColLineX2(TotColLines) As Double
            Dim ColLineY2(TotColLines) As Double

            For i = 1 To TotColLines
                ColLineX1(i) = X(pt1(i))
                ColLineY1(i) = Y(pt1(i))
                ColLineX2(i) = X(Pt2(i))
                ColLineY2(i) = Y(Pt2(i))
            Next

            Dim ColPossLine1X(0) As Double
            Dim ColPossLine1Y(0) As Double
            Dim ColPossLine2X(0) As Double
            Dim ColPossLine2Y(0) As Double
            Dim PossLineIndex(0) As Integer

            '    ''''' Run Calculate Intersections using Column Lines and Column Points
            Dim ColLines() As udtSpLine

            ' Passing 0 as the column point count keeps column points out of the splitting when
            ' the main area is the whole area. They are handled instead by HandlePointsInMesh near
            ' the end.
            If (MainAreaIsWholeArea) Then
                ColLines = modMeshLines.GetLinesForSlabForStory(Dimensions_LengthTol, MainAreaX, MainAreaY, f, ColPointX, ColPointY, ColPointNo, 0, totMLine, ColLineX1, ColLineX2, ColLineY1, ColLineY2, False, ColPossLine1X, ColPossLine2X, ColPossLine1Y, ColPossLine2Y, PossLineIndex)
            Else
                ColLines = modMeshLines.GetLinesForSlabForStory(Dimensions_LengthTol, MainAreaX, MainAreaY, f, ColPointX, ColPointY, ColPointNo, totMTPoint, totMLine, ColLineX1, ColLineX2, ColLineY1, ColLineY2, False, ColPossLine1X, ColPossLine2X, ColPossLine1Y, ColPossLine2Y, PossLineIndex)
            End If

            Dim UBCols As Integer = UBound(ColLines)

            Dim TotColLines2 As Integer = UBCols * 2
            Dim ColLineX() As Double
            Dim ColLineY() As Double
            Dim Line1IndexX() As Integer
            Dim Line2IndexX() As Integer
            ReDim ColLineX(TotColLines2), ColLineY(TotColLines2), Line1IndexX(UBCols), Line2IndexX(UBCols)

            Dim UsedPoints(0) As udtSpPoint
            Dim TotUsedPoints As Integer = 0

            For iCol = 1 To UBCols
                ColLineX(iCol * 2 - 1) = ColLines(iCol).pt1.X
                ColLineY(iCol * 2 - 1) = ColLines(iCol).pt1.Y
                ColLineX(iCol * 2) = ColLines(iCol).Pt2.X
                ColLineY(iCol * 2) = ColLines(iCol).Pt2.Y
                Line1IndexX(iCol) = iCol * 2 - 1
                Line2IndexX(iCol) = iCol * 2
                ColLines(iCol).pt1.N = modMesh.AddPointInPointArray(ColLines(iCol).pt1.X, ColLines(iCol).pt1.Y, TotUsedPoints, UsedPoints)
                ColLines(iCol).Pt2.N = modMesh.AddPointInPointArray(ColLines(iCol).Pt2.X, ColLines(iCol).Pt2.Y, TotUsedPoints, UsedPoints)
            Next
            modQB.MeshingDisplayFormShowing = False
            modStrRalladorUtil.DisplayLinesCutterLines(TotColLines2, ColLineX, ColLineY, UBCols, Line1IndexX, Line2IndexX, "xx", False)
            modQB.MeshingDisplayFormShowing = False

            ' Only after the cookie cut are the boundary arrays loaded into modMesh and meshed.
            ' PerformGeneralMeshingAfterCookieCut reads the module state left by these three
            ' calls, so their order matters.
            modMesh.ProcessSlabLinesForCookieCut(ColLines, UsedPoints)

            modMesh.FillMeshPolyArrays(MainAreaX, MainAreaY, MainAreaLines, LocalZ)
            modMesh.MeshPoly(MainAreaX, MainAreaY, MainAreaLines)
            Dim Quads() As udtSpArea = modMesh.PerformGeneralMeshingAfterCookieCut()
            Dim TotQuads As Integer = UBound(Quads)
            Dim EmptyLines(0) As udtSpLine
            ' New elements start alive with Z set to LocalZ. A missing MatTag becomes "0", so
            ' later steps that copy or compare tags never see Nothing.
            For iQ = 1 To TotQuads
                With Quads(iQ)
                    .alive = True
                    For jP = 1 To .TotalPoints
                        .Points(jP).Z = LocalZ
                    Next
                    If .MatTag Is Nothing Then
                        .MatTag = CStr(0)
                    End If
                End With
            Next
            ' Builds the numbered point list that the smoothing, quality and insertion steps below
            ' share through Pts1.
            Dim Pts1() As udtSpPoint = SpArea.AddPointNumbers(TotQuads, Quads)
            modQB.MeshingDisplayFormShowing = False
            modMesh.DisplayLinesAreas(Quads, EmptyLines, Pts1, "Before Laplas", True)
            modQB.MeshingDisplayFormShowing = False
            ' Only triangles and quadrilaterals are kept. Any element with another node count is
            ' marked dead before duplicates are removed.
            For iQ = 1 To TotQuads
                If Quads(iQ).TotalPoints < 3 OrElse Quads(iQ).TotalPoints > 4 Then
                    Quads(iQ).alive = False
                End If
            Next
            ' Removing duplicates and cleaning can change TotQuads, which is passed ByRef. Later
            ' loops use the updated count.
            modMesh.RemoveDuplicateAreas(TotQuads, Quads)
            SpArea.CleanAreas(TotQuads, Quads)
            modQB.MeshingDisplayFormShowing = False
            modMesh.DisplayLinesAreas(Quads, EmptyLines, Pts1, "Before Laplas- After cleaning", True)
            modQB.MeshingDisplayFormShowing = False

            TotLinesArea = 0
            ' Sums the absolute area of each remaining element, using its corner coordinates in
            ' stored order.
            For iQ = 1 To TotQuads
                ReDim FrameX(Quads(iQ).TotalPoints)
                ReDim FrameY(Quads(iQ).TotalPoints)
                For jP = 1 To Quads(iQ).TotalPoints
                    FrameX(jP) = Quads(iQ).Points(jP).X
                    FrameY(jP) = Quads(iQ).Points(jP).Y
                Next
                TotLinesArea += Math.Abs(modQB.CalculateArea(FrameX, FrameY))
            Next
            ' Percentage mismatch between the meshed area and the boundary area. For example, a
            ' boundary of 100 and elements summing to 98 give 2.
            Dim AreaDifference As Double = Math.Abs(TotalArea - TotLinesArea) / TotalArea * 100

            ' Empty placeholders: no extra lines, points or polylines are passed to the smoothing
            ' and quality routines.
            Dim DumTotLines As Integer = 0
            Dim DumLineX1(0) As Double
            Dim DumLineX2(0) As Double
            Dim DumLineY1(0) As Double
            Dim DumLineY2(0) As Double
            Dim DumTotPoints As Integer = 0
            Dim DumPolyLines(1) As Integer
            Dim DumPolyX(0) As Double
            Dim DumPolyY(0) As Double
            DumPolyLines(1) = 0

            For iQ = 1 To TotQuads
                With Quads(iQ)
                    If .MatTag Is Nothing Then
                        .MatTag = CStr(0)
                    End If
                End With
            Next
            ' The smoothing and quality routines can rewrite MatTag, so the default tag is applied
            ' again after each of them.
            modMesh.DoLapLasModified(TotQuads, Quads, totMTPoint, ColPointX, ColPointY, totMLine, ColLineX1, ColLineX2, ColLineY1, ColLineY2, DumTotLines, DumLineX1, DumLineX2, DumLineY1, DumLineY2, DumTotPoints, DumPolyLines, DumPolyX, DumPolyY, Pts1)
            For iQ = 1 To TotQuads
                With Quads(iQ)
                    If .MatTag Is Nothing Then
                        .MatTag = CStr(0)
                    End If
                End With
            Next
            modQB.MeshingDisplayFormShowing = False
            modMesh.DisplayLinesAreas(Quads, EmptyLines, Pts1, "After Laplas", True)
            modQB.MeshingDisplayFormShowing = False
            modMesh.ImproveMeshQuality(TotQuads, Quads, 0, totMTPoint, ColPointX, ColPointY, totMLine, ColLineX1, ColLineX2, ColLineY1, ColLineY2, DumTotLines, DumLineX1, DumLineX2, DumLineY1, DumLineY2, DumTotPoints, DumPolyLines, DumPolyX, DumPolyY, Pts1)
            modQB.MeshingDisplayFormShowing = False
            modMesh.DisplayLinesAreas(Quads, EmptyLines, Pts1, "After Quality", True)
            modQB.MeshingDisplayFormShowing = False

            For iQ = 1 To TotQuads
                With Quads(iQ)
                    .alive = True
                    For jP = 1 To .TotalPoints
                        .Points(jP).Z = LocalZ
                    Next
                    If .MatTag Is Nothing Then
                        .MatTag = CStr(0)
                    End If
                End With
            Next

            ' After smoothing, an element with any NaN coordinate is marked dead. The others are
            ' reoriented, then dropped if they do not have 3 or 4 nodes or if their area is below
            ' PointTolerance squared.
            For iQ = 1 To TotQuads
                With Quads(iQ)
                    For jP = 1 To Quads(iQ).TotalPoints
                        If Double.IsNaN(.Points(jP).X) OrElse Double.IsNaN(.Points(jP).Y) Then
                            .alive = False
                            Exit For
                        End If
                    Next
                    If .alive Then
                        ' Assigning through the With target writes the reoriented copy back,
                        ' including the GeometryArea that the area test on the next lines reads.
                        Quads(iQ) = FixMeshOrientation(Quads(iQ))
                        If .TotalPoints < 3 OrElse .TotalPoints > 4 Then
                            .alive = False
                        End If
                        If Math.Abs(Quads(iQ).GeometryArea) < PointTolerance * PointTolerance Then
                            .alive = False
                        End If
                    End If
                End With
            Next

            If MainAreaIsWholeArea Then
                ' HandlePointsInMesh can append nodes to Pts1 and elements to Quads and update
                ' TotQuads. That is why cleaning, smoothing and quality improvement run again
                ' afterwards.
                HandlePointsInMesh(totMTPoint, ColPointX, ColPointY, TotQuads, Quads, Pts1)
                SpArea.CleanAreas(TotQuads, Quads)
                modMesh.DoLapLasModified(TotQuads, Quads, totMTPoint, ColPointX, ColPointY, totMLine, ColLineX1, ColLineX2, ColLineY1, ColLineY2, DumTotLines, DumLineX1, DumLineX2, DumLineY1, DumLineY2, DumTotPoints, DumPolyLines, DumPolyX, DumPolyY, Pts1)
                For iQ = 1 To TotQuads
                    With Quads(iQ)
                        If .MatTag Is Nothing Then
                            .MatTag = CStr(0)
                        End If
                    End With
                Next
                modMesh.ImproveMeshQuality(TotQuads, Quads, 0, totMTPoint, ColPointX, ColPointY, totMLine, ColLineX1, ColLineX2, ColLineY1, ColLineY2, DumTotLines, DumLineX1, DumLineX2, DumLineY1, DumLineY2, DumTotPoints, DumPolyLines, DumPolyX, DumPolyY, Pts1)
            End If

            ' Packs only alive elements into Areas from index 1 and recomputes each element's area
            ' from its final coordinates.
            ReDim Areas(TotQuads)
            TotLinesArea = 0
            Dim TotAreas As Integer = 0
            For iQ = 1 To TotQuads
                If Quads(iQ).alive Then
                    TotAreas += 1
                    With Areas(TotAreas)
                        .NumberPoints = Quads(iQ).TotalPoints
                        ReDim FrameX(.NumberPoints)
                        ReDim FrameY(.NumberPoints)
                        ReDim .Points(.NumberPoints)
                        For jP = 1 To Quads(iQ).TotalPoints
                            .Points(jP).x = Quads(iQ).Points(jP).X
                            .Points(jP).y = Quads(iQ).Points(jP).Y
                            .Points(jP).n = Quads(iQ).Points(jP).n
                            FrameX(jP) = Quads(iQ).Points(jP).X
                            FrameY(jP) = Quads(iQ).Points(jP).Y
                        Next
                        .MatTag = Quads(iQ).MatTag
                        If .MatTag Is Nothing Then
                            .MatTag = CStr(0)
                        End If
                        .GeometryArea = Math.Abs(modQB.CalculateArea(FrameX, FrameY))
                        TotLinesArea += .GeometryArea
                    End With
                End If
            Next
            ' Trims Areas to the number of survivors. For example, 10 elements with 2 dead give
            ' Areas(8).
            ReDim Preserve Areas(TotAreas)

            ' Pts1 includes any nodes added while inserting column points, so points can hold more
            ' entries than the mesh generator produced.
            TotUsedPoints = UBound(Pts1)
            ReDim points(TotUsedPoints)
            For i = 1 To TotUsedPoints
                points(i).x = Pts1(i).X
                points(i).y = Pts1(i).Y
                points(i).n = Pts1(i).n
            Next
            AreaDifference = Math.Abs(TotalArea - TotLinesArea) / TotalArea * 100

            Return True

        Catch ex As Exception
            GoTo cleanup
        End Try
cleanup:
        Return False
    End Function


    ''' <summary>
    ''' Laplacian-style smoothing over 20 passes. Each pass averages, per node number, the X and Y
    ''' of every element vertex that carries that number. It then moves only points tagged FREE, or
    ''' with an empty tag, to that average.
    ''' </summary>
    Private Function Smooth(ByRef inPts() As udtSpPoint, ByRef InQuads() As udtSpArea) As Boolean
        Dim TotPoints As Integer = UBound(inPts)
        Dim TotQuads As Integer = UBound(InQuads)
        For i = 1 To 20
            Dim iTotal() As Double = New Double(TotPoints) {}
            Dim iTotalY() As Double = New Double(TotPoints) {}
            Dim iCount() As Double = New Double(TotPoints) {}
            For iPt = 1 To TotPoints
                For iQ = 1 To TotQuads
                    For jP = 1 To InQuads(iQ).TotalPoints
                        If InQuads(iQ).Points(jP).n = iPt Then
                            iTotal(iPt) += InQuads(iQ).Points(jP).X
                            iTotalY(iPt) += InQuads(iQ).Points(jP).Y
                            iCount(iPt) += 1
                        End If
                    Next
                Next

            Next
            For iPt = 1 To TotPoints
                If inPts(iPt).Tag = "FREE" OrElse inPts(iPt).Tag = "" Then
                    inPts(iPt).X = iTotal(iPt) / iCount(iPt)
                    inPts(iPt).Y = iTotalY(iPt) / iCount(iPt)
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Makes each column point a mesh node. A point lying within PointTolerance, on both axes, of a
    ''' vertex of an alive element is snapped to that vertex; the snap writes into the caller's
    ''' ColPointX/ColPointY elements, since a ByVal array still shares them. An unmatched point goes
    ''' to AdjustMeshForInnerPoint with the first alive element that contains it.
    ''' </summary>
    Private Function HandlePointsInMesh(ByVal totMTPoint As Integer, ByVal ColPointX() As Double, ByVal ColPointY() As Double, ByRef TotQuad As Integer, ByRef Quad() As udtSpArea, ByRef Pts1() As udtSpPoint) As Boolean
        For i = 1 To totMTPoint
            Dim MatchedPoint As Boolean = False
            For j = 1 To TotQuad
                If Quad(j).alive Then
                    For k = 1 To Quad(j).TotalPoints
                        If (Math.Abs(Quad(j).Points(k).X - ColPointX(i)) < PointTolerance AndAlso Math.Abs(Quad(j).Points(k).Y - ColPointY(i)) < PointTolerance) Then
                            ColPointX(i) = Quad(j).Points(k).X
                            ColPointY(i) = Quad(j).Points(k).Y
                            MatchedPoint = True
                            Exit For
                        End If

                    Next
                End If
            Next
            If MatchedPoint = False Then
                For j = 1 To TotQuad
                    If Quad(j).alive Then
                        Dim aPoint As udtSpPoint
                        aPoint.X = ColPointX(i)
                        aPoint.Y = ColPointY(i)
                        ' Only the first containing element is split; Exit For below stops the
                        ' search, because the split itself appends new elements.
                        If modQB.InsidePath(Quad(j), aPoint, False) Then
                            modQB.MeshingDisplayFormShowing = False
                            If modQB.MeshingDisplayFormShowing Then 'This Error should not normally happen
                                Dim Lines() As udtSpLine
                                Dim Points() As udtSpPoint
                                Dim Quadrangles() As udtSpArea
                                ReDim Quadrangles(1)
                                Quadrangles(1) = Quad(j).Clone
                                ReDim Lines(0)
                                ReDim Points(Quad(j).TotalPoints + 1)
                                For k = 1 To Quad(j).TotalPoints
                                    Points(k) = Quad(j).Points(k).Clone
                                    Points(k).n = k
                                    Quadrangles(1).Points(k).n = k
                                Next
                                Points(Quad(j).TotalPoints + 1) = aPoint.Clone
                                Points(Quad(j).TotalPoints + 1).n = Quad(j).TotalPoints + 1
                                modMesh.DisplayLinesAreas(Quadrangles, Lines, Points, "Column Inside Mesh", True)
                                modQB.MeshingDisplayFormShowing = False
                            End If
                            ' Tagging the inserted point lets the moved-node branch of
                            ' AdjustMeshForInnerPoint tell it apart from nodes tagged FREE.
                            aPoint.Tag = "must_not_be_moved"
                            AdjustMeshForInnerPoint(Pts1, Quad, j, aPoint)
                            TotQuad = UBound(Quad)
                            Exit For
                        End If
                    End If
                Next
            End If
        Next
        ' TotQuad is brought up to the grown array length after each insertion and once more here,
        ' after every column point has been handled.
        TotQuad = UBound(Quad)
        Return True
    End Function
    ''' <summary>
    ''' Sets GeometryArea to the signed area from CalculateAreaXY. When that area is positive, the
    ''' node order is reversed and the area recomputed, so the returned copy never keeps a positive
    ''' value. The caller must store the returned copy.
    ''' </summary>
    Private Function FixMeshOrientation(inQuad As udtSpArea) As udtSpArea
        inQuad.GeometryArea = inQuad.CalculateAreaXY(True)
        If inQuad.GeometryArea > 0 Then
            inQuad.ReverseConnectivity()
            inQuad.GeometryArea = inQuad.CalculateAreaXY(True)
        End If
        Return inQuad
    End Function

    ''' <summary>
    ''' Perpendicular distance from (px,py) to the infinite line through the two points, as the
    ''' cross product divided by the segment length. Example: line (0,0)-(4,0) and point (1,3) give
    ''' |4*3 - 0|/4 = 3. Coincident end points return 0.
    ''' </summary>
    Public Function DistancePointToLine2D_TwoPoints(x1 As Double, y1 As Double, x2 As Double, y2 As Double, px As Double, py As Double) As Double
        Dim A As Double = x2 - x1
        Dim B As Double = y2 - y1
        Dim Denominator As Double

        Denominator = Math.Sqrt(A * A + B * B)

        If Denominator = 0 Then Return 0
        Return Math.Abs(A * (py - y1) - B * (px - x1)) / Denominator
    End Function


    ''' <summary>
    ''' Chooses how to make aPoint a node of element QuadIndex. It compares the point's distance to
    ''' each corner (iDist) and to each edge (cDist) against the element's mean edge length. It then
    ''' moves a free corner onto the point, fans the element into triangles, splits across a nearby
    ''' shared edge, or rebuilds a 4-node element as four ring quads around an inner quad. pts1 and
    ''' Quads are grown ByRef.
    ''' </summary>
    Private Function AdjustMeshForInnerPoint(ByRef pts1() As udtSpPoint, ByRef Quads() As udtSpArea, QuadIndex As Integer, aPoint As udtSpPoint) As Boolean
        ' Fixed five slots, so corner indices 1 to 4 fit; only 3- and 4-node elements reach here.
        Dim iDist() As Double = New Double(4) {}
        Dim cDist() As Double = New Double(4) {}
        Dim MinIndexDist As Integer = 0
        Dim MinIndexCustDist As Integer = 0
        Dim AvLengths As Double = 0
        Dim UBoundPoints As Integer = UBound(pts1)

        ' pts2 is a display copy with the new point appended; the mesh itself is built in pts1.
        Dim pts2() As udtSpPoint
        ReDim pts2(UBoundPoints + 1)
        ReDim Preserve pts2(UBoundPoints + 1)

        For i = 1 To UBoundPoints - 1
            pts2(i) = pts1(i).Clone
        Next
        pts2(UBoundPoints + 1).X = aPoint.X
        pts2(UBoundPoints + 1).Y = aPoint.Y
        pts2(UBoundPoints + 1).N = UBoundPoints

        ' Ties keep the lower index because of the strict less-than tests. AvLengths sums the
        ' perimeter edges and is divided by the node count after the loop. For example, a unit
        ' square gives 1.
        For i = 1 To Quads(QuadIndex).TotalPoints
            iDist(i) = Math.Sqrt((aPoint.X - Quads(QuadIndex).Points(i).X) ^ 2 + (aPoint.Y - Quads(QuadIndex).Points(i).Y) ^ 2)
            Dim Index As Integer = i + 1
            If Index > Quads(QuadIndex).TotalPoints Then Index = 1
            cDist(i) = DistancePointToLine2D_TwoPoints(Quads(QuadIndex).Points(i).X, Quads(QuadIndex).Points(i).Y, Quads(QuadIndex).Points(Index).X, Quads(QuadIndex).Points(Index).Y, aPoint.X, aPoint.Y)
            If i = 1 Then
                MinIndexDist = 1
                MinIndexCustDist = 1
            Else
                If iDist(i) < iDist(MinIndexDist) Then MinIndexDist = i
                If cDist(i) < cDist(MinIndexCustDist) Then MinIndexCustDist = i
            End If
            Dim Plus1 As Integer = i + 1
            If Plus1 > Quads(QuadIndex).TotalPoints Then Plus1 = 1
            AvLengths += Math.Sqrt((Quads(QuadIndex).Points(i).X - Quads(QuadIndex).Points(Plus1).X) ^ 2 + (Quads(QuadIndex).Points(i).Y - Quads(QuadIndex).Points(Plus1).Y) ^ 2)
        Next
        AvLengths = AvLengths / Quads(QuadIndex).TotalPoints

        Dim MininternalNode As Integer = Quads(QuadIndex).Points(MinIndexDist).N
        Dim MinDistance As Double = iDist(MinIndexDist)

        ' Example in a unit square with mean edge length 1: a point at (0.1,0.1) lies 0.141 from
        ' corner 1, below 0.5, so it takes this branch. A point at (0.5,0.5) lies 0.707 from every
        ' corner and goes to the else branch.
        If MinDistance < AvLengths * 0.5 Then
            modQB.MeshingDisplayFormShowing = False
            Dim DumLines() As udtSpLine
            Dim DumQuads() As udtSpArea
            ReDim DumLines(0)
            ReDim DumQuads(1)
            DumQuads(1) = Quads(QuadIndex).Clone
            modMesh.DisplayLinesAreas(DumQuads, DumLines, pts2, "New Quads added", True)
            modQB.MeshingDisplayFormShowing = False
            ' Only a corner tagged FREE is moved. Every element vertex carrying that node number
            ' is updated too, so shared corners stay together.
            If Quads(QuadIndex).Points(MinIndexDist).Tag = "FREE" AndAlso MinDistance < AvLengths / 2 Then
                Quads(QuadIndex).Points(MinIndexDist).X = aPoint.X
                Quads(QuadIndex).Points(MinIndexDist).Y = aPoint.Y
                pts1(MininternalNode).X = aPoint.X
                pts1(MininternalNode).Y = aPoint.Y
                For i = 1 To UBound(Quads)
                    For jP = 1 To Quads(i).TotalPoints
                        If Quads(i).Points(jP).N = MininternalNode Then
                            Quads(i).Points(jP).X = aPoint.X
                            Quads(i).Points(jP).Y = aPoint.Y
                        End If
                    Next
                Next
                modQB.MeshingDisplayFormShowing = False
                modMesh.DisplayLinesAreas(Quads, DumLines, pts1, "New Quads added", True)
                modQB.MeshingDisplayFormShowing = False
            Else
                ' The nearest corner is not free, so the point becomes a new node and the element
                ' is fanned into one triangle per edge, each closed by the new node.
                Dim TotQuads As Integer = UBound(Quads)
                ReDim Preserve pts1(UBoundPoints + 1)
                UBoundPoints += 1
                pts1(UBoundPoints).X = aPoint.X
                pts1(UBoundPoints).Y = aPoint.Y
                pts1(UBoundPoints).N = UBoundPoints
                aPoint.N = UBoundPoints
                TotQuads += Quads(QuadIndex).TotalPoints
                ReDim Preserve Quads(TotQuads)
                For i = 1 To Quads(QuadIndex).TotalPoints
                    Dim PIndex As Integer = i + 1
                    If PIndex > Quads(QuadIndex).TotalPoints Then PIndex = 1
                    ' New elements take the last TotalPoints slots. For example, TotQuads growing
                    ' from 10 to 14 for a 4-node host places triangles 11 to 14.
                    Dim NewQuadIdex As Integer = TotQuads - Quads(QuadIndex).TotalPoints + i
                    Quads(NewQuadIdex).TotalPoints = 3
                    ReDim Quads(NewQuadIdex).Points(3)
                    Quads(NewQuadIdex).Points(1) = Quads(QuadIndex).Points(i).Clone
                    Quads(NewQuadIdex).Points(2) = Quads(QuadIndex).Points(PIndex).Clone
                    Quads(NewQuadIdex).Points(3) = aPoint.Clone
                    Quads(NewQuadIdex).alive = True
                    Quads(NewQuadIdex).MatTag = Quads(QuadIndex).MatTag
                    Quads(NewQuadIdex).GeometryArea = Quads(NewQuadIdex).CalculateAreaXY(True)
                Next
                ReDim DumQuads(Quads(QuadIndex).TotalPoints)
                For i = 1 To Quads(QuadIndex).TotalPoints
                    DumQuads(i) = Quads(TotQuads - Quads(QuadIndex).TotalPoints + i).Clone
                Next
                modQB.MeshingDisplayFormShowing = False
                modMesh.DisplayLinesAreas(DumQuads, DumLines, pts1, "New Quads added", True)
                modQB.MeshingDisplayFormShowing = False
                ' The host is retired only after the fan has copied its corners.
                Quads(QuadIndex).alive = False
            End If
        Else
            Dim TotQuads As Integer = UBound(Quads)
            ' A triangle with the point well inside is fanned into three triangles around it, as
            ' in the branch above.
            If Quads(QuadIndex).TotalPoints = 3 Then
                ReDim Preserve pts1(UBoundPoints + 1)
                UBoundPoints += 1
                pts1(UBoundPoints).X = aPoint.X
                pts1(UBoundPoints).Y = aPoint.Y
                pts1(UBoundPoints).N = UBoundPoints
                aPoint.N = UBoundPoints
                TotQuads += Quads(QuadIndex).TotalPoints
                ReDim Preserve Quads(TotQuads)
                For i = 1 To Quads(QuadIndex).TotalPoints
                    Dim PIndex As Integer = i + 1
                    If PIndex > Quads(QuadIndex).TotalPoints Then PIndex = 1
                    Dim NewQuadIdex As Integer = TotQuads - Quads(QuadIndex).TotalPoints + i
                    Quads(NewQuadIdex).TotalPoints = 3
                    ReDim Quads(NewQuadIdex).Points(3)
                    Quads(NewQuadIdex).Points(1) = Quads(QuadIndex).Points(i).Clone
                    Quads(NewQuadIdex).Points(2) = Quads(QuadIndex).Points(PIndex).Clone
                    Quads(NewQuadIdex).Points(3) = aPoint.Clone
                    Quads(NewQuadIdex).alive = True
                    Quads(NewQuadIdex).MatTag = Quads(QuadIndex).MatTag
                    Quads(NewQuadIdex).GeometryArea = Quads(NewQuadIdex).CalculateAreaXY(True)
                Next
                Quads(QuadIndex).alive = False
                modQB.MeshingDisplayFormShowing = False
                Dim DumLines() As udtSpLine
                ReDim DumLines(0)
                modMesh.DisplayLinesAreas(Quads, DumLines, pts1, "New Quads added", True)
                modQB.MeshingDisplayFormShowing = False
            Else
                ' Tries an edge split only when some edge is closer than the nearest corner and
                ' that corner is farther than 0.3 of the mean edge. In a unit square, (0.5,0.1) is
                ' 0.1 from edge 1 and 0.51 from corners 1 and 2, so it qualifies. If
                ' DivideQuadsForPointCloseEdge returns False, control falls through to the
                ' five-quad split.
                If cDist(MinIndexCustDist) < iDist(MinIndexDist) AndAlso iDist(MinIndexDist) > AvLengths * 0.3 Then
                    If DivideQuadsForPointCloseEdge(pts1, Quads, QuadIndex, aPoint, AvLengths) Then
                        Return True
                    End If
                End If
                Dim NewPoints() As udtSpPoint
                ' Inner ring of four points, with the point itself in the slot of the nearest
                ' corner. They are appended to pts1 and renumbered to their new positions.
                NewPoints = Find4InnerPoints(Quads(QuadIndex), MinIndexDist, aPoint)
                Dim UNewPoints As Integer = UBound(NewPoints)
                ReDim Preserve pts1(UBoundPoints + UNewPoints)
                For i = 1 To UNewPoints
                    UBoundPoints += 1
                    pts1(UBoundPoints) = NewPoints(i).Clone
                    pts1(UBoundPoints).N = UBoundPoints
                    NewPoints(i).N = UBoundPoints
                Next
                TotQuads += Quads(QuadIndex).TotalPoints
                ReDim Preserve Quads(TotQuads)
                ' Ring quad i joins corner i, corner i+1, inner i+1 and inner i. Together with the
                ' central quad added next, the four fill the host's area without overlap.
                For i = 1 To Quads(QuadIndex).TotalPoints
                    Dim PIndex As Integer = i + 1
                    If PIndex > Quads(QuadIndex).TotalPoints Then PIndex = 1
                    Dim NewQuadIdex As Integer = TotQuads - Quads(QuadIndex).TotalPoints + i
                    Quads(NewQuadIdex).TotalPoints = 4
                    ReDim Quads(NewQuadIdex).Points(4)
                    Quads(NewQuadIdex).Points(1) = Quads(QuadIndex).Points(i).Clone
                    Quads(NewQuadIdex).Points(2) = Quads(QuadIndex).Points(PIndex).Clone
                    Quads(NewQuadIdex).Points(3) = NewPoints(PIndex).Clone
                    Quads(NewQuadIdex).Points(4) = NewPoints(i).Clone
                    Quads(NewQuadIdex).alive = True
                    Quads(NewQuadIdex).MatTag = Quads(QuadIndex).MatTag
                    Quads(NewQuadIdex).GeometryArea = Quads(NewQuadIdex).CalculateAreaXY(True)
                Next
                ' The central quad is built from the four inner points; the host is then retired,
                ' leaving five live elements in its place.
                TotQuads += 1
                ReDim Preserve Quads(TotQuads)
                Quads(TotQuads).TotalPoints = 4
                ReDim Quads(TotQuads).Points(4)
                Quads(TotQuads).Points(1) = NewPoints(1).Clone
                Quads(TotQuads).Points(2) = NewPoints(2).Clone
                Quads(TotQuads).Points(3) = NewPoints(3).Clone
                Quads(TotQuads).Points(4) = NewPoints(4).Clone
                Quads(TotQuads).alive = True
                Quads(TotQuads).MatTag = Quads(QuadIndex).MatTag
                Quads(TotQuads).GeometryArea = Quads(TotQuads).CalculateAreaXY(True)
                Quads(QuadIndex).alive = False
                modQB.MeshingDisplayFormShowing = False
                Dim DumLines() As udtSpLine
                ReDim DumLines(0)
                modMesh.DisplayLinesAreas(Quads, DumLines, pts1, "New Quads added", True)
                modQB.MeshingDisplayFormShowing = False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Looks for an edge of the host element that aPoint lies close to, that is, less than half its
    ''' distance to each end of the edge. Only the first such edge is used. If another alive element
    ''' shares that edge's node pair, both are split into triangles around the new node on the edge.
    ''' If none does, the host alone is fanned. Returns False when no edge qualifies.
    ''' </summary>
    Private Function DivideQuadsForPointCloseEdge(ByRef pts1() As udtSpPoint, ByRef Quads() As udtSpArea, QuadIndex As Integer, aPoint As udtSpPoint, AvgLength As Double) As Boolean
        Dim TotPoints As Integer = UBound(pts1)
        Dim TotQuads As Integer = UBound(Quads)
        Dim pts2() As udtSpPoint
        Dim Lines(0) As udtSpLine
        ReDim pts2(TotPoints + 1)
        ReDim Preserve pts2(TotPoints + 1)

        For i = 1 To TotPoints - 1
            pts2(i) = pts1(i).Clone
        Next
        pts2(TotPoints + 1).X = aPoint.X
        pts2(TotPoints + 1).Y = aPoint.Y
        pts2(TotPoints + 1).N = TotPoints
        Dim CuttedEdgeI As Integer = 0
        Dim CuttedQuadIndex As Integer = 0
        Dim CuttedEdgeJ As Integer = 0
        Dim MinDistance As Double = 0
        For iQuadI = 1 To Quads(QuadIndex).TotalPoints
            Dim Index1 As Integer = iQuadI
            Dim Index2 As Integer = iQuadI + 1
            If Index2 > Quads(QuadIndex).TotalPoints Then Index2 = 1
            Dim CustDist As Double
            Dim PointDist1 As Double
            Dim PointDist2 As Double
            CustDist = DistancePointToLine2D_TwoPoints(Quads(QuadIndex).Points(iQuadI).X, Quads(QuadIndex).Points(iQuadI).Y, Quads(QuadIndex).Points(Index2).X, Quads(QuadIndex).Points(Index2).Y, aPoint.X, aPoint.Y)
            PointDist1 = Math.Sqrt((Quads(QuadIndex).Points(iQuadI).X - aPoint.X) ^ 2 + (Quads(QuadIndex).Points(iQuadI).Y - aPoint.Y) ^ 2)
            PointDist2 = Math.Sqrt((Quads(QuadIndex).Points(Index2).X - aPoint.X) ^ 2 + (Quads(QuadIndex).Points(Index2).Y - aPoint.Y) ^ 2)
            ' Example: in a unit square, (0.5,0.1) is 0.1 from edge 1 and 0.51 from each of its
            ' ends; 0.1 is below 0.255, so edge 1 is chosen.
            If CustDist < PointDist1 / 2 AndAlso CustDist < PointDist2 / 2 Then
                Dim N1 As Integer = Quads(QuadIndex).Points(iQuadI).N
                Dim N2 As Integer = Quads(QuadIndex).Points(Index2).N
                MinDistance = CustDist
                CuttedEdgeI = Index1
                For iQ = 1 To TotQuads
                    If iQ <> QuadIndex Then
                        If Quads(iQ).alive Then
                            ' A positive result is taken as the neighbour's position for the same
                            ' edge. It is used below as m0.
                            Dim EdgeIndex As Integer = Quads(iQ).ContainsEdge(N1, N2)
                            If EdgeIndex > 0 Then
                                CuttedEdgeJ = EdgeIndex
                                CuttedQuadIndex = iQ
                                GoTo CorrectTriangle
                            End If
                        End If
                    End If
                Next
                ' A qualifying edge with no alive neighbour stops the search with CuttedQuadIndex
                ' still 0, so the boundary case below fans the host alone.
                Exit For
            End If
        Next
CorrectTriangle:

        ' No qualifying edge leaves CuttedEdgeI at 0. That ends here and is treated as no edge
        ' found.
        If CuttedEdgeI = 0 Then Return False
        modQB.MeshingDisplayFormShowing = False
        Dim Quads2(2) As udtSpArea
        Quads2(1) = Quads(QuadIndex).Clone()
        If CuttedQuadIndex > 0 Then
            Quads2(2) = Quads(CuttedQuadIndex).Clone()
        End If
        modMesh.DisplayLinesAreas(Quads2, Lines, pts2, "problem", True)
        modQB.MeshingDisplayFormShowing = False
        ' No neighbour shares the edge, so only the host is split. It is fanned into as many
        ' triangles as it has nodes, around the new node.
        If CuttedQuadIndex = 0 Then
            If Quads(QuadIndex).TotalPoints = 3 Then
                ConvertQuadIntoThreeTriangles(QuadIndex, aPoint, TotPoints, pts1, TotQuads, Quads)
            ElseIf Quads(QuadIndex).TotalPoints = 4 Then
                ConvertQuadIntoFourTriangles(QuadIndex, aPoint, TotPoints, pts1, TotQuads, Quads)
            End If
            Return True
        End If
        ' The cut edge is n0 to n1 here and m0 to m1 in the neighbour, by the same edge numbering.
        ' Each 4-node element becomes three triangles sharing the new node, six in all. A 3-node
        ' neighbour gives two, and its unused slot is left dead.
        If Quads(QuadIndex).TotalPoints = 4 AndAlso (Quads(CuttedQuadIndex).TotalPoints = 4 OrElse Quads(CuttedQuadIndex).TotalPoints = 3) Then
            ' Example: CuttedEdgeI = 2 in a 4-node host gives n0=2, n1=3, n2=4, n3=1. The host
            ' triangles are (n0,P,n3), (n1,n2,P) and (n3,P,n2).
            Dim n0 As Integer = CuttedEdgeI
            Dim n1 As Integer = n0 + 1
            If n1 > Quads(QuadIndex).TotalPoints Then n1 = 1
            Dim n2 As Integer = n1 + 1
            If n2 > Quads(QuadIndex).TotalPoints Then n2 = 1
            Dim n3 As Integer = n2 + 1
            If n3 > Quads(QuadIndex).TotalPoints Then n3 = 1
            Dim m0 As Integer = CuttedEdgeJ
            Dim m1 As Integer = m0 + 1
            If m1 > Quads(CuttedQuadIndex).TotalPoints Then m1 = 1
            Dim m2 As Integer = m1 + 1
            If m2 > Quads(CuttedQuadIndex).TotalPoints Then m2 = 1
            Dim m3 As Integer = m2 + 1
            If m3 > Quads(CuttedQuadIndex).TotalPoints Then m3 = 1
            ' The point gets the next node number, and aPoint.N is set to it before it is cloned
            ' into the six triangles.
            ReDim Preserve pts1(TotPoints + 1)
            TotPoints += 1
            pts1(TotPoints).X = aPoint.X
            pts1(TotPoints).Y = aPoint.Y
            pts1(TotPoints).N = TotPoints
            aPoint.N = TotPoints
            TotQuads += 6  '''(3 * 2)
            ReDim Preserve Quads(TotQuads)

            Quads(TotQuads - 5).TotalPoints = 3
            ReDim Quads(TotQuads - 5).Points(3)
            Quads(TotQuads - 5).Points(1) = Quads(QuadIndex).Points(n0).Clone
            Quads(TotQuads - 5).Points(2) = aPoint.Clone
            Quads(TotQuads - 5).Points(3) = Quads(QuadIndex).Points(n3).Clone
            Quads(TotQuads - 5).alive = True
            Quads(TotQuads - 5).MatTag = Quads(QuadIndex).MatTag
            Quads(TotQuads - 5).GeometryArea = Quads(TotQuads - 5).CalculateAreaXY(True)

            Quads(TotQuads - 4).TotalPoints = 3
            ReDim Quads(TotQuads - 4).Points(3)
            Quads(TotQuads - 4).Points(1) = Quads(QuadIndex).Points(n1).Clone
            Quads(TotQuads - 4).Points(2) = Quads(QuadIndex).Points(n2).Clone
            Quads(TotQuads - 4).Points(3) = aPoint.Clone
            Quads(TotQuads - 4).alive = True
            Quads(TotQuads - 4).MatTag = Quads(QuadIndex).MatTag
            Quads(TotQuads - 4).GeometryArea = Quads(TotQuads - 4).CalculateAreaXY(True)

            Quads(TotQuads - 3).TotalPoints = 3
            ReDim Quads(TotQuads - 3).Points(3)
            Quads(TotQuads - 3).Points(1) = Quads(QuadIndex).Points(n3).Clone
            Quads(TotQuads - 3).Points(2) = aPoint.Clone
            Quads(TotQuads - 3).Points(3) = Quads(QuadIndex).Points(n2).Clone
            Quads(TotQuads - 3).alive = True
            Quads(TotQuads - 3).MatTag = Quads(QuadIndex).MatTag
            Quads(TotQuads - 3).GeometryArea = Quads(TotQuads - 3).CalculateAreaXY(True)

            Quads(TotQuads - 2).TotalPoints = 3
            ReDim Quads(TotQuads - 2).Points(3)
            Quads(TotQuads - 2).Points(1) = Quads(CuttedQuadIndex).Points(m0).Clone
            Quads(TotQuads - 2).Points(2) = aPoint.Clone
            Quads(TotQuads - 2).Points(3) = Quads(CuttedQuadIndex).Points(m3).Clone
            ' For a 3-node neighbour m3 wraps back to m0, so this triangle has no area. It is kept
            ' as a dead slot to keep the six-slot layout.
            Quads(TotQuads - 2).alive = (Quads(CuttedQuadIndex).TotalPoints = 4)
            Quads(TotQuads - 2).MatTag = Quads(CuttedQuadIndex).MatTag
            Quads(TotQuads - 2).GeometryArea = Quads(TotQuads - 2).CalculateAreaXY(True)

            Quads(TotQuads - 1).TotalPoints = 3
            ReDim Quads(TotQuads - 1).Points(3)
            Quads(TotQuads - 1).Points(1) = Quads(CuttedQuadIndex).Points(m1).Clone
            Quads(TotQuads - 1).Points(2) = Quads(CuttedQuadIndex).Points(m2).Clone
            Quads(TotQuads - 1).Points(3) = aPoint.Clone
            Quads(TotQuads - 1).alive = True
            Quads(TotQuads - 1).MatTag = Quads(CuttedQuadIndex).MatTag
            Quads(TotQuads - 1).GeometryArea = Quads(TotQuads - 1).CalculateAreaXY(True)

            Quads(TotQuads).TotalPoints = 3
            ReDim Quads(TotQuads).Points(3)
            Quads(TotQuads).Points(1) = Quads(CuttedQuadIndex).Points(m3).Clone
            Quads(TotQuads).Points(2) = aPoint.Clone
            Quads(TotQuads).Points(3) = Quads(CuttedQuadIndex).Points(m2).Clone
            Quads(TotQuads).alive = True
            Quads(TotQuads).MatTag = Quads(CuttedQuadIndex).MatTag
            Quads(TotQuads).GeometryArea = Quads(TotQuads).CalculateAreaXY(True)

            ' Both original elements are retired only after their corners have been copied into
            ' the new triangles.
            Quads(QuadIndex).alive = False
            Quads(CuttedQuadIndex).alive = False
            modQB.MeshingDisplayFormShowing = False
            Dim Quads4(6) As udtSpArea
            ' Copies the six new triangles, slots TotQuads-5 to TotQuads, into a separate array
            ' for display.
            For i = 1 To 6
                Quads4(i) = Quads(TotQuads - 6 + i).Clone()
            Next
            modMesh.DisplayLinesAreas(Quads4, Lines, pts2, "problem", True)
            modQB.MeshingDisplayFormShowing = False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Appends aPoint as a new node with the next number. The element is fanned into one triangle
    ''' per edge (corner j, corner j+1, new node), and the original is retired. A 3-node element
    ''' gives three triangles.
    ''' </summary>
    Private Function ConvertQuadIntoThreeTriangles(QuadIndex As Integer, aPoint As udtSpPoint, ByRef totPoints As Integer, ByRef Pts1() As udtSpPoint, ByRef TotQuads As Integer, ByRef Quads() As udtSpArea) As Boolean
        ReDim Preserve Pts1(totPoints + 1)
        totPoints += 1
        Pts1(totPoints).X = aPoint.X
        Pts1(totPoints).Y = aPoint.Y
        Pts1(totPoints).N = totPoints
        aPoint.N = totPoints
        ' The new triangles fill the last TotalPoints slots. For example, TotQuads 10 and a 3-node
        ' host give slots 11 to 13.
        TotQuads += Quads(QuadIndex).TotalPoints
        ReDim Preserve Quads(TotQuads)
        For j = 1 To Quads(QuadIndex).TotalPoints
            Dim Index2 As Integer = j + 1
            If Index2 > Quads(QuadIndex).TotalPoints Then Index2 = 1
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).TotalPoints = 3
            ReDim Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).Points(3)
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).Points(1) = Quads(QuadIndex).Points(j).Clone
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).Points(2) = Quads(QuadIndex).Points(Index2).Clone
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).Points(3) = aPoint.Clone
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).alive = True
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).MatTag = Quads(QuadIndex).MatTag
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).GeometryArea = Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).CalculateAreaXY(True)
        Next
        Quads(QuadIndex).alive = False
        Return True
    End Function

    ''' <summary>
    ''' Same fan as ConvertQuadIntoThreeTriangles: one triangle per edge around the new node. A
    ''' 4-node element therefore yields four triangles and is then retired.
    ''' </summary>
    Private Function ConvertQuadIntoFourTriangles(QuadIndex As Integer, aPoint As udtSpPoint, ByRef totPoints As Integer, ByRef Pts1() As udtSpPoint, ByRef TotQuads As Integer, ByRef Quads() As udtSpArea) As Boolean
        ReDim Preserve Pts1(totPoints + 1)
        totPoints += 1
        Pts1(totPoints).X = aPoint.X
        Pts1(totPoints).Y = aPoint.Y
        Pts1(totPoints).N = totPoints
        aPoint.N = totPoints
        TotQuads += Quads(QuadIndex).TotalPoints
        ReDim Preserve Quads(TotQuads)
        For j = 1 To Quads(QuadIndex).TotalPoints
            Dim Index2 As Integer = j + 1
            If Index2 > Quads(QuadIndex).TotalPoints Then Index2 = 1
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).TotalPoints = 3
            ReDim Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).Points(3)
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).Points(1) = Quads(QuadIndex).Points(j).Clone
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).Points(2) = Quads(QuadIndex).Points(Index2).Clone
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).Points(3) = aPoint.Clone
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).alive = True
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).MatTag = Quads(QuadIndex).MatTag
            Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).GeometryArea = Quads(TotQuads - Quads(QuadIndex).TotalPoints + j).CalculateAreaXY(True)
        Next
        Quads(QuadIndex).alive = False
        Return True
    End Function

    ''' <summary>
    ''' Builds four inner points, each a quarter of the way from a corner toward the opposite
    ''' corner, using the point type's arithmetic operators. A unit square gives (0.25,0.25),
    ''' (0.75,0.25), (0.75,0.75) and (0.25,0.75). The opposite-corner pairing assumes four nodes,
    ''' and it is reached only for non-triangles.
    ''' </summary>
    Private Function Find4InnerPoints(quad As udtSpArea, MinIndex As Integer, aPoint As udtSpPoint) As udtSpPoint()
        Dim n0 As Integer
        Dim n1 As Integer
        Dim n2 As Integer
        Dim n3 As Integer

        n0 = 1
        n1 = n0 + 1
        If n1 > quad.TotalPoints Then n1 = 1
        n2 = n1 + 1
        If n2 > quad.TotalPoints Then n2 = 1
        n3 = n2 + 1
        If n3 > quad.TotalPoints Then n3 = 1

        Dim nP(4) As udtSpPoint
        nP(1) = quad.Points(n0) + (quad.Points(n2) - quad.Points(n0)) * 0.25
        nP(2) = quad.Points(n1) + (quad.Points(n3) - quad.Points(n1)) * 0.25
        nP(3) = quad.Points(n2) + (quad.Points(n0) - quad.Points(n2)) * 0.25
        nP(4) = quad.Points(n3) + (quad.Points(n1) - quad.Points(n3)) * 0.25
        ' The slot of the corner nearest to aPoint is replaced by aPoint itself, so the column
        ' point becomes a node of the inner quad.
        nP(MinIndex) = aPoint.Clone
        Return nP
    End Function

End Class
