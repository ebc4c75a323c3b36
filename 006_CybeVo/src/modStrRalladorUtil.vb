' Holds array-sizing helpers, debug views of mesh geometry, and the point and line value types
' used when cutting geometry. Memory1Long, Memory1Double, Memory1DoublePreserve and Check1Memory
' clear AllClean, then ReDim under an On Error handler. On failure the handler calls CleanHouse,
' or Redim0Error for a zero size in the Double versions, and Resume retries the ReDim. The Show
' and Display routines copy points, lines, polygon triangles, areas or quads into 1-based node,
' element and boundary-loop arrays and pass them to DisplayInformationByForm. udtSpPoint is both a
' point and a 3D vector, while udtSpLine handles 2D on-segment tests and distance ordering over
' its two end points; both read and write themselves through IFileIO, reading a class version
' first.
Imports ZENLELIX.ZenvoTia

Partial Module modStrRalladorUtil

    Friend Const DELTAMEMORY As Int16 = 10
    ''' <summary>
    ''' Module-wide flag that each sizing helper here sets to False just before its ReDim; these
    ''' helpers only ever set it to False.
    ''' </summary>
    Friend AllClean As Boolean
    ''' <summary>
    ''' Reason codes passed to CleanHouse; the helpers in this module pass only CleanForMemory.
    ''' </summary>
    Friend Const CleanForMemory As Int16 = 1
    Friend Const CleanForOpen As Int16 = 2
    Friend Const CleanForExit As Int16 = 3
    Friend Sub CleanHouse(ByVal msgType As Integer)
    End Sub
    ''' <summary>
    ''' Resizes a caller's Integer array to indices 0 to size and discards old contents, since there
    ''' is no Preserve; for example, size 5 gives six elements. A negative size returns before the
    ''' error handler is armed, leaving the array untouched.
    ''' </summary>
    Public Sub Memory1Long(ByRef aray() As Integer, ByVal size As Integer)
        'dimensioning an invalid array gives error "zero-length dimension"
        'we check for it but aray dimension (no elements) may not be invalid 


        If size < 0 Then Exit Sub

        ' Arms the handler before the ReDim so an allocation failure goes to ErrOverflow instead
        ' of propagating to the caller.
        On Error GoTo ErrOverflow

        AllClean = False
        ReDim aray(size)

        Exit Sub
ErrOverflow:
        CleanHouse(CleanForMemory)
        ' Resume without Next re-runs the statement that raised the error, so the ReDim is tried
        ' again after CleanHouse, and the routine returns only once the ReDim succeeds.
        Resume

    End Sub
    ''' <summary>
    ''' Same resize as Memory1Long for a Double array, but with no early exit for a negative size. A
    ''' failure with size 0 is reported through Redim0Error under this routine's name, any other
    ''' failure goes to CleanHouse, and both paths then retry the ReDim.
    ''' </summary>
    Public Sub Memory1Double(ByRef aray() As Double, ByVal size As Integer)
        Dim dummy As Integer

        On Error GoTo ErrOverflow

        AllClean = False
        ReDim aray(size)

        Exit Sub
ErrOverflow:
        If size = 0 Then
            Redim0Error("Memory1Double")
        Else
            CleanHouse(CleanForMemory)
        End If
        Resume

    End Sub
    Public Sub Redim0Error(ByRef Arrayname As String)
    End Sub
    ''' <summary>
    ''' Like Memory1Double but with ReDim Preserve: values at indices 0 up to the smaller of the old
    ''' and new upper bounds are kept, new slots start at 0.0, and shrinking drops the tail. Error
    ''' handling and retry follow Memory1Double.
    ''' </summary>
    Public Sub Memory1DoublePreserve(ByRef aray() As Double, ByVal size As Integer)
        Dim dummy As Integer

        On Error GoTo ErrOverflow

        AllClean = False
        ReDim Preserve aray(size)

        Exit Sub
ErrOverflow:
        If size = 0 Then
            Redim0Error("Memory1DoublePreserve")
        Else
            CleanHouse(CleanForMemory)
        End If
        Resume

    End Sub
    ''' <summary>
    ''' Resizes a shared array chosen by name. Only "Edge" is recognised; any other name just clears
    ''' AllClean and returns. Arrayname and size are ByRef but are never written.
    ''' </summary>
    Public Sub Check1Memory(ByRef Arrayname As String, ByRef size As Integer)
        If size < 0 Then Exit Sub
        On Error GoTo ErrOverflow

        AllClean = False
        Select Case Arrayname
            Case "Edge"
                ReDim Edge(size)
                Dim i As Integer
                ' ReDim leaves every structure at its default, so Initialize is called on each
                ' slot from 0 through size, slot 0 included, to set its starting values.
                For i = 0 To size
                    Edge(i).Initialize()
                Next i
            Case Else
        End Select

        Exit Sub

ErrOverflow:

        CleanHouse(CleanForMemory)
        ' As in Memory1Long, Resume repeats the failing statement after CleanHouse.
        Resume

    End Sub
    ''' <summary>
    ''' Displays the current modPoly triangles as three-node boundary loops over the caller's
    ''' points, with no elements. Node i takes px(i) and PY(i), so the triangle corners j1, j2 and
    ''' j3 must be 1-based indices into px and PY, and np must not exceed their upper bound.
    ''' </summary>
    Friend Sub ShowCookieCutPolyTriangles(ByRef np As Integer, ByRef px() As Double, ByRef PY() As Double, ByVal caption As String, Optional ByVal DisplayBoundaryName As Boolean = True)

        '--------------------BOUNDARY-------------------------------
        Dim numfind As Integer
        Dim nefind As Integer
        Dim numberofNodes As Integer
        Dim numberOfelements As Integer
        Dim numberOfBoundaries As Integer
        Dim ecount As Integer
        Dim icount As Integer
        Dim i As Integer 'counters
        Dim j As Integer
        Dim k As Integer
        Dim n As Integer

        Dim FoundNode As Integer
        Dim saveNode() As Integer
        Dim saveNameID() As Integer
        Dim FoundinArray As Integer
        Dim addNode As Integer

        Dim x() As Double
        Dim y() As Double

        Dim node1 As Integer
        Dim node2 As Integer
        Dim node3 As Integer
        Dim node4 As Integer


        Dim temp As Boolean
        Dim jj As Integer

        ' Zero elements are passed, so only nodes and boundary loops are built; udtElements still
        ' gets a slot 0.
        numberofNodes = np
        numberOfBoundaries = modPoly.NumberPolyTriangles
        numberOfelements = 0


        Dim udtPoints As modDataStructures.Type_Node()
        Dim udtElements As modDataStructures.Type_Element()
        Dim udtBoundaries As modDataStructures.Type_BoundLoop()
        ' Each array is sized to its count and filled from index 1, leaving index 0 unused, which
        ' matches the 1-based node numbers stored in the loops.
        ReDim udtPoints(numberofNodes)
        ReDim udtElements(numberOfelements)
        ReDim udtBoundaries(numberOfBoundaries)
        'for nodes
        For i = 1 To numberofNodes

            With udtPoints(i)
                .x = px(i)

                .y = PY(i)

                ' Each node label is a space followed by the node's number, e.g. node 12 is named
                ' " 12", stored as a character array.
                .name = (" " & i).ToCharArray
            End With
        Next i
        For i = 1 To numberOfBoundaries
            With udtBoundaries(i)
                .i_loop_nodes = 3
                ' loop_nodes is sized to 3 so the corners sit at indices 1 to 3; i_loop_nodes
                ' records how many of them are used.
                ReDim .loop_nodes(3)
                .loop_nodes(1) = modPoly.PolyTriangle(i).j1
                .loop_nodes(2) = modPoly.PolyTriangle(i).j2
                .loop_nodes(3) = modPoly.PolyTriangle(i).j3
            End With
        Next i

        ' The arguments from the eighth onward are display flags; every cookie-cut view passes the
        ' same True, DisplayBoundaryName, False, False, False pattern.
        DisplayInformationByForm(numberofNodes, numberOfelements, numberOfBoundaries, udtPoints, udtElements,
                   caption, udtBoundaries, True, DisplayBoundaryName, False, False, False)


    End Sub
    ''' <summary>
    ''' Displays every modMesh line as a two-node loop over all modMesh points. Node numbers come
    ''' straight from MLine(i).Point(1) and Point(2), so they index MPoint.
    ''' </summary>
    Friend Sub ShowCookieCutLines(ByVal caption As String, Optional ByVal DisplayBoundaryName As Boolean = True)


        '--------------------BOUNDARY-------------------------------
        Dim numfind As Integer
        Dim nefind As Integer
        Dim numberofNodes As Integer
        Dim numberOfelements As Integer
        Dim numberOfBoundaries As Integer
        Dim ecount As Integer
        Dim icount As Integer
        Dim i As Integer 'counters
        Dim j As Integer
        Dim k As Integer
        Dim n As Integer

        Dim FoundNode As Integer
        Dim saveNode() As Integer
        Dim saveNameID() As Integer
        Dim FoundinArray As Integer
        Dim addNode As Integer

        Dim x() As Double
        Dim y() As Double

        Dim node1 As Integer
        Dim node2 As Integer
        Dim node3 As Integer
        Dim node4 As Integer


        Dim temp As Boolean
        Dim jj As Integer

        ' The node count comes from NumberMPoints and the loop count from NumberMLines, so MPoint
        ' and MLine must be filled at least up to those bounds before the call.
        numberofNodes = modMesh.NumberMPoints
        numberOfBoundaries = modMesh.NumberMLines
        numberOfelements = 0


        Dim udtPoints As modDataStructures.Type_Node()
        Dim udtElements As modDataStructures.Type_Element()
        Dim udtBoundaries As modDataStructures.Type_BoundLoop()
        ReDim udtPoints(numberofNodes)
        ReDim udtElements(numberOfelements)
        ReDim udtBoundaries(numberOfBoundaries)
        'for nodes
        For i = 1 To numberofNodes

            With udtPoints(i)
                .x = MPoint(i).x

                .y = MPoint(i).y

                .name = (" " & i).ToCharArray

            End With
        Next i
        For i = 1 To numberOfBoundaries
            With udtBoundaries(i)
                .i_loop_nodes = 2
                ReDim .loop_nodes(2)
                .loop_nodes(1) = MLine(i).Point(1)
                .loop_nodes(2) = MLine(i).Point(2)
            End With
        Next i

        DisplayInformationByForm(numberofNodes, numberOfelements, numberOfBoundaries, udtPoints, udtElements,
                   caption, udtBoundaries, True, DisplayBoundaryName, False, False, False)


    End Sub
    ''' <summary>
    ''' Displays only the points listed in pp(1..npp) and the lines listed in pl(1..npl). Points are
    ''' renumbered 1..npp for display but keep their global numbers as labels, and line ends are
    ''' translated to the new numbering through a reverse lookup.
    ''' </summary>
    Friend Sub ShowCookieCutLimited(ByVal npp As Integer, ByVal pp() As Integer, ByVal npl As Integer, ByVal pl() As Integer,
                                    ByVal caption As String, Optional ByVal DisplayBoundaryName As Boolean = True)
        '--------------------BOUNDARY-------------------------------
        Dim numfind As Integer
        Dim nefind As Integer
        Dim numberofNodes As Integer
        Dim numberOfelements As Integer
        Dim numberOfBoundaries As Integer
        Dim ecount As Integer
        Dim i As Integer 'counters
        Dim j As Integer

        ' reverse maps a global MPoint number to its position in pp. Example: pp = (_, 7, 3) gives
        ' reverse(7) = 1 and reverse(3) = 2, while every point not listed stays 0.
        Dim reverse() As Integer
        ReDim reverse(NumberMPoints)

        For i = 1 To NumberMPoints
            For j = 1 To npp
                ' Exit For keeps the first position when a point number appears more than once in
                ' pp. The nested search takes NumberMPoints times npp comparisons.
                If pp(j) = i Then
                    reverse(i) = j
                    Exit For
                End If
            Next j
        Next i

        numberofNodes = npp
        numberOfBoundaries = npl
        numberOfelements = 0


        Dim udtPoints As modDataStructures.Type_Node()
        Dim udtElements As modDataStructures.Type_Element()
        Dim udtBoundaries As modDataStructures.Type_BoundLoop()
        ReDim udtPoints(numberofNodes)
        ReDim udtElements(numberOfelements)
        ReDim udtBoundaries(numberOfBoundaries)
        'for nodes
        For i = 1 To numberofNodes

            With udtPoints(i)
                .x = MPoint(pp(i)).x

                .y = MPoint(pp(i)).y

                ' The label uses the global number pp(i), not the display index i, so names match
                ' the full point list.
                .name = (" " & pp(i)).ToCharArray

            End With
        Next i
        For i = 1 To numberOfBoundaries
            With udtBoundaries(i)
                .i_loop_nodes = 2
                ReDim .loop_nodes(2)
                ' A line whose end point is not listed in pp gets node 0 here, because reverse
                ' holds 0 for unlisted points.
                .loop_nodes(1) = reverse(MLine(pl(i)).Point(1))
                .loop_nodes(2) = reverse(MLine(pl(i)).Point(2))
            End With
        Next i

        DisplayInformationByForm(numberofNodes, numberOfelements, numberOfBoundaries, udtPoints, udtElements,
                   caption, udtBoundaries, True, DisplayBoundaryName, False, False, False)

    End Sub
    ''' <summary>
    ''' Displays each modMesh area as a loop over all modMesh points, copying its numpnts point
    ''' numbers into loop_nodes(1..numpnts).
    ''' </summary>
    Friend Sub ShowCookieCut(ByVal caption As String, Optional ByVal DisplayBoundaryName As Boolean = True)


        '--------------------BOUNDARY-------------------------------
        Dim numfind As Integer
        Dim nefind As Integer
        Dim numberofNodes As Integer
        Dim numberOfelements As Integer
        Dim numberOfBoundaries As Integer
        Dim ecount As Integer
        Dim icount As Integer
        Dim i As Integer 'counters
        Dim j As Integer
        Dim k As Integer
        Dim n As Integer

        Dim FoundNode As Integer
        Dim saveNode() As Integer
        Dim saveNameID() As Integer
        Dim FoundinArray As Integer
        Dim addNode As Integer

        Dim x() As Double
        Dim y() As Double

        Dim node1 As Integer
        Dim node2 As Integer
        Dim node3 As Integer
        Dim node4 As Integer


        Dim temp As Boolean
        Dim jj As Integer

        numberofNodes = modMesh.NumberMPoints
        numberOfBoundaries = modMesh.NumberMAreas
        numberOfelements = 0


        Dim udtPoints As modDataStructures.Type_Node()
        Dim udtElements As modDataStructures.Type_Element()
        Dim udtBoundaries As modDataStructures.Type_BoundLoop()
        ReDim udtPoints(numberofNodes)
        ReDim udtElements(numberOfelements)
        ReDim udtBoundaries(numberOfBoundaries)
        'for nodes
        For i = 1 To numberofNodes

            With udtPoints(i)
                .x = MPoint(i).x

                .y = MPoint(i).y

                .name = (" " & i).ToCharArray

            End With
        Next i
        For i = 1 To numberOfBoundaries
            With udtBoundaries(i)
                ' Loop length varies per area, so loop_nodes is sized to numpnts rather than the
                ' fixed 2 or 3 used by the other cookie-cut views.
                .i_loop_nodes = MArea(i).numpnts
                ReDim .loop_nodes(MArea(i).numpnts)
                For j = 1 To MArea(i).numpnts
                    .loop_nodes(j) = MArea(i).point(j)
                Next j
            End With
        Next i

        DisplayInformationByForm(numberofNodes, numberOfelements, numberOfBoundaries, udtPoints, udtElements,
                   caption, udtBoundaries, True, DisplayBoundaryName, False, False, False)


    End Sub
    ''' <summary>
    ''' Displays any set of segments given as parallel end-point arrays EI and EJ over points PX and
    ''' PY, all 1-based. It does nothing unless MeshingDisplayFormShowing is set, and it passes
    ''' False as the eighth display flag where the cookie-cut views pass True.
    ''' </summary>
    Friend Sub DisplayLinesCutterLines(ByVal NumberPoints As Integer, ByVal PX() As Double, ByVal PY() As Double,
                                       ByVal NumberLines As Integer, ByVal EI() As Integer, ByVal EJ() As Integer,
                                           ByVal caption As String, Optional ByVal DisplayBoundaryName As Boolean = False)
        Dim ndum As Boolean
        Dim n As Integer
        Dim i As Integer
        Dim udtNode() As modDataStructures.Type_Node
        Dim udtElements() As modDataStructures.Type_Element
        Dim udtBoundaries() As modDataStructures.Type_BoundLoop

        If Not MeshingDisplayFormShowing Then Exit Sub


        Dim numberoflines As Integer
        Dim numberofNodes As Integer
        Dim numberOfelements As Integer
        Dim numberbound As Integer

        numberofNodes = NumberPoints
        numberOfelements = 0
        numberoflines = NumberLines


        n = numberofNodes
        numberbound = numberoflines

        ReDim udtNode(numberofNodes)
        ReDim udtElements(numberOfelements)
        ReDim udtBoundaries(numberoflines)
        For i = 1 To NumberPoints
            With udtNode(i)
                .x = PX(i)
                .y = PY(i)
                .name = (" " & i).ToCharArray
            End With
        Next i
        For i = 1 To numberoflines
            With udtBoundaries(i)
                .i_loop_nodes = 2
                ReDim .loop_nodes(2)
                ' EI(i) and EJ(i) are used directly as node numbers, so they must lie in
                ' 1..NumberPoints to refer to a filled node.
                .loop_nodes(1) = EI(i)
                .loop_nodes(2) = EJ(i)
            End With
        Next i


        DisplayInformationByForm(numberofNodes, numberOfelements, numberbound, udtNode, udtElements,
                   caption, udtBoundaries, False, DisplayBoundaryName, False, False, False)


    End Sub
    ''' <summary>
    ''' Tests whether node triples (a, B, c) and (d, e, f) name the same triangle in any order. It
    ''' finds a's match among d, e and f, then B's match among the two left, and compares c with the
    ''' last one.
    ''' </summary>
    Friend Function SameTriangle(ByRef a As Integer, ByRef B As Integer, ByRef c As Integer,
                          ByRef d As Integer, ByRef e As Integer, ByRef f As Integer) As Boolean


        ' Unequal sums rule out a match cheaply. Equal sums are not enough, e.g. (1, 2, 6) and (1,
        ' 3, 5) both sum to 9, so the case analysis still follows.
        If a + B + c <> d + e + f Then
            Return False
        End If


        ' Example: (3, 5, 9) against (9, 3, 5) enters Case e because a = e = 3, then Case f
        ' because B = f = 5, and returns c = d, which is 9 = 9, so True. If a matches none of d,
        ' e, f, or B matches neither remaining value, control falls through to Return False.
        Select Case a
            Case d
                Select Case B
                    Case e
                        Return c = f
                    Case f
                        Return c = e
                End Select

            Case e
                Select Case B
                    Case d
                        Return c = f

                    Case f
                        Return c = d
                End Select


            Case f
                Select Case B
                    Case d
                        Return c = e

                    Case e
                        Return c = d
                End Select

            Case Else

        End Select
        Return False
    End Function


    ''' <summary>
    ''' Displays quads as boundary loops and triangles as elements over one shared 1-based point
    ''' list, and returns at once unless MeshingDisplayFormShowing is set. Counts come from UBound,
    ''' so Quad and Tri are read from index 1 to UBound with slot 0 unused.
    ''' </summary>
    Friend Sub DisplayAreasForTestingForQuadAndTriangles(ByVal Caption As String, ByVal Quad() As udtSpArea, ByVal Tri() As udtSpArea,
                                 ByVal NumberPoints As Integer, ByVal PX() As Double, ByVal PY() As Double,
                                Optional ByVal ShowQuadNumber As Boolean = False,
                                       Optional ByVal ShowTriangleNUmber As Boolean = True,
                                 Optional ByVal FillTriangles As Boolean = False)
        Dim i As Integer
        Dim j As Integer
        Dim udtnodes() As Type_Node
        Dim udtElements() As Type_Element
        Dim udtBoundQuad() As Type_BoundLoop
        Dim NumberNodes As Integer
        Dim NumberElements As Integer
        Dim NumberBounds As Integer
        Dim NumberQuad As Integer
        Dim NumberTriangles As Integer

        If Not MeshingDisplayFormShowing Then Exit Sub

        NumberQuad = UBound(Quad)
        NumberTriangles = UBound(Tri)
        NumberNodes = NumberPoints
        NumberBounds = NumberQuad
        NumberElements = NumberTriangles
        ReDim udtnodes(NumberPoints)
        For i = 1 To NumberPoints
            udtnodes(i).x = PX(i)
            udtnodes(i).y = PY(i)
            udtnodes(i).name = (" " & i).ToCharArray
        Next i

        ReDim udtBoundQuad(NumberBounds)
        ' NumberBounds is reset and counted up again while filling, ending equal to NumberQuad;
        ' NumberElements is rebuilt the same way below.
        NumberBounds = 0

        For i = 1 To NumberQuad
            NumberBounds = NumberBounds + 1
            With udtBoundQuad(NumberBounds)
                .i_loop_nodes = Quad(i).TotalPoints
                ReDim .loop_nodes(Quad(i).TotalPoints)
                For j = 1 To Quad(i).TotalPoints
                    ' Each loop node is the point number n stored in the area's point, so those n
                    ' values must index PX and PY.
                    .loop_nodes(j) = Quad(i).Points(j).n
                Next j
            End With
        Next i

        ReDim udtElements(NumberElements)
        NumberElements = 0
        For i = 1 To NumberTriangles
            NumberElements = NumberElements + 1
            udtElements(NumberElements).node1 = Tri(i).Points(1).n
            udtElements(NumberElements).node2 = Tri(i).Points(2).n
            udtElements(NumberElements).node3 = Tri(i).Points(3).n
            ' node4 repeats node1, so the four-slot element record carries a triangle with its
            ' first corner reused in the fourth slot.
            udtElements(NumberElements).node4 = Tri(i).Points(1).n
        Next i

        ' With ShowQuadNumber False, the caller's FillTriangles and ShowTriangleNUmber go in the
        ' tenth and eleventh positions. With it True, the ninth flag is True and both triangle
        ' options are forced to False, so quad numbering is never shown together with triangle
        ' numbering or filling.
        If Not ShowQuadNumber Then
            DisplayInformationByForm(NumberNodes, NumberElements, NumberBounds, udtnodes, udtElements,
                             Caption, udtBoundQuad, True, False, FillTriangles, ShowTriangleNUmber, False)
        Else
            DisplayInformationByForm(NumberNodes, NumberElements, NumberBounds, udtnodes, udtElements,
                             Caption, udtBoundQuad, True, True, False, False, False)

        End If

    End Sub

    '-------------------------------------------------------------------------------------------
    '================================= udtSpPoint ==============================================
    '-------------------------------------------------------------------------------------------


    Public Structure udtSpPoint
        Implements IFileIO

        ''' <summary>
        ''' X, Y and Z are what the vector operations below use; the other fields are carried data
        ''' that Clone copies and the stream methods read and write.
        ''' </summary>
        Public n As Integer
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public Stress As Double
        Public RelDistance As Double
        Public EdgeNO As Integer
        Public Tag As String
        Public tag2 As String
        Public alive As Boolean
        Public Story As Integer 'Story of fiel
        Public tower As Integer
        Public PrevN As Integer
        Public OffX As Double 'offset in X or R for axisymmetric model
        Public OffY As Double 'offset in Y or Z for axisymmetric model
        Public OffZ As Double 'offset in Z for axisymmetric model

#Region "File IO"
        ''' <summary>
        ''' ClassID and CanSkip are the IFileIO identity; udtSpPoint and udtSpLine both report the
        ''' ID "Display", and neither can be skipped.
        ''' </summary>
        Private ReadOnly Property ClassID() As String Implements IFileIO.ClassID
            Get
                Return "Display"
            End Get
        End Property

        Private ReadOnly Property CanSkip() As Boolean Implements IFileIO.CanSkip
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Reads a point in the form WriteSelf writes it. A missing stream raises E_POINTER, and a
        ''' stored ClassVersion outside 1 to 2 raises E_FAIL before any field is read.
        ''' </summary>
        Friend Sub ReadSelf(stream As IStreamRead)
            If stream Is Nothing Then
                Throw New cException(HResults.E_POINTER)
            End If

            With stream
                'version number
                Dim Version As Integer
                .Read("ClassVersion", Version)
                If Version <= 0 OrElse Version > 2 Then
                    Throw New cException(HResults.E_FAIL)
                End If

                If Version <= 2 Then
                    .Read("n", n) 'Node number
                    .Read("X", X) 'nodal coordinates in X
                    .Read("Y", Y) 'nodal coordinates in Y
                    .Read("Z", Z) 'nodal coordinates in Z
                    .Read("Stress", Stress)
                    .Read("RelDistance", RelDistance)
                    .Read("EdgeNO", EdgeNO)
                    .Read("Tag", Tag)
                    .Read("tag2", tag2) 'next element no. for this node
                    .Read("alive", alive) 'true if the node is alive
                    .Read("Story", Story) 'story of field
                    .Read("tower", tower)
                    .Read("PrevN", PrevN)
                    ' Version 1 data has no offsets, so OffX, OffY and OffZ keep whatever values
                    ' the structure held before the call, e.g. 0 after Initialize.
                    If Version > 1 Then
                        .Read("OffX", OffX)
                        .Read("OffY", OffY)
                        .Read("OffZ", OffZ)
                    End If

                Else
                    Throw New cException(HResults.E_FAIL)
                End If
            End With
        End Sub

        ''' <summary>
        ''' The interface members are private forwarders, so the same code runs whether called
        ''' through IFileIO or through the Friend method.
        ''' </summary>
        Private Sub IFileIO_ReadSelf(ByVal stream As IStreamRead) Implements IFileIO.ReadSelf
            Me.ReadSelf(stream)
        End Sub

        ''' <summary>
        ''' Always writes ClassVersion 2 with all sixteen fields, offsets included, using the same
        ''' keys and order that ReadSelf's version-2 path reads.
        ''' </summary>
        Friend Sub WriteSelf(stream As IStreamWrite)
            If stream Is Nothing Then
                Throw New cException(HResults.E_POINTER)
            End If

            With stream
                'version number
                .Write("ClassVersion", 2)

                .Write("n", n) 'Node number
                .Write("X", X) 'nodal coordinates in X
                .Write("Y", Y) 'nodal coordinates in Y
                .Write("Z", Z) 'nodal coordinates in Z
                .Write("Stress", Stress)
                .Write("RelDistance", RelDistance)
                .Write("EdgeNO", EdgeNO)
                .Write("Tag", Tag)
                .Write("tag2", tag2) 'next element no. for this node
                .Write("alive", alive) 'true if the node is alive
                .Write("Story", Story) 'story of field
                .Write("tower", tower)
                .Write("PrevN", PrevN)
                .Write("OffX", OffX)
                .Write("OffY", OffY)
                .Write("OffZ", OffZ)
            End With
        End Sub

        Private Sub IFileIO_WriteSelf(ByVal stream As IStreamWrite) Implements IFileIO.WriteSelf
            Me.WriteSelf(stream)
        End Sub

#End Region
        ''' <summary>
        ''' Sets only the coordinates; every other field keeps its default (0, False, or Nothing for
        ''' the strings), whereas Initialize sets Tag to an empty string.
        ''' </summary>
        Public Sub New(inX As Double, inY As Double, inz As Double)
            X = inX
            Y = inY
            Z = inz
        End Sub
        ''' <summary>
        ''' Field-by-field copy returned as a new value; assigning a structure already copies it,
        ''' and Clone spells out each copied field.
        ''' </summary>
        Public Function Clone() As udtSpPoint

            Clone.n = n
            Clone.X = X
            Clone.Y = Y
            Clone.Z = Z
            Clone.Stress = Stress
            Clone.RelDistance = RelDistance
            Clone.EdgeNO = EdgeNO
            Clone.Tag = Tag
            Clone.tag2 = tag2
            Clone.alive = alive
            Clone.Story = Story
            Clone.tower = tower
            Clone.PrevN = PrevN
            Clone.OffX = OffX
            Clone.OffY = OffY
            Clone.OffZ = OffZ

        End Function
        ''' <summary>
        ''' Builds an orthonormal frame whose first axis runs from pt1 to pt2, and returns False
        ''' with three zeroed axes when the points coincide. The general case uses Axis2 = Axis1 × Z
        ''' and Axis3 = Axis1 × Axis2; for example, pt1 = (0,0,0) and pt2 = (2,0,0) give Axis1 =
        ''' (1,0,0), Axis2 = (0,-1,0) and Axis3 = (0,0,-1).
        ''' </summary>
        Public Shared Function FindAxesFromTwoPoints(pt1 As udtSpPoint, pt2 As udtSpPoint, ByRef Axis1 As udtSpPoint,
                                                     ByRef Axis2 As udtSpPoint,
                                                     ByRef Axis3 As udtSpPoint) As Boolean
            Dim norm As Double
            Dim dX As udtSpPoint
            dX = pt2 - pt1

            ' Clearing the outputs first means the False path and the fixed-axis branches leave no
            ' stale components in the ByRef results.
            Axis1.Initialize()
            Axis2.Initialize()
            Axis3.Initialize()

            ' Coincident points give no direction, so False is returned.
            If dX.VectorLength > 0.0# Then
                Axis1 = dX.Clone
                Axis1.Normalize()
                ' When Axis1 is within 1e-6 of +Z or -Z, its cross product with Z would be nearly
                ' zero, so fixed axes are used. They follow the same rule, since (0,0,1) × (1,0,0)
                ' = (0,1,0) and (0,0,-1) × (1,0,0) = (0,-1,0). Axis1.Z is snapped to exactly ±1.
                If Math.Abs(Axis1.Z - 1.0#) < 0.000001 Then
                    Axis2.X = 1.0#
                    Axis3.Y = 1.0#
                    Axis1.Z = 1
                    Return True
                ElseIf Math.Abs(Axis1.Z + 1.0#) < 0.000001 Then
                    Axis2.X = 1.0#
                    Axis3.Y = -1.0#
                    Axis1.Z = -1.0#
                    Return True
                Else
                    Dim zaxis As udtSpPoint
                    zaxis.Initialize()
                    zaxis.Z = 1.0#
                    Axis2 = Axis1.CrossProduct(zaxis)
                    Axis2.Normalize()
                    Axis3 = Axis1.CrossProduct(Axis2)
                    Axis3.Normalize()
                    Return True
                End If
            Else
                Return False
            End If

        End Function

        Public Function Initialize() As Boolean
            n = 0
            X = 0.0#
            Y = 0.0#
            Z = 0.0#
            Stress = 0.0#
            RelDistance = 0.0#
            EdgeNO = 0
            Tag = ""
            alive = False
            Story = 0 'Story of fiel
            tower = 0
            PrevN = 0
            OffX = 0.0#
            OffY = 0.0#
            OffZ = 0.0#
            Return True
        End Function


        ''' <summary>
        ''' Narrowing, so Visual Basic needs an explicit CType under Option Strict On; only X, Y and
        ''' Z carry over into the WPF Point3D.
        ''' </summary>
        Public Shared Narrowing Operator CType(
                                                  ByVal pt As udtSpPoint
                                                 ) As System.Windows.Media.Media3D.Point3D
            Return New System.Windows.Media.Media3D.Point3D(pt.X, pt.Y, pt.Z)
        End Operator
        ''' <summary>
        ''' Rotates the point about the Z axis by InTheta radians through polar form: the radius and
        ''' the Atan2 angle are found, then InTheta is added to the angle. Example: (1, 0) with
        ''' InTheta = π/2 ends near (0, 1), up to rounding in Cos. Z and the offsets are unchanged.
        ''' </summary>
        Public Sub RotateZ(InTheta As Double)
            Dim rad As Double
            Dim theta As Double

            rad = Math.Sqrt(X * X + Y * Y)
            theta = Math.Atan2(Y, X)
            X = rad * Math.Cos(theta + InTheta)
            Y = rad * Math.Sin(theta + InTheta)
        End Sub
        ''' <summary>
        ''' The arithmetic operators build a fresh point through Initialize, so only X, Y and Z
        ''' carry the result, and fields such as n, Tag or Story of the operands are not passed on.
        ''' </summary>
        Public Shared Operator +(ByVal pt1 As udtSpPoint, ByVal pt2 As udtSpPoint) As udtSpPoint
            Dim ret As New udtSpPoint
            ret.Initialize()
            ret.X = pt1.X + pt2.X
            ret.Y = pt1.Y + pt2.Y
            ret.Z = pt1.Z + pt2.Z
            Return ret
        End Operator
        Public Shared Operator -(ByVal pt1 As udtSpPoint, ByVal pt2 As udtSpPoint) As udtSpPoint
            Dim ret As New udtSpPoint
            ret.Initialize()
            ret.X = pt1.X - pt2.X
            ret.Y = pt1.Y - pt2.Y
            ret.Z = pt1.Z - pt2.Z
            Return ret
        End Operator
        ''' <summary>
        ''' Only point times scalar is defined; there is no operator for scalar times point.
        ''' </summary>
        Public Shared Operator *(ByVal pt1 As udtSpPoint, ByVal inValue As Double) As udtSpPoint
            Dim ret As New udtSpPoint
            ret.Initialize()
            ret.X = pt1.X * inValue
            ret.Y = pt1.Y * inValue
            ret.Z = pt1.Z * inValue
            Return ret
        End Operator
        Public Function DotProduct(ByVal inPt As udtSpPoint) As Double
            Return inPt.X * X + inPt.Y * Y + inPt.Z * Z
        End Function
        Public Function VectorLength() As Double
            Return Math.Sqrt(X * X + Y * Y + Z * Z)
        End Function
        ''' <summary>
        ''' Lengths below 1e-12 leave the vector as it is rather than dividing by a near-zero
        ''' length, so a zero vector stays zero instead of becoming NaN.
        ''' </summary>
        Public Sub Normalize()
            Dim ln As Double = VectorLength()
            If Not (ln < 0.000000000001) Then
                X /= ln
                Y /= ln
                Z /= ln
            End If
        End Sub
        ''' <summary>
        ''' Right-handed cross product Me × inPt, e.g. (1,0,0) × (0,1,0) gives (0,0,1). Only X, Y
        ''' and Z of the result are assigned; its other fields keep their default values.
        ''' </summary>
        Public Function CrossProduct(ByVal inPt As udtSpPoint) As udtSpPoint

            CrossProduct.X = Y * inPt.Z - Z * inPt.Y
            CrossProduct.Y = Z * inPt.X - X * inPt.Z
            CrossProduct.Z = X * inPt.Y - Y * inPt.X

        End Function

        ''' <summary>
        ''' Builds, for each point, its planar distances to all points (X and Y only) and an index
        ''' list ordered from nearest to farthest. Index(k) in row p is the k-th nearest point,
        ''' while Distance stays addressed by point number, so the k-th distance is
        ''' Distance(Index(k)).
        ''' </summary>
        Friend Shared Function EstablishDistanceMatrixForPoints(
                                              ByVal NumberPoints As Integer,
                                              ByVal pt() As udtSpPoint) _
                              As UdtDistanceIndex()
            'Returns Distance Matrix for Points from inCoord() ( 1 To NumberPoints)

            Dim DistanceIndex() As UdtDistanceIndex 'sorted index info for point in each layer
            Dim i As Integer

            ReDim DistanceIndex(NumberPoints)
            For i = 1 To NumberPoints
                With DistanceIndex(i)
                    .Total = NumberPoints
                    ReDim .Index(.Total)
                    ReDim .Distance(.Total)
                End With
            Next i

            Dim itemp As Integer
            For itemp = 1 To NumberPoints
                DistanceIndex(itemp).Index(itemp) = itemp
                DistanceIndex(itemp).Distance(itemp) = 0.0#
                ' Only pairs with i > itemp are computed, and each distance is stored in both
                ' rows, so every square root is taken once; the diagonal is set just above.
                For i = itemp + 1 To NumberPoints
                    Dim dist As Double
                    dist = Math.Sqrt((pt(itemp).X - pt(i).X) ^ 2 +
                                     (pt(itemp).Y - pt(i).Y) ^ 2)
                    DistanceIndex(itemp).Distance(i) = dist
                    DistanceIndex(itemp).Index(i) = i
                    DistanceIndex(i).Distance(itemp) = dist
                    DistanceIndex(i).Index(itemp) = itemp
                Next i
            Next itemp

            For itemp = 1 To NumberPoints
                Dim SortArray() As Double
                ' Sorting a copy keeps Distance in point-number order. Array.Sort with keys and
                ' items reorders Index alongside the copied keys over indices 1 to NumberPoints,
                ' leaving slot 0 out. Array.Sort is not stable, so equal distances, including
                ' other points at distance 0 from p, may come out in any order.
                ReDim SortArray(NumberPoints)
                For i = 1 To NumberPoints
                    SortArray(i) = DistanceIndex(itemp).Distance(i)
                Next i
                Array.Sort(SortArray, DistanceIndex(itemp).Index, 1, NumberPoints)
            Next itemp
            Return DistanceIndex


        End Function
    End Structure
    ''' <summary>
    ''' Pairs a point with area, factor, weight and tag values; members declared with Dim in a
    ''' structure are public. Clone copies pt1 through the point's own Clone, and Initialize resets
    ''' all six fields and returns True.
    ''' </summary>
    Friend Structure udtSpPointArea
        Public name As String
        Dim pt1 As udtSpPoint
        Dim area As Single
        Dim factor As Short
        Dim Weight As Single
        Dim Tag As String

        Public Function Clone() As udtSpPointArea
            Clone.name = name
            Clone.pt1 = pt1.Clone
            Clone.area = area
            Clone.factor = factor
            Clone.Weight = Weight
            Clone.Tag = Tag
        End Function
        Function Initialize() As Boolean
            name = ""
            pt1.Initialize()
            area = 0
            factor = 0
            Weight = 0
            Tag = ""
            Return True
        End Function
    End Structure


    '-------------------------------------------------------------------------------------------
    '================================= udtSpLine ==============================================
    '-------------------------------------------------------------------------------------------


    Partial Public Structure udtSpLine
        Implements IFileIO

        ''' <summary>
        ''' pt1 and Pt2 are the end points the geometry methods use, and Limits caches their
        ''' bounding box once CalculateLimits sets LimitsAvailable. In this structure, RealPt1 and
        ''' RealPt2 are used only by Clone.
        ''' </summary>
        Public n As Integer
        Dim pt1 As udtSpPoint
        Dim Pt2 As udtSpPoint
        Public RealPt1 As udtSpPoint
        Public RealPt2 As udtSpPoint
        Public Thickness As Double
        Public factor As Integer
        Dim Weight As Double
        Public Tag As String
        Public alive As Boolean
        Public Story As Integer 'Story of fiel
        Public tower As Integer
        Public LimitsAvailable As Boolean
        Public Limits As udtSpLimits

#Region "File IO"
        Private ReadOnly Property ClassID() As String Implements IFileIO.ClassID
            Get
                Return "Display"
            End Get
        End Property

        Private ReadOnly Property CanSkip() As Boolean Implements IFileIO.CanSkip
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Accepts only ClassVersion 1 and reads the end points as nested records through ReadStr.
        ''' RealPt1, RealPt2, LimitsAvailable and Limits are not in the stream, so they keep their
        ''' prior values, and Limits needs CalculateLimits again if it is used.
        ''' </summary>
        Friend Sub ReadSelf(stream As IStreamRead)
            If stream Is Nothing Then
                Throw New cException(HResults.E_POINTER)
            End If

            With stream
                'version number
                Dim Version As Integer
                .Read("ClassVersion", Version)
                If Version <= 0 OrElse Version > 1 Then
                    Throw New cException(HResults.E_FAIL)
                End If

                If Version <= 1 Then
                    .Read("n", n) 'Node number
                    .ReadStr("pt1", pt1) 'pt 1
                    .ReadStr("Pt2", Pt2) 'pt 2
                    .Read("Thickness", Thickness)
                    .Read("factor", factor)
                    .Read("Weight", Weight)
                    .Read("Tag", Tag)
                    .Read("alive", alive) 'true if the node is alive
                    .Read("Story", Story) 'story of field
                    .Read("tower", tower)
                Else
                    Throw New cException(HResults.E_FAIL)
                End If
            End With
        End Sub

        Private Sub IFileIO_ReadSelf(ByVal stream As IStreamRead) Implements IFileIO.ReadSelf
            Me.ReadSelf(stream)
        End Sub

        ''' <summary>
        ''' Writes ClassVersion 1 with the same keys, in the same order, that ReadSelf reads.
        ''' </summary>
        Friend Sub WriteSelf(stream As IStreamWrite)
            If stream Is Nothing Then
                Throw New cException(HResults.E_POINTER)
            End If

            With stream
                'version number
                .Write("ClassVersion", 1)

                .Write("n", n) 'Node number
                .WriteStr("pt1", pt1)
                .WriteStr("Pt2", Pt2)
                .Write("Thickness", Thickness)
                .Write("factor", factor)
                .Write("Weight", Weight)
                .Write("Tag", Tag)
                .Write("alive", alive) 'true if the node is alive
                .Write("Story", Story) 'story of field
                .Write("tower", tower)
            End With
        End Sub

        Private Sub IFileIO_WriteSelf(ByVal stream As IStreamWrite) Implements IFileIO.WriteSelf
            Me.WriteSelf(stream)
        End Sub

#End Region

        ''' <summary>
        ''' End points, real points and Limits are copied through their own Clone methods.
        ''' </summary>
        Public Function Clone() As udtSpLine

            Clone.n = n
            Clone.pt1 = pt1.Clone
            Clone.Pt2 = Pt2.Clone
            Clone.RealPt1 = RealPt1.Clone
            Clone.RealPt2 = RealPt2.Clone
            Clone.Thickness = Thickness
            Clone.factor = factor
            Clone.Weight = Weight
            Clone.Tag = Tag
            Clone.alive = alive
            Clone.Story = Story
            Clone.tower = tower
            Clone.LimitsAvailable = LimitsAvailable
            Clone.Limits = Limits.Clone()

        End Function
        ''' <summary>
        ''' Resets the end points and Limits through their own initializers and clears
        ''' LimitsAvailable, so CalculateLimits must run again before Limits is relied on.
        ''' </summary>
        Public Function Initialize() As Boolean
            n = 0
            pt1.Initialize()
            Pt2.Initialize()
            Thickness = 0.0#
            factor = 0
            Weight = 0.0#
            Tag = ""
            alive = False
            Story = 0 'Story of fiel
            tower = 0
            LimitsAvailable = False
            Limits.initialize()
            Return True
        End Function
        Public Sub CalculateLimits()
            'also mark limits available
            With Limits
                ' Axis-aligned box of the two end points on all three axes; e.g. ends (4,1,0) and
                ' (2,5,0) give X from 2 to 4, Y from 1 to 5 and Z from 0 to 0.
                .MaxX = Math.Max(pt1.X, Pt2.X)
                .MinX = Math.Min(pt1.X, Pt2.X)
                .MaxY = Math.Max(pt1.Y, Pt2.Y)
                .MinY = Math.Min(pt1.Y, Pt2.Y)
                .MaxZ = Math.Max(pt1.Z, Pt2.Z)
                .MinZ = Math.Min(pt1.Z, Pt2.Z)
            End With
            LimitsAvailable = True
        End Sub
        ''' <summary>
        ''' Three-dimensional length, whereas PointOnLine2D and ArrangePointsWithDistance2D ignore
        ''' Z.
        ''' </summary>
        Friend Function Length() As Double
            Return Math.Sqrt((pt1.X - Pt2.X) ^ 2 +
                             (pt1.Y - Pt2.Y) ^ 2 +
                             (pt1.Z - Pt2.Z) ^ 2)
        End Function
        ''' <param name="rd">in range of [0,1] where O = pt1 1=pt2 .5= mid of ppoint</param>
        Friend Function PointOnLine2D(
                                       x As Double, y As Double,
                                       ByRef rd As Double,
                                       Optional EndPointExclusive As Boolean = True
                                       ) As Boolean
            ' Tests the point against the line through pt1 and Pt2 with a tolerance of one fifth
            ' of Dimensions.LengthTol, then accepts it only when rd lies on the segment: the open
            ' range (0, 1) when EndPointExclusive is set, the closed range [0, 1] otherwise.
            Dim RoundtRD As Double

            Dim delta As Double
            Dim ret As Boolean
            delta = Dimensions.LengthTol / 5
            rd = 0
            ret = PointonLinexy(x, y, pt1.X, pt1.Y, Pt2.X, Pt2.Y, delta, rd)
            If ret Then
                ' Rounding rd to 12 decimals makes values within about 1e-12 of 0 or 1 count as
                ' the end points, so tiny floating error does not push an end point inside the
                ' open range.
                RoundtRD = Math.Round(rd, 12)
                If EndPointExclusive Then
                    If RoundtRD > 0 AndAlso RoundtRD < 1.0# Then
                        Return True 'found a new point on a layer
                    Else
                        Return False
                    End If
                Else
                    If RoundtRD >= 0 AndAlso RoundtRD <= 1.0# Then
                        Return True 'found a new point on a layer
                    Else
                        Return False
                    End If
                End If
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Returns True when (xp, yp) lies within db of the infinite line through (XI, yi) and (xj,
        ''' Yj), and sets RD to the projection parameter: 0 at the first point, 1 at the second.
        ''' Example: line (0,0) to (10,0) and point (4, 0.001) give a perpendicular distance of
        ''' |10·0.001 − 4·0| / 10 = 0.001 and RD = 40 / 100 = 0.4.
        ''' </summary>
        Public Function PointonLinexy(ByRef xp As Double, ByRef yp As Double,
    ByRef XI As Double, ByRef yi As Double, ByRef xj As Double, ByRef Yj As Double,
    ByRef db As Double, ByRef RD As Double) As Boolean


            Dim ds As Double = 0.0#
            Dim RL As Double = 0.0#
            Dim PerpDist As Double = 0.0#
            RD = 0.0#
            'xIj is projection of lineij in x direction
            'yIJ is projection of lineij in y dirtection
            'xIP is projectionin x part of line ip
            'yIp is projection in y direction of line ip

            Dim xij, yij, XIP, yIP As Double
            xij = xj - XI
            yij = Yj - yi
            RL = Math.Sqrt(xij * xij + yij * yij)
            XIP = xp - XI
            yIP = yp - yi
            ds = Math.Sqrt((XIP * XIP) + (yIP * yIP)) 'dist from point to point p

            ' A zero-length line has no direction, so the distance to its single point is used and
            ' RD stays 0.
            If RL = 0.0# Then
                PerpDist = ds
            Else
                PerpDist = Math.Abs((xij * yIP - XIP * yij) / RL)
            End If
            ' The segment range is not checked here; RD below 0 or above 1 means the point lies
            ' beyond an end, which PointOnLine2D checks.
            If PerpDist > db Then Return False

            PointonLinexy = True
            If RL <> 0.0# Then RD = (xij * XIP + yij * yIP) / (RL * RL)

            Return True

        End Function
        ''' <summary>
        '''  Will Return sorted Array of points in terms of Distance of inpts from 
        ''' pt1 if FromPt1=True else will be in terms of distance from pt2
        ''' </summary>
        Friend Function ArrangePointsWithDistance2D(ByVal InPts() As udtSpPoint,
                                                    ByVal FromPt1 As Boolean) _
                                                As udtSpPoint()

            ' Input that is Nothing or has an upper bound of 0 returns an array holding only the
            ' unused slot 0.
            Dim RePts(0) As udtSpPoint


            If InPts Is Nothing OrElse
               UBound(InPts) = 0 Then
                Return RePts
            End If

            Dim Total As Integer
            Dim DTo As udtSpPoint

            Total = UBound(InPts)
            If FromPt1 Then
                DTo = pt1.Clone
            Else
                DTo = Pt2.Clone
            End If
            ReDim RePts(Total)
            Dim SortArray(Total) As Double
            Dim SortIndex(Total) As Integer
            Dim i, j As Integer


            ' Insertion sort by planar distance: each new index i goes before the first earlier
            ' entry with a strictly larger distance, so equal distances keep their input order.
            ' Example: distances 5, 2, 7 give the order (1), then (2, 1), then (2, 1, 3).
            For i = 1 To Total
                SortArray(i) = Math.Sqrt((DTo.X - InPts(i).X) ^ 2 +
                                         (DTo.Y - InPts(i).Y) ^ 2)

                If i = 1 Then
                    SortIndex(1) = 1
                Else
                    SortIndex(i) = i

                    For j = 1 To i - 1

                        If SortArray(SortIndex(i)) < SortArray(SortIndex(j)) Then
                            ' Shifts the entries from j to i−1 up one slot to open position j.
                            ' Before this shift SortIndex(i) equals i, so the comparison above
                            ' reads SortArray(i).
                            For k As Integer = i - 1 To j Step -1
                                SortIndex(k + 1) = SortIndex(k)
                            Next k
                            SortIndex(j) = i
                            Exit For
                        End If
                    Next j
                End If
            Next i

            For i = 1 To Total
                ' Returned points are clones in ascending distance order, 1-based, with slot 0
                ' left at its default.
                RePts(i) = InPts(SortIndex(i)).Clone
            Next i

            Return RePts

        End Function


    End Structure

End Module
