''' <summary>
''' Keeps a snapshot of meshing results for display. Each setter acts only while
''' MeshingDisplayFormShowing is True, copies the caller's arrays into this module's Global arrays
''' through Clone, and stores the given counts beside them. Counts are kept as passed, separate from
''' array lengths, and a Nothing element, loop, point, subregion or entity array sets its count to
''' 0. The node, element and loop setters clear DisplaySubregionInInformationForm, while
''' SetSubregionsForDisplay sets it, marking which set of data is current.
''' </summary>
Module modMeshingDisplayData
    Public GlobalNodes() As Type_Node, GlobalElements() As Type_Element, NumberGlobalNodes As Integer, NumberGlobalElements As Integer
    Public NumberGlobalboundloops As Integer, Globalboundloops() As Type_BoundLoop
    Public DisplaySubregionInInformationForm As Boolean, NumberGlobalSubRegions As Integer, NumberGlobalPoints As Integer, NumberGlobalEntities As Integer
    Public GlobalSubregions() As Type_Subregion, GlobalSubregions1() As Type_Subregion1, GlobalSubregions2() As Type_Subregion2, GlobalPoints() As Type_Point, GlobalEntities() As Type_Entity

    ''' <summary>
    ''' Replaces the node and element snapshot and drops any boundary loops by setting their count
    ''' to 0, while leaving Globalboundloops allocated. A Nothing nodes array keeps the previous
    ''' GlobalNodes, while NumberGlobalNodes still takes NN.
    ''' </summary>
    Public Sub SetEntitiesForDisplay(ByRef NN As Integer, ByRef NE As Integer, ByRef nodes() As Type_Node, ByRef elements() As Type_Element)

        If MeshingDisplayFormShowing Then
            DisplaySubregionInInformationForm = False
            NumberGlobalNodes = NN
            NumberGlobalElements = NE
            If nodes IsNot Nothing Then
                ' Every slot of the source is cloned from index 0, whatever NN says.
                ReDim GlobalNodes(nodes.Length - 1)
                For i = 0 To nodes.Length - 1
                    GlobalNodes(i) = nodes(i).Clone
                Next
            End If

            If elements IsNot Nothing Then
                ReDim GlobalElements(elements.Length - 1)
                For i = 0 To elements.Length - 1
                    GlobalElements(i) = elements(i).Clone
                Next
            Else
                NumberGlobalElements = 0
            End If
            NumberGlobalboundloops = 0
        End If

    End Sub
    ''' <summary>
    ''' Same as the two-array overload, but also replaces the boundary loops, with NL as their
    ''' count.
    ''' </summary>
    Public Sub SetEntitiesForDisplay(ByRef NN As Integer, ByRef NE As Integer, NL As Integer, ByRef nodes() As Type_Node, ByRef elements() As Type_Element, loops() As Type_BoundLoop)
        If MeshingDisplayFormShowing Then
            DisplaySubregionInInformationForm = False
            NumberGlobalNodes = NN
            NumberGlobalElements = NE
            If nodes IsNot Nothing Then
                ReDim GlobalNodes(nodes.Length - 1)
                For i = 0 To nodes.Length - 1
                    GlobalNodes(i) = nodes(i).Clone
                Next
            End If

            If elements IsNot Nothing Then
                ReDim GlobalElements(elements.Length - 1)
                For i = 0 To elements.Length - 1
                    GlobalElements(i) = elements(i).Clone
                Next
            Else
                NumberGlobalElements = 0
            End If
            NumberGlobalboundloops = NL
            If loops IsNot Nothing Then
                ReDim Globalboundloops(loops.Length - 1)
                For i = 0 To loops.Length - 1
                    Globalboundloops(i) = loops(i).Clone
                Next
            Else
                NumberGlobalboundloops = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces only the boundary loops; nodes and elements captured earlier stay as they are,
    ''' though the subregion flag is cleared.
    ''' </summary>
    Public Sub SetLoopsForDisplay(ByRef NN As Integer, ByVal loops() As Type_BoundLoop)

        If MeshingDisplayFormShowing Then
            DisplaySubregionInInformationForm = False
            NumberGlobalboundloops = NN
            If loops IsNot Nothing Then
                ReDim Globalboundloops(loops.Length - 1)
                For i = 0 To loops.Length - 1
                    Globalboundloops(i) = loops(i).Clone
                Next
            Else
                NumberGlobalboundloops = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Uses 1-based indexing: each array gets an upper bound equal to its count, slot 0 stays
    ''' default, and entries 1 through the count are cloned, so every input array needs at least
    ''' count + 1 slots. subregions1 is read whenever subregions is present; subregions2 may be
    ''' Nothing, leaving those entries at their defaults.
    ''' </summary>
    Public Sub SetSubregionsForDisplay(
   ByVal num_Points As Integer, ByVal points() As Type_Point,  'The points array has been redimensioned in advance to include also the points at infinity at the boundaries
   ByVal num_entities As Integer, ByVal Entities() As Type_Entity,  'The Entities array has been redimensioned in advance
   ByVal num_Subregions As Integer, ByVal subregions() As Type_Subregion, ByVal subregions1() As Type_Subregion1, ByVal subregions2() As Type_Subregion2)
        If MeshingDisplayFormShowing Then
            DisplaySubregionInInformationForm = True
            NumberGlobalSubRegions = num_Subregions
            NumberGlobalPoints = num_Points
            NumberGlobalEntities = num_entities

            If points IsNot Nothing Then
                ReDim GlobalPoints(num_Points)
                For i = 1 To num_Points
                    GlobalPoints(i) = points(i).Clone
                Next
            Else
                NumberGlobalPoints = 0
            End If

            If subregions IsNot Nothing Then
                ReDim GlobalSubregions(num_Subregions)
                ReDim GlobalSubregions1(num_Subregions)
                ReDim GlobalSubregions2(num_Subregions)
                For i = 1 To num_Subregions
                    GlobalSubregions(i) = subregions(i).Clone
                    GlobalSubregions1(i) = subregions1(i).clone
                    If subregions2 IsNot Nothing Then GlobalSubregions2(i) = subregions2(i).clone
                Next
            Else
                NumberGlobalSubRegions = 0
            End If

            If Entities IsNot Nothing Then
                ReDim GlobalEntities(num_entities)
                For i = 1 To num_entities
                    ' A failing Clone, such as an index beyond the end of Entities, is ignored and
                    ' leaves that slot at its default value.
                    Try
                        GlobalEntities(i) = Entities(i).Clone
                    Catch ex As Exception

                    End Try
                Next
            Else
                NumberGlobalEntities = 0
            End If
        End If
    End Sub
End Module
