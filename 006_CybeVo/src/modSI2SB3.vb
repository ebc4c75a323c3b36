''' <summary>
''' Propagates the splitting of a boundary entity into every other subregion that uses it. The
''' function runs after introduce_new_data has shortened entity ibent_final and stored the remainder
''' as entities(num_entities). For each subregion other than i that lists ibent_final in its
''' counter-clockwise order, it inserts the new entity beside ibent_final and records its name and
''' index. It also appends the new entity to the first sequence of that subregion holding
''' ibent_final. If a per-boundary or per-sequence limit is exceeded, it reports through
''' modQB.messegef and returns False; otherwise it returns True.
''' </summary>
Module modSI2SB3
    Public Function reciprocal_sequence(ByRef i As Integer, ByRef ibent_final As Integer, ByRef num_entities As Integer, ByRef entities() As modDataStructures.Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As modDataStructures.Type_Subregion, ByRef subregions1() As modDataStructures.Type_Subregion1) As Boolean
        Dim icbe As Integer
        Dim iak As Integer, iah As Integer, nseg As Integer, i_max_ent_in_seq As Integer
        Dim iai As Integer, nsegs As Integer, icb As Integer
        Dim old_sequence() As Integer
        Dim iaj As Integer, ibc As Integer, iis As Integer, ibd As Integer
        Dim s1 As String
        Dim n As Integer

        n = num_subregions
        For iak = 1 To n
            ' Subregion i is left out, because the caller has already added the new entity to its
            ' sequence.
            If iak = i Then
                GoTo 110
            End If
            iis = subregions(iak).num_ent_in_reg

            For icbe = 1 To iis
                ' Entries are signed, and the sign gives the direction in which the entity is
                ' walked, so the match is made on the absolute value.
                iaj = Math.Abs(subregions1(iak).i_ccw_order(icbe))
                If iaj = ibent_final Then
                    subregions(iak).num_ent_in_reg = subregions(iak).num_ent_in_reg + 1
                    ' CheckMemoryEnt runs right after the count grows and before anything is
                    ' written at the new index iis.
                    subregions(iak).CheckMemoryEnt()
                    iis = subregions(iak).num_ent_in_reg
                    If iis > modDataStructures.MAX_ENTITIES_PER_BOUNDARY Then
                        s1 = "Increase MAX_ENTITIES_PER_BOUNDARY in qb_drv.h . \n"
                        modQB.messegef(s1)
                        reciprocal_sequence = False
                        Exit Function
                    End If
                    ' ent_name is enlarged when its upper bound is below the new count, so that
                    ' the name can be written at index iis.
                    If UBound(subregions(iak).ent_name) < iis Then
                        ReDim Preserve subregions(iak).ent_name(iis)
                    End If
                    modORI_SAVE.StrCpy(subregions(iak).ent_name(iis), entities(num_entities).name)
                    subregions1(iak).sub_ent.i_ent_name(iis) = num_entities
                    ' old_sequence holds the first iis - 1 entries, which is the order before the
                    ' insertion. The rewrite below reads from this copy while it overwrites
                    ' i_ccw_order in place.
                    ReDim old_sequence(iis + 1)

                    For iah = 1 To iis - 1
                        old_sequence(iah) = subregions1(iak).i_ccw_order(iah)
                    Next iah
                    iah = 0


                    ' The rewrite produces iis entries: every old one plus the new entity beside
                    ' ibent_final. The new entity runs from the split point to ibent_final's old
                    ' end, so it follows ibent_final when that entity is walked forward, and its
                    ' negated index comes first when ibent_final is walked backward. Example with
                    ' num_entities = 12: [3, 7, 5] becomes [3, 7, 12, 5], and [3, -7, 5] becomes
                    ' [3, -12, -7, 5].
                    For iai = 1 To iis - 1
                        ibc = old_sequence(iai)
                        nseg = Math.Abs(ibc)
                        If nseg <> ibent_final Then
                            iah = iah + 1
                            subregions1(iak).i_ccw_order(iah) = old_sequence(iai)
                        Else
                            'ember intercalated here, always.
                            If ibc > 0 Then
                                iah = iah + 1
                                subregions1(iak).i_ccw_order(iah) = old_sequence(iai)
                                iah = iah + 1
                                subregions1(iak).i_ccw_order(iah) = num_entities
                            Else
                                iah = iah + 1
                                subregions1(iak).i_ccw_order(iah) = -num_entities
                                iah = iah + 1
                                subregions1(iak).i_ccw_order(iah) = old_sequence(iai)
                            End If
                        End If 'ccw_order
                    Next iai

                    ' Both branches leave the search loop, so only the first match in the order is
                    ' processed.
                    If UBound(old_sequence) <= 0 Then
                        Exit For
                    End If
                    ReDim old_sequence(0)
                    Exit For

                End If
            Next icbe
            nsegs = subregions(iak).nseq

            ' The new entity is appended at the end of the first sequence that contains
            ' ibent_final. The jump to 110 keeps any later sequence of the same subregion from
            ' also receiving it.
            For icb = 1 To nsegs
                i_max_ent_in_seq = subregions(iak).seq(icb).num_ent_in_seq

                For icbe = 1 To i_max_ent_in_seq
                    ibd = Math.Abs(subregions1(iak).seq_arr(icb).i_ent_s(icbe))
                    If ibd = ibent_final Then
                        subregions(iak).seq(icb).num_ent_in_seq = subregions(iak).seq(icb).num_ent_in_seq + 1
                        subregions(iak).seq(icb).CheckMemory()
                        i_max_ent_in_seq = subregions(iak).seq(icb).num_ent_in_seq
                        If i_max_ent_in_seq > modDataStructures.MAX_ENTITIES_PER_SEQUENCE Then
                            s1 = "Increase MAX_ENTITIES_PER_SEQUENCE in 'qb_drv.h' . \n"
                            modQB.messegef(s1)
                            reciprocal_sequence = False
                            Exit Function
                        End If
                        modORI_SAVE.StrCpy(subregions(iak).seq(icb).ent_s_name(i_max_ent_in_seq), entities(num_entities).name)
                        subregions1(iak).seq_arr(icb).i_ent_s(i_max_ent_in_seq) = num_entities
                        GoTo 110 'next subregion
                    End If
                Next icbe
            Next icb
110:    Next iak
        reciprocal_sequence = True
    End Function
End Module
