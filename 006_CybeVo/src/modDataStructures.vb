' Holds the mesher's shared data model. It has the size limits and constants, the enums for return
' codes and options, and the structures for input points, entities, sequences and subregions. It
' also has their numbered working forms (the 1 and 2 variants) and the output nodes, elements and
' boundary loops. Several array sizes come from public variables such as MAX_SUBREGIONS,
' max_entities and MAX_SEQUENCES_PER_SUBREGION, so these must be set before MemorySubRegion or
' Type_Subregion.Initialize and Clone run. Arrays run from 0 up to a count or limit inclusive, and
' the CheckMemory helpers grow them with ReDim Preserve so that bound always covers the count.
Imports System.Runtime.InteropServices

Module modDataStructures

    Public GlobalDivideLine As Boolean

    'Needs to be accessed by other forms

    Public Const DBL_EPSILON As Double = 2.22044604925031E-16 '2.22045E-16
    ''' <summary>
    ''' These limits are variables, not constants, and set the upper bounds of the arrays built by
    ''' MemorySubRegion and Type_Subregion.Initialize. MemorySubRegion raises MAX_SUBREGIONS as the
    ''' subregion array grows.
    ''' </summary>
    Public MAX_POINTS As Integer
    Public max_entities As Integer
    Public MAX_SUBREGIONS As Integer
    Public MAX_ENTITIES_PER_BOUNDARY As Integer
    Public MAX_SEQUENCES_PER_SUBREGION As Integer
    Public MAX_ENTITIES_PER_SEQUENCE As Integer
    Public Const MAX_NODES_PER_ENTITY As Short = 600
    Public Const MAX_NODES_PER_BOUNDARY As Short = 10000

    Public MAX_NODES As Integer
    Public MAX_ELEMENTS As Integer
    Public MAX_NODES_CONNECTED As Integer
    Public Const LOWER_BISECTION_LIMIT As Double = 110
    Public Const UPPER_BISECTION_LIMIT As Double = 240
    Public Const min_parts As Short = 1
    Public Const COEF_DIST As Double = 2
    Public Const TOL_DIST_T_MIN_COEF As Double = 1

    'For function "det2"
    Public OB____ As Double
    Public OC____ As Double
    Public YB___ As Double
    Public Y0___ As Double
    Public X0___ As Double
    Public XB___ As Double
    Public BETA___ As Double

    ''' <summary>
    ''' Grows subR so that indices up to NewValue exist and initializes only the new slots. For
    ''' example, with MAX_SUBREGIONS = 10 and NewValue = 15, the array becomes 0..15, slots 11 to 15
    ''' get Initialize, and MAX_SUBREGIONS becomes 15. A NewValue not above the current limit
    ''' changes nothing and returns True. A failed Initialize or an exception returns False and
    ''' leaves MAX_SUBREGIONS at its old value.
    ''' </summary>
    Friend Function MemorySubRegion(ByRef subR() As Type_Subregion, NewValue As Integer) As Boolean
        Try
            If NewValue > MAX_SUBREGIONS Then
                ReDim Preserve subR(NewValue)
                ' Starts just above the old limit, so slots that were already initialized keep
                ' their data.
                For i = MAX_SUBREGIONS + 1 To NewValue
                    If Not subR(i).Initialize() Then Return False
                Next
                ' Raised only after every new slot has initialized, so the limit counts only slots
                ' that are ready for use.
                MAX_SUBREGIONS = NewValue
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Enum Type_In_Or_Out
        e = 0
        i = 1
        b = 2
        O = 3
    End Enum

    Public Enum Type_Input_Format
        STANDARD = 0
        CAD = 1
    End Enum

    Public Enum Return_Code
        MESHING_UNSUCCESSFUL = 0
        QG_SUCCESS = 1
        QG_OUT_OF_MEMORY = 2
        QG_ODD_LOOP = 3
        QG_INTERNAL_ERROR_46 = 4
        QG_THREE_ANGLES_PI = 5
        QG_COINCIDENT_POINTS = 6
        QG_TOO_LARGE_RADIUS = 7
        QG_WRONG_ENTITY = 8
        QG_CANNOT_ESTABLISH_BOUNDARY = 9
        QG_SUBREGION_UNCLOSED = 10
        QG_INTERNAL_ERROR_1 = 11
        QG_INCREASE_SIZE_COORDS_ARRAY = 12
        QG_NO_VISIBLE_NODE = 13
        QG_INTERNAL_ERROR_SHIFT = 14
        QG_NO_START_POINT = 15
        QG_NO_END_POINT = 16
        QG_NO_CD_POINT = 17
    End Enum

    Public Enum Type_Interior
        FINE = -1
        DENSE = 0
        SPARSE = 1
    End Enum

    Public Enum commonPoint
        NO_POINT_ = 0
        INTERSECTION_POINT_ = 1
        START_POINT_ = 2
        END_POINT_ = 3
    End Enum

    Public Enum Type_Speed_Option
        RIGOROUS = 0
        FAST = 1
    End Enum

    Public Enum Type_Sequence_Connectivity
        INTERNAL = 1
        BOUNDARY = 2
    End Enum

    Public Enum Type_Step
        CONSTANT_STEP = 0
        LINEAR_STEP = 1
    End Enum

    Public Enum Enum_Node_Belongs_To
        NOT_PROCESSED_YET = 0
        BELONGS_TO_POINT = 1
        BELONGS_TO_ENTITY = 2
        BELONGS_TO_SUBREGION = 3
    End Enum

    Public Enum Enum_Entity_Type
        LINE_ENTITY = 0
        ''' <summary>
        ''' LINE is an alias with the same value 0 as LINE_ENTITY, so the two names compare equal.
        ''' </summary>
        LINE = LINE_ENTITY
        CCWA_ENTITY = 1
        CWA_ENTITY = 2
    End Enum

    Public Enum Enum_Circle_Definition
        NONE = 0
        center_point = 1
        THIRD_POINT = 2
    End Enum

    Public Enum Enum_Step_Definition
        STEP_DEFINED = 0
        SEGMENTS_DEFINED = 1
        SEGMENT_DURING_DISCRET = 2
    End Enum

    Public Enum Type_Start_or_End
        start_point = 1
        end_point = 2
    End Enum


    'MESHINPUT.FOR

    Public Structure Type_Point
        ''' <summary>
        ''' Fixed 8-character field: MarshalAs fixes the length for interop and VBFixedString for VB
        ''' file I/O. Neither attribute allocates the array, which stays Nothing until assigned.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> Dim name() As Char 'ASCII*8
        Dim x, y As Double
        Dim step_Renamed As Double
        Dim rad As Double
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> Dim subregion_name() As Char 'ASCII*8
        Dim iTP As Integer

        ''' <summary>
        ''' Returns a copy with its own name and subregion_name arrays, so editing the copy's
        ''' characters leaves the source unchanged; arrays that are Nothing stay Nothing.
        ''' </summary>
        Public Function Clone() As Type_Point
            Dim cln As New Type_Point
            If name IsNot Nothing Then cln.name = CType(name.Clone, Char())
            cln.x = x
            cln.y = y
            cln.step_Renamed = step_Renamed
            cln.rad = rad
            cln.iTP = iTP
            If subregion_name IsNot Nothing Then cln.subregion_name = CType(subregion_name.Clone, Char())
            Return cln
        End Function
    End Structure
    Public Structure Type_Entity
        Dim id As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> Dim name() As Char 'ASCII*8
        Dim Entity_Type As Enum_Entity_Type   'Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> Dim start_point() As Char 'ASCII*8
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> Dim end_point() As Char 'ASCII*8
        Dim Circle_Definition As Enum_Circle_Definition ' As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> Dim cd_point() As Char 'ASCII*8
        Dim Step_Definition As Enum_Step_Definition     'Integer
        Dim num_segments As Integer
        Dim step_size As Double
        Dim ratio As Double
        ''' <summary>
        ''' Nine characters here, one more than the other name fields of this structure.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=9), VBFixedString(9)> Dim original_name() As Char 'ASCII*9
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=9), VBFixedString(9)> Dim original_name_save() As Char ' ASCII*9'just to handle internal processing in MESHNG
        Dim ip_start As Integer
        Dim ip_end As Integer
        Dim ip_center As Integer
        Dim radius As Double
        Dim step_min As Double   'Requested min step along the entity
        Dim step_max As Double  'Requested max step along the entity
        Dim ent_len As Double
        Dim angle As Double
        Dim angle_start As Double
        Dim step_with_sign As Double

        ''' <summary>
        ''' Field-by-field copy: the six character arrays are duplicated when present, and every
        ''' other field is a value copy.
        ''' </summary>
        Public Function Clone() As Type_Entity
            Dim cln As New Type_Entity
            cln.id = id
            If name IsNot Nothing Then cln.name = CType(name.Clone, Char())
            cln.Entity_Type = Entity_Type
            If start_point IsNot Nothing Then cln.start_point = CType(start_point.Clone, Char())
            If end_point IsNot Nothing Then cln.end_point = CType(end_point.Clone, Char())
            cln.Circle_Definition = Circle_Definition
            If cd_point IsNot Nothing Then cln.cd_point = CType(cd_point.Clone, Char())
            cln.Step_Definition = Step_Definition
            cln.num_segments = num_segments
            cln.step_size = step_size
            cln.ratio = ratio
            If original_name IsNot Nothing Then cln.original_name = CType(original_name.Clone, Char())
            If original_name_save IsNot Nothing Then cln.original_name_save = CType(original_name_save.Clone, Char())
            cln.ip_start = ip_start
            cln.ip_end = ip_end
            cln.ip_center = ip_center
            cln.radius = radius
            cln.step_min = step_min
            cln.step_max = step_max
            cln.ent_len = ent_len
            cln.angle = angle
            cln.angle_start = angle_start
            cln.step_with_sign = step_with_sign
            Return cln
        End Function
    End Structure

    Public Structure Type_Sequence
        Public name As String 'CHARACTER*8             :: name      ! Now the name has 8 characters rather than 4 (Oct. 28,2014)
        Public num_ent_in_seq As Integer      ' INTEGER                  :: num_ent_in_seq
        ' Name of the entities in seq with blanks up among the characters
        Public ent_s_name() As String  'TYPE(pointer_char), POINTER, DIMENSION(:) :: ent_s_name

        ''' <summary>
        ''' The ent_s_name array is duplicated but its String elements are shared, which is harmless
        ''' because .NET strings are immutable.
        ''' </summary>
        Public Function Clone() As Type_Sequence
            Dim cln As New Type_Sequence
            If name IsNot Nothing Then cln.name = CStr(name.Clone)
            cln.num_ent_in_seq = num_ent_in_seq
            If ent_s_name IsNot Nothing Then cln.ent_s_name = DirectCast(ent_s_name.Clone, String())
            Return cln
        End Function

        ''' <summary>
        ''' Ensures ent_s_name can be indexed from 0 through num_ent_in_seq. It allocates the array
        ''' if absent and otherwise only grows it with ReDim Preserve, keeping existing names. For
        ''' example, a bound of 3 with num_ent_in_seq = 5 grows to 5, keeping entries 0 to 3; a
        ''' larger array is never shrunk.
        ''' </summary>
        Public Sub CheckMemory()
            If ent_s_name Is Nothing Then
                ReDim ent_s_name(num_ent_in_seq)
            End If
            If UBound(ent_s_name) < num_ent_in_seq Then
                ReDim Preserve ent_s_name(num_ent_in_seq)
            End If
        End Sub

    End Structure

    Public Structure Type_Subregion
        Public name As String               'CHARACTER*24                   :: name
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> Public name_before_cad_processing() As Char

        Public num_ent_in_reg As Integer              'INTEGER                        :: num_ent_in_reg
        'Present version has just one entity per boundary in subregions of type CCWA and CWA

        Public ent_name() As String 'TYPE(pointer_char), DIMENSION(:), POINTER :: ent_name     ! Name of the entities in a boundary

        Public ref As Double           'REAL*8                         :: ref
        Public nseq As Integer                        'INTEGER                        :: nseq
        Public seq() As Type_Sequence

        Public Function Clone() As Type_Subregion
            Dim cln As New Type_Subregion
            If name IsNot Nothing Then cln.name = CStr(name.Clone) Else cln.name = ""
            ' An absent name_before_cad_processing becomes a one-character array holding a space,
            ' and an absent ent_name a one-slot array, so the clone never has Nothing in these
            ' fields.
            If name_before_cad_processing IsNot Nothing Then cln.name_before_cad_processing = CType(name_before_cad_processing.Clone, Char()) Else cln.name_before_cad_processing = CType(" ", Char())
            cln.num_ent_in_reg = num_ent_in_reg
            If ent_name IsNot Nothing Then cln.ent_name = DirectCast(ent_name.Clone, String()) Else ReDim cln.ent_name(0)
            cln.ref = ref
            cln.nseq = nseq
            ' The clone's seq always has upper bound MAX_SEQUENCES_PER_SUBREGION, whatever the
            ' source size is. Entries 0 through nseq are copied, so nseq must fit in both arrays
            ' or Clone throws.
            ReDim cln.seq(MAX_SEQUENCES_PER_SUBREGION)
            If seq IsNot Nothing Then
                For i = 0 To cln.nseq
                    cln.seq(i) = seq(i).Clone
                Next
            End If
            Return cln
        End Function

        ''' <summary>
        ''' Same grow-only rule as Type_Sequence.CheckMemory, applied to seq with nseq as the
        ''' highest index that must be valid.
        ''' </summary>
        Public Sub CheckMemorySeq()
            If seq Is Nothing Then
                ReDim seq(nseq)
            End If
            If UBound(seq) < nseq Then
                ReDim Preserve seq(nseq)
            End If
        End Sub

        ''' <summary>
        ''' Grow-only sizing of ent_name so index num_ent_in_reg is valid; existing names are kept.
        ''' </summary>
        Public Sub CheckMemoryEnt()
            If ent_name Is Nothing Then
                ReDim ent_name(num_ent_in_reg)
            End If
            If UBound(ent_name) < num_ent_in_reg Then
                ReDim Preserve ent_name(num_ent_in_reg)
            End If
        End Sub

        ''' <summary>
        ''' Sizes ent_name to max_entities, seq to MAX_SEQUENCES_PER_SUBREGION, and each sequence's
        ''' ent_s_name to MAX_ENTITIES_PER_SEQUENCE, all as inclusive upper bounds, so those
        ''' variables must be set first. ReDim Preserve keeps existing data and also allocates an
        ''' array that is still Nothing. Any exception, such as running out of memory, becomes
        ''' False, which MemorySubRegion passes on.
        ''' </summary>
        Public Function Initialize() As Boolean
            Try
                ReDim Preserve ent_name(max_entities)
                ReDim Preserve seq(MAX_SEQUENCES_PER_SUBREGION)
                For j = 0 To MAX_SEQUENCES_PER_SUBREGION
                    ' seq(j) is an array element, so this resizes the stored structure in place
                    ' rather than a temporary copy.
                    ReDim Preserve seq(j).ent_s_name(MAX_ENTITIES_PER_SEQUENCE)
                Next j
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Structure
    ''
    Public Structure Type_Node
        Public x, y As Double  'Coordinates
        Public belongs_to As Enum_Node_Belongs_To
        '! I think that It belongs_to can be =0, not_processed_yet as for an internal node of a subregion
        ' See make_one_subregion_CAD in meshing_CAD.for
        '! =1, belongs_to_point
        '! =2, belongs_to_entity
        '! =3, belongs_to_subregion
        '! But check if it is worth modifying
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> Public name() As Char 'CHARACTER*8        :: name ' NEW in ver. 3.9
        Public must_not_be_moved As Boolean

        ''' <summary>
        ''' Resets to a fixed point at the origin. The name becomes a one-slot array holding a null
        ''' character, and the node is marked as not to be moved.
        ''' </summary>
        Friend Sub Intialize()
            x = 0
            y = 0
            belongs_to = Enum_Node_Belongs_To.BELONGS_TO_POINT
            ReDim name(0)
            name(0) = vbNullChar
            must_not_be_moved = True
        End Sub

        ''' <summary>
        ''' The name array is not duplicated: clone and source share one array, so editing its
        ''' characters affects both. A Nothing name is first replaced on the source itself by an
        ''' empty array, so calling Clone can change the source.
        ''' </summary>
        Public Function Clone() As Type_Node
            Dim cln As Type_Node
            cln.x = x
            cln.y = y
            cln.belongs_to = belongs_to
            If name Is Nothing Then name = CType("", Char())
            cln.name = name
            cln.must_not_be_moved = must_not_be_moved
            Return cln
        End Function
    End Structure

    Public Structure Type_Element
        'Defines Name as triangle or quadrilateral
        Public Name As String   'CHARACTER*2 :: name
        Public node1 As Integer
        Public node2 As Integer
        Public node3 As Integer
        Public node4 As Integer
        'Defines number of the subregion whence element belongs to
        Public subregion_name As String 'CHARACTER*8        :: subregion_name ! NEW in ver 3.9
        Public i_subregion_number As Integer

        ''' <summary>
        ''' Clears the node indices and subregion data; Name is left as it is.
        ''' </summary>
        Public Sub Initialize()
            node1 = 0
            node2 = 0
            node3 = 0
            node4 = 0
            subregion_name = ""
            i_subregion_number = 0
        End Sub

        ''' <summary>
        ''' Nothing strings are replaced with empty strings on the source before copying, so both
        ''' source and clone end up with non-Nothing Name and subregion_name.
        ''' </summary>
        Public Function Clone() As Type_Element
            If Name Is Nothing Then Name = ""
            Dim cln As Type_Element
            cln.Name = Name
            cln.node1 = node1
            cln.node2 = node2
            cln.node3 = node3
            cln.node4 = node4
            If subregion_name Is Nothing Then subregion_name = ""
            cln.subregion_name = subregion_name
            cln.i_subregion_number = i_subregion_number
            Return cln
        End Function
    End Structure
    Public Enum SoE  ' Start_or_End = Type_Start_or_End
        START__ = 1  'start_point=1
        END__ = 2  'end_point=2
    End Enum


    'MESHI.FOR

    Public Structure perp_data
        Public e_length As Double
        Public e_dist As Double
        Public t As Double
        Public Xcommon As Double
        Public Ycommon As Double
        ' No point=0                    (common_point=NO_POINT_)
        ' intersection point=1          (common_point=INTERSECTION_POINT_)
        ' start point of the entity=2   (common_point=START_POINT_)
        ' end point of the entity=3     (common_point=END_POINT_)

        Public common_point As commonPoint
    End Structure

    Public Structure IntersectionPoint
        Public x As Double
        Public y As Double
        Public dist_min As Double
        Public kent As Integer
        Public angle As Double
    End Structure

    Public Structure IntersectionPoint1
        Public dist_min As Double
        Public kent As Integer
        Public iseq As Integer
        Public x As Double
        Public y As Double
        Public angle As Double
    End Structure

    Public Structure PointAdj
        Public ip As Integer
        Public i_adj As Integer
        <VBFixedArray(100)> Public arr_adj() As Integer
        <VBFixedArray(100)> Public start_or_end() As SoE
        'Note here "start_or_end(i)" (=0 or 1 or 2) indicates if subregion "ic" has the current point,
        'say ip, as a start point or an end point
        Public xb As Double
        Public yb As Double

        ''' <summary>
        ''' VBFixedArray(100) only describes the layout. These ReDims actually allocate both arrays
        ''' with indices 0 to 100 (101 slots) and must run before use. Fresh start_or_end entries
        ''' are 0, which matches no SoE member.
        ''' </summary>
        Public Sub Initialize()
            ReDim arr_adj(100)
            ReDim start_or_end(100)
        End Sub

    End Structure

    'geometry_types.for
    Public Structure Type_Entity1
        Public i_start_point As Integer
        Public i_end_point As Integer
        Public i_cd_point As Integer
        Public Xc As Double
        Public Yc As Double
        Public nodes() As Integer 'TYPE  ( pointer_integer ), POINTER, DIMENSION(:)  :: nodes
        Public i_nodes As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> Public original_name() As Char ' CHARACTER*8 :: original_name  ! NEW in ver. 3.9
        Public original_number As Integer
    End Structure

    Public Structure Type_Node1
        Public nodes_connected() As Integer
        Public i_nodes_connected As Integer
        Public i_subregion_number As Integer
    End Structure

    Public Structure Type_Point1
        Public cd_point As Boolean
        Public i_ppoint As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> Public original_name() As Char ' CHARACTER*8         :: original_name
        Public original_number As Integer
    End Structure

    'In C, C++, C#, FORTRAN, PYTHON, JAVA ect it would be possible to say, for instance in Fortran,
    ' INTEGER, DIMENSION(:), POINTER :: i_ent_s
    'In VB it is simply not possible.
    Public Structure Type_Sequence1
        'Vector containing the identifying numbers of entities in the sequence
        Public i_ent_s() As Integer

        'If INTERNAL means TRUE,
        'if BOUNDARY means that all nodes of the sequence will be stored in nodes_boundary_line
        Public internal_or_boundary As Type_Sequence_Connectivity

        ''' <summary>
        ''' Gives i_ent_s one slot so CheckMemory can call UBound, which throws on a Nothing array.
        ''' Every sequence starts as BOUNDARY.
        ''' </summary>
        Public Sub Initialize()
            ReDim i_ent_s(0)
            internal_or_boundary = Type_Sequence_Connectivity.BOUNDARY
        End Sub

        ''' <summary>
        ''' Grow-only: extends i_ent_s so index InSize is valid and keeps existing ids; a smaller
        ''' InSize does nothing.
        ''' </summary>
        Public Sub CheckMemory(InSize As Integer)
            If UBound(i_ent_s) < InSize Then ReDim Preserve i_ent_s(InSize)
        End Sub

        Public Function clone() As Type_Sequence1
            Dim cln As New Type_Sequence1
            If i_ent_s IsNot Nothing Then cln.i_ent_s = DirectCast(i_ent_s.Clone, Integer())
            cln.internal_or_boundary = internal_or_boundary
            Return cln
        End Function
    End Structure

    Public Structure SUBREGION_ENTITY
        'Represents first connectivity (ccw) of entities in subregions
        'Represents second(ccw) connectivity of entities in subregions
        Public i_ent_name() As Integer
        Public i_ccw_order_engaged() As Boolean
        ''' <summary>
        ''' One-slot arrays, so neither field is Nothing after initialization and Clone copies real
        ''' arrays.
        ''' </summary>
        Public Sub initialize()
            ReDim i_ent_name(0)
            ReDim i_ccw_order_engaged(0)
        End Sub

        Public Function Clone() As SUBREGION_ENTITY
            Dim cln As New SUBREGION_ENTITY
            If i_ent_name IsNot Nothing Then cln.i_ent_name = CType(i_ent_name.Clone, Integer())
            If i_ccw_order_engaged IsNot Nothing Then cln.i_ccw_order_engaged = CType(i_ccw_order_engaged.Clone, Boolean())
            Return cln
        End Function
    End Structure

    Public Structure Type_Subregion1
        'CHARACTER*8         :: original_name       ! NEW in Ver. 3.9
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> Public original_name() As Char
        'INTEGER                        :: original_number ! NEW in Ver. 3.9
        Public original_number As Integer

        Public sub_ent As SUBREGION_ENTITY

        'INTEGER, DIMENSION(:), POINTER :: i_ccw_order
        Public i_ccw_order() As Integer

        Public nseq_allocated As Integer 'INTEGER                        :: nseq_allocated

        'TYPE(Type_sequence1),DIMENSION(:),POINTER              :: seq_arr
        Public seq_arr() As Type_Sequence1

        ''' <summary>
        ''' Starts with only slot 0 of seq_arr, initialized as a BOUNDARY sequence with a one-slot
        ''' id array; i_ccw_order is left as it is.
        ''' </summary>
        Public Sub Initialize()
            ReDim original_name(0)
            original_name(0) = vbNullChar
            sub_ent.initialize()
            nseq_allocated = 0
            ReDim seq_arr(0)
            seq_arr(0).Initialize()
        End Sub

        ''' <summary>
        ''' original_name is assigned by reference, so clone and source share that character array;
        ''' sub_ent, i_ccw_order and the sequences are copied. The clone's seq_arr has exactly
        ''' nseq_allocated as its upper bound, and entries 0 through nseq_allocated are read from
        ''' the source. The source array must reach that index: nseq_allocated = 3 needs a seq_arr
        ''' bound of at least 3.
        ''' </summary>
        Public Function clone() As Type_Subregion1
            Dim cln As New Type_Subregion1
            cln.original_name = original_name
            cln.sub_ent = sub_ent.Clone
            If i_ccw_order IsNot Nothing Then cln.i_ccw_order = DirectCast(i_ccw_order.Clone, Integer())
            cln.nseq_allocated = nseq_allocated
            ReDim cln.seq_arr(cln.nseq_allocated)
            If seq_arr IsNot Nothing Then
                For i = 0 To nseq_allocated
                    cln.seq_arr(i) = seq_arr(i).clone
                Next
            End If
            Return cln
        End Function
    End Structure

    Public Structure Type_BoundLoop
        Public i_loop_nodes As Integer
        Public loop_nodes() As Integer
        Public ireg As Integer ' Subregion number the loop belongs to
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=9), VBFixedString(9)> Public subregion_name() As Char
        Public ref As Double

        ''' <summary>
        ''' Duplicates the loop_nodes and subregion_name arrays; i_loop_nodes is copied as a
        ''' separate count and not checked against the array length.
        ''' </summary>
        Public Function Clone() As Type_BoundLoop
            Dim cln As New Type_BoundLoop
            cln.i_loop_nodes = i_loop_nodes
            If loop_nodes IsNot Nothing Then cln.loop_nodes = DirectCast(loop_nodes.Clone, Integer())
            If subregion_name IsNot Nothing Then cln.subregion_name = CType(subregion_name.Clone, Char())
            cln.ireg = ireg
            cln.ref = ref
            Return cln
        End Function
    End Structure

    Public Structure Type_Subregion2
        Public ireg As Integer  '! Subregion number (position in subregions2 array)
        Public bound_nodes() As Integer
        Public i_bound_nodes As Integer

        Public loop_nodes() As Integer
        Public i_loop_nodes As Integer

        'Information used temporarily, it will be deleted as soon as we are finished
        'with present subregion meshing

        Public Sub Initialize()
            ' Initialize preallocates both node buffers with indices 0 to 10001 and resets their
            ' counts to zero, so the counts, not the array lengths, tell how many entries are in
            ' use.
            ireg = 0
            i_bound_nodes = 0
            ReDim bound_nodes(10001)
            i_loop_nodes = 0
            ReDim loop_nodes(10001)
        End Sub

        ''' <summary>
        ''' Copies both buffers in full, including the unused slots beyond i_bound_nodes and
        ''' i_loop_nodes.
        ''' </summary>
        Public Function clone() As Type_Subregion2
            Dim cln As New Type_Subregion2
            cln.ireg = ireg
            If bound_nodes IsNot Nothing Then cln.bound_nodes = DirectCast(bound_nodes.Clone, Integer())
            cln.i_bound_nodes = i_bound_nodes
            If loop_nodes IsNot Nothing Then cln.loop_nodes = DirectCast(loop_nodes.Clone, Integer())
            cln.i_loop_nodes = i_loop_nodes
            Return cln
        End Function
    End Structure

End Module
