' Repeatedly merges sequences within each subregion that touch at a point. When any entity of a
' later sequence shares a start or end point index with any entity of an earlier one, all names of
' the later sequence are appended to the earlier one, and the later one is emptied. Point indices
' come from ip_start and ip_end after names are resolved against the entity list. After a merge,
' the scan moves on to the next subregion, and the outer loop repeats until a full pass makes no
' merge.
Option Strict Off
Option Explicit On

Module modNEW_RNC

    ''' <summary>
    ''' Returns False only when a merge would exceed MAX_ENTITIES_PER_SEQUENCE. Emptied sequences
    ''' keep their slot in seq, with a count of 0 and a cleared name.
    ''' </summary>
    Public Function rework_new_connections(ByRef num_entities As Integer, ByRef entities() As modDataStructures.Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As modDataStructures.Type_Subregion, ByRef ip_start() As Integer, ByRef ip_end() As Integer) As Boolean
        Dim mod_sequence As Boolean
        Dim ns As Integer
        Dim name As String
        Dim i As Integer
        Dim ent_s, ent_s_i As Integer
        Dim number2 As Integer
        Dim k As Integer
        Dim s_vs() As Integer
        Dim i_ev, i_sv As Integer
        Dim subreg_nsubreg, subreg_seq_i_seq, subreg_seq_ient1, subreg_seq_ient2, entities_ientity As Integer

        'C----------------------------------------------------------------------------
        mod_sequence = True
        Dim cycle As Integer = 0

        ' Each merge empties a later sequence that held at least one entity. The number of
        ' non-empty sequences therefore drops in every pass that changes anything, so the loop
        ' ends.
        Do While mod_sequence = True
            mod_sequence = False
            cycle = cycle + 1
            '  --allocate memory by first sequence dimensions in the subregion
            '    as a temp array
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            For subreg_nsubreg = 1 To num_subregions

                ' getting number of sequences in current subregion
                ns = subregions(subreg_nsubreg).nseq

                ' loop over sequences in current subregion, considering pairs
                '  of the subsequent sequences
                For subreg_seq_i_seq = 1 To ns

                    ' getting number of entities in first sequence.
                    ent_s = subregions(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq
                    ' s_vs holds the earlier sequence's points in pairs: entity k's start at 2k-1
                    ' and its end at 2k. Slots for names that match no entity stay 0.
                    ReDim s_vs(ent_s * 2 + 1)

                    ' and specifying this number in terms of number by which
                    '  they listed in database
                    For subreg_seq_ient1 = 1 To ent_s
                        For entities_ientity = 1 To num_entities
                            If Not modESD.strcmp(subregions(subreg_nsubreg).seq(subreg_seq_i_seq).ent_s_name(subreg_seq_ient1), New String(entities(entities_ientity).name)) Then

                                s_vs(2 * subreg_seq_ient1 - 1) = ip_start(entities_ientity)
                                s_vs(2 * subreg_seq_ient1) = ip_end(entities_ientity)
                                Exit For

                            End If
                        Next entities_ientity
                    Next subreg_seq_ient1

                    ' Only later sequences are compared, so each pair is tested once, with the
                    ' lower-numbered sequence as the receiver.
                    For subreg_seq_ient1 = subreg_seq_i_seq + 1 To ns

                        ' getting number of entities in the second sequence.
                        number2 = subregions(subreg_nsubreg).seq(subreg_seq_ient1).num_ent_in_seq

                        For subreg_seq_ient2 = 1 To number2
                            ' copy the subsequent name in current subregion
                            name = subregions(subreg_nsubreg).seq(subreg_seq_ient1).ent_s_name(subreg_seq_ient2)

                            ' get the subsequent number of the entity
                            For entities_ientity = 1 To num_entities
                                ' If the name matches no entity, i_sv and i_ev keep the values
                                ' from the previous lookup.
                                If Not modESD.strcmp(name, New String(entities(entities_ientity).name)) Then
                                    i_sv = ip_start(entities_ientity)
                                    i_ev = ip_end(entities_ientity)
                                    Exit For
                                End If
                            Next entities_ientity

                            ' loop over all ststarts and ends ?? from first sequence
                            For i = 1 To ent_s * 2

                                ' Example: an earlier sequence with entities 1 to 2 and 2 to 3
                                ' gives s_vs = 1, 2, 2, 3. A later entity from 3 to 8 then matches
                                ' s_vs(4) and triggers the merge.
                                If i_sv = s_vs(i) Or i_ev = s_vs(i) Then

                                    ' setting mod_sequence flag to true
                                    mod_sequence = True

                                    ' allocate 'ent_s + number2' memory for entities inside first sequence.
                                    ent_s_i = ent_s
                                    ' The limit is checked before each copy. On overflow, the
                                    ' names already copied stay in place, but the receiver's
                                    ' num_ent_in_seq is not updated.
                                    For k = 1 To number2
                                        ent_s_i = ent_s_i + 1
                                        If ent_s_i > modDataStructures.MAX_ENTITIES_PER_SEQUENCE Then

                                            modQB.messegef("Increase MAX_ENTITIES_PER_SEQUENCE in 'qb_drv.h' ,\n then run QB.EXE again.\n")
                                            rework_new_connections = False
                                            Exit Function
                                        End If
                                        ' store the names of entities
                                        modORI_SAVE.StrCpy(subregions(subreg_nsubreg).seq(subreg_seq_i_seq).ent_s_name(ent_s_i), subregions(subreg_nsubreg).seq(subreg_seq_ient1).ent_s_name(k))
                                    Next k

                                    '  reallocate sequence dimensions
                                    '+++++++++++++++++++++++++++++++++++++++++++++++++++
                                    subregions(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq = ent_s + number2
                                    subregions(subreg_nsubreg).seq(subreg_seq_i_seq).CheckMemory()

                                    ' The donor is emptied and its name cleared, so later passes
                                    ' see an ent_s or number2 of 0 for it.
                                    subregions(subreg_nsubreg).seq(subreg_seq_ient1).num_ent_in_seq = 0
                                    subregions(subreg_nsubreg).seq(subreg_seq_ient1).CheckMemory()

                                    modORI_SAVE.StrCpy(subregions(subreg_nsubreg).seq(subreg_seq_ient1).name, "")
                                    ' --------------------------------------
                                    ReDim s_vs(0)
                                    ' Jumps to the Next of the subregion loop, so the rest of this
                                    ' subregion waits for the next pass of the Do loop.
                                    GoTo nextsequence1
                                End If

                            Next i
                        Next subreg_seq_ient2
                    Next subreg_seq_ient1
                    ' Released here after a sequence finds no touching later sequence; the merge
                    ' path releases it before its jump.
                    ReDim s_vs(0)
                Next subreg_seq_i_seq
nextsequence1:
            Next subreg_nsubreg
        Loop
        'C-----------------------

        rework_new_connections = True
    End Function
End Module
