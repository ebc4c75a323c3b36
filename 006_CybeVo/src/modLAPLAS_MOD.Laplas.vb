''' <summary>
''' Laplacian smoothing of the finished mesh, with the limits declared in modLAPLAS_MOD.
''' </summary>
Partial Module modLAPLAS_MOD

    ''' <summary>Time after which laplas stops and reports TimedOut.</summary>
    Private Const LAPLAS_TIME_LIMIT_MS As Long = 60000

    ''' <summary>
    ''' Moves each free inner node (not on a point or an entity and not marked must_not_be_moved)
    ''' to the mean of the nodes it shares an element edge with, LAPLAS_STEPS times over, and a
    ''' second time (RUN_SECOND_REFINEMENT). A move is kept only when no element at the node turns
    ''' over (changes its sense of rotation) and no corner angle there moves further out of [ANGLE_SMALL, ANGLE_LARGE]; with
    ''' check_area_change the elements at the node must also keep their total area, so the outline
    ''' and holes stay as meshed. Returns False when a node belongs to more than MAX_ELMS_TO_NODE
    ''' elements; TimedOut tells that the time limit ended the smoothing early.
    ''' </summary>
    Public Function laplas(ByRef check_area_change As Boolean, ByRef num_points As Integer, ByRef points() As Type_Point,
                           ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef entities1() As Type_Entity1,
                           ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion,
                           ByRef num_nodes As Integer, ByRef num_nodes_allocated As Integer, ByRef nodes() As Type_Node,
                           ByRef num_elements As Integer, ByRef num_elements_allocated As Integer, ByRef elements() As Type_Element,
                           ByRef TimedOut As Boolean) As Boolean
        TimedOut = False
        Dim nodes2(num_nodes + 1) As type_node2
        For n = 0 To num_nodes + 1
            nodes2(n).Initialize()
        Next
        For ie = 1 To num_elements
            For Each nd In ElementCorners(elements(ie))
                If nd < 1 OrElse nd > num_nodes Then Continue For
                nodes2(nd).num_elms += 1
                If nodes2(nd).num_elms > MAX_ELMS_TO_NODE Then
                    messegef(" Increase MAX_ELMS_TO_NODE in laplas().")
                    Return False
                End If
                nodes2(nd).ielms(nodes2(nd).num_elms) = ie
            Next
        Next

        Dim clock As Stopwatch = Stopwatch.StartNew
        Dim passes As Integer = LAPLAS_STEPS
        If RUN_SECOND_REFINEMENT Then passes *= 2
        For pass = 1 To passes
            For inode = 1 To num_nodes
                If clock.ElapsedMilliseconds > LAPLAS_TIME_LIMIT_MS Then
                    TimedOut = True
                    Return True
                End If
                If nodes(inode).must_not_be_moved Then Continue For
                If nodes(inode).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT OrElse nodes(inode).belongs_to = Enum_Node_Belongs_To.BELONGS_TO_ENTITY Then Continue For
                If nodes2(inode).num_elms = 0 Then Continue For

                ' Neighbours along element edges, each counted once.
                Dim neighbours As New List(Of Integer)
                For k = 1 To nodes2(inode).num_elms
                    Dim c() As Integer = ElementCorners(elements(nodes2(inode).ielms(k)))
                    Dim at As Integer = Array.IndexOf(c, inode)
                    For Each nb In {c((at + c.Length - 1) Mod c.Length), c((at + 1) Mod c.Length)}
                        If Not neighbours.Contains(nb) Then neighbours.Add(nb)
                    Next
                Next
                Dim xnew As Double = 0, ynew As Double = 0
                For Each nb In neighbours
                    xnew += nodes(nb).x
                    ynew += nodes(nb).y
                Next
                xnew /= neighbours.Count
                ynew /= neighbours.Count

                Dim xold As Double = nodes(inode).x, yold As Double = nodes(inode).y
                Dim before As ElementState = StateAt(inode, nodes2(inode), nodes, elements)
                nodes(inode).x = xnew
                nodes(inode).y = ynew
                Dim after As ElementState = StateAt(inode, nodes2(inode), nodes, elements)
                Dim keep As Boolean = after.Valid AndAlso after.Positive = before.Positive
                If keep AndAlso after.MinAngle < ANGLE_SMALL * RADIAN AndAlso after.MinAngle < before.MinAngle Then keep = False
                If keep AndAlso after.MaxAngle > ANGLE_LARGE * RADIAN AndAlso after.MaxAngle > before.MaxAngle Then keep = False
                If keep AndAlso check_area_change AndAlso Math.Abs(after.Area - before.Area) > 0.000001 * Math.Max(before.Area, DBL_EPSILON) Then keep = False
                If Not keep Then
                    nodes(inode).x = xold
                    nodes(inode).y = yold
                End If
            Next inode
        Next pass
        Return True
    End Function

    Private Structure ElementState
        Dim Valid As Boolean
        Dim MinAngle As Double
        Dim MaxAngle As Double
        Dim Area As Double
        Dim Positive As Integer
    End Structure

    ''' <summary>Corner nodes of an element: three for a triangle (node4 0 or repeated), else four.</summary>
    Private Function ElementCorners(ByRef el As Type_Element) As Integer()
        If el.node4 = 0 OrElse el.node4 = el.node3 OrElse el.node4 = el.node1 Then Return {el.node1, el.node2, el.node3}
        Return {el.node1, el.node2, el.node3, el.node4}
    End Function

    ''' <summary>
    ''' Corner angles (radians) and total area of the elements at inode, and how many of them run
    ''' counterclockwise; Valid is False when they do not all run the same way.
    ''' </summary>
    Private Function StateAt(inode As Integer, ByRef n2 As type_node2, nodes() As Type_Node, elements() As Type_Element) As ElementState
        Dim s As ElementState
        s.Valid = True
        s.MinAngle = Double.MaxValue
        s.MaxAngle = 0
        For k = 1 To n2.num_elms
            Dim c() As Integer = ElementCorners(elements(n2.ielms(k)))
            Dim area2 As Double = 0
            For m = 0 To c.Length - 1
                Dim a As Integer = c(m), b As Integer = c((m + 1) Mod c.Length)
                area2 += nodes(a).x * nodes(b).y - nodes(b).x * nodes(a).y
            Next
            For m = 0 To c.Length - 1
                Dim a As Integer = c(m), b As Integer = c((m + 1) Mod c.Length), p As Integer = c((m + c.Length - 1) Mod c.Length)
                Dim ang As Double = d_angle(nodes(a).x, nodes(a).y, nodes(b).x, nodes(b).y, nodes(p).x, nodes(p).y)
                If area2 < 0 Then ang = 2 * Math.PI - ang
                If ang < s.MinAngle Then s.MinAngle = ang
                If ang > s.MaxAngle Then s.MaxAngle = ang
            Next
            If area2 > 0 Then s.Positive += 1
            s.Area += Math.Abs(area2) / 2
        Next
        s.Valid = (s.Positive = 0 OrElse s.Positive = n2.num_elms)
        Return s
    End Function

End Module
