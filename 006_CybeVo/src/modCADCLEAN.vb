Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Module modCADCLEAN
    Dim MsgS As String
    Dim ip_merged() As Integer
    Dim ip_new() As Integer
    Dim firstTime As Boolean
    ''' <summary>
    ''' Shrinks the work arrays to one slot between runs; CadClean grows them again with ReDim
    ''' Preserve on its next call, so this can be called at any time between runs.
    ''' </summary>
    Sub release_CadClean()
        firstTime = False
        ReDim ip_merged(0)
        ReDim ip_new(0)
    End Sub
    ''' <summary>
    ''' All arrays are used from index 1 and the counts are rewritten in place. Returns False as
    ''' soon as an entity names a start or end point missing from points; entities before it have
    ''' already been redirected, and nothing has been compacted yet.
    ''' </summary>
    Public Function CadClean(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion) As Boolean
        '     Function CadClean
        '
        '     Purpose:
        '
        '          This function searches for critical entities. Critixal entities are those
        '          having the i_s_p = i_e_p = 0 (no starting and ending points). Before
        '          searching, the function merges very near start and/or end points that are
        '          identical but have different names. If merging occurs points are
        '          re-arranged. Entities are re-arranged according to their new start
        '          point and end point. After these two previous processes, entities
        '          like:
        '          E1   P1   P1
        '          E2   P1   P1   are deleted from the list
        '
        '          Entity E2 is deleted by it is changed with 0 values.
        '
        '          Subregion referencing are modiffied and in the end the points and entities
        '          are rearranged. Points are re-arranged so that region and sequences only
        '          reference points into the region. Subregions and entities are copied
        '          only when they are real entities. In such a way "logically"
        '          empty subregions or entities are defined as it was stated in the
        '          erroneous CAD model.
        '
        '          If the function succeeds, the return value is TRUE
        '          otherwise FALSE
        '
        '          Arrays allocated:
        '             (Entry in ESD table)
        '                  name		     1
        '                  ip_new         CadClean         2
        '                  ip_merged      CadClean         2

        '  Local Vars

        Dim ip_pt As Integer
        Dim ip_ent As Integer
        Dim ip_seq As Integer
        Dim ip_ent_in_seq As Integer
        Dim ip_ent_in_reg As Integer

        Dim j_new_step_points As Integer
        Dim j_new_step_entities As Integer
        Dim i_e_s As Integer
        Dim i_e_e As Integer
        Dim ip_found As Integer
        Dim ip_entity_start As Integer
        Dim ip_entity_end As Integer
        Dim cd_point As String
        Dim new_tol, dif As Double
        Dim xmin, ymin, xmax, ymax, small_side As Double
        Dim Ystart, Yend, Xstart, Xend As Double
        Dim start_point, end_point, ent_name As String
        Dim ip_cd_point As Integer
        Dim cd_name As String
        Dim i, ip As Integer
        Dim ip_start As Integer
        Dim ip_end As Integer
        'FUNCTION BODY
        '*****************************************************************************
        ReDim Preserve ip_merged(MAX_POINTS + 1)
        ' ip_merged and ip_new are indexed by point position, so num_points must not exceed
        ' MAX_POINTS + 1 or the writes below go out of range.
        ReDim Preserve ip_new(MAX_POINTS + 1)
        firstTime = True
        'Initialization of step points counter, step segments counter, etc.
        '*****************************************************************************
        For ip_pt = 1 To num_points
            ' Each point starts as its own representative; merging only ever maps an index to a
            ' lower one.
            ip_merged(ip_pt) = ip_pt
        Next
        'Determination of the maximum XY - domain size
        '*****************************************************************************
        XYmaxmin(num_points, points, num_entities, entities, xmin, ymin, xmax, ymax)
        ' Despite its name, small_side ends up as the larger of the two extents. The tolerance
        ' below uses the double-precision machine epsilon, giving about 1.49E-6 times that side;
        ' for a drawing 1000 units wide, points closer than about 0.0015 are merged.
        small_side = xmax - xmin
        If (ymax - ymin) > small_side Then small_side = ymax - ymin
        'Calculations of the new distance tolerance that is used to merge points
        '*****************************************************************************
        new_tol = 100.0# * sqrt(DBL_EPSILON) * small_side
        'First pass: Detection of the CD points that are nearly duplicated but have
        '            different names. If they do exist, they are merged to a unique one
        '            and all the entities that contain them are re-arranged. After the
        '            corrections small segments have zero lengths. This is ok, because
        '            they will be deleted in cleaning step.
        '*****************************************************************************
        For ip_pt = 1 To num_points
            ' Only points whose names start with "P" take part in merging; others keep their own
            ' index.
            If Left(points(ip_pt).name, 1) = "P" Then
                ' A point already folded into an earlier one is not used as a target for later
                ' points.
                If ip_merged(ip_pt) = ip_pt Then
                    Xstart = points(ip_pt).x
                    Ystart = points(ip_pt).y
                    For ip_found = ip_pt + 1 To num_points
                        If Left(points(ip_found).name, 1) = "P" Then
                            Xend = points(ip_found).x
                            dif = points(ip_found).y - Ystart
                            ' A later point within the tolerance is folded into ip_pt; a later
                            ' match overwrites an earlier assignment.
                            If Hypot(dif, Xend - Xstart) < new_tol Then ip_merged(ip_found) = ip_pt
                        End If
                    Next
                End If
            End If
        Next
        'Re-direct the entities start and end points to a unique point
        '**********************************************************************
        For i_e_s = 1 To num_entities
            StrCpy(start_point, entities(i_e_s).start_point) 'save the i-line start point in start point
            StrCpy(end_point, entities(i_e_s).end_point) 'save the i-line end point in end point
            'getting the entities start points
            For ip = 1 To num_points
                ' Leaves ip on the first matching point; if none matches, the loop ends with ip =
                ' num_points + 1, which the check below catches.
                If Not strcmp(start_point, points(ip).name) Then Exit For
            Next
            If ip > num_points Then
                MsgS = " Input data error:" & vbCrLf & " For entity" & entities(i_e_s).name & ", point " & start_point & " has not been found" & vbCrLf & "  in POINTS data section. Stop."
                messegef(MsgS)
                CadClean = False
                Exit Function
            End If
            'getting the entities end points
            For i_e_e = 1 To num_points
                If Not strcmp(end_point, points(i_e_e).name) Then Exit For
            Next
            If i_e_e > num_points Then
                MsgS = " Input data error:" & vbCrLf & " For entity" & entities(i_e_s).name & ", point " & end_point & " has not been found" & vbCrLf & "  in POINTS data section. Stop."
                messegef(MsgS)
                CadClean = False
                Exit Function
            End If
            If ip_merged(ip) <> ip Then
                StrCpy(entities(i_e_s).start_point, points(ip_merged(ip)).name)
                ' The stored index is remapped rather than taken from ip, so ip_start must already
                ' agree with the start point name.
                entities(i_e_s).ip_start = ip_merged(entities(i_e_s).ip_start)
            End If
            If ip_merged(i_e_e) <> i_e_e Then
                StrCpy(entities(i_e_s).end_point, points(ip_merged(i_e_e)).name)
                entities(i_e_s).ip_end = ip_merged(entities(i_e_s).ip_end)
            End If
            'if entity has center
            cd_point = Trim(entities(i_e_s).cd_point)
            ' Center points are optional; a blank or unknown center name leaves the entity
            ' unchanged rather than failing.
            If strLen(cd_point) >= 1 Then
                StrCpy(cd_name, entities(i_e_s).cd_point) 'save the i-line center point in cd_point
                'getting the center point
                For ip_cd_point = 1 To num_points
                    If Not strcmp(cd_name, points(ip_cd_point).name) Then Exit For
                Next
                If ip_cd_point <= num_points Then
                    If ip_merged(ip_cd_point) <> ip_cd_point Then
                        StrCpy(entities(i_e_s).cd_point, points(ip_merged(ip_cd_point)).name)
                        entities(i_e_s).ip_center = ip_merged(entities(i_e_s).ip_center)
                    End If
                End If
            End If
        Next
        'Detection of line segments having the same start and end points
        '*****************************************************************************
        For i_e_s = 1 To num_entities
            StrCpy(start_point, entities(i_e_s).start_point) 'save the i-line start point in start point
            StrCpy(end_point, entities(i_e_s).end_point) 'save the i-line end point in end point
            ' An entity already marked as a duplicate has a blank start point and is not used to
            ' mark others.
            If strLen(start_point) <> 0 Then
                'Search from the i_e_s + 1 line upwards for
                'the second start and end points
                For ip_ent = i_e_s + 1 To num_entities
                    ' Matches the same pair of end points, in either direction when neither entity
                    ' has a center. The later entity
                    ' becomes an alias: blank start point, and an end point holding the name of
                    ' the entity it repeats, which the redirection step below relies on.
                    If (Not strcmp(start_point, entities(ip_ent).start_point) And Not strcmp(end_point, entities(ip_ent).end_point)) Or (Not strcmp(start_point, entities(ip_ent).end_point) And Not strcmp(end_point, entities(ip_ent).start_point) And strLen(Trim(entities(ip_ent).cd_point)) = 0 And strLen(Trim(entities(i_e_s).cd_point)) = 0) Then
                        StrCpy(entities(ip_ent).start_point, "")
                        StrCpy(entities(ip_ent).end_point, entities(i_e_s).name)
                    End If
                Next
            End If
        Next
        'mark entities with zero start end end point
        '============================================
        For i_e_s = 1 To num_entities
            ' Entities whose start and end names are now equal, such as after both ends merged
            ' into one point, are removed. Every region and sequence reference is blanked first,
            ' then the name, so the compaction below drops the entity.
            If Not strcmp(entities(i_e_s).start_point, entities(i_e_s).end_point) Then
                'delete entities referenced in rigions and sequences
                For ip_ent_in_reg = 1 To num_subregions
                    For ip_ent = 1 To subregions(ip_ent_in_reg).num_ent_in_reg
                        If Not strcmp(subregions(ip_ent_in_reg).ent_name(ip_ent), entities(i_e_s).name) Then
                            StrCpy(subregions(ip_ent_in_reg).ent_name(ip_ent), "")
                        End If
                    Next
                    For ip_seq = 1 To subregions(ip_ent_in_reg).nseq
                        For ip_ent_in_seq = 1 To subregions(ip_ent_in_reg).seq(ip_seq).num_ent_in_seq
                            If Not strcmp(subregions(ip_ent_in_reg).seq(ip_seq).ent_s_name(ip_ent_in_seq), entities(i_e_s).name) Then
                                StrCpy(subregions(ip_ent_in_reg).seq(ip_seq).ent_s_name(ip_ent_in_seq), "")
                            End If
                        Next
                    Next
                Next
                'Entity "isolated" to be deleted
                StrCpy(entities(i_e_s).name, "")
            End If
        Next
        'Merge entities with zero start point
        '*************************************
        For i_e_s = 1 To num_entities
            ' Only aliases from the duplicate step have a blank start point. Their region and
            ' sequence references are renamed to the entity they repeat, held in end_point. This
            ' must run after the duplicate marking and before the repeated-name removal below.
            If Not strcmp(entities(i_e_s).start_point, "") Then
                For ip_ent_in_reg = 1 To num_subregions
                    For ip_ent = 1 To subregions(ip_ent_in_reg).num_ent_in_reg
                        If Not strcmp(subregions(ip_ent_in_reg).ent_name(ip_ent), entities(i_e_s).name) Then
                            StrCpy(subregions(ip_ent_in_reg).ent_name(ip_ent), entities(i_e_s).end_point)
                        End If
                    Next
                    For ip_seq = 1 To subregions(ip_ent_in_reg).nseq
                        For ip_ent_in_seq = 1 To subregions(ip_ent_in_reg).seq(ip_seq).num_ent_in_seq
                            If Not strcmp(subregions(ip_ent_in_reg).seq(ip_seq).ent_s_name(ip_ent_in_seq), entities(i_e_s).name) Then
                                StrCpy(subregions(ip_ent_in_reg).seq(ip_seq).ent_s_name(ip_ent_in_seq), entities(i_e_s).end_point)
                            End If
                        Next
                    Next
                Next
                'The alias itself is dropped from the entity list
                StrCpy(entities(i_e_s).name, "")
            End If
        Next
        'Remove duplicated entities from regions, sequences
        '*************************************
        For ip_ent_in_reg = 1 To num_subregions
            ' Redirecting aliases can leave one entity listed twice in a region or sequence; later
            ' copies are blanked and the first is kept.
            For ip_ent = 1 To subregions(ip_ent_in_reg).num_ent_in_reg
                For i = ip_ent + 1 To subregions(ip_ent_in_reg).num_ent_in_reg
                    If Not strcmp(subregions(ip_ent_in_reg).ent_name(ip_ent), subregions(ip_ent_in_reg).ent_name(i)) Then
                        StrCpy(subregions(ip_ent_in_reg).ent_name(i), "")
                    End If
                Next
            Next
            ' loop through all sequences
            For ip_seq = 1 To subregions(ip_ent_in_reg).nseq
                For ip_ent_in_seq = 1 To subregions(ip_ent_in_reg).seq(ip_seq).num_ent_in_seq
                    For i = ip_ent_in_seq + 1 To subregions(ip_ent_in_reg).seq(ip_seq).num_ent_in_seq
                        If Not strcmp(subregions(ip_ent_in_reg).seq(ip_seq).ent_s_name(ip_ent_in_seq), subregions(ip_ent_in_reg).seq(ip_seq).ent_s_name(i)) Then
                            StrCpy(subregions(ip_ent_in_reg).seq(ip_seq).ent_s_name(i), "")
                        End If
                    Next
                Next
            Next
        Next
        'renumbering points
        '*************************************
        j_new_step_points = 0
        For ip_pt = 1 To num_points
            ' Merged points and points with blank names are dropped; ip_new maps each kept old
            ' index to its new one.
            If ip_merged(ip_pt) = ip_pt And strLen(Trim(points(ip_pt).name)) > 0 Then
                j_new_step_points += 1
                ' Compaction in place works because the write index never passes the read index.
                points(j_new_step_points) = points(ip_pt).Clone()
                ip_new(ip_pt) = j_new_step_points
            End If
        Next
        num_points = j_new_step_points
        For i_e_s = 1 To num_entities
            ' Start and end indexes already point at representative points, so each has an ip_new
            ' entry.
            entities(i_e_s).ip_start = ip_new(entities(i_e_s).ip_start)
            entities(i_e_s).ip_end = ip_new(entities(i_e_s).ip_end)
            entities(i_e_s).ip_center = ip_new(entities(i_e_s).ip_center)
        Next
        'renumbering entities
        '*************************************
        j_new_step_entities = 0
        For i_e_s = 1 To num_entities
            ' Entities whose name was blanked as degenerate are dropped; the copy is skipped when
            ' an entity keeps its place.
            If strcmp(entities(i_e_s).name, "") Then
                j_new_step_entities += 1
                If j_new_step_entities <> i_e_s Then entities(j_new_step_entities) = entities(i_e_s).Clone()
            End If
        Next
        num_entities = j_new_step_entities
        'renumbering entity items that appear in subregions
        '*******************************************
        For ip_ent_in_reg = 1 To num_subregions
            ' Region and sequence lists keep only names still found in the compacted entity list,
            ' in their original order.
            j_new_step_entities = 0
            For ip_ent = 1 To subregions(ip_ent_in_reg).num_ent_in_reg
                For ip_found = 1 To num_entities
                    If Not strcmp(subregions(ip_ent_in_reg).ent_name(ip_ent), entities(ip_found).name) Then Exit For
                Next
                If ip_found <= num_entities Then
                    j_new_step_entities += 1
                    ' Same in-place compaction: the write index never exceeds the read index.
                    StrCpy(subregions(ip_ent_in_reg).ent_name(j_new_step_entities), subregions(ip_ent_in_reg).ent_name(ip_ent))
                End If
            Next
            subregions(ip_ent_in_reg).num_ent_in_reg = j_new_step_entities
            ' loop through all sequences
            For ip_seq = 1 To subregions(ip_ent_in_reg).nseq
                j_new_step_entities = 0
                For ip_ent_in_seq = 1 To subregions(ip_ent_in_reg).seq(ip_seq).num_ent_in_seq
                    For ip_found = 1 To num_entities
                        If Not strcmp(subregions(ip_ent_in_reg).seq(ip_seq).ent_s_name(ip_ent_in_seq), entities(ip_found).name) Then Exit For
                    Next
                    If ip_found <= num_entities Then
                        j_new_step_entities += 1
                        StrCpy(subregions(ip_ent_in_reg).seq(ip_seq).ent_s_name(j_new_step_entities), subregions(ip_ent_in_reg).seq(ip_seq).ent_s_name(ip_ent_in_seq))
                    End If
                Next
                subregions(ip_ent_in_reg).seq(ip_seq).num_ent_in_seq = j_new_step_entities
                subregions(ip_ent_in_reg).seq(ip_seq).CheckMemory()
                ' A sequence left with no entities loses its name, so the pass below removes it.
                If j_new_step_entities = 0 Then StrCpy(subregions(ip_ent_in_reg).seq(ip_seq).name, "")
            Next
            'Check for empty sequences
            '***********************
            j_new_step_entities = 0
            ' Sequences with blank names are dropped and the rest shifted down; the count is set
            ' before CheckMemory and the names are copied after it.
            For ip_seq = 1 To subregions(ip_ent_in_reg).nseq
                If strLen(Trim(subregions(ip_ent_in_reg).seq(ip_seq).name)) <> 0 Then
                    j_new_step_entities += 1
                    subregions(ip_ent_in_reg).seq(j_new_step_entities).num_ent_in_seq = subregions(ip_ent_in_reg).seq(ip_seq).num_ent_in_seq
                    subregions(ip_ent_in_reg).seq(j_new_step_entities).CheckMemory()
                    StrCpy(subregions(ip_ent_in_reg).seq(j_new_step_entities).name, subregions(ip_ent_in_reg).seq(ip_seq).name)
                    For ip_ent_in_seq = 1 To subregions(ip_ent_in_reg).seq(ip_seq).num_ent_in_seq
                        StrCpy(subregions(ip_ent_in_reg).seq(j_new_step_entities).ent_s_name(ip_ent_in_seq), subregions(ip_ent_in_reg).seq(ip_seq).ent_s_name(ip_ent_in_seq))
                    Next
                End If
            Next
            ' nseq now counts only named sequences.
            subregions(ip_ent_in_reg).nseq = j_new_step_entities
            'Memory deallocation
            subregions(ip_ent_in_reg).CheckMemorySeq()
        Next  ' loop through all regions
        '============
        Return True
    End Function
End Module
