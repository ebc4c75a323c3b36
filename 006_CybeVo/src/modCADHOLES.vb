Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Module modCADHOLES
    Dim not_redundant() As Boolean
    Dim firstTime As Boolean
    ''' <summary>
    ''' Shrinks the work array between runs; CadHoles grows it again on its next call.
    ''' </summary>
    Sub release_CadHoles()
        firstTime = False
        ReDim not_redundant(0)
    End Sub
    ''' <summary>
    ''' Sequences whose names start with "H" are holes, and an "X" prefix marks a sequence as
    ''' excluded. Entities shared between a region boundary and a hole are removed from both,
    ''' excluded holes are folded into the region boundary, and entities no longer referenced are
    ''' dropped. Always returns True.
    ''' </summary>
    Public Function CadHoles(ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion) As Boolean
        ' find if some holes exist twice in the FE model, just ones needed
        ' Local Vars
        Dim ip_seq As Integer
        Dim ip_ent As Integer
        Dim ip_subreg As Integer
        Dim name1 As String
        Dim name2 As String, name3 As String
        Dim num_ent_in_reg As Integer
        Dim num_ent_in_seq As Integer
        Dim num_seq As Integer
        Dim ifind, i_seq As Integer
        Dim ip_hole As Integer
        Dim ip_hole2 As Integer
        Dim ip_found As Integer
        Dim j_new_step_entities As Integer
        'FUNCTION BODY
        '*******************
        ReDim Preserve not_redundant(max_entities + 1)
        ' not_redundant is indexed by entity position, so num_entities must not exceed
        ' max_entities + 1.
        firstTime = True
        'search for holes and characterise them as excluded: X
        For ip_subreg = 1 To num_subregions
            num_ent_in_reg = subregions(ip_subreg).num_ent_in_reg
            For ip_ent = 1 To num_ent_in_reg
                ' name1 is a copy, so blanking the region entry below does not stop the same name
                ' being matched in further hole sequences.
                name1 = subregions(ip_subreg).ent_name(ip_ent)  'holes name is name1
                num_seq = subregions(ip_subreg).nseq
                For ip_seq = 1 To num_seq
                    If Left(subregions(ip_subreg).seq(ip_seq).name, 1) = "H" OrElse Left(subregions(ip_subreg).seq(ip_seq).name, 1) = "X" Then
                        num_ent_in_seq = subregions(ip_subreg).seq(ip_seq).num_ent_in_seq   'num of ents defining hole seq
                        For ip_hole = 1 To num_ent_in_seq
                            name2 = subregions(ip_subreg).seq(ip_seq).ent_s_name(ip_hole) 'entity i-hole name
                            If String.Compare(name1, name2) = 0 Then  ' if entity name is equal to the research name1
                                ' The prefix is added once; a sequence already marked "X" keeps
                                ' its name.
                                If Left(subregions(ip_subreg).seq(ip_seq).name, 1) <> "X" Then
                                    subregions(ip_subreg).seq(ip_seq).name = "X" & subregions(ip_subreg).seq(ip_seq).name
                                End If
                                ' The shared entity is blanked in both lists; the blanks are
                                ' compacted later.
                                subregions(ip_subreg).ent_name(ip_ent) = ""
                                subregions(ip_subreg).seq(ip_seq).ent_s_name(ip_hole) = ""
                            End If
                        Next
                    End If
                Next
            Next
            'previous operation check inside X-sequences  in the same region if some hole exist
            'twice there (in the same X-sequence): if some hole exist twice in the X-seq, that egde
            'is eliminated such that just one will be appear in the final seq
            For ip_seq = 1 To subregions(ip_subreg).nseq
                If (Left(subregions(ip_subreg).seq(ip_seq).name, 1) = "X") Then 'if is a excluded seq
                    num_ent_in_seq = subregions(ip_subreg).seq(ip_seq).num_ent_in_seq   'num of ents defining hole seq
                    For ip_hole = 1 To num_ent_in_seq
                        name2 = subregions(ip_subreg).seq(ip_seq).ent_s_name(ip_hole) 'entity i-hole name
                        For i_seq = 1 To subregions(ip_subreg).nseq
                            If ip_seq <> i_seq Then
                                If (Left(subregions(ip_subreg).seq(i_seq).name, 1) = "X") Then 'if is a excluded seq
                                    num_ent_in_seq = subregions(ip_subreg).seq(i_seq).num_ent_in_seq   'num of ents defining hole seq
                                    For ip_hole2 = 1 To num_ent_in_seq
                                        name3 = subregions(ip_subreg).seq(i_seq).ent_s_name(ip_hole2)   'ip entity i-hole name
                                        ' An entity found in two different excluded sequences is
                                        ' blanked in both, so the merged boundary holds neither
                                        ' copy.
                                        If String.Compare(name2, name3) = 0 Then
                                            subregions(ip_subreg).seq(ip_seq).ent_s_name(ip_hole) = ""
                                            subregions(ip_subreg).seq(i_seq).ent_s_name(ip_hole2) = ""
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    Next
                End If
            Next
        Next
        For ip_subreg = 1 To num_subregions
            ifind = subregions(ip_subreg).num_ent_in_reg
            num_seq = subregions(ip_subreg).nseq
            For ip_seq = 1 To num_seq
                'look if there are "X" holes in sequences: if there are
                'the holes are transfered inside the regions: the sequence
                'is deleted (set nseq =0: no more holes in seq)
                If Left(subregions(ip_subreg).seq(ip_seq).name, 1) = "X" Then
                    num_ent_in_seq = subregions(ip_subreg).seq(ip_seq).num_ent_in_seq
                    For ip_hole = 1 To num_ent_in_seq
                        ' Blanked entries are appended too; the next pass removes them.
                        ifind = ifind + 1
                        ' The region name array grows one slot at a time when the appended hole
                        ' entities do not fit.
                        If UBound(subregions(ip_subreg).ent_name) < ifind Then ReDim Preserve subregions(ip_subreg).ent_name(ifind)
                        StrCpy(subregions(ip_subreg).ent_name(ifind), subregions(ip_subreg).seq(ip_seq).ent_s_name(ip_hole))
                    Next
                    ' The sequence keeps its "X" name with zero entities; the sequence pass below
                    ' removes it.
                    subregions(ip_subreg).seq(ip_seq).num_ent_in_seq = 0
                End If
            Next
            'operations: remove the "empty names" in the region(void)
            subregions(ip_subreg).num_ent_in_reg = ifind
        Next
        'remove empty positions in the regions names
        For ip_subreg = 1 To num_subregions
            j_new_step_entities = 0
            For ip_ent = 1 To subregions(ip_subreg).num_ent_in_reg
                ' Names are trimmed before the blank test, so whitespace-only names are removed as
                ' well.
                name2 = Trim(subregions(ip_subreg).ent_name(ip_ent))
                If strLen(name2) <> 0 Then
                    j_new_step_entities = j_new_step_entities + 1
                    'reduce the number of entities in region
                    StrCpy(subregions(ip_subreg).ent_name(j_new_step_entities), subregions(ip_subreg).ent_name(ip_ent))
                End If
            Next
            'new values...
            subregions(ip_subreg).num_ent_in_reg = j_new_step_entities
        Next
        'remove empty positions in the sequences names
        For ip_subreg = 1 To num_subregions
            'just for useful sequences
            Dim j As Integer
            j_new_step_entities = 0
            For i_seq = 1 To subregions(ip_subreg).nseq
                ' Every "X" sequence is dropped here; kept sequences have their entity names
                ' copied unchanged, blanks included.
                If Left(subregions(ip_subreg).seq(i_seq).name, 1) <> "X" Then 'if is not an X deleted one
                    j_new_step_entities = j_new_step_entities + 1
                    StrCpy(subregions(ip_subreg).seq(j_new_step_entities).name, subregions(ip_subreg).seq(i_seq).name)
                    ' strip out empty entity names in the sequences
                    j = subregions(ip_subreg).seq(i_seq).num_ent_in_seq
                    For ip_ent = 1 To j
                        StrCpy(subregions(ip_subreg).seq(j_new_step_entities).ent_s_name(ip_ent), subregions(ip_subreg).seq(i_seq).ent_s_name(ip_ent))
                    Next
                    subregions(ip_subreg).seq(j_new_step_entities).num_ent_in_seq = subregions(ip_subreg).seq(i_seq).num_ent_in_seq
                    subregions(ip_subreg).seq(j_new_step_entities).CheckMemory()
                End If
            Next
            subregions(ip_subreg).nseq = j_new_step_entities
            'adjust the memory allocation
            subregions(ip_subreg).CheckMemorySeq()
        Next
        'removes from Entities all entities that are not in use as sequences or regions boundaries
        'first: put to false the entity arrray test
        For ip_ent = 1 To num_entities
            ' Flags are reset on every call because not_redundant keeps its contents across calls.
            not_redundant(ip_ent) = False
        Next
        'test now if the entities in entity list are in use
        For ip_subreg = 1 To num_subregions
            '        # region
            num_ent_in_reg = subregions(ip_subreg).num_ent_in_reg
            For ip_seq = 1 To num_ent_in_reg
                For ip_ent = 1 To num_entities
                    ' Only the first entity with a matching name is flagged, so when names repeat,
                    ' later copies are dropped.
                    If Not strcmp(entities(ip_ent).name, subregions(ip_subreg).ent_name(ip_seq)) Then
                        not_redundant(ip_ent) = True
                        Exit For
                    End If
                Next
            Next
            '       # sequence
            num_seq = subregions(ip_subreg).nseq
            For ip_seq = 1 To num_seq
                num_ent_in_seq = subregions(ip_subreg).seq(ip_seq).num_ent_in_seq
                For ip_ent = 1 To num_ent_in_seq
                    For ip_found = 1 To num_entities
                        If Not strcmp(entities(ip_found).name, subregions(ip_subreg).seq(ip_seq).ent_s_name(ip_ent)) Then
                            not_redundant(ip_found) = True
                            Exit For
                        End If
                    Next
                Next
            Next
        Next
        'renumber entities
        j_new_step_entities = 0
        For ip_ent = 1 To num_entities
            ' Entities referenced by no region or sequence are removed; compaction in place keeps
            ' the others in their relative order.
            If not_redundant(ip_ent) Then 'entity is used in sequence or region definition
                j_new_step_entities = j_new_step_entities + 1
                entities(j_new_step_entities) = entities(ip_ent).Clone()
            End If
        Next
        num_entities = j_new_step_entities
        '==============
        Return True
    End Function
End Module
