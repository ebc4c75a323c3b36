' Removes hanging entities from each sequence of every subregion; an entity is hanging when its
' start or end point index is shared with no other still-kept entity of the same sequence. For
' each sequence, names are resolved to entity indices in entsv, and their point indices are copied
' into sv_s and ev_s. Matched endpoints are flagged by making them negative, and any entity left
' with an unflagged end is renamed VOID and dropped from the working arrays. The search repeats,
' because each removal can leave a neighbour hanging. A second loop per subregion then packs the
' non-VOID names to the front and shrinks each sequence.
Option Strict Off
Option Explicit On

Module modNEW_RHE
    ''' <summary>
    ''' Edits the s_now sequences in place. Returns False, after a message, when a sequence name
    ''' does not start with H or S; otherwise it returns True.
    ''' </summary>
    Public Function remove_hanging_entities(ByRef num_subregions As Integer, ByRef s_now() As modNEWFORM.Type_Subregion_Original_Holes, ByRef num_entities As Integer, ByRef entities() As modDataStructures.Type_Entity, ByRef ip_start() As Integer, ByRef ip_end() As Integer) As Boolean
        Dim i_sv_, i_ev_, count As Integer
        Dim subreg_nsubreg As Integer
        Dim subreg_seq_ient_VOID As Integer
        Dim ns As Integer
        Dim subreg_seq_i_seq, subreg_seq_ient1, subreg_seq_ient2, entities_ientity As Integer

        Dim mess As String
        Dim check_label As Boolean
        Dim EM_SUCCESS As Boolean

        Dim entsv(), sv_s(), ev_s() As Integer

        EM_SUCCESS = True

        ReDim entsv(0)
        ReDim sv_s(0)
        ReDim ev_s(0)

        For subreg_nsubreg = 1 To num_subregions

            ' Loop over sequences in current subregion
            '-----------------------------------------

            ns = s_now(subreg_nsubreg).nseq
            For subreg_seq_i_seq = 1 To ns

                If Left(s_now(subreg_nsubreg).seq(subreg_seq_i_seq).name, 1) <> "H" And Left(s_now(subreg_nsubreg).seq(subreg_seq_i_seq).name, 1) <> "S" Then
                    mess = " In 'remove_hanging_entities': sequence name starts not from 'H' or 'S'.\n"
                    modQB.messegef(mess)
                    EM_SUCCESS = False
                    ' This jump goes past the outer loop, so the packing step for this subregion
                    ' and every later subregion are skipped.
                    GoTo nextsubreg
                End If

                ' Positions 1 to num_ent_in_seq are used. An entry left at 0 means the name at
                ' that position matched no entity.
                ReDim entsv(s_now(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq + 1)

                ' Entities form the outer loop, and Exit For stops at the first matching position.
                ' So when a name appears twice in the sequence, only its first position receives
                ' the entity index.
                For entities_ientity = 1 To num_entities
                    For subreg_seq_ient1 = 1 To s_now(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq

                        If Not modESD.strcmp(New String(entities(entities_ientity).name), s_now(subreg_nsubreg).seq(subreg_seq_i_seq).ent_s_name(subreg_seq_ient1)) Then
                            entsv(subreg_seq_ient1) = entities_ientity
                            Exit For
                        End If

                    Next subreg_seq_ient1
                Next entities_ientity

                ReDim sv_s(s_now(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq + 1)
                ReDim ev_s(s_now(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq + 1)

                For subreg_seq_ient1 = 1 To s_now(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq
                    ' Endpoint indices are copied per position so they can be sign-flagged without
                    ' changing ip_start and ip_end.
                    sv_s(subreg_seq_ient1) = ip_start(entsv(subreg_seq_ient1))
                    ev_s(subreg_seq_ient1) = ip_end(entsv(subreg_seq_ient1))
                Next subreg_seq_ient1

                '        initialize counter for 'do loop' below
                count = 0
                ' =================================================================

                Do
                    ' --CHECK----Do loop
                    check_label = False
                    ' =================================================================

                    count = count + 1

                    '        start cycling over entities in current sequence, checking if any
                    ''        pair of indiced 'i_sv' and 'i_sv_next' coinside

                    For subreg_seq_ient1 = 1 To s_now(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq

                        ' Removed entities have entsv set to 0 and are never used as the first
                        ' entity of a pair.
                        If Not (entsv(subreg_seq_ient1) = 0) Then

                            ' Abs is needed because earlier pairs in this pass may already have
                            ' negated these values. Negation only flags a value; the index itself
                            ' is unchanged.
                            i_sv_ = Math.Abs(sv_s(subreg_seq_ient1))
                            i_ev_ = Math.Abs(ev_s(subreg_seq_ient1))

                            '*************************************
                            ' I) indices 'i_sv' and 'i_ev' coinside
                            '*************************************

                            For subreg_seq_ient2 = subreg_seq_ient1 + 1 To s_now(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq

                                ' indices 'i_sv' and 'i_sv_next' coinside
                                '=======================================
                                If i_sv_ = Math.Abs(sv_s(subreg_seq_ient2)) Then

                                    ' Each of the four start/end combinations flags both touching
                                    ' ends. An end shared by three or more entities is therefore
                                    ' flagged on each of them.
                                    sv_s(subreg_seq_ient1) = -Math.Abs(sv_s(subreg_seq_ient1))
                                    sv_s(subreg_seq_ient2) = -Math.Abs(sv_s(subreg_seq_ient2))

                                End If
                                ' indices 'i_ev' and 'i_ev_next' coinside
                                If i_ev_ = Math.Abs(ev_s(subreg_seq_ient2)) Then

                                    ev_s(subreg_seq_ient1) = -Math.Abs(ev_s(subreg_seq_ient1))
                                    ev_s(subreg_seq_ient2) = -Math.Abs(ev_s(subreg_seq_ient2))

                                End If
                                ' indices 'i_sv' and 'i_ev_next' coinside
                                If i_sv_ = Math.Abs(ev_s(subreg_seq_ient2)) Then

                                    sv_s(subreg_seq_ient1) = -Math.Abs(sv_s(subreg_seq_ient1))
                                    ev_s(subreg_seq_ient2) = -Math.Abs(ev_s(subreg_seq_ient2))

                                End If
                                ' e) indices 'i_ev' and 'i_sv_next' coinside
                                If i_ev_ = Math.Abs(sv_s(subreg_seq_ient2)) Then

                                    ev_s(subreg_seq_ient1) = -Math.Abs(ev_s(subreg_seq_ient1))
                                    sv_s(subreg_seq_ient2) = -Math.Abs(sv_s(subreg_seq_ient2))

                                End If
                                ' =======================================

                            Next subreg_seq_ient2

                        End If

                    Next subreg_seq_ient1

                    ' Check if entity found is hanging
                    '        and consequently remove it from the list of entities to save
                    '        under the name 'subreg_seq_i_seq'
                    '        ================================================================

                    For subreg_seq_ient1 = 1 To s_now(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq

                        ' Example, with start and end points: A runs 1 to 2, B runs 2 to 3, C runs
                        ' 3 to 1, and D runs 3 to 7. Every end of A, B and C meets another end,
                        ' and D's start meets B's end. D's end 7 meets nothing, so ev_s stays
                        ' positive and D becomes VOID. The next pass finds no positive end, and
                        ' the loop stops.
                        If sv_s(subreg_seq_ient1) > 0 Or ev_s(subreg_seq_ient1) > 0 Then

                            modORI_SAVE.StrCpy(s_now(subreg_nsubreg).seq(subreg_seq_i_seq).ent_s_name(subreg_seq_ient1), "VOID")

                            entsv(subreg_seq_ient1) = 0
                            ' Zeroed entries are never greater than 0, so a removed entity is not
                            ' counted again and does not keep the Do loop running.
                            sv_s(subreg_seq_ient1) = 0
                            ev_s(subreg_seq_ient1) = 0

                            ' Confirm that check was true
                            '++++++++++++++++++++++++++++
                            check_label = True
                            ' =============================

                        End If
                        '            =======================================

                    Next subreg_seq_ient1

                    ' Flags are cleared before the next pass, so each pass judges endpoints only
                    ' against the entities still kept.
                    For subreg_seq_ient1 = 1 To s_now(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq
                        sv_s(subreg_seq_ient1) = Math.Abs(sv_s(subreg_seq_ient1))
                        ev_s(subreg_seq_ient1) = Math.Abs(ev_s(subreg_seq_ient1))
                    Next subreg_seq_ient1

                Loop While check_label = True

                ReDim entsv(0)
                ReDim sv_s(0)
                ReDim ev_s(0)

            Next subreg_seq_i_seq

            ' Reached only when every sequence of this subregion passed the H/S name check.
            For subreg_seq_i_seq = 1 To s_now(subreg_nsubreg).nseq

                subreg_seq_ient_VOID = 0
                ' consolidate non-VOIDs in current sequence

                For subreg_seq_ient1 = 1 To s_now(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq

                    ' strcmp is true here when the name differs from VOID. Kept names are
                    ' therefore shifted down in their original order, and subreg_seq_ient_VOID
                    ' counts the kept names.
                    If modESD.strcmp(s_now(subreg_nsubreg).seq(subreg_seq_i_seq).ent_s_name(subreg_seq_ient1), "VOID") Then
                        subreg_seq_ient_VOID = subreg_seq_ient_VOID + 1
                        modORI_SAVE.StrCpy(s_now(subreg_nsubreg).seq(subreg_seq_i_seq).ent_s_name(subreg_seq_ient_VOID), s_now(subreg_nsubreg).seq(subreg_seq_i_seq).ent_s_name(subreg_seq_ient1))
                    End If

                Next subreg_seq_ient1

                ' reallocate memory for current sequence
                '---------------------------------------
                s_now(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq = subreg_seq_ient_VOID
                ' The sequence is resized to the number of kept names, so the VOID entries past
                ' that count are dropped.
                s_now(subreg_nsubreg).seq(subreg_seq_i_seq).CheckMemory()

            Next subreg_seq_i_seq

        Next subreg_nsubreg
nextsubreg:

        ReDim entsv(0)
        ReDim sv_s(0)
        ReDim ev_s(0)
        ' False only when the name check stopped processing early.
        remove_hanging_entities = EM_SUCCESS
    End Function
End Module
