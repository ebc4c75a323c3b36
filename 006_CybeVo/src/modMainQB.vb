''' <summary>
''' Driver of the quadrilateral mesher behind Class1.DoMeshing: it turns the caller's numbered
''' points, T-points, lines (straight or three-point arcs) and subregions into the mesher's named
''' records, checks them, runs the CAD clean-up, the arc division and Quad_Build, and leaves the
''' mesh in the arrays below (all used from index 1).
''' </summary>
Module modMainQB

    Public NumberNodes As Integer
    Public NumberElements As Integer
    Public CordX() As Double
    Public CordY() As Double
    ''' <summary>What each node lies on: 1 a point, 2 a line, 3 the inside of a subregion (Enum_Node_Belongs_To).</summary>
    Public NodeType() As Integer
    ''' <summary>Element corners, counterclockwise as Quad_Build gives them; a triangle's ElemNodeL is 0 or repeats a corner.</summary>
    Public ElemNodeI() As Integer
    Public ElemNodeJ() As Integer
    Public ElemNodeK() As Integer
    Public ElemNodeL() As Integer
    ''' <summary>The caller's number (SNo) of the subregion an element lies in.</summary>
    Public ElemID() As Integer

    ''' <summary>Subregion row kinds (stype): the outline of the subregion, a hole in it, or a line inside it.</summary>
    Public Const SUBREGION_OUTLINE As Integer = 0
    Public Const SUBREGION_HOLE As Integer = 1
    Public Const SUBREGION_INNER_LINES As Integer = 2

    ''' <summary>
    ''' Meshes the input; returns True when Quad_Build succeeds. RetC(1) receives the
    ''' Return_Code (QG_SUCCESS = 1; the input checks give QG_WRONG_ENTITY, QG_SUBREGION_UNCLOSED
    ''' or QG_COINCIDENT_POINTS).
    ''' Options: ConstLinAuto is Type_Step (0 constant, 1 linear step), DenseSparse Type_Interior
    ''' (-1 fine, 0 dense, 1 sparse), StandardCad Type_Input_Format (1 runs the CAD clean-up),
    ''' FastRigorous Type_Speed_Option, DivideLine sets GlobalDivideLine (every line is cut in an
    ''' even number of segments).
    ''' Points 1..totMPoint: pNo, x, y. T-points (inner points with their own step) 1..totMTPoint:
    ''' TNo, xt, yt, the number Rno of their subregion, step TStp and radius of influence rad.
    ''' Lines 1..totMLine: LNo, end points pt1 and Pt2 (indices into the points), step STP or,
    ''' when STP is not positive, the number of segments seg; with neither, the step is
    ''' modQB.RunMaxMeshSize. etype(i) is 0 for a straight line, or the index of a third point for
    ''' an arc from pt1 through that point to Pt2.
    ''' Subregion rows 1..totMSub: subregion number SNo, refinement ref, kind stype (see the
    ''' constants above) and the lines list(Start(s)..Last(s)) of one closed loop (or, for inner
    ''' lines, a chain). EstSize(1), when given, is a lower bound for the number of points the
    ''' mesher may add.
    ''' </summary>
    Public Function DoMain3Win32Direct(ByRef ConstLinAuto As Integer, ByRef DenseSparse As Integer, ByRef StandardCad As Integer, ByRef FastRigorous As Integer, ByRef MinBand As Integer,
                                       ByRef totMPoint As Integer, ByRef totMTPoint As Integer, ByRef totMLine As Integer, ByRef totMSub As Integer, ByRef DivideLine As Integer,
                                       ByRef pNo() As Integer, ByRef x() As Double, ByRef y() As Double,
                                       ByRef TNo() As Integer, ByRef xt() As Double, ByRef yt() As Double, ByRef Rno() As Integer, ByRef TStp() As Double, ByRef rad() As Double,
                                       ByRef LNo() As Integer, ByRef pt1() As Integer, ByRef Pt2() As Integer, ByRef STP() As Double, ByRef seg() As Integer,
                                       ByRef SNo() As Integer, ByRef [ref]() As Double, ByRef stype() As Integer, ByRef list() As Integer, ByRef Start() As Integer, ByRef Last() As Integer,
                                       ByRef etype() As Integer, ByRef EstSize() As Integer, ByRef RetC() As Integer) As Boolean
        NumberNodes = 0
        NumberElements = 0
        ReDim CordX(0), CordY(0), NodeType(0), ElemNodeI(0), ElemNodeJ(0), ElemNodeK(0), ElemNodeL(0), ElemID(0)
        If RetC Is Nothing OrElse UBound(RetC) < 1 Then ReDim RetC(1)
        RetC(1) = Return_Code.MESHING_UNSUCCESSFUL
        ' The stage windows are for development runs only.
        MeshingDisplayFormShowing = Not xGlobal.ProgramForRelease

        Dim code As Return_Code = check_mesh_input(totMPoint, totMTPoint, totMLine, totMSub, x, y, xt, yt, Rno, TStp, SNo, pt1, Pt2, STP, seg, stype, list, Start, Last, etype)
        If code <> Return_Code.QG_SUCCESS Then
            RetC(1) = code
            Return False
        End If

        ' Sizes: every arc may add its points and segments, so the limits are set from the
        ' number of steps that fit along each line.
        Dim extra As Integer = 0
        For i = 1 To totMLine
            Dim length As Double = Math.Sqrt((x(Pt2(i)) - x(pt1(i))) ^ 2 + (y(Pt2(i)) - y(pt1(i))) ^ 2)
            If etype(i) > 0 Then length = 2 * Math.PI * Math.Max(length, Math.Sqrt((x(etype(i)) - x(pt1(i))) ^ 2 + (y(etype(i)) - y(pt1(i))) ^ 2))
            Dim stepI As Double = LineStep(i, STP, seg, length)
            extra += CInt(Math.Min(100000, length / stepI)) + 4
        Next
        If EstSize IsNot Nothing AndAlso UBound(EstSize) >= 1 AndAlso EstSize(1) > extra Then extra = EstSize(1)
        Dim rows As Integer = totMSub
        MAX_POINTS = totMPoint + totMTPoint + 2 * extra + 100
        max_entities = totMLine + 2 * extra + 4 * totMTPoint + 100
        MAX_SUBREGIONS = 2 * rows + 2
        MAX_ENTITIES_PER_BOUNDARY = max_entities
        MAX_SEQUENCES_PER_SUBREGION = rows + totMTPoint + 10
        MAX_ENTITIES_PER_SEQUENCE = max_entities

        Dim points() As Type_Point = Nothing, entities() As Type_Entity = Nothing, subregions() As Type_Subregion = Nothing
        Dim num_points, num_entities, num_subregions As Integer
        allocate_points(points, num_points)
        allocate_entities(entities, num_entities)
        allocate_subregions(subregions, num_subregions)

        ' Points used only to define arcs are named "M": service1 drops them once the arcs'
        ' centres are known.
        Dim corner(totMPoint) As Boolean
        For i = 1 To totMLine
            corner(pt1(i)) = True
            corner(Pt2(i)) = True
        Next
        For i = 1 To totMPoint
            num_points += 1
            points(num_points).name = PointName(i, pNo, corner(i)).ToCharArray
            points(num_points).x = x(i)
            points(num_points).y = y(i)
            points(num_points).subregion_name = "".ToCharArray
        Next
        For i = 1 To totMTPoint
            num_points += 1
            points(num_points).name = ("T" & TNo(i)).ToCharArray
            points(num_points).x = xt(i)
            points(num_points).y = yt(i)
            points(num_points).step_Renamed = TStp(i)
            points(num_points).rad = rad(i)
            points(num_points).subregion_name = ("R" & Rno(i)).ToCharArray
        Next

        Dim anyArc As Boolean = False
        For i = 1 To totMLine
            num_entities += 1
            With entities(num_entities)
                .id = LNo(i)
                .name = ("L" & LNo(i)).ToCharArray
                .original_name = .name.Clone
                .original_name_save = .name.Clone
                .start_point = PointName(pt1(i), pNo, True).ToCharArray
                .end_point = PointName(Pt2(i), pNo, True).ToCharArray
                If etype(i) > 0 Then
                    anyArc = True
                    Dim k As Integer = etype(i)
                    Dim turn As Double = (x(k) - x(pt1(i))) * (y(Pt2(i)) - y(k)) - (y(k) - y(pt1(i))) * (x(Pt2(i)) - x(k))
                    .Entity_Type = If(turn > 0, Enum_Entity_Type.CCWA_ENTITY, Enum_Entity_Type.CWA_ENTITY)
                    .Circle_Definition = Enum_Circle_Definition.THIRD_POINT
                    .cd_point = PointName(k, pNo, corner(k)).ToCharArray
                Else
                    .Entity_Type = Enum_Entity_Type.LINE_ENTITY
                    .Circle_Definition = Enum_Circle_Definition.NONE
                    .cd_point = "".ToCharArray
                End If
                .ratio = -1.0#
                If STP(i) > 0 Then
                    .Step_Definition = Enum_Step_Definition.STEP_DEFINED
                    .step_size = STP(i)
                ElseIf seg(i) > 0 Then
                    .Step_Definition = Enum_Step_Definition.SEGMENTS_DEFINED
                    .num_segments = seg(i)
                Else
                    .Step_Definition = Enum_Step_Definition.STEP_DEFINED
                    .step_size = RunMaxMeshSize
                End If
            End With
        Next

        ' One subregion per distinct SNo, in the order they first appear; its outline rows give
        ' the boundary, hole rows "H" sequences and inner-line rows "S" sequences.
        Dim numbers As New List(Of Integer)
        For s = 1 To totMSub
            If Not numbers.Contains(SNo(s)) Then numbers.Add(SNo(s))
        Next
        For Each sn In numbers
            num_subregions += 1
            With subregions(num_subregions)
                .name = "R" & sn
                .name_before_cad_processing = .name.ToCharArray
                ReDim .ent_name(max_entities + 1)
                For s = 1 To totMSub
                    If SNo(s) <> sn Then Continue For
                    If stype(s) = SUBREGION_OUTLINE Then
                        .ref = [ref](s)
                        For k = Start(s) To Last(s)
                            .num_ent_in_reg += 1
                            .ent_name(.num_ent_in_reg) = "L" & LNo(list(k))
                        Next
                    Else
                        .nseq += 1
                        .seq(.nseq).name = If(stype(s) = SUBREGION_HOLE, "H", "S") & .nseq
                        For k = Start(s) To Last(s)
                            .seq(.nseq).num_ent_in_seq += 1
                            .seq(.nseq).ent_s_name(.seq(.nseq).num_ent_in_seq) = "L" & LNo(list(k))
                        Next
                    End If
                Next
            End With
        Next

        GlobalDivideLine = (DivideLine <> 0)
        Dim cad_or_standard As Type_Input_Format = CType(StandardCad, Type_Input_Format)
        Dim constant_or_linear As Type_Step = CType(ConstLinAuto, Type_Step)
        Dim dense_or_sparse As Type_Interior = CType(DenseSparse, Type_Interior)
        Dim fast_or_rigorous As Type_Speed_Option = CType(FastRigorous, Type_Speed_Option)

        If Not check_input_data(num_points, points, num_entities, entities, num_subregions, subregions) Then
            RetC(1) = Return_Code.QG_WRONG_ENTITY
            Return False
        End If
        If cad_or_standard = Type_Input_Format.CAD Then
            If Not CadClean(num_points, points, num_entities, entities, num_subregions, subregions) OrElse
               Not CadHoles(num_entities, entities, num_subregions, subregions) OrElse
               Not RecognizeCadHoles(num_points, points, num_entities, entities, num_subregions, subregions) Then
                RetC(1) = Return_Code.QG_WRONG_ENTITY
                Return False
            End If
        End If
        If Not sst_h_e(num_points, points, num_entities, entities) Then
            RetC(1) = Return_Code.QG_WRONG_ENTITY
            Return False
        End If
        If totMTPoint > 0 Then
            If Not T_points_subregion_names(num_points, points, num_entities, entities, num_subregions, subregions) Then
                RetC(1) = Return_Code.QG_WRONG_ENTITY
                Return False
            End If
        End If
        If anyArc Then
            If Not arcs(cad_or_standard, num_points, points, num_entities, entities, num_subregions, subregions, "", "", constant_or_linear, dense_or_sparse, fast_or_rigorous) Then
                RetC(1) = Return_Code.QG_TOO_LARGE_RADIUS
                Return False
            End If
        End If

        Dim nodes() As Type_Node = Nothing, elements() As Type_Element = Nothing
        Dim num_nodes, num_elements As Integer
        code = Quad_Build(points, num_points, entities, num_entities, subregions, num_subregions, constant_or_linear, dense_or_sparse, fast_or_rigorous, nodes, num_nodes, elements, num_elements)
        RetC(1) = code
        If code <> Return_Code.QG_SUCCESS OrElse num_elements = 0 Then
            If code = Return_Code.QG_SUCCESS Then RetC(1) = Return_Code.MESHING_UNSUCCESSFUL
            Return False
        End If

        NumberNodes = num_nodes
        NumberElements = num_elements
        ReDim CordX(num_nodes), CordY(num_nodes), NodeType(num_nodes)
        For i = 1 To num_nodes
            CordX(i) = nodes(i).x
            CordY(i) = nodes(i).y
            NodeType(i) = nodes(i).belongs_to
        Next
        ReDim ElemNodeI(num_elements), ElemNodeJ(num_elements), ElemNodeK(num_elements), ElemNodeL(num_elements), ElemID(num_elements)
        For i = 1 To num_elements
            ElemNodeI(i) = elements(i).node1
            ElemNodeJ(i) = elements(i).node2
            ElemNodeK(i) = elements(i).node3
            ElemNodeL(i) = elements(i).node4
            Dim ireg As Integer = elements(i).i_subregion_number
            If ireg >= 1 AndAlso ireg <= numbers.Count Then ElemID(i) = numbers(ireg - 1)
        Next
        Return True
    End Function

    ''' <summary>
    ''' CAD input: closed chains among a subregion's inner sequences become subregions of their
    ''' own (recognize_holes, working from copies of the sequences as given and as they now
    ''' stand), and the emptied sequences are compacted.
    ''' </summary>
    Private Function RecognizeCadHoles(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity,
                                       ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion) As Boolean
        Dim ip_start(num_entities) As Integer, ip_end(num_entities) As Integer
        For ie = 1 To num_entities
            For ip = 1 To num_points
                If Not strcmp(New String(points(ip).name), New String(entities(ie).start_point)) Then ip_start(ie) = ip
                If Not strcmp(New String(points(ip).name), New String(entities(ie).end_point)) Then ip_end(ie) = ip
            Next
            If ip_start(ie) = 0 OrElse ip_end(ie) = 0 Then Return False
        Next
        Dim sohs() As Type_Subregion_Original_Holes = Nothing, s_now() As Type_Subregion_Original_Holes = Nothing
        Dim ok As Boolean = allocate_subregions_original_holes(num_subregions, subregions, sohs) AndAlso
                            allocate_s_now(num_subregions, subregions, s_now) AndAlso
                            recognize_holes(num_subregions, sohs, s_now, subregions, num_points, points, num_entities, entities, ip_start, ip_end)
        If ok Then compress_seq(num_subregions, subregions)
        free_s_now(num_subregions, s_now)
        free_subregions_original_holes(num_subregions, sohs)
        Return ok
    End Function

    ''' <summary>Point i's name: "P" and its number, or "M" for a point that only defines an arc.</summary>
    Private Function PointName(i As Integer, pNo() As Integer, isCorner As Boolean) As String
        Return If(isCorner, "P", "M") & pNo(i)
    End Function

    ''' <summary>The step along line i: its own, or its length over its segments, or the run's maximum mesh size.</summary>
    Private Function LineStep(i As Integer, STP() As Double, seg() As Integer, length As Double) As Double
        If STP(i) > 0 Then Return STP(i)
        If seg(i) > 0 Then Return length / seg(i)
        Return RunMaxMeshSize
    End Function

    ''' <summary>
    ''' The checks made before any work: indices in range, no line of zero length, a positive
    ''' step for every line (its own, its segments or the run's maximum mesh size), a T-point
    ''' step that is not negative, and every outline or hole row a closed loop.
    ''' </summary>
    Private Function check_mesh_input(totMPoint As Integer, totMTPoint As Integer, totMLine As Integer, totMSub As Integer, x() As Double, y() As Double,
                                      xt() As Double, yt() As Double, Rno() As Integer, TStp() As Double, SNo() As Integer,
                                      pt1() As Integer, Pt2() As Integer, STP() As Double, seg() As Integer,
                                      stype() As Integer, list() As Integer, Start() As Integer, Last() As Integer, etype() As Integer) As Return_Code
        If totMPoint < 3 OrElse totMLine < 3 OrElse totMSub < 1 Then Return Return_Code.QG_WRONG_ENTITY
        For i = 1 To totMLine
            If pt1(i) < 1 OrElse pt1(i) > totMPoint OrElse Pt2(i) < 1 OrElse Pt2(i) > totMPoint OrElse etype(i) < 0 OrElse etype(i) > totMPoint Then Return Return_Code.QG_WRONG_ENTITY
            If Math.Abs(x(pt1(i)) - x(Pt2(i))) + Math.Abs(y(pt1(i)) - y(Pt2(i))) = 0 Then Return Return_Code.QG_COINCIDENT_POINTS
            Dim length As Double = Math.Sqrt((x(Pt2(i)) - x(pt1(i))) ^ 2 + (y(Pt2(i)) - y(pt1(i))) ^ 2)
            If Not LineStep(i, STP, seg, length) > 0 Then Return Return_Code.QG_WRONG_ENTITY
        Next
        For i = 1 To totMTPoint
            If TStp(i) < 0 Then Return Return_Code.QG_WRONG_ENTITY
        Next
        Dim outlines As Integer = 0
        For s = 1 To totMSub
            If Start(s) < 1 OrElse Last(s) < Start(s) OrElse Last(s) > UBound(list) Then Return Return_Code.QG_WRONG_ENTITY
            For k = Start(s) To Last(s)
                If list(k) < 1 OrElse list(k) > totMLine Then Return Return_Code.QG_WRONG_ENTITY
            Next
            If stype(s) = SUBREGION_INNER_LINES Then Continue For
            If stype(s) = SUBREGION_OUTLINE Then outlines += 1
            ' A closed loop meets each of its points exactly twice.
            Dim ends As New Dictionary(Of Integer, Integer)
            For k = Start(s) To Last(s)
                For Each p In {pt1(list(k)), Pt2(list(k))}
                    If ends.ContainsKey(p) Then ends(p) += 1 Else ends(p) = 1
                Next
            Next
            If ends.Values.Any(Function(c) c <> 2) Then Return Return_Code.QG_SUBREGION_UNCLOSED
        Next
        If outlines = 0 Then Return Return_Code.QG_SUBREGION_UNCLOSED
        Return Return_Code.QG_SUCCESS
    End Function

End Module
