' Builds a mesh of four-node elements from points, line entities and subregions, and provides the
' display and plane-geometry helpers that the meshing stages share. Quad_Build copies the input
' into internal arrays and runs the boundary-sequence stages. It then generates boundary nodes and
' elements loop by loop, fills the areas and smooths the result. After a retryable failure it
' restores the saved input and tries again, for at most three passes. Module-level flags decide
' whether the frmMeshingDisplay window appears between stages and gate the message routines.
' InsidePath, the area routines and the segment routines work on 1-based arrays whose index 0 is
' not read, and SamePoints relies on the module-level tolerance being set beforehand.
Imports ZENLELIX.ZenvoTia

Module modQB
    Public Const PUSH_NODES_ON_ARCS As Boolean = True
    Public Const SINGLE_ITERATION_ONLY As Boolean = False
    Public Const ACTIVATE_STEP_AUTO_1 As Boolean = True
    Public Const ACTIVATE_STEP_AUTO_2 As Boolean = True
    Public Const PERFORM_LAPLAS As Boolean = True
    Public Const LAPLAS_1 As Boolean = True
    Public Const POST_LAPLAS As Boolean = True
    Public Const POST_LAPLAS_2 As Boolean = True
    Public Const Max_Iterations2 As Integer = 3
    Public Const coef_dist_tol As Double = 1.0#

    ''' <summary>
    ''' Module-private flag that is cleared at the start of every pass of Quad_Build. After div_area
    ''' fails, a True value together with an unchanged dof lets Quad_Build try another pass instead
    ''' of giving up.
    ''' </summary>
    Dim meshing_interrupted_in_div_loop As Boolean
    Public txt As String
    Public DisplayForm As frmMeshingDisplay
    ''' <summary>
    ''' Degree limits: before the pass loop, Quad_Build seeds its largest-angle limit with 163 and
    ''' its smallest-angle limit with 11.
    ''' </summary>
    Public Const LARGE_ANGLE_LOWEST_LIMIT1 As Double = 163.0
    Public Const SMALL_ANGLE_LARGEST_LIMIT1 As Double = 11.0

    ''' <summary>
    ''' ProgramForRelease is the only field that messegef and MessegeF1 test.
    ''' </summary>
    Friend xGlobal As strGlobal

    Public RunMaxMeshSize As Double

    Public ProgramName As String
    Public DimensionsLengthTol As Double
    Public DatabaseUnitsLength As cUnits.eLength

    ''' <summary>
    ''' Smallest magnitude of the direction cross product b that FindIntersectionPoint accepts
    ''' before it divides by it.
    ''' </summary>
    Public Const atol As Double = 1.0E-20    'absolute tolerance
    ''' <summary>
    ''' Equality margin Quad_Build uses when it compares dof with dofmultiplied to decide whether a
    ''' div_area failure may be retried.
    ''' </summary>
    Public Const tol As Double = 0.000001
    ''' <summary>
    ''' SamePoints compares each coordinate difference with this value using a strict less-than. It
    ''' must therefore be set to a positive distance before InsidePath or SamePoints is used; at its
    ''' default of zero no two points ever count as the same.
    ''' </summary>
    Public tolerance As Double
    Public DisplayInformation As Boolean = True
    Public SMALL_ANGLE_LARGEST_LIMIT_FOR_1_ITERATION_VERSION As Double = 11.0
    Public LARGE_ANGLE_LOWEST_LIMIT_FOR_1_ITERATION_VERSION As Double = 140
    ''' <summary>
    ''' When False, every DisplayInformationByForm and DisplayInformationByFormBySubregion call
    ''' returns False at once without touching any window.
    ''' </summary>
    Friend MeshingDisplayFormShowing As Boolean = True
    ''' <summary>
    ''' When True, a display call for the stage named Divide Area shows the window modeless and
    ''' reuses an open one, so meshing keeps running while the window is visible.
    ''' </summary>
    Public MeshingContinueWhileDisplayForm As Boolean = False

    Friend Structure strGlobal
        Dim ProgramForRelease As Boolean
        Dim Silent As Boolean
    End Structure

    ''' <summary>
    ''' Returns QG_SUCCESS or MESHING_UNSUCCESSFUL. Every array argument is 1-based and passed
    ''' ByRef, so on return nodes(1..num_nodes) and elements(1..num_elements) hold the mesh. The
    ''' success path does not restore points, entities or subregions. Each pass of the Do loop
    ''' starts from the data saved before the loop. A retryable failure restores that data, shrinks
    ''' dof from the second pass on and starts the next pass; any other failure jumps straight to
    ''' end_.
    ''' </summary>
    Public Function Quad_Build(ByRef points() As Type_Point, ByRef num_points As Integer, ByRef entities() As Type_Entity, ByRef num_entities As Integer, ByRef subregions() As Type_Subregion, ByRef num_subregions As Integer, ByRef constant_or_linear As Type_Step, ByRef dense_or_sparse As Type_Interior, ByRef fast_or_rigorous As Type_Speed_Option, ByRef nodes() As Type_Node, ByRef num_nodes As Integer, ByRef elements() As Type_Element, ByRef num_elements As Integer) As Return_Code

        Dim recovery_time, check_result1, no_successful As Boolean
        Dim num_ent1, num_sub2, n_t2, n_t3, num_loops, num_sub1 As Integer
        Dim DifDirForStepAuto, dof As Double
        Dim localminx, localminy, localmaxX, localMaxY As Double
        Dim StringToDisplay As String
        Dim kmin, smallanginlaps, largestang As Double
        Dim TimedOut As Boolean
        Dim String1 As String
        Dim points1() As Type_Point1
        Dim entities1() As Type_Entity1
        Dim subregions1() As Type_Subregion1
        Dim subregions2() As Type_Subregion2
        Dim boundloops() As Type_BoundLoop
        Dim condition, glue_ok, CanUse, check_result6 As Boolean
        Dim i, j, LoopMaxIndex, ang_avo_up, sp_kod, no_rad As Integer
        Dim ANG_COEF As Double
        Dim original_num_subregions, original_num_points, original_num_entities As Integer
        Dim difdir, dofmultiplied As Double
        Dim Max_Iterations, kk As Integer
        Dim CheckTnodeDuplicates As Boolean
        Dim ANGLE_LARGE_AVO, SMALL_ANGLE_LARGEST_LIMIT_AVO, LARGE_ANGLE_LOWEST_LIMIT_AVO, Maxsum As Double
        Dim original_points1() As Type_Point
        Dim original_entities1() As Type_Entity
        Dim original_subregions1() As Type_Subregion
        Dim ArbitraryHoleExists As Boolean
        Dim check_result As Boolean
        Dim no(5) As Integer
        Dim kno As Integer
        Dim px(5) As Double
        Dim MinDifference, MaxDifference As Double
        Dim ijk As Integer
        Dim DistanceRatio, MinXYProportion As Double
        Dim current_bound_loop() As Type_BoundLoop
        Dim i_bound_nodes As Integer
        Dim There_Is_A_Bad_Element() As Boolean
        Dim messegefStr As String
        Dim iloop As Integer

        ' An entity whose original_name begins with C marks the model as having an arbitrary hole.
        ' The flag raises small subregion REF values below and is later handed to laplas.
        ArbitraryHoleExists = False
        For i = 1 To num_entities
            If Left(CStr(entities(i).original_name), 1) = "C" Then
                ArbitraryHoleExists = True
                Exit For
            End If
        Next i
        ' When such a hole exists, every subregion ref below 0.15 is raised to 0.15: a ref of 0.1
        ' becomes 0.15, while 0.2 is left as it is. This runs once, before the original data is
        ' saved, so restored passes keep the raised values.
        If ArbitraryHoleExists Then
            For i = 1 To num_subregions
                If subregions(i).ref < 0.15 Then subregions(i).ref = 0.15
            Next
        End If

        ' Upper bound on passes of the Do loop. The same value goes to i_to_b and si_to_sb, and to
        ' laplas2 together with the current pass number kk.
        Max_Iterations = 3

        ' kmin is filled here and later handed to t_points. A False return stops meshing before
        ' anything is saved or allocated.
        If Not entities_step_defined(num_points, points, num_entities, entities, kmin) Then
            Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
            GoTo end_
        End If

        ' The bounding box found here goes to every coinciding-point and inside-domain check that
        ' follows. It is passed once more to find_max_min_coords before the boundary nodes are
        ' generated.
        XYmaxmin(num_points, points, num_entities, entities, localminx, localminy, localmaxX, localMaxY)
        'The distance tolerance is a small proportion of the smaller model dimension:
        MinXYProportion = 0.001
        ' difdir becomes 0.001 of the smaller bounding-box side. For example, a box 200 wide and
        ' 50 high gives 50 * 0.001 = 0.05, which t_points and add_TP_points then receive as their
        ' distance.
        difdir = localmaxX - localminx
        If difdir > localMaxY - localminy Then
            difdir = localMaxY - localminy
        End If
        difdir *= MinXYProportion

        'Save the original data so that it can be restored for the next iteration:
        original_num_points = num_points
        original_num_entities = num_entities
        original_num_subregions = num_subregions
        ReDim original_points1(0)
        ReDim original_entities1(0)
        ReDim original_subregions1(0)
        ' The counts and arrays are kept in original_* copies because the stages inside the loop
        ' change points, entities and subregions. Every retry path calls restore_original_data
        ' with these copies and then resets the three counts itself. A failure here ends meshing
        ' before any pass runs.
        If Not save_original_data(original_num_points, points, original_points1, _
                                  original_num_entities, entities, original_entities1, _
                                  original_num_subregions, subregions, original_subregions1) Then
            messegefStr = "Not enough RAM in QB.C for saving original data .\n"
            messegef(messegefStr)
            Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
            GoTo end_
        End If

        ' kk counts passes from 1. dofmultiplied records dof at the start and again just before
        ' each reduction, so the div_area retry test can tell whether dof has changed since the
        ' last record.
        kk = 0
        dofmultiplied = dof
        ' The angle limits start in degrees and are passed to laplas2 and calc_angles. The final
        ' warning compares them with measured angles after converting those from radians.
        LARGE_ANGLE_LOWEST_LIMIT_AVO = LARGE_ANGLE_LOWEST_LIMIT1
        ANGLE_LARGE_AVO = LARGE_ANGLE_LOWEST_LIMIT1
        SMALL_ANGLE_LARGEST_LIMIT_AVO = SMALL_ANGLE_LARGEST_LIMIT1

        Do
            kk += 1
            ' The counter test comes first in each pass. Entering a pass beyond the last one ends
            ' the function with QG_SUCCESS and the arrays exactly as the previous pass left them,
            ' skipping the post-loop angle and side-ratio checks.
            If kk > Max_Iterations Then
                Quad_Build = Return_Code.QG_SUCCESS
                GoTo end_
            End If

            ' Per-pass state is reset here. The interruption flag is cleared so that only a
            ' div_area failure in this pass can request a retry, and the three counters shared by
            ' t_points, add_TP_points, i_to_b and si_to_sb start again from zero.
            meshing_interrupted_in_div_loop = False

            ang_avo_up = 0
            sp_kod = 0
            no_rad = 0
            ' The result is preset to success because pointnum, f3_to_c, entorder, loop_elm and
            ' div_area receive Quad_Build itself as an argument. Each failure branch below
            ' overwrites it with MESHING_UNSUCCESSFUL.
            Quad_Build = Return_Code.QG_SUCCESS

            ' Output and internal arrays left by a previous pass are discarded before the
            ' allocate_* routines size them again.
            ReDim nodes(0)
            ReDim elements(0)

            ReDim points1(0)
            ReDim entities1(0)
            ReDim subregions1(0)
            ReDim subregions2(0)
            ReDim boundloops(0)

            ' MAX_POINTS is taken from the input point count only while it is still zero, so a
            ' value set earlier is kept.
            If (MAX_POINTS = 0) Then
                MAX_POINTS = num_points
            End If

            ' Each allocation failure ends meshing at once with MESHING_UNSUCCESSFUL; none of them
            ' leads to another pass. The num_ent1, num_sub1 and num_sub2 passed here are the same
            ' variables later handed to the matching free_* routines.
            If Not allocate_points1(points1) Then ' Problem in memory allocation.
                messegefStr = "In Quad_Build(): not enough RAM for points1[]\n"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If
            If Not allocate_entities1(num_points, points, entities1, num_entities, subregions, num_subregions, num_ent1) Then 'Problem in memory allocation.
                messegefStr = "In Quad_Build(): not enough RAM for entities1[]"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If
            If Not allocate_subregions1(num_points, points, subregions, subregions1, num_subregions, num_sub1) Then 'Problem in memory allocation.
                messegefStr = "In Quad_Build(): not enough RAM for subregions1[]\n"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If
            If Not allocate_subregions2(subregions2, num_subregions, num_sub2) Then ' Problem in memory allocation.
                messegefStr = "In Quad_Build(): not enough RAM for subregions2[]"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If

            messegefStr = " Quad_Build: internal memory allocated."
            messegef(messegefStr)
            ' Each internal point, entity and subregion record keeps its input name and 1-based
            ' input number, so internal records can be traced back to the caller's records.
            ' restore_names receives these arrays after the area fill.
            For i = 1 To num_points
                StrCpy(points1(i).original_name, points(i).name)
                points1(i).original_number = i
            Next i
            For i = 1 To num_entities
                StrCpy(entities1(i).original_name, entities(i).name)
                entities1(i).original_number = i
                ' The entity type is checked inside the copy loop, after allocation. The first
                ' entity that is not of LINE type ends meshing outright. Because the input is
                ' restored unchanged on every pass, a retry could not get past this check.
                If (entities(i).Entity_Type <> Enum_Entity_Type.LINE) Then
                    StringToDisplay = " Input data error: Quad-Build does not allow processing\n of entities other than LINE-type. Stop.\n"
                    messegef(StringToDisplay)
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If
            Next i
            For i = 1 To num_subregions
                StrCpy(subregions1(i).original_name, subregions(i).name)
                subregions1(i).original_number = i
            Next i

            ' pointnum, f3_to_c and entorder each receive Quad_Build as an argument. A False
            ' return from any of them ends meshing; a pointnum failure is reported as coincident
            ' input points.
            If (Not pointnum(num_points, points, points1, num_entities, entities, entities1, Quad_Build)) Then 'Coincident points in the input data detected.
                messegefStr = "In Quad_Build(): coincident points in the input data detected.\n"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If
            If (Not f3_to_c(points, num_entities, entities, entities1, Quad_Build)) Then      'Input data error in f3_to_c()
                messegefStr = "In Quad_Build(): input data error in f3_to_c()\n"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If
            ' subreg1 returns no status, so it cannot stop meshing; entorder, which follows, can.
            subreg1(num_entities, entities, num_subregions, subregions, subregions1)
            If (Not entorder(num_points, points, num_entities, entities, entities1, num_subregions, subregions, subregions1, Quad_Build)) Then 'Internal error identified by entorder()
                messegefStr = "In Quad_Build(): error identified in entorder()\n"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If

            '  - Call  ang_coef() to calculate ANG_COEF:
            ANG_COEF = modANG_COEFF.ang_coef(points, entities, entities1, num_subregions, subregions, subregions1)

            '  - Call t_points() to insert T-points:
            If Not t_points(kmin, difdir, num_points, points, points1, num_entities, entities, entities1, num_subregions, subregions, subregions1, ang_avo_up, sp_kod, no_rad) Then    'unsuccessful return from t_points()
                messegefStr = "In Quad_Build(): unsuccessful return from t_points()\n"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If

            'make sure that no coinciding points exist after running t_points
            If Not check_for_coinciding_points(num_points, points, localminx, localminy, localmaxX, localMaxY, num_entities, entities, entities1) Then
                messegefStr = "Error after t_points(): coinciding points encountered.\n"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If

            ' add_TP_points is called as a statement. Only the coinciding-points and
            ' invalid-entity checks that follow decide whether meshing goes on. Every stage that
            ' may insert points is followed by one such check against the same bounding box.
            add_TP_points(difdir, num_points, points, points1, num_entities, entities, entities1, num_subregions, subregions, subregions1, constant_or_linear, ang_avo_up, sp_kod, no_rad, check_result1)

            If Not check_for_coinciding_points(num_points, points, localminx, localminy, localmaxX, localMaxY, num_entities, entities, entities1) Then
                messegefStr = "Error after clean1a(): coinciding points encountered."
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If

            ' check_for_invalid_entities runs here and again after the first i_to_b call. Either
            ' failure ends meshing without trying another pass.
            If Not check_for_invalid_entities(num_points, points, num_entities, entities, entities1) Then
                messegefStr = " Unsuccessful return from check_for_invalid_entities()"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If
            ' - Call seq_num() to determine required information for the points,
            'elements1, entities1 for their correct transformation in i_to_b()
            If Not seq_num(num_entities, entities, num_subregions, subregions, subregions1) Then
                messegefStr = "In Quad_Build(): unsuccessful return from seq_num()"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If

            If Not check_for_coinciding_points(num_points, points, localminx, localminy, localmaxX, localMaxY, num_entities, entities, entities1) Then
                messegefStr = "Error after clean2"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If

            ' touch returns no status. After it, the step-control distance for the sequence stages
            ' is chosen from the step option.
            touch(entities1, num_subregions, subregions, subregions1)
            ' DifDirForStepAuto is 0.35 for constant steps and 0.3 for linear steps, capped by
            ' ANG_COEF. With ANG_COEF = 0.25 both become 0.25; with ANG_COEF = 0.5 they stay 0.35
            ' and 0.3. Any other step option leaves the previous value, which is zero on the first
            ' pass, and that option is rejected later, before boundary nodes are made.
            If constant_or_linear = Type_Step.CONSTANT_STEP Then
                DifDirForStepAuto = 0.35
                If DifDirForStepAuto > ANG_COEF Then
                    DifDirForStepAuto = ANG_COEF
                End If
            ElseIf constant_or_linear = Type_Step.LINEAR_STEP Then
                DifDirForStepAuto = 0.3
                If DifDirForStepAuto > ANG_COEF Then DifDirForStepAuto = ANG_COEF
            End If

            If Not check_for_coinciding_points(num_points, points, localminx, localminy, localmaxX, localMaxY, num_entities, entities, entities1) Then
                messegefStr = "Error after clean3\n"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If

            'Transformation of I- to B-sequences:
            messegefStr = "\n*** Transformation of I- to B-sequences starts. ***"
            messegef(messegefStr)

            'i_to_b() is called first with the call=1 flag:
            messegefStr = "\n First call of i_to_b()."
            messegef(messegefStr)

            ' Maxsum depends on the speed option. The first i_to_b call gets 80 for FAST and 30
            ' otherwise, and the first si_to_sb call gets 89 or 30. Both second calls get a fixed
            ' 30.
            If fast_or_rigorous = Type_Speed_Option.FAST Then
                Maxsum = 80.0
            Else
                Maxsum = 30.0
            End If
            ' Each display call may open a modal window that pauses meshing until the user closes
            ' it. It returns at once when MeshingDisplayFormShowing is False.
            DisplayInformationByFormBySubregion("Before i to b", num_points, points, num_entities, entities, num_subregions, subregions, subregions1, subregions2)

            ' The first i_to_b call passes 1 and False, where the second passes 2 and True. The
            ' value recovery_time holds afterwards decides whether the si_to_sb and second i_to_b
            ' blocks run.
            If Not i_to_b(Max_Iterations, Maxsum, fast_or_rigorous, 1, False, num_points, points, points1, num_entities, entities, entities1, num_subregions, subregions, subregions1, DifDirForStepAuto, dense_or_sparse, constant_or_linear, ang_avo_up, sp_kod, no_rad, recovery_time) Then ' unsuccessful return from i_to_b().
                messegefStr = "In Quad_Build(): unsuccessful return from i_to_b()"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If

            DisplayInformationByFormBySubregion("After i to b", num_points, points, num_entities, entities, num_subregions, subregions, subregions1, subregions2)
            messegefStr = " After the 1-st call of i_to_b():"
            messegef(messegefStr)

            If Not check_for_coinciding_points(num_points, points, localminx, localminy, localmaxX, localMaxY, num_entities, entities, entities1) Then
                messegefStr = "Error after clean4\n"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If

            If Not check_for_invalid_entities(num_points, points, num_entities, entities, entities1) Then
                messegefStr = " Unsuccessful return from check_for_invalid_entities()"
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If

            ' step_auto runs only from the second pass on. It uses dof as reduced by earlier
            ' retries, and its failure ends meshing.
            If kk > 1 Then
                messegefStr = "First call of step_auto()..."
                messegef(messegefStr)
                If (Not step_auto(dof, num_points, points, points1, num_entities, entities, entities1, num_subregions, subregions, subregions1)) Then
                    messegefStr = "In Quad_Build(): unsuccessful return from step_auto()"
                    messegef(messegefStr)
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If
                messegefStr = "...over."
                messegef(messegefStr)
            End If

            If Not check_for_coinciding_points(num_points, points, localminx, localminy, localmaxX, localMaxY, num_entities, entities, entities1) Then
                messegefStr = "Error after the 1-st call of step_auto()."
                messegef(messegefStr)
                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                GoTo end_
            End If

            '[ The si_to_sb block that is activated after the 1-st call of i_to_b() ]
            If recovery_time Then
                '  - internal sequences are not processed in i_to_b() immediately, they are
                'collected for successive processing by si_to_sb():
                messegefStr = "\n First call of si_to_sb()."
                messegef(messegefStr)
                ' From here the chain si_to_sb, second i_to_b, second si_to_sb runs block by
                ' block. Each block is entered only while recovery_time is still True after the
                ' call before it; once it is False, the remaining blocks only log that no
                ' sequences are left.
                If (fast_or_rigorous = Type_Speed_Option.FAST) Then
                    Maxsum = 89.0
                Else
                    Maxsum = 30.0
                End If

                DisplayInformationByFormBySubregion("Before si to sb", num_points, points, num_entities, entities, num_subregions, subregions, subregions1, subregions2)
                ' The display after si_to_sb is shown before its result is tested, so a failed
                ' state can be inspected as well.
                Dim si_to_sb_ok As Boolean = si_to_sb(Max_Iterations, Maxsum, fast_or_rigorous, 1, num_points, points, points1, num_entities, entities, entities1, num_subregions, subregions, subregions1, DifDirForStepAuto, dense_or_sparse, constant_or_linear, ang_avo_up, sp_kod, no_rad, recovery_time)
                DisplayInformationByFormBySubregion("After si to sb", num_points, points, num_entities, entities, num_subregions, subregions, subregions1, subregions2)
                If Not si_to_sb_ok Then ' unsuccessful return from si_to_sb().
                    messegefStr = "In Quad_Build(): unsuccessful return from si_to_sb()"
                    messegef(messegefStr)
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If

                If Not check_for_coinciding_points(num_points, points, localminx, localminy, localmaxX, localMaxY, num_entities, entities, entities1) Then
                    messegefStr = "\nError after si_to_sb(): coinsident points."
                    messegef(messegefStr)
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If
                If Not check_for_coinciding_points(num_points, points, localminx, localminy, localmaxX, localMaxY, num_entities, entities, entities1) Then
                    messegefStr = "Error after 1-st call of si_to_sb() and check_for_coinciding_points()"
                    messegef(messegefStr)
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If

                messegefStr = " After 1-st call of si_to_sb(): "
                messegef(messegefStr)
            Else
                messegefStr = " No unprocessed sequences remain (no 1-st call of si_to_sb() ).\n"
                messegef(messegefStr)
            End If

            '[ Second call of i_to_b(), depending on recovery_time, which was set by si_to_sb() ]
            If recovery_time Then
                Dim DifDirSmall As Double

                If kk > 1 Then
                    messegefStr = "Third call of step_auto() (with smaller distance tol)..."
                    messegef(messegefStr)
                    ' On later passes, step_auto runs again with the fixed distance 0.5 instead of
                    ' dof, and its return value is not tested here, unlike the first call.
                    DifDirSmall = 0.5
                    step_auto(DifDirSmall, num_points, points, points1, num_entities, entities, entities1, num_subregions, subregions, subregions1)
                    messegefStr = "...over."
                    messegef(messegefStr)
                End If

                messegefStr = "\n Second call of i_to_b()."
                messegef(messegefStr)

                DisplayInformationByFormBySubregion("Before 2nd Call i to b", num_points, points, num_entities, entities, num_subregions, subregions, subregions1, subregions2)

                ' The second i_to_b call uses a Maxsum of 30 whatever the speed option, and again
                ' the display comes before the result is checked.
                Dim i_to_b_ok As Boolean = i_to_b(Max_Iterations, 30.0, fast_or_rigorous, 2, True, num_points, points, points1, num_entities, entities, entities1, num_subregions, subregions, subregions1, DifDirForStepAuto, dense_or_sparse, constant_or_linear, ang_avo_up, sp_kod, no_rad, recovery_time)

                DisplayInformationByFormBySubregion("After 2nd Call i to b", num_points, points, num_entities, entities, num_subregions, subregions, subregions1, subregions2)

                If Not i_to_b_ok Then
                    'unsuccessful return from the 2-nd call of i_to_b()
                    messegefStr = "In Quad_Build(): unsuccessful return from the 2-nd call of i_to_b()"
                    messegef(messegefStr)
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If

                messegefStr = " After the 2-nd call of i_to_b():"
                messegef(messegefStr)
            Else
                messegefStr = " No unprocessed sequences remain (no 2-nd call of i_to_b() )."
                messegef(messegefStr)
            End If

            'Second call of si_to_sb():
            If recovery_time Then
                messegefStr = "\n Second call of si_to_sb()."
                messegef(messegefStr)

                Dim si_to_sb_again_ok As Boolean = si_to_sb(Max_Iterations, 30.0, fast_or_rigorous, 2, num_points, points, points1, num_entities, entities, entities1, num_subregions, subregions, subregions1, DifDirForStepAuto, dense_or_sparse, constant_or_linear, ang_avo_up, sp_kod, no_rad, recovery_time)

                DisplayInformationByFormBySubregion("After 2nd Call si to sb", num_points, points, num_entities, entities, num_subregions, subregions, subregions1, subregions2)

                ' A failure of the second si_to_sb ends meshing without a message of its own.
                If Not si_to_sb_again_ok Then
                    'unsuccessful return from the 2-nd call of si_to_sb()
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If

                If Not check_for_coinciding_points(num_points, points, localminx, localminy, localmaxX, localMaxY, num_entities, entities, entities1) Then
                    messegefStr = "Error after 2-nd call of si_to_sb() and check_for_coinciding_points()"
                    messegef(messegefStr)
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If
                messegefStr = " After 2-nd call of si_to_sb(): "
                messegef(messegefStr)
            Else
                messegefStr = " No unprocessed sequences remain (no 2-nd call of si_to_sb() )."
                messegef(messegefStr)
            End If

            ' Sequences still unprocessed after both si_to_sb calls make the pass fail. On passes
            ' before the last, the internal arrays are dropped, the input is restored and the loop
            ' starts the next pass; on the last pass, meshing ends with advice to reduce step
            ' sizes.
            If recovery_time Then
                If kk < Max_Iterations Then
                    'second call of si_to_sb() unsuccessful:
                    messegefStr = " second call of si_to_sb() unsuccessful:\n unprocessed sequences remain."
                    messegef(messegefStr)
                    'Proceed to next iteration of the whole Quad_Build() algorithm:
                    messegefStr = " Proceed to next iteration"
                    messegef(messegefStr)

                    ' The failed state is displayed before the internal arrays are emptied and
                    ' before restore_original_data overwrites points, entities and subregions.
                    DisplayInformationByFormBySubregion("FAILED", num_points, points, num_entities, entities, num_subregions, subregions, subregions1, subregions2)

                    'Release the internal structures of the failed iteration:
                    If UBound(points1) > 0 Then
                        ReDim points1(0)
                    End If
                    If UBound(entities1) > 0 Then
                        ReDim entities1(0)
                    End If
                    If UBound(subregions1) > 0 Then
                        ReDim subregions1(0)
                    End If
                    If UBound(subregions2) > 0 Then
                        ReDim subregions2(0)
                    End If
                    If UBound(boundloops) > 0 Then
                        ReDim boundloops(0)
                    End If

                    'Restore the points[] and entities[] arrays to the original:
                    restore_original_data(original_num_points, points, _
                                        original_points1, original_num_entities, entities, _
                                        original_entities1, original_num_subregions, subregions, _
                                        original_subregions1)

                    ' The counts are reset by hand after restore_original_data; the same three
                    ' assignments follow every restore call in this function.
                    num_points = original_num_points
                    num_entities = original_num_entities
                    num_subregions = original_num_subregions
                    dofmultiplied = dof

                    ' dof is cut by 30% only when the failing pass is the second or later. For
                    ' example, with dof = 1.0, a failure in pass 1 leaves 1.0 for pass 2, and a
                    ' failure in pass 2 gives 0.7 for pass 3. dofmultiplied keeps the value from
                    ' before the reduction.
                    If kk > 1 Then
                        dof *= 0.7
                    End If
                    Continue Do
                Else
                    messegefStr = "Meshing unsuccessful: "
                    messegef(messegefStr)
                    messegefStr = "unprocessed sequences remain. Try to reduce step sizes on closely placed entities."
                    messegef(messegefStr)
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If
            Else
                'si_to_sb() was successful,
                'recovery_time = False and no unprocessed sequences remain.
                messegefStr = " All internal sequences successfully processed."
                messegef(messegefStr)

                ' The sequence stages succeeded, so from here the pass builds the mesh. Failures
                ' of smallang, glueloop, div_area or laplas2 can still lead to another pass.
                If Not check_for_coinciding_points(num_points, points, localminx, localminy, localmaxX, localMaxY, num_entities, entities, entities1) Then
                    messegefStr = "Error after clean7\n"
                    messegef(messegefStr)
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If

                ' Both allocations must succeed. The n_t2 and n_t3 given here are later passed
                ' alongside nodes and elements to the node and element stages.
                If Not allocate_nodes(nodes, num_nodes, n_t2) Or _
                   Not allocate_elements(elements, num_elements, n_t3) Then
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If

                ' find_max_min_coords takes its bounds in the order minx, maxX, miny, maxY, unlike
                ' the earlier XYmaxmin, which takes minx, miny, maxX, maxY.
                Call find_max_min_coords(num_points, points, localminx, localmaxX, localminy, localMaxY)
                'bound_n0() and bound_n1() generate the boundary nodes:
                If constant_or_linear = Type_Step.CONSTANT_STEP Then
                    ' Constant steps use bound_n0 with GlobalDivideLine and linear steps use
                    ' bound_n1. Either result is kept in CanUse and tested only after the boundary
                    ' display.
                    CanUse = bound_n0(GlobalDivideLine, num_points, points, points1, num_entities, entities, entities1, num_nodes, n_t2, nodes)
                ElseIf constant_or_linear = Type_Step.LINEAR_STEP Then
                    CanUse = bound_n1(num_points, points, points1, num_entities, entities, entities1, num_nodes, n_t2, nodes)
                Else
                    messegefStr = " Step option must be LINEAR or CONSTANT."
                    messegef(messegefStr)
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If
                DisplayInformationByForm(num_nodes, num_elements, nodes, elements, "Generate Boundary")

                If Not CanUse Then
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If

                ' b_loop receives num_loops and subregions2. From here on, num_loops and
                ' subregions2(1..num_loops) are what loop_elm, smallang and allocate_boundloops
                ' work from.
                If Not b_loop(num_points, points, points1, num_entities, entities, entities1, num_subregions, subregions, subregions1, num_loops, subregions2, num_nodes, nodes, num_elements, elements) Then
                    'unsuccessful return from b_loop():
                    messegefStr = "In Quad_Build(): unsuccessful return from b_loop()"
                    messegef(messegefStr)
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If

                'Copy the boundary loops for display:
                i_bound_nodes = num_loops
                ' The display copy holds one Type_BoundLoop per loop. Each bound_nodes array is
                ' cloned, so the display keeps its own node lists while later stages work on
                ' subregions2.
                ReDim current_bound_loop(num_loops)
                For iloop = 1 To num_loops
                    With current_bound_loop(iloop)
                        .i_loop_nodes = subregions2(iloop).i_bound_nodes
                        .ireg = subregions2(iloop).ireg
                        .loop_nodes = DirectCast(subregions2(iloop).bound_nodes.Clone(), Integer())
                    End With
                Next iloop

                ' i_bound_nodes holds the loop count at this point and is passed as NLoop.
                DisplayInformationByForm(num_nodes, num_elements, i_bound_nodes, nodes, elements, "Boundary First Loop", current_bound_loop)

                'Call loop_elm() to generate the elements loop by loop:
                num_elements = 0
                ' num_elements restarts at 0 before loop_elm. There_Is_A_Bad_Element is sized
                ' num_loops + 1, giving indices 0 to num_loops + 1, and is handed on to smallang.
                ReDim There_Is_A_Bad_Element(num_loops + 1)

                If Not loop_elm(dense_or_sparse, DifDirForStepAuto, num_nodes, n_t2, nodes, num_subregions, subregions, subregions1, num_loops, subregions2, num_elements, n_t3, elements, There_Is_A_Bad_Element, Quad_Build, True, Nothing) Then
                    messegefStr = "In Quad_Build(): unsuccessful return from loop_elm()"
                    messegef(messegefStr)
                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                    GoTo end_
                End If
                ' Every element must reference nodes within 1..num_nodes; a single index outside
                ' that range, such as 0 or num_nodes + 1, ends meshing. The same test is repeated
                ' after smallang, glueloop, div_area, restore_names and bot_pair.
                For i = 1 To num_elements
                    no(1) = elements(i).node1
                    no(2) = elements(i).node2
                    no(3) = elements(i).node3
                    no(4) = elements(i).node4
                    For kno = 1 To 4  'check i-th element
                        If (no(kno) < 1 Or no(kno) > num_nodes) Then
                            StringToDisplay = "Error in qb.c after completion of loop_elm():\n" & vbCrLf
                            StringToDisplay += " for element %i  node%i=%i, ie. doesn't belong to\n"
                            StringToDisplay += " the (0,num_nodes) interval  (num_nodes=%i).\n'i,kno,no(kno),(*num_nodes))"
                            MessegeF1(StringToDisplay)
                            Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                            GoTo end_
                        End If
                    Next kno
                Next i

                'Procedure smallang() provides both element correction and
                'redefinition of removed element branches:
                If Not smallang(There_Is_A_Bad_Element, num_nodes, nodes, _
                    num_elements, elements, num_loops, subregions, _
                    subregions2) Then
                    ' A smallang failure is retried only before the last pass. On pass 3 (kk =
                    ' Max_Iterations) it ends meshing instead.
                    If (kk >= Max_Iterations) Then
                        'stop multiple generation:
                        Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                        GoTo end_
                    End If

                    messegefStr = "(Internal: repeat generation with smaller coef_dist_tol)"
                    messegef(messegefStr)
                    ' The free_* routines run only for arrays that still hold more than the 0
                    ' element. Then nodes and elements are emptied and the input is restored, so
                    ' the next pass starts from the saved data.
                    If UBound(points1) > 0 Then
                        free_points1(points1)
                    End If
                    If UBound(entities1) > 0 Then
                        free_entities1(entities1, num_ent1)
                    End If
                    If UBound(subregions1) > 0 Then
                        free_subregions1(subregions, subregions1, num_sub1)
                    End If
                    If UBound(subregions2) > 0 Then
                        free_subregions2(subregions2, num_sub2)
                    End If
                    If UBound(boundloops) > 0 Then
                        free_boundloops(num_loops, boundloops)
                    End If
                    ReDim nodes(0)
                    ReDim elements(0)
                    restore_original_data(original_num_points, points, original_points1, _
                                        original_num_entities, entities, original_entities1, _
                                        original_num_subregions, subregions, original_subregions1)
                    'restore_original_data also restores the original
                    'values of num_points,num_entities,num_subregions:
                    num_points = original_num_points
                    num_entities = original_num_entities
                    num_subregions = original_num_subregions

                    ' No Continue Do is needed here, because the rest of the pass lies in the Else
                    ' branch; control goes straight to Loop and the next pass.
                    dofmultiplied = dof
                    If kk > 1 Then
                        dof *= 0.7
                    End If
                Else
                    DisplayInformationByForm(num_nodes, num_elements, nodes, elements, "ALL LOOP COMPLETED")
                    ' The bad-element flags are dropped once smallang has succeeded.
                    If UBound(There_Is_A_Bad_Element) > 0 Then
                        ReDim There_Is_A_Bad_Element(0)
                    End If

                    For i = 1 To num_elements
                        no(1) = elements(i).node1
                        no(2) = elements(i).node2
                        no(3) = elements(i).node3
                        no(4) = elements(i).node4
                        check_result = True
                        For kno = 1 To 4  'check i-th element
                            If (no(kno) < 1 Or no(kno) > num_nodes) Then
                                String1 = "Error in qb.c after completion of loop_elm() and smallang():\n for element %i  node%i=%i, ie. doesn't belong to\n the (0,num_nodes) interval  (num_nodes=%i).\ni,kno,no(kno),(*num_nodes))"
                                messegef(String1)
                                check_result = False
                            End If
                        Next
                        If Not check_result Then
                            messegefStr = "check_result=FALSE"
                            messegef(messegefStr)
                            Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                            GoTo end_
                        End If
                    Next
                    ' allocate_boundloops builds boundloops from subregions2 for glueloop and
                    ' div_area. LoopMaxIndex starts at num_loops and is passed to glueloop; the
                    ' compaction below and div_area then use it.
                    If Not allocate_boundloops(num_loops, subregions, subregions2, boundloops) Then
                        messegefStr = " In Quad_Build(): allocate_boundloops() failed - not enough RAM."
                        messegef(messegefStr)
                        Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                        GoTo end_
                    End If
                    LoopMaxIndex = num_loops
                    glue_ok = glueloop(num_points, points, num_entities, entities1, num_nodes, nodes, num_elements, elements, num_loops, LoopMaxIndex, boundloops)

                    'Condense the boundary loops by removing the zero node numbers:
                    Dim HasNodeIndex, NextValidIndex As Integer
                    Dim HasNodeArray() As Integer
                    ' Compaction runs whether or not glueloop succeeded. For each loop, the
                    ' nonzero node numbers are gathered in order, all slots are cleared, and the
                    ' gathered numbers are written back from index 1. For example, a loop [5, 0,
                    ' 7, 0, 9] with i_loop_nodes = 5 becomes [5, 7, 9, 0, 0] with i_loop_nodes =
                    ' 3.
                    For LoopIndex As Integer = 1 To LoopMaxIndex
                        NextValidIndex = 0
                        HasNodeIndex = boundloops(LoopIndex).i_loop_nodes
                        ' HasNodeArray is sized to the loop's old length, which bounds the number
                        ' of nonzero entries it can receive.
                        ReDim HasNodeArray(HasNodeIndex)
                        'Collect the valid node numbers:
                        For NodeIndex As Integer = 1 To HasNodeIndex
                            If boundloops(LoopIndex).loop_nodes(NodeIndex) <> 0 Then
                                NextValidIndex += 1
                                HasNodeArray(NextValidIndex) = boundloops(LoopIndex).loop_nodes(NodeIndex)
                            End If
                        Next
                        'Reset values back to zero
                        For NodeIndex As Integer = 1 To HasNodeIndex
                            boundloops(LoopIndex).loop_nodes(NodeIndex) = 0
                        Next
                        'Put the valid node numbers back
                        boundloops(LoopIndex).i_loop_nodes = NextValidIndex
                        For NodeIndex As Integer = 1 To NextValidIndex
                            boundloops(LoopIndex).loop_nodes(NodeIndex) = HasNodeArray(NodeIndex)
                        Next
                    Next

                    DisplayInformationByForm(num_nodes, num_elements, nodes, elements, "GLUE LOOP")

                    ' A glueloop failure takes the same retry route as a smallang failure, and
                    ' ends meshing instead on the last pass.
                    If Not glue_ok Then
                        If (kk >= Max_Iterations) Then
                            Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                            GoTo end_
                        End If
                        If UBound(points1) > 0 Then
                            free_points1(points1)
                        End If
                        If UBound(entities1) > 0 Then
                            free_entities1(entities1, num_ent1)
                        End If
                        If UBound(subregions1) > 0 Then
                            free_subregions1(subregions, subregions1, num_sub1)
                        End If
                        If UBound(subregions2) > 0 Then
                            free_subregions2(subregions2, num_sub2)
                        End If
                        If UBound(boundloops) > 0 Then
                            free_boundloops(num_loops, boundloops)
                        End If

                        ReDim nodes(0)
                        ReDim elements(0)
                        restore_original_data(original_num_points, points, original_points1, _
                                        original_num_entities, entities, original_entities1, _
                                        original_num_subregions, subregions, original_subregions1)
                        'restore_original_data also restores the original
                        'values of num_points,num_entities,num_subregions:
                        num_points = original_num_points
                        num_entities = original_num_entities
                        num_subregions = original_num_subregions

                        dofmultiplied = dof
                        If kk > 1 Then
                            dof *= 0.7
                        End If
                    Else

                        For i = 1 To num_elements
                            no(1) = elements(i).node1
                            no(2) = elements(i).node2
                            no(3) = elements(i).node3
                            no(4) = elements(i).node4
                            For kno = 1 To 4  'check i-th element
                                If (no(kno) < 1 Or no(kno) > num_nodes) Then
                                    String1 = "Error in qb.c after completion of glueloop():\n for element %i  node%i=%i, ie. doesn't belong to\n the (0,num_nodes) interval  (num_nodes=%i).\ni,kno,no(kno),(*num_nodes))"
                                    messegef(String1)
                                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                    GoTo end_
                                End If
                            Next kno
                        Next i

                        'div_area() is always called with the rigorous option:
                        Dim current_fast_or_rigorous_low As Type_Speed_Option
                        ' div_area is given RIGOROUS whatever fast_or_rigorous the caller chose.
                        current_fast_or_rigorous_low = Type_Speed_Option.RIGOROUS
                        If Not div_area(constant_or_linear, dense_or_sparse, current_fast_or_rigorous_low, num_nodes, n_t2, nodes, num_elements, n_t3, elements, LoopMaxIndex, boundloops, Quad_Build) Then
                            ' A div_area failure is retried only when
                            ' meshing_interrupted_in_div_loop is True and dof still equals
                            ' dofmultiplied within tol, meaning dof was not reduced at the last
                            ' record; any other failure ends meshing. After a retry from pass 1,
                            ' for example, both hold the same value, so an interruption in pass 2
                            ' may retry.
                            If (meshing_interrupted_in_div_loop And Math.Abs(dof - dofmultiplied) < tol) Then
                                If (kk >= Max_Iterations) Then
                                    'stop multiple generation:
                                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                    GoTo end_
                                End If

                                If UBound(points1) > 0 Then
                                    free_points1(points1)
                                End If
                                If UBound(entities1) > 0 Then
                                    free_entities1(entities1, num_ent1)
                                End If
                                If UBound(subregions1) > 0 Then
                                    free_subregions1(subregions, subregions1, num_sub1)
                                End If
                                If UBound(subregions2) > 0 Then
                                    free_subregions2(subregions2, num_sub2)
                                End If
                                If UBound(boundloops) > 0 Then
                                    free_boundloops(num_loops, boundloops)
                                End If

                                ReDim nodes(0)
                                ReDim elements(0)
                                restore_original_data(original_num_points, points, original_points1, _
                                                    original_num_entities, entities, original_entities1, _
                                                    original_num_subregions, subregions, original_subregions1)
                                'restore_original_data also restores the original
                                'values of num_points,num_entities,num_subregions:
                                num_points = original_num_points
                                num_entities = original_num_entities
                                num_subregions = original_num_subregions
                                dofmultiplied = dof
                                If kk > 1 Then
                                    dof *= 0.7
                                End If
                                ' This branch sits inside the pass, so Continue Do skips the rest
                                ' of it, and the loop then increments kk.
                                Continue Do
                            Else
                                'div_area() failed, and not because of the interruption
                                'of the very long meshing operation:
                                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                GoTo end_
                            End If
                        Else
                            'div_area() is successful:
                            If Not nodes_inside_domain(num_nodes, nodes, localminx, localmaxX, localminy, localMaxY) Then
                                ' Nodes outside the bounding box after div_area end meshing here.
                                ' After the smoothing stages, the same test only adds a message.
                                messegefStr = " (After div_area())"
                                messegef(messegefStr)
                                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                GoTo end_
                            End If

                            For i = 1 To num_elements
                                no(1) = elements(i).node1
                                no(2) = elements(i).node2
                                no(3) = elements(i).node3
                                no(4) = elements(i).node4
                                For kno = 1 To 4  'check i-th element
                                    If (no(kno) < 1 Or no(kno) > num_nodes) Then
                                        String1 = "Error in qb.c after completion of div_area():\n for element %i  node%i=%i, ie. doesn't belong to\n the (0,num_nodes) interval  (num_nodes=%i).\ni,kno,no(kno),(*num_nodes))"
                                        messegef(String1)
                                        Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                        GoTo end_
                                    End If
                                Next kno
                            Next i
                            ' Loop and sequence arrays are released once the area fill has
                            ' succeeded. points1, entities1 and subregions1 are kept because
                            ' restore_names receives them next.
                            free_boundloops(num_loops, boundloops)
                            ReDim boundloops(0)
                            free_subregions2(subregions2, num_sub2)
                            ReDim subregions2(0)

                            'Successful mesh generation
                            messegefStr = "\n Mesh generation successful:"
                            messegef(messegefStr)
                            MessegeF1(StringToDisplay)

                            DisplayInformationByForm(num_nodes, num_elements, nodes, elements, "INSIDE NODE")

                            ' restore_names receives the internal arrays and the mesh, and
                            ' subregions1 is released only after it has run.
                            If Not restore_names(num_points, points, points1, num_entities, entities, entities1, num_subregions, subregions, subregions1, num_nodes, nodes, num_elements, elements) Then
                                messegefStr = " (After restore_names())"
                                messegef(messegefStr)
                                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                GoTo end_
                            End If

                            free_subregions1(subregions, subregions1, num_sub1)
                            ReDim subregions1(0)

                            'The node numbers of each element must take values from 1 to num_nodes:
                            For i = 1 To num_elements
                                no(1) = elements(i).node1
                                no(2) = elements(i).node2
                                no(3) = elements(i).node3
                                no(4) = elements(i).node4
                                For kno = 1 To 4  'check i-th element
                                    If (no(kno) < 1 Or no(kno) > num_nodes) Then
                                        messegef(String1)
                                        Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                        GoTo end_
                                    End If
                                Next kno
                            Next i

                            ' bot_pair is followed by the inside-domain and node-index checks, and
                            ' any failure among them ends meshing.
                            If (Not bot_pair(num_nodes, nodes, num_elements, elements)) Then 'Unsuccessful return from bot_pair()
                                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                GoTo end_
                            End If
                            If Not nodes_inside_domain(num_nodes, nodes, localminx, localmaxX, localminy, localMaxY) Then
                                messegefStr = " (After bot_pair())"
                                messegef(messegefStr)
                                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                GoTo end_
                            End If

                            For i = 1 To num_elements
                                no(1) = elements(i).node1
                                no(2) = elements(i).node2
                                no(3) = elements(i).node3
                                no(4) = elements(i).node4
                                For kno = 1 To 4  'check i-th element
                                    If (no(kno) < 1 Or no(kno) > num_nodes) Then
                                        messegef(String1)
                                        Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                        GoTo end_
                                    End If
                                Next kno
                            Next i

                            'Move nodes located in arcs onto the entities:
                            If Not push_nodes_along_radii(num_nodes, nodes, _
                                        num_points, points, _
                                        num_entities, entities) Then
                                messegefStr = "Unsuccessful return from push_nodes_along_radii() to qb.c "
                                messegef(messegefStr)
                                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                GoTo end_
                            End If
                            ' Any node coordinate beyond ±1E+32 ends meshing. This check also
                            ' follows laplas, laplas1 and laplas2.
                            For i = 1 To num_nodes
                                If nodes(i).x > 1.0E+32 Or nodes(i).x < -1.0E+32 _
                                Or nodes(i).y > 1.0E+32 Or nodes(i).x < -1.0E+32 Then
                                    MessegeF1(StringToDisplay)
                                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                    GoTo end_
                                End If
                            Next
                            DisplayInformationByForm(num_nodes, num_elements, nodes, elements, "NODE ON ARCS")

                            messegefStr = " Laplacian refinement starts."
                            messegef(messegefStr)

                            ' laplas receives ArbitraryHoleExists and reports TimedOut. Its
                            ' Boolean result is tested only after the coordinate check below.
                            check_result6 = laplas(ArbitraryHoleExists, num_points, points, num_entities, entities, entities1, num_subregions, subregions, num_nodes, n_t2, nodes, num_elements, n_t3, elements, TimedOut)
                            For i = 1 To num_nodes
                                If nodes(i).x > 1.0E+32 Or nodes(i).x < -1.0E+32 _
                                Or nodes(i).y > 1.0E+32 Or nodes(i).x < -1.0E+32 Then
                                    MessegeF1(StringToDisplay)
                                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                    GoTo end_
                                End If
                            Next
                            ' After a laplas that timed out but succeeded, each original point
                            ' with a negative rad is replaced by its saved record, with rad and
                            ' step_Renamed set to the absolute values of the current ones. For
                            ' example, a current rad of -2.5 gives a restored point with rad 2.5.
                            ' Only indices 1..original_num_points are examined.
                            If TimedOut And check_result6 Then
                                For i = 1 To original_num_points
                                    If points(i).rad < 0 Then
                                        original_points1(i).rad = Math.Abs(points(i).rad)
                                        original_points1(i).step_Renamed = Math.Abs(points(i).step_Renamed)
                                        points(i) = original_points1(i).Clone()
                                    End If
                                Next
                            ElseIf Not check_result6 Then
                                'laplas() unsuccessful:
                                messegefStr = "In Quad_Build(): unsuccessful return from laplas()"
                                messegef(messegefStr)
                                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                GoTo end_
                            End If

                            messegefStr = " Laplacian refinement over."
                            messegef(messegefStr)

                            ' Nodes whose name begins with ~ only produce a message.
                            For i = 1 To num_nodes
                                If (Left(CStr(nodes(i).name), 1) = "~") Then
                                    MessegeF1(StringToDisplay)
                                End If
                            Next

                            ' Unlike after div_area and bot_pair, nodes outside the bounding box
                            ' after laplas are only reported, and meshing continues.
                            If Not nodes_inside_domain(num_nodes, nodes, localminx, localmaxX, localminy, localMaxY) Then
                                messegefStr = " (After laplas())"
                                messegef(messegefStr)
                            End If

                            'Check if all T-points moved from arcs are present:
                            CheckTnodeDuplicates = False
                            ' Each original point whose name starts with T is searched for among
                            ' the node names; the search stops at the first node for which strcmp
                            ' returns False. If no node stops it, j ends at num_nodes + 1 and
                            ' CheckTnodeDuplicates is set, which later ends the pass loop whatever
                            ' laplas2 reports.
                            For i = 1 To original_num_points
                                If (Left(CStr(points(i).name), 1) = "T") Then
                                    For j = 1 To num_nodes
                                        If Not strcmp(CStr(original_points1(i).name), CStr(nodes(j).name)) Then
                                            Exit For
                                        End If
                                    Next j
                                    'If the T-point was not found - the node name array is damaged.
                                    If j > num_nodes Then
                                        MessegeF1(StringToDisplay)
                                        messegefStr = "Generation to be repeated after laplas2()"
                                        messegef(messegefStr)
                                        CheckTnodeDuplicates = True
                                    End If
                                End If
                            Next
                            ' laplas1 runs only when ANG_COEF exceeds 0.2, and a False result ends
                            ' meshing.
                            If ANG_COEF > 0.2 Then
                                messegefStr = " Post-laplacian refinement starts."
                                messegef(messegefStr)
                                If Not laplas1(num_nodes, nodes, num_elements, elements) Then
                                    messegefStr = "Unsuccessful return from laplas1()"
                                    messegef(messegefStr)
                                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                    GoTo end_
                                End If
                                messegefStr = " Post-laplacian refinement over."
                                messegef(messegefStr)
                                For i = 1 To num_nodes
                                    If nodes(i).x > 1.0E+32 Or nodes(i).x < -1.0E+32 _
                                     Or nodes(i).y > 1.0E+32 Or nodes(i).x < -1.0E+32 Then
                                        MessegeF1(StringToDisplay)
                                        Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                        GoTo end_
                                    End If
                                Next

                                If Not nodes_inside_domain(num_nodes, nodes, localminx, localmaxX, localminy, localMaxY) Then
                                    messegefStr = " (After laplas1())"
                                    messegef(messegefStr)
                                End If
                            End If
                            DisplayInformationByForm(num_nodes, num_elements, nodes, elements, "POST LAPLAS")

                            'smoothing on arbitrary stencils:
                            messegefStr = " Second post-laplacian refinement starts."
                            messegef(messegefStr)

                            'Save entities, nodes and elements before laplas2():
                            Dim original_num_nodes, original_num_elements As Integer
                            Dim original_num_entities2 As Integer
                            Dim original_nodes() As Type_Node
                            Dim original_entities2() As Type_Entity
                            Dim original_elements() As Type_Element
                            Dim isave As Integer

                            ' Entities, nodes and elements are saved before laplas2 so that its
                            ' result can be discarded. Entities are copied by assignment, nodes
                            ' and elements through Clone, all 1-based.
                            original_num_entities2 = num_entities
                            ReDim original_entities2(original_num_entities2)
                            For isave = 1 To original_num_entities2
                                original_entities2(isave) = entities(isave)
                            Next isave
                            original_num_nodes = num_nodes
                            ReDim original_nodes(original_num_nodes)
                            For isave = 1 To original_num_nodes
                                original_nodes(isave) = nodes(isave).Clone()
                            Next isave
                            original_num_elements = num_elements
                            ReDim original_elements(original_num_elements)
                            For isave = 1 To original_num_elements
                                original_elements(isave) = elements(isave).Clone()
                            Next isave

                            ' laplas2 receives the pass number, the pass limit and the angle
                            ' limits, and reports smallanginlaps, largestang and no_successful. A
                            ' True condition means its result is kept.
                            condition = laplas2(constant_or_linear, num_entities, entities, kk, Max_Iterations, ANGLE_LARGE_AVO, SMALL_ANGLE_LARGEST_LIMIT_AVO, LARGE_ANGLE_LOWEST_LIMIT_AVO, num_nodes, n_t2, nodes, num_elements, n_t3, elements, smallanginlaps, largestang, no_successful)

                            ' A set no_successful ends meshing outright, before condition is
                            ' looked at.
                            If no_successful Then
                                messegefStr = " Error encountered in laplas2(). Stop."
                                messegef(messegefStr)
                                Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                GoTo end_
                            End If

                            ' When condition is False, the counts and records saved above are
                            ' written back, so the mesh returns to its state before laplas2.
                            If Not condition Then
                                'restore the values saved before laplas2():
                                num_entities = original_num_entities2
                                For isave = 1 To num_entities
                                    entities(isave) = original_entities2(isave)
                                Next
                                num_nodes = original_num_nodes
                                For isave = 1 To num_nodes
                                    nodes(isave) = original_nodes(isave).Clone()
                                Next
                                num_elements = original_num_elements
                                For isave = 1 To num_elements
                                    elements(isave) = original_elements(isave).Clone()
                                Next isave
                            End If

                            For i = 1 To num_nodes
                                If nodes(i).x > 1.0E+32 Or nodes(i).x < -1.0E+32 _
                                 Or nodes(i).y > 1.0E+32 Or nodes(i).x < -1.0E+32 Then
                                    MessegeF1(StringToDisplay)
                                    Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
                                    GoTo end_
                                End If
                            Next

                            DisplayInformationByForm(num_nodes, num_elements, nodes, elements, "POST LAPLAS 2")

                            ' The loop is left when laplas2's result was kept or a T-point was
                            ' missing from the node names. Otherwise, the last pass also leaves
                            ' the loop, keeping the restored mesh from before laplas2. Earlier
                            ' passes release everything, restore the input, reduce dof and mesh
                            ' again.
                            If condition Or CheckTnodeDuplicates Then
                                Exit Do
                            End If
                            MessegeF1(StringToDisplay)
                            If kk >= Max_Iterations Then
                                Exit Do
                            End If
                            If UBound(points1) > 0 Then
                                free_points1(points1)
                            End If
                            If UBound(entities1) > 0 Then
                                free_entities1(entities1, num_ent1)
                            End If
                            If UBound(subregions1) > 0 Then
                                free_subregions1(subregions, subregions1, num_sub1)
                            End If
                            If UBound(subregions2) > 0 Then
                                free_subregions2(subregions2, num_sub2)
                            End If
                            If UBound(boundloops) > 0 Then
                                free_boundloops(num_loops, boundloops)
                            End If

                            ReDim nodes(0)
                            ReDim elements(0)
                            restore_original_data(original_num_points, points, original_points1, _
                                                original_num_entities, entities, original_entities1, _
                                                original_num_subregions, subregions, original_subregions1)
                            'restore_original_data also restores the original
                            'values of num_points,num_entities,num_subregions:
                            num_points = original_num_points
                            num_entities = original_num_entities
                            num_subregions = original_num_subregions
                            dofmultiplied = dof
                            If kk > 1 Then
                                dof *= 0.7
                            End If
                            MessegeF1(StringToDisplay)
                        End If
                    End If
                End If
            End If
        Loop

        '[ The quadrilateral mesh generation is finished ]
        messegefStr = " Second post-laplacian refinement over."
        ' Reached only through Exit Do; every GoTo end_, including the pass-limit exit, bypasses
        ' the angle and ratio checks below.
        messegef(messegefStr)

        ' calc_angles fills largestang and smallanginlaps. A False return ends with
        ' MESHING_UNSUCCESSFUL even though a mesh exists.
        If Not calc_angles(ANGLE_LARGE_AVO, SMALL_ANGLE_LARGEST_LIMIT_AVO, nodes, elements, num_elements, largestang, smallanginlaps) Then
            Quad_Build = Return_Code.MESHING_UNSUCCESSFUL
            GoTo end_
        End If
        MessegeF1(StringToDisplay)
        MessegeF1(StringToDisplay)
        ' The measured angles are in radians and the limits in degrees. With the starting limits
        ' of 11 and 163, a smallest angle of 0.15 rad (8.6°) or a largest of 2.9 rad (166.2°)
        ' triggers the warning. The warning does not change the result code.
        If smallanginlaps * 180 / Math.PI < SMALL_ANGLE_LARGEST_LIMIT_AVO Or largestang * 180 / Math.PI > LARGE_ANGLE_LOWEST_LIMIT_AVO Then
            'Warn the user about ill-conditioned quadrilaterals:
            messegefStr = " Warning: it is highly recommended to reduce step sizes\n on the entities located close to the ill-conditioned quadrilaterals;"
            messegef(messegefStr)
            messegefStr = " and/or use REF variations for the corresponding subregion."
            messegef(messegefStr)
            messegefStr = " (Another possible reason: T-point with RAD=0 too close to an entity.)"
            messegef(messegefStr)
        End If
        If Not nodes_inside_domain(num_nodes, nodes, localminx, localmaxX, localminy, localMaxY) Then
            messegefStr = " (After laplas2())"
            messegef(messegefStr)
        End If

        DisplayInformationByForm(num_nodes, num_elements, nodes, elements, "LAPLAS Internal Points")

        'Check if all T-points moved from arcs are present:
        For i = 1 To original_num_points
            ' The T-point search is repeated here only for messages; it never changes the result.
            If (Left(CStr(points(i).name), 1) = "T") Then
                If (Left(CStr(points(i).name), 2) = "~") Then
                    MessegeF1(StringToDisplay)
                End If
                For j = 1 To num_nodes
                    If Not strcmp(CStr(original_points1(i).name), CStr(nodes(j).name)) Then
                        Exit For
                    End If
                Next j
                'If the T-point was not found - the node name array is damaged.
                If j > num_nodes Then
                    MessegeF1(StringToDisplay)
                End If
            End If
        Next

        'Calculate the side length ratio of the generated quadrilaterals:
        For i = 1 To num_elements
            ' The four side lengths run node1-node2, node2-node3, node3-node4 and node4-node1.
            px(1) = Hypot(nodes(elements(i).node1).y - nodes(elements(i).node2).y, _
                nodes(elements(i).node1).x - nodes(elements(i).node2).x)
            px(2) = Hypot(nodes(elements(i).node2).y - nodes(elements(i).node3).y, _
                nodes(elements(i).node2).x - nodes(elements(i).node3).x)
            px(3) = Hypot(nodes(elements(i).node3).y - nodes(elements(i).node4).y, _
                nodes(elements(i).node3).x - nodes(elements(i).node4).x)
            'This is distance between the 4th and 1-st nodes
            px(4) = Hypot(nodes(elements(i).node1).y - nodes(elements(i).node4).y, _
                nodes(elements(i).node1).x - nodes(elements(i).node4).x)

            MaxDifference = -1.0E+32
            MinDifference = 1.0E+32
            For ijk = 1 To 4
                'find the smallest distance between the nodes:
                If px(ijk) < MinDifference Then
                    MinDifference = px(ijk)
                End If
                'find the largest distance between the nodes:
                If px(ijk) > MaxDifference Then
                    MaxDifference = px(ijk)
                End If
            Next ijk
            DistanceRatio = 15.0

            ' An element warns when its shortest side is under 1/15 of its longest. For example,
            ' sides 0.5, 3, 8 and 4 give 0.5 / 8 = 0.0625, which is below 0.0667, so the advice to
            ' reduce STEP values is logged. This check only writes messages.
            If MinDifference / MaxDifference < 1 / DistanceRatio Then
                MessegeF1(StringToDisplay)
                messegefStr = "Consider reducing STEP values on nearby entities."
                messegef(messegefStr)
            End If
        Next i

' Common exit: Quad_Build returns whichever code was assigned last, and nothing is released or
' restored here.
end_:

    End Function

    ''' <summary>
    ''' Receives every progress and error message from Quad_Build by reference. Its only test is
    ''' xGlobal.ProgramForRelease.
    ''' </summary>
    Public Sub messegef(ByRef String1 As String)
        If Not xGlobal.ProgramForRelease Then

        End If
    End Sub

    ''' <summary>
    ''' Counterpart that Quad_Build uses for its formatted reports, with the same release test.
    ''' </summary>
    Public Sub MessegeF1(ByRef msgs As String)
        If Not xGlobal.ProgramForRelease Then

        End If
    End Sub

    ''' <summary>
    ''' Shows the nodes and elements of one stage in a new frmMeshingDisplay window titled
    ''' StageDoing. An open window with that name, found through Application.OpenForms, is closed
    ''' first. The new window is shown with ShowDialog, so the caller waits until the user closes
    ''' it. Returns False without showing anything when MeshingDisplayFormShowing is off, and True
    ''' otherwise.
    ''' </summary>
    Function DisplayInformationByForm(ByRef NN As Integer, ByRef NE As Integer, ByRef nodes() As Type_Node, ByRef elements() As Type_Element, ByVal StageDoing As String) As Boolean
        If Not MeshingDisplayFormShowing Then
            Return False
        End If
        ' DisplayInformation is set to True just before it is tested, so once display is enabled
        ' the window is always shown.
        DisplayInformation = True
        Dim tmpForm As Form
        tmpForm = Application.OpenForms("frmMeshingDisplay")
        If tmpForm Is Nothing = False Then
            tmpForm.Close()
        End If

        If DisplayInformation Then
            'The element info is saved in an array
            'so it can be drawn on an image of the MeshingDisplay
            SetEntitiesForDisplay(NN, NE, nodes, elements)

            Dim TmpMeshingDisplay As New frmMeshingDisplay()
            TmpMeshingDisplay.Text = StageDoing
            TmpMeshingDisplay.ShowDialog()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Overload that also draws boundary loops: it passes NLoop loops to SetEntitiesForDisplay and
    ''' sets fill and name options on the form. For the Divide Area stage with
    ''' MeshingContinueWhileDisplayForm set, the window is shown modeless and reused, so meshing
    ''' continues and later calls refresh the same window. Every other stage closes any open window
    ''' and shows a new modal one.
    ''' </summary>
    Function DisplayInformationByForm(ByRef NN As Integer, ByRef NE As Integer, ByVal NLoop As Integer, ByRef nodes() As Type_Node,
                                       ByRef elements() As Type_Element, ByVal StageDoing As String,
                                       ByVal boundloops() As Type_BoundLoop, Optional ByVal FillPoly As Boolean = False,
                                       Optional ByVal DisplayBoundaryName As Boolean = False,
                                       Optional ByVal FillElement As Boolean = False, Optional ByVal DisplayElemementName As Boolean = False,
                                       Optional ByVal DisplayPointName As Boolean = False) As Boolean
        If Not MeshingDisplayFormShowing Then
            Return False
        End If

        DisplayInformation = True
        If StageDoing = "Divide Area" AndAlso MeshingContinueWhileDisplayForm Then
            Dim tmpForm As Form
            ' A new window is created only when none is open. Otherwise the open one is cast to
            ' frmMeshingDisplay, given the new data and options, and shown again.
            tmpForm = Application.OpenForms("frmMeshingDisplay")
            If tmpForm Is Nothing = True Then
                tmpForm = New frmMeshingDisplay
                SetEntitiesForDisplay(NN, NE, NLoop, nodes, elements, boundloops)
                tmpForm.Text = StageDoing
                tmpForm.Show()
            Else
                Dim TmpMeshingDisplay As frmMeshingDisplay
                TmpMeshingDisplay = CType(tmpForm, frmMeshingDisplay)
                SetEntitiesForDisplay(NN, NE, NLoop, nodes, elements, boundloops)
                TmpMeshingDisplay.FillPoly = FillPoly
                TmpMeshingDisplay.FillElement = FillElement
                TmpMeshingDisplay.DisplayBoundaryName = DisplayBoundaryName
                TmpMeshingDisplay.DisplayElemementName = DisplayElemementName
                TmpMeshingDisplay.DisplayPointName = DisplayPointName
                TmpMeshingDisplay.Text = StageDoing
                TmpMeshingDisplay.Show()
            End If
        Else

            ' Modal path, as in the first overload, with the five display options copied onto the
            ' new form before ShowDialog.
            Dim tmpForm As Form
            tmpForm = Application.OpenForms("frmMeshingDisplay")
            If tmpForm Is Nothing = False Then
                tmpForm.Close()
            End If
            If DisplayInformation Then
                SetEntitiesForDisplay(NN, NE, NLoop, nodes, elements, boundloops)

                Dim TmpMeshingDisplay As New frmMeshingDisplay()
                TmpMeshingDisplay.FillPoly = FillPoly
                TmpMeshingDisplay.FillElement = FillElement
                TmpMeshingDisplay.DisplayBoundaryName = DisplayBoundaryName
                TmpMeshingDisplay.DisplayElemementName = DisplayElemementName
                TmpMeshingDisplay.DisplayPointName = DisplayPointName
                TmpMeshingDisplay.Text = StageDoing

                TmpMeshingDisplay.ShowDialog()

            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Shows the points, entities and subregion sequences through SetSubregionsForDisplay, split
    ''' between a modeless Divide Area window and a modal one for other stages, as in the loop
    ''' overload. The reused modeless window and the new modal window both start at CurrentReg 0 and
    ''' CurrentSeq 0.
    ''' </summary>
    Friend Function DisplayInformationByFormBySubregion(ByVal StageDoing As String, ByVal Num_Points As Integer, ByRef points() As Type_Point, ByVal num_Entities As Integer, ByRef Entities() As Type_Entity, ByVal Num_Subregions As Integer, ByRef Subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1, ByRef subregions2() As Type_Subregion2) As Boolean
        If Not MeshingDisplayFormShowing Then
            Return False
        End If
        DisplayInformation = True
        If StageDoing = "Divide Area" AndAlso MeshingContinueWhileDisplayForm Then 'Separate Form
            Dim tmpForm As Form = Application.OpenForms("frmMeshingDisplay")
            If tmpForm Is Nothing = True Then
                tmpForm = New frmMeshingDisplay
                SetSubregionsForDisplay(Num_Points, points, num_Entities, Entities, Num_Subregions, Subregions, subregions1, subregions2)
                tmpForm.Text = StageDoing
                tmpForm.Show()
            Else
                Dim TmpMeshingDisplayByRegion As frmMeshingDisplay
                TmpMeshingDisplayByRegion = CType(tmpForm, frmMeshingDisplay)
                SetSubregionsForDisplay(Num_Points, points, num_Entities, Entities, Num_Subregions, Subregions, subregions1, subregions2)
                TmpMeshingDisplayByRegion.Text = StageDoing
                TmpMeshingDisplayByRegion.CurrentReg = 0
                TmpMeshingDisplayByRegion.CurrentSeq = 0

                TmpMeshingDisplayByRegion.Show()
            End If

        Else
            Dim tmpForm As Form
            tmpForm = Application.OpenForms("frmMeshingDisplay")
            If tmpForm Is Nothing = False Then
                tmpForm.Close()
            End If
            If DisplayInformation Then
                SetSubregionsForDisplay(Num_Points, points, num_Entities, Entities, Num_Subregions, Subregions, subregions1, subregions2)
                Dim TmpMeshingDisplayByRegion As New frmMeshingDisplay
                TmpMeshingDisplayByRegion.Text = StageDoing
                TmpMeshingDisplayByRegion.CurrentReg = 0
                TmpMeshingDisplayByRegion.CurrentSeq = 0

                TmpMeshingDisplayByRegion.ShowDialog()
            End If
        End If
        Return True
    End Function
    Friend Function DisplayInformationByFormBySubregion2(ByVal StageDoing As String, ByVal Num_Points As Integer, ByRef points() As Type_Point, ByVal num_Entities As Integer, ByRef Entities() As Type_Entity, ByVal Num_Subregions As Integer, ByRef Subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1, ByRef subregions2() As Type_Subregion2, ByVal CurrentReg As Integer, ByVal CurrentSeq As Integer) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Hands the loop count and loops to SetLoopsForDisplay without opening a window here.
    ''' </summary>
    Function DisplayInformationByFormForLoops(ByVal num_boundloops As Integer, ByVal boundloops() As Type_BoundLoop) As Boolean
        SetLoopsForDisplay(num_boundloops, boundloops)
    End Function

    ''' <summary>
    ''' Shows msg in a message box titled with the module-level ProgramName and returns the pressed
    ''' button's code as a Short. The default buttons are OK and Cancel.
    ''' </summary>
    Public Function PgmMsgBox(ByRef msg As String, Optional ByRef buttons As Short = MsgBoxStyle.OkCancel, Optional ByRef PgmName As String = "") As Short

        PgmMsgBox = MsgBox(msg, buttons, ProgramName)

    End Function

    ''' <summary>
    ''' Decides whether InPoint lies inside the closed polygon InPath.Points(1..maxI), whose last
    ''' vertex joins back to the first. A point on a vertex or edge counts as inside and gets Tag
    ''' Boundary; with IncludeStress it gets Tag On Edge and interpolated Stress and offsets.
    ''' Otherwise a ray is cast toward +X, crossings are merged and counted, and an odd count means
    ''' inside.
    ''' </summary>
    Friend Function InsidePath(ByRef InPath As udtSpArea, ByRef InPoint As udtSpPoint, Optional ByVal IncludeStress As Boolean = False) As Boolean
        'Method: Find out how many times a horizontal line from the point crosses the path.
        'If the number of intersections is odd (e.g. 1, 3 ,...), the point is inside the path,
        'else (e.g. 2, 4,...) the point is outside the path.
        'Exception: the point is on the edge of the path.

        Dim IntersectionPoint() As udtSpPoint
        Dim Total As Integer = 0
        Dim i, j As Integer
        ' UBound gives the last vertex index; Points(0) is not read.
        Dim maxI As Integer = UBound(InPath.Points)
        Dim p1X As Double
        Dim p1Y As Double
        Dim p2X As Double
        Dim p2Y As Double
        Dim p1Stress As Double
        Dim p2Stress As Double
        Dim p1oX As Double
        Dim p1oY As Double
        Dim p1oZ As Double
        Dim p2oX As Double
        Dim p2oY As Double
        Dim p2oZ As Double
        Dim PointYInPath As Double = InPoint.Y
        Dim a As Double
        Dim b As Double
        Dim s As Double
        Dim t As Double
        Dim u As Double
        Dim tmpXIIntersection() As udtSpPoint
        Dim tmpTotal As Integer
        Dim CrossCount As Integer
        Dim sameCoordinate As Boolean
        Dim strPrev As String

        ' Two or fewer vertices cannot enclose an area, so the result is False.
        If maxI <= 2 Then
            Return False
        End If

        ' Each pass handles the edge from vertex i to i + 1; for i = maxI it handles the closing
        ' edge back to vertex 1.
        For i = 1 To maxI
            If i <> maxI Then
                p1X = InPath.Points(i).X
                p1Y = InPath.Points(i).Y
                p1Stress = InPath.Points(i).Stress
                p2X = InPath.Points(i + 1).X
                p2Y = InPath.Points(i + 1).Y
                p2Stress = InPath.Points(i + 1).Stress

                p1oX = InPath.Points(i).OffX
                p1oY = InPath.Points(i).OffY
                p1oZ = InPath.Points(i).OffZ
                p2oX = InPath.Points(i + 1).OffX
                p2oY = InPath.Points(i + 1).OffY
                p2oZ = InPath.Points(i + 1).OffZ
            Else
                p1X = InPath.Points(maxI).X
                p1Y = InPath.Points(maxI).Y
                p1Stress = InPath.Points(maxI).Stress
                p2X = InPath.Points(1).X
                p2Y = InPath.Points(1).Y
                p2Stress = InPath.Points(1).Stress

                p1oX = InPath.Points(maxI).OffX
                p1oY = InPath.Points(maxI).OffY
                p1oZ = InPath.Points(maxI).OffZ
                p2oX = InPath.Points(1).OffX
                p2oY = InPath.Points(1).OffY
                p2oZ = InPath.Points(1).OffZ
            End If
            ' a and b are the edge's X and Y extents, and the sign of b later tags a crossing as
            ' up or down.
            a = p2X - p1X
            b = p2Y - p1Y
            ' Vertex tests: a point that equals an edge end within tolerance returns True at once,
            ' taking that vertex's stress and offsets when IncludeStress is set.
            If i = maxI Then
                'To check if the point is on the last vertex or the first one:
                If SamePoints(InPath.Points(maxI), InPoint) = True Then
                    InsidePath = True
                    InPoint.Tag = "Boundary"
                    If IncludeStress Then
                        InPoint.Stress = InPath.Points(maxI).Stress
                        InPoint.OffX = InPath.Points(maxI).OffX
                        InPoint.OffY = InPath.Points(maxI).OffY
                        InPoint.OffZ = InPath.Points(maxI).OffZ
                        InPoint.Tag = "On Edge"
                    End If
                    Exit Function
                End If
                If SamePoints(InPath.Points(1), InPoint) = True Then
                    InsidePath = True
                    InPoint.Tag = "Boundary"
                    If IncludeStress Then
                        InPoint.Stress = InPath.Points(1).Stress
                        InPoint.OffX = InPath.Points(1).OffX
                        InPoint.OffY = InPath.Points(1).OffY
                        InPoint.OffZ = InPath.Points(1).OffZ
                        InPoint.Tag = "On Edge"
                    End If
                    Exit Function
                End If

            Else
                'To check if the point is on a vertex of line i.
                If SamePoints(InPath.Points(i), InPoint) = True Then
                    InsidePath = True
                    InPoint.Tag = "Boundary"
                    If IncludeStress Then
                        InPoint.Stress = InPath.Points(i).Stress
                        InPoint.OffX = InPath.Points(i).OffX
                        InPoint.OffY = InPath.Points(i).OffY
                        InPoint.OffZ = InPath.Points(i).OffZ
                        InPoint.Tag = "On Edge"
                    End If
                    Exit Function
                End If
                If SamePoints(InPath.Points(i + 1), InPoint) = True Then
                    InsidePath = True
                    InPoint.Tag = "Boundary"
                    If IncludeStress Then
                        InPoint.Stress = InPath.Points(i + 1).Stress
                        InPoint.OffX = InPath.Points(i + 1).OffX
                        InPoint.OffY = InPath.Points(i + 1).OffY
                        InPoint.OffZ = InPath.Points(i + 1).OffZ
                        InPoint.Tag = "On Edge"
                    End If
                    Exit Function
                End If

            End If

            'The point is on the edge if its distances to both ends add up to the edge length:
            u = System.Math.Sqrt((p1X - InPoint.X) ^ 2 + (p1Y - InPoint.Y) ^ 2)
            s = System.Math.Sqrt((p2X - InPoint.X) ^ 2 + (p2Y - InPoint.Y) ^ 2)
            t = System.Math.Sqrt((p1X - p2X) ^ 2 + (p1Y - p2Y) ^ 2)

            ' On-edge test: with u and s the distances to the two ends and t the edge length, u +
            ' s equals t within t * 1E-11 only for points on the segment. For example, for edge
            ' (0,0)-(4,0) and point (1,0), u = 1, s = 3 and t = 4, so the point is on the edge and
            ' its stress is taken a quarter of the way from the first end.
            If (Math.Abs(t - (u + s))) < (t * 1.0E-11) Then
                InsidePath = True
                InPoint.Tag = "Boundary"
                If IncludeStress Then
                    ' A zero-length edge has t = 0, so the interpolation is skipped and only the
                    ' Boundary tag remains.
                    If t = 0 Then Exit Function
                    InPoint.Stress = p1Stress + ((p2Stress - p1Stress) / t * u)
                    InPoint.OffX = p1oX + ((p2oX - p1oX) / t * u)
                    InPoint.OffY = p1oY + ((p2oY - p1oY) / t * u)
                    InPoint.OffZ = p1oZ + ((p2oZ - p1oZ) / t * u)
                    InPoint.Tag = "On Edge"
                End If
                Exit Function
            End If

            'Ray casting: the edge must cross the horizontal line which starts from the point:
            If b <> 0 Then
                ' Horizontal edges (b = 0) add no crossing. Any other edge whose Y range includes
                ' the point's Y adds a crossing at the X where it meets that height, but only when
                ' that X lies to the right of the point.
                If ((p1Y <= PointYInPath) And (PointYInPath <= p2Y)) _
                    Or ((p1Y >= PointYInPath) And (PointYInPath >= p2Y)) Then
                    'Find the x where the edge intersects the horizontal line of the point.
                    s = p1X + (p2X - p1X) / (p2Y - p1Y) * (PointYInPath - p1Y)
                    ' Example: for the square (0,0), (4,0), (4,4), (0,4) and point (2,2), edge 2
                    ' meets Y = 2 at X = 4 > 2 and counts as up, while edge 4 meets it at X = 0
                    ' and does not count. One crossing remains, so the point is inside.
                    If s > InPoint.X Then
                        Total = Total + 1
                        ReDim Preserve IntersectionPoint(Total)
                        IntersectionPoint(Total).X = s
                        IntersectionPoint(Total).Y = PointYInPath
                        ' An upward edge (b > 0) tags its crossing up and a downward one tags it
                        ' down, so two crossings at a shared vertex can later be told apart by
                        ' tag.
                        If b > 0 Then
                            IntersectionPoint(Total).Tag = "up"
                        ElseIf b < 0 Then
                            IntersectionPoint(Total).Tag = "down"
                        ElseIf b = 0 Then
                            If a > 0 Then
                                IntersectionPoint(Total).Tag = "up"
                            Else
                                IntersectionPoint(Total).Tag = "down"
                            End If
                        End If
                        If IncludeStress Then
                            IntersectionPoint(Total).Stress = p1Stress + ((p2Stress - p1Stress) / (p2Y - p1Y) * (PointYInPath - p1Y))
                            InPoint.OffX = p1oX + ((p2oX - p1oX) / (p2Y - p1Y) * (PointYInPath - p1Y))
                            InPoint.OffY = p1oY + ((p2oY - p1oY) / (p2Y - p1Y) * (PointYInPath - p1Y))
                            InPoint.OffZ = p1oZ + ((p2oZ - p1oZ) / (p2Y - p1Y) * (PointYInPath - p1Y))
                        End If
                    End If
                End If
            End If

        Next i

        'Get rid of the same points in IntersectionPoint().
        If Total > 0 Then
            ' Duplicates are merged: a crossing is dropped when one with the same position and the
            ' same tag is already kept. A ray through a vertex where the path keeps climbing
            ' therefore counts once.
            tmpTotal = 1
            ReDim tmpXIIntersection(tmpTotal)
            tmpXIIntersection(tmpTotal) = IntersectionPoint(1)
            tmpXIIntersection(1).Tag = IntersectionPoint(1).Tag
            For i = 2 To Total
                sameCoordinate = False
                For j = 1 To tmpTotal
                    If SamePoints(tmpXIIntersection(j), IntersectionPoint(i)) And tmpXIIntersection(j).Tag = IntersectionPoint(i).Tag Then
                        sameCoordinate = True
                    End If
                Next j
                If sameCoordinate = False Then
                    tmpTotal = tmpTotal + 1
                    ReDim Preserve tmpXIIntersection(tmpTotal)
                    tmpXIIntersection(tmpTotal) = IntersectionPoint(i).Clone
                    tmpXIIntersection(tmpTotal).Tag = IntersectionPoint(i).Tag
                End If
            Next
        End If

        'Rearrange the points.
        If tmpTotal >= 3 Then
            ' Three or more crossings are sorted by X so that neighbours can be compared.
            tmpXIIntersection = ArrangePointsXmin(tmpXIIntersection)
        End If

        ' Zero or one merged crossing is the final count; with tmpTotal = 0 the point is outside.
        If tmpTotal <= 1 Then
            CrossCount = tmpTotal
        Else

            'Check if two neighbouring points are the same; if so, skip them.
            Total = 0

            ' Crossings that coincide with a neighbour, with the first and last treated as
            ' neighbours, are dropped entirely. A ray touching a vertex where the path turns from
            ' up to down leaves two such points, both removed, so the touch counts as zero.
            For i = 1 To tmpTotal
                Select Case i
                    Case 1
                        If Not (SamePoints(tmpXIIntersection(i), tmpXIIntersection(tmpTotal)) Or SamePoints(tmpXIIntersection(i), tmpXIIntersection(i + 1))) Then
                            Total = Total + 1
                            ReDim Preserve IntersectionPoint(Total)
                            IntersectionPoint(Total) = tmpXIIntersection(i).Clone
                        End If
                    Case tmpTotal
                        If Not (SamePoints(tmpXIIntersection(i), tmpXIIntersection(1)) Or SamePoints(tmpXIIntersection(i), tmpXIIntersection(i - 1))) Then
                            Total = Total + 1
                            ReDim Preserve IntersectionPoint(Total)
                            IntersectionPoint(Total) = tmpXIIntersection(i).Clone
                        End If
                    Case Else
                        If Not (SamePoints(tmpXIIntersection(i), tmpXIIntersection(i - 1)) Or SamePoints(tmpXIIntersection(i), tmpXIIntersection(i + 1))) Then
                            Total = Total + 1
                            ReDim Preserve IntersectionPoint(Total)
                            IntersectionPoint(Total) = tmpXIIntersection(i).Clone
                        End If
                End Select
            Next
            ' With more than one crossing, stress and offsets are reset to zero first and set
            ' again only when at least two crossings survive.
            If IncludeStress Then
                InPoint.Stress = 0
                InPoint.OffX = 0
                InPoint.OffY = 0
                InPoint.OffZ = 0
            End If

            If Total <= 1 Then
                CrossCount = Total
            Else
                'Count the changes of the tag (up and down) between neighbouring points.
                strPrev = IntersectionPoint(1).Tag
                ' The count starts at 1 and grows by one at each change of tag between neighbours,
                ' so a run of crossings in the same direction counts once. For example, tags up,
                ' up, down give 2.
                CrossCount = 1
                For i = 2 To Total
                    If IntersectionPoint(i).Tag <> strPrev Then
                        CrossCount = CrossCount + 1
                        strPrev = IntersectionPoint(i).Tag
                    End If
                Next
                If IncludeStress Then
                    ' With IncludeStress, the stress is interpolated linearly in X between the
                    ' first two surviving crossings; equal X values skip this step.
                    a = IntersectionPoint(1).X
                    b = IntersectionPoint(2).X
                    u = IntersectionPoint(1).Stress
                    s = IntersectionPoint(2).Stress
                    If a - b <> 0 Then
                        InPoint.Stress = s + (((u - s) / (a - b)) * (InPoint.X - b))
                        InPoint.OffX = p2oX + (((p1oX - p2oX) / (a - b)) * (InPoint.X - b))
                        InPoint.OffY = p2oY + (((p1oY - p2oY) / (a - b)) * (InPoint.X - b))
                        InPoint.OffZ = p2oZ + (((p1oZ - p2oZ) / (a - b)) * (InPoint.X - b))
                    End If
                End If
            End If
        End If

        ' An even count means outside and an odd one inside. For example, CrossCount 2 gives 2 / 2
        ' = Int(1), so the result is False.
        If CrossCount / 2 = Int(CrossCount / 2) Then
            InsidePath = False
        Else
            InsidePath = True
        End If

    End Function

    ''' <summary>
    ''' Sorts the 1-based array in place by ascending X using pairwise exchanges and returns the
    ''' same array; X values 5, 2, 9 become 2, 5, 9. Index 0 is left where it is.
    ''' </summary>
    Private Function ArrangePointsXmin(ByRef inPoints() As udtSpPoint) As udtSpPoint()
        Dim i, j As Integer
        Dim temppoint As udtSpPoint
        Dim maxIndex As Integer
        maxIndex = UBound(inPoints)
        For i = 1 To maxIndex
            For j = i + 1 To maxIndex
                If inPoints(j).X < inPoints(i).X Then
                    temppoint = inPoints(j).Clone
                    inPoints(j) = inPoints(i).Clone
                    inPoints(i) = temppoint.Clone
                End If
            Next
        Next
        Return inPoints
    End Function


    ''' <summary>
    ''' Two points count as the same only when X, Y and Z each differ by strictly less than the
    ''' module-level tolerance.
    ''' </summary>
    Private Function SamePoints(ByRef pt1 As udtSpPoint, ByRef Pt2 As udtSpPoint) As Boolean
        'check two input points if they have same coordinate or not.
        SamePoints = False

        If Math.Abs(pt1.X - Pt2.X) < tolerance AndAlso Math.Abs(pt1.Y - Pt2.Y) < tolerance AndAlso Math.Abs(pt1.Z - Pt2.Z) < tolerance Then
            SamePoints = True
        End If

    End Function

    ''' <summary>
    ''' Removes from the index list every point at which the outline goes straight on or doubles
    ''' back. It uses unit vectors from the previous point and to the next one, with a cross-product
    ''' threshold of 0.01. After each removal the scan restarts from the first candidate, so no such
    ''' point remains at the end. When notclosed is True the first and last positions are never
    ''' tested; otherwise the list wraps around.
    ''' </summary>
    Friend Sub PolyRemoveColinearPoints(ByRef numpntsin As Integer, ByRef pointin() As Integer, _
                                        ByRef X() As Double, ByRef y() As Double, _
                                        ByRef numpntsout As Integer, ByRef pointout() As Integer, _
                                        ByRef notclosed As Boolean)
        Dim i, p1, pi1, i1, p2 As Integer
        Dim Vector1(3), Vector2(3), X3(3) As Double
        Dim length1 As Double
        Dim CPtol As Double


        numpntsout = numpntsin
        ' Arrays are reference types, so pointout is the same array as pointin, and the shifts
        ' below also change the caller's pointin.
        pointout = pointin

NextSide:
        Dim initial As Integer
        Dim last As Integer
        initial = 1
        last = numpntsout
        If notclosed = True Then
            initial = 2
            last = numpntsout - 1
        End If
        For i = initial To last
            p1 = pointout(i)

            ' For closed outlines the neighbours wrap at the ends: at position 1 the previous
            ' point is the last one, and at the last position the next point is the first.
            If i = 1 Then
                'this is the initial point
                pi1 = pointout(numpntsout)
            Else
                'this is the point on the list
                pi1 = pointout(i - 1)
            End If
            If i = numpntsout Then
                'last point
                i1 = pointout(1)
            Else
                i1 = pointout(i + 1)
            End If

            'vector 1 is from pi1 to p1
            If Vector(Vector1, length1, _
                                  X(pi1), y(pi1), 0, _
                                  X(p1), y(p1), 0) = True Then
                'vector2 is from p1 to i1
                If Vector(Vector2, length1, _
                X(p1), y(p1), 0, _
                X(i1), y(i1), 0) = True Then
                    'now check if the crossproduct is zero:
                    CPtol = 0.01
                    ' The cross product of two unit vectors has length |sin θ|, so a value below
                    ' 0.01 means the turn at p1 is under about 0.57° or the path doubles back. For
                    ' example, points (0,0), (1,0), (2,0) give two equal vectors and a zero
                    ' product, so (1,0) is removed. A zero-length neighbour segment makes Vector
                    ' return False, and the point is kept.
                    If CrossProduct(Vector1, Vector2, X3, CPtol) = False Then
                        'vector 1 is the same as vector 2.  Therefore remove the
                        'problem point p1 and start over
                        For p2 = i To numpntsout - 1
                            ' Entries after position i shift one place left. The slot at the old
                            ' last position keeps its value, and numpntsout marks the new end.
                            pointout(p2) = pointout(p2 + 1)
                        Next
                        numpntsout = numpntsout - 1
                        GoTo NextSide
                    End If
                End If
            End If

        Next
    End Sub

    Public Function Vector(ByRef V() As Double, ByRef length As Double, _
                    ByRef XI As Double, ByRef yi As Double, ByRef zi As Double, _
                    ByRef XJ As Double, ByRef yj As Double, ByRef zj As Double) As Boolean
        'vector points from I to J
        Const TOL As Double = 0.000001
        Dim XDiff, yDiff, zDiff As Double
        Vector = False
        XDiff = XJ - XI
        yDiff = yj - yi
        zDiff = zj - zi
        length = Math.Sqrt(XDiff * XDiff + yDiff * yDiff + zDiff * zDiff)


        If length >= TOL Then
            V(1) = XDiff / length
            V(2) = yDiff / length
            V(3) = zDiff / length
            Vector = True
        End If

    End Function
    ''' <summary>
    ''' Writes a × B into c(1..3) and normalises it, returning True, only when its length reaches
    ''' CPtol; below CPtol it returns False with the unnormalised product left in c. For example,
    ''' (1,0,0) × (0,1,0) gives (0,0,1) with length 1.
    ''' </summary>
    Public Function CrossProduct(ByRef a() As Double, ByRef B() As Double, _
                                 ByRef c() As Double, ByRef CPtol As Double) As Boolean
        Dim length As Double

        CrossProduct = False
        c(1) = a(2) * B(3) - a(3) * B(2)
        c(2) = a(3) * B(1) - a(1) * B(3)
        c(3) = a(1) * B(2) - a(2) * B(1)
        length = Math.Sqrt(c(1) * c(1) + c(2) * c(2) + c(3) * c(3))
        If length >= CPtol Then
            c(1) = c(1) / length
            c(2) = c(2) / length
            c(3) = c(3) / length
            CrossProduct = True
        End If
    End Function

    Friend Function DistanceBetweenLineAndPoint(ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, _
                        ByRef yj As Double, ByRef x As Double, ByRef y As Double) As Double
        'The line is written as Ax + By + C = 0 to find the distance between
        'the x,y point and this line.
        Dim a, b, c, Distance_as_Line As Double

        a = -(yj - YI)
        b = xj - XI
        c = -((xj - XI) * YI - (yj - YI) * XI)

        'if both ends of the line are the same point, the distance is zero.
        If (a = 0 And b = 0) Then
            Distance_as_Line = 0
        Else
            Distance_as_Line = Math.Abs((a * x + b * y + c) / Math.Sqrt(a ^ 2 + b ^ 2))
        End If
        DistanceBetweenLineAndPoint = Distance_as_Line
    End Function


    ''' <summary>
    ''' Intersects the infinite lines through I1-J1 and I2-J2, returning in r and s the parameter
    ''' along each line (0 at I, 1 at J). b is the 2D cross product of the two directions; when it
    ''' is exactly 0 the lines are parallel, and the function returns False with r and s untouched.
    ''' No range test is made, so a meeting point beyond the segments also returns True. For
    ''' example, lines (0,0)-(2,0) and (1,-1)-(1,1) give b = 4, r = 0.5 and s = 0.5, which is the
    ''' point (1,0).
    ''' </summary>
    Public Function FindInterSection(ByRef xi1 As Double, ByRef yi1 As Double, ByRef xj1 As Double, _
                          ByRef yj1 As Double, ByRef xi2 As Double, ByRef yi2 As Double, _
                          ByRef xj2 As Double, ByRef yj2 As Double, ByRef r As Double, _
                          ByRef s As Double) As Boolean
        Dim b As Double
        FindInterSection = False
        b = ((xj1 - xi1) * (yj2 - yi2)) - ((xj2 - xi2) * (yj1 - yi1))
        If b <> 0 Then
            r = ((xi2 - xi1) * (yj2 - yi2) - (xj2 - xi2) * (yi2 - yi1)) / b
            s = ((xi2 - xi1) * (yj1 - yi1) - (xj1 - xi1) * (yi2 - yi1)) / b
            FindInterSection = True
        End If
    End Function

    ''' <summary>
    ''' Segment version: returns True only when |b| is at least atol and the lines meet at
    ''' parameters r and s both within [0, 1], ends included. r and s are written whenever |b|
    ''' reaches atol, even when the result is False.
    ''' </summary>
    Public Function FindIntersectionPoint(ByRef xi1 As Double, ByRef yi1 As Double, ByRef xj1 As Double, _
                        ByRef yj1 As Double, ByRef xi2 As Double, ByRef yi2 As Double, _
                        ByRef xj2 As Double, ByRef yj2 As Double, ByRef r As Double, _
                        ByRef s As Double, Optional ByVal IncludeLengthTolernace As Boolean = False) As Boolean
        Dim b As Double

        ' With IncludeLengthTolernace, the slopes are compared first. If both segments are
        ' vertical, or both are non-vertical with slopes within 0.0001, the function returns False
        ' before any intersection is computed. bXSame marks the first segment as vertical and
        ' bYSame the second.
        If IncludeLengthTolernace Then
            'First find out whether the slopes of the two lines are the same.
            Dim bXSame As Boolean = False
            Dim bYSame As Boolean = False
            Dim Slope1, Slope2 As Double
            Dim LengthTollerence As Double

            If xi1 - xj1 = 0 Then
                bXSame = True
                Slope1 = Double.PositiveInfinity
            Else
                Slope1 = (yi1 - yj1) / (xi1 - xj1)
            End If


            If xi2 - xj2 = 0 Then
                bYSame = True
                Slope2 = Double.PositiveInfinity
            Else
                Slope2 = (yi2 - yj2) / (xi2 - xj2)
            End If

            LengthTollerence = 0.0001

            If bXSame = True Then
                If bYSame = True Then
                    Return False
                End If
            End If

            If bXSame = False AndAlso bYSame = False AndAlso Math.Abs(Slope2 - Slope1) < LengthTollerence Then
                Return False
            End If

        End If

        b = ((xj1 - xi1) * (yj2 - yi2)) - ((xj2 - xi2) * (yj1 - yi1))

        If Math.Abs(b) >= atol Then
            r = ((xi2 - xi1) * (yj2 - yi2) - (xj2 - xi2) * (yi2 - yi1)) / b
            s = ((xi2 - xi1) * (yj1 - yi1) - (xj1 - xi1) * (yi2 - yi1)) / b
            If r >= 0 And r <= 1 And s >= 0 And s <= 1 Then
                Return True
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' Sums, edge by edge, the run (xi - x) times the mean height (y + yi) / 2, with coordinates
    ''' shifted so that vertex 1 is the origin; for a closed outline the shift does not change the
    ''' sum. The result is a signed area with the opposite sign to the usual shoelace one: the unit
    ''' square listed counterclockwise gives -1, and clockwise gives +1. Vertices run from index 1
    ''' to UBound, and the last joins back to the first.
    ''' </summary>
    Friend Function CalculateAreaForChecking(ByRef CordX() As Double, ByRef CordY() As Double) As Double
        Dim i As Integer
        Dim AreaScale As Double = 1.0#
        Dim TotalArea As Double
        Dim tmp_area As Double
        Dim maxIndex As Integer
        Dim x As Double
        Dim y As Double
        Dim xi As Double
        Dim yi As Double
        Dim ZBArea, ZArectangle, ZAtriangle As Double

        maxIndex = UBound(CordX)

        For i = 1 To maxIndex
            If i < maxIndex Then
                x = CordX(i)
                y = CordY(i)
                xi = CordX(i + 1)
                yi = CordY(i + 1)
            Else
                x = CordX(i)
                y = CordY(i)
                xi = CordX(1)
                yi = CordY(1)
            End If

            x = x - CordX(1)
            y = y - CordY(1)
            xi = xi - CordX(1)
            yi = yi - CordY(1)

            ZBArea = xi - x
            ZArectangle = y
            ZAtriangle = yi - y

            tmp_area = 0.5 * ZBArea * ZAtriangle
            tmp_area = tmp_area + ZBArea * ZArectangle
            tmp_area = tmp_area * AreaScale

            TotalArea = TotalArea + tmp_area

        Next

        Return TotalArea

    End Function


    'The area is calculated for the whole polygon with
    'the concave angles allowed to exist inside the polygon.
    'Input:  TotEdges - Number of Edges in the polygon.
    'EI[TotEdges] - Starting index of the edge.
    'EJ[TotEdges] - Ending index of the edge.
    'CordX - Cordinates of X
    'CordY - Cordinates of Y
    'Output: Area of a polygon
    Friend Function CalculateAreaLineBased(ByVal CordX() As Double, ByVal CordY() As Double, _
                                         ByVal TotEdges As Integer, ByVal EI() As Integer, _
                                         ByVal EJ() As Integer) As Double
        ' Same trapezoid sum as CalculateArea, but over the edges EI(i) to EJ(i) for i =
        ' 1..TotEdges in any order, so the edge list alone defines the outline. The result is
        ' negative for counterclockwise edges. Vertex 1 is still the shift origin, which changes
        ' nothing when the edges form closed loops.
        Dim i As Integer
        Dim TotalArea As Double = 0
        Dim TmpArea As Double
        Dim maxIndex As Integer

        Dim x As Double
        Dim y As Double
        Dim xi As Double
        Dim yi As Double
        Dim ZBArea, ZArectangle, ZAtriangle As Double

        maxIndex = UBound(CordX)

        For i = 1 To TotEdges
            x = CordX(EI(i))
            y = CordY(EI(i))
            xi = CordX(EJ(i))
            yi = CordY(EJ(i))

            x = x - CordX(1)
            y = y - CordY(1)
            xi = xi - CordX(1)
            yi = yi - CordY(1)

            ZBArea = xi - x
            ZArectangle = y
            ZAtriangle = yi - y

            TmpArea = 0.5 * ZBArea * ZAtriangle
            TmpArea = TmpArea + ZBArea * ZArectangle
            TotalArea = TotalArea + TmpArea


        Next

        CalculateAreaLineBased = TotalArea

    End Function

    ''' <summary>
    ''' Same sum as CalculateAreaForChecking without the scale factor: 1-based vertices, the last
    ''' joined to the first, and a negative result for a counterclockwise outline.
    ''' </summary>
    Friend Function CalculateArea(ByVal CordX() As Double, ByVal CordY() As Double) As Double
        Dim i As Integer

        Dim TotalArea As Double = 0
        Dim TmpArea As Double
        Dim maxIndex As Integer

        Dim x As Double
        Dim y As Double
        Dim xi As Double
        Dim yi As Double
        Dim ZBArea, ZArectangle, ZAtriangle As Double

        maxIndex = UBound(CordX)

        For i = 1 To maxIndex
            If i < maxIndex Then
                x = CordX(i)
                y = CordY(i)
                xi = CordX(i + 1)
                yi = CordY(i + 1)
            Else
                x = CordX(i)
                y = CordY(i)
                xi = CordX(1)
                yi = CordY(1)
            End If

            x = x - CordX(1)
            y = y - CordY(1)
            xi = xi - CordX(1)
            yi = yi - CordY(1)

            ZBArea = xi - x
            ZArectangle = y
            ZAtriangle = yi - y

            TmpArea = 0.5 * ZBArea * ZAtriangle
            TmpArea = TmpArea + ZBArea * ZArectangle
            TotalArea = TotalArea + TmpArea

        Next

        CalculateArea = TotalArea

    End Function

    ''' <summary>
    ''' Returns True when (x, y) lies within Toll of segment IJ, measured perpendicularly, and the
    ''' foot of the perpendicular falls on the segment. For example, with segment (0,0)-(10,0) and
    ''' Toll 0.1, point (5, 0.01) has foot (5,0) and distances 10, 5 and 5, so the result is True.
    ''' Point (12, 0.01) has foot (12,0), which is farther than 10 from I, so the result is False.
    ''' </summary>
    Friend Function PointCloseToLine(ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, _
                          ByRef yj As Double, ByRef x As Double, ByRef y As Double, _
                          ByVal Toll As Double) As Boolean
        Dim XK As Double
        Dim yk As Double
        Dim Dist As Double
        Dim LineDist1 As Double
        Dim LineDist2 As Double
        Dim LineDist3 As Double

        'get the foot of the perpendicular from the point to the line IJ
        If GetPerpendicularLineBetweenPointAndLine2(XI, YI, xj, yj, x, y, XK, yk, Dist) = True Then
            If Dist < Toll Then
                LineDist1 = Math.Sqrt((xj - XI) ^ 2 + (yj - YI) ^ 2)
                LineDist2 = Math.Sqrt((XK - XI) ^ 2 + (yk - YI) ^ 2)
                LineDist3 = Math.Sqrt((xj - XK) ^ 2 + (yj - yk) ^ 2)

                ' The foot must be strictly closer than the segment length to both ends, and the
                ' two parts it splits the segment into must sum to the segment length within Toll.
                If LineDist1 > LineDist2 Then
                    If LineDist1 > LineDist3 Then
                        'the foot of the perpendicular lies within the segment
                        If (Math.Abs((LineDist1 - LineDist2 - LineDist3)) < Toll) Then
                            PointCloseToLine = True
                            Exit Function
                        End If
                    End If
                End If
            End If
        End If
        PointCloseToLine = False

    End Function

    ''' <summary>
    ''' Finds the foot K of the perpendicular from (x, y) to line IJ and the distance Dist. It
    ''' measures from whichever end is farther from the point, because from there the projection
    ''' length sqrt(d² - Dist²) always points toward the other end: the farther end's projection
    ''' parameter is at least half the segment length. For example, segment (0,0)-(10,0) and point
    ''' (3,4) give Dist = 4; J is farther at √65, and sqrt(65 - 16) = 7, so K = (10 - 7, 0) = (3,
    ''' 0).
    ''' </summary>
    Friend Function GetPerpendicularLineBetweenPointAndLine2(ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, _
                                    ByRef yj As Double, ByRef x As Double, ByRef y As Double, _
                                    ByRef XK As Double, ByRef yk As Double, ByRef Dist As Double) As Boolean
        'Find the point K on the line IJ such that the line from K to the point xy
        'is perpendicular to IJ, and the distance between the point xy and line IJ.

        Dist = DistanceBetweenLineAndPoint(XI, YI, xj, yj, x, y)
        If Dist = 0 Then
            XK = x
            yk = y
            Return (xj <> XI Or yj <> YI)
        End If
        Dim ControlPointLength As Double = Math.Sqrt((xj - XI) ^ 2 + (yj - YI) ^ 2)
        Dim PerpendicularDot1 As Double
        Dim PerpendicularDot2 As Double
        Dim PerpendicularDist1 As Double

        Dim x1, y1, x2, y2 As Double
        PerpendicularDot1 = Math.Sqrt((x - XI) ^ 2 + (y - YI) ^ 2)
        PerpendicularDot2 = Math.Sqrt((xj - x) ^ 2 + (yj - y) ^ 2)
        ' Math.Abs keeps rounding from making d² - Dist² slightly negative before the square root
        ' is taken.
        If PerpendicularDot1 > PerpendicularDot2 Then
            'measure from point I
            PerpendicularDist1 = Math.Sqrt(Math.Abs(PerpendicularDot1 ^ 2 - Dist ^ 2))
            x1 = XI
            y1 = YI
            x2 = xj
            y2 = yj
        Else
            'measure from point J
            PerpendicularDist1 = Math.Sqrt(Math.Abs(PerpendicularDot2 ^ 2 - Dist ^ 2))
            x1 = xj
            y1 = yj
            x2 = XI
            y2 = YI
        End If
        If ControlPointLength = 0 Then
            XK = XI
            yk = YI
            Return False
        End If

        ' K steps from the farther end toward the other end by the projection length taken as a
        ' fraction of the segment length.
        XK = x1 + (x2 - x1) * PerpendicularDist1 / ControlPointLength
        yk = y1 + (y2 - y1) * PerpendicularDist1 / ControlPointLength
        Return True
    End Function


    Friend Function DistanceBetweenLineAndPoint(ByRef XI As Double, ByRef YI As Double, ByRef xj As Double, _
                               ByRef yj As Double, ByRef x As Double, ByRef y As Double, _
                               Optional ByVal CheckPointWithinSegementIJ As Boolean = False) As Double
        'The line is written as Ax + By + C = 0 to find the distance between
        'the x,y point and this line.

        Dim a, b, c, Distance_as_Line As Double

        a = -(yj - YI)
        b = xj - XI
        c = -((xj - XI) * YI - (yj - YI) * XI)

        'if both ends of the line are the same point, the distance is zero.
        If (a = 0 And b = 0) Then
            Distance_as_Line = 0
            DistanceBetweenLineAndPoint = Distance_as_Line
        Else
            Distance_as_Line = Math.Abs((a * x + b * y + c) / Math.Sqrt(a ^ 2 + b ^ 2))
            If CheckPointWithinSegementIJ = True Then
                Dim DistanceIJ As Double
                Dim DistanceXJ As Double
                Dim DistanceXI As Double
                DistanceIJ = Math.Sqrt((xj - XI) ^ 2 + (yj - YI) ^ 2)
                DistanceXJ = Math.Sqrt((xj - x) ^ 2 + (yj - y) ^ 2)
                DistanceXI = Math.Sqrt((x - XI) ^ 2 + (y - YI) ^ 2)
                If ((DistanceXJ + DistanceXI - DistanceIJ) / DistanceIJ) < (1 * (10 ^ -12)) Then
                    DistanceBetweenLineAndPoint = Distance_as_Line
                ElseIf DistanceXJ < DistanceXI Then
                    DistanceBetweenLineAndPoint = DistanceXJ
                Else
                    DistanceBetweenLineAndPoint = DistanceXI
                End If
            Else
                DistanceBetweenLineAndPoint = Distance_as_Line
            End If
        End If


    End Function

End Module
