''' <summary>
''' Marks each sequence of each subregion as boundary or internal. A sequence counts as boundary
''' when a start or end point index of any of its entities equals the point compared for some entry
''' of the subregion's i_ccw_order list. Otherwise it is marked internal.
''' </summary>
Module modTOUCH

    Public Sub touch(ByRef entities1 As Type_Entity1(),
                     ByRef num_subregions As Integer,
                     ByRef subregions As Type_Subregion(),
                     ByRef subregions1 As Type_Subregion1())

        Dim jsta, jend, jreg, jseq, jent, jent_s, jent_o, jent_ccw As Integer

        For jreg = 1 To num_subregions
            For jseq = 1 To subregions(jreg).nseq
                For jent = 1 To subregions(jreg).seq(jseq).num_ent_in_seq

                    jent_s = subregions1(jreg).seq_arr(jseq).i_ent_s(jent)

                    jsta = entities1(jent_s).i_start_point
                    jend = entities1(jent_s).i_end_point

                    For jent_o = 1 To subregions(jreg).num_ent_in_reg
                        jent_ccw = subregions1(jreg).i_ccw_order(jent_o)

                        ' The sign of a ccw entry chooses the point to compare: a positive entry
                        ' uses that entity's start point, and a negative one uses the end point of
                        ' entity Abs(jent_ccw).
                        If jent_ccw > 0 Then

                            If jsta = entities1(Math.Abs(jent_ccw)).i_start_point Or
                                    jend = entities1(Math.Abs(jent_ccw)).i_start_point Then

                                subregions1(jreg).seq_arr(jseq).internal_or_boundary = Type_Sequence_Connectivity.BOUNDARY
                                ' One match settles the sequence, and the jump skips the INTERNAL
                                ' assignment below.
                                GoTo next_sequence

                            End If

                        Else

                            If jsta = entities1(Math.Abs(jent_ccw)).i_end_point Or
                           jend = entities1(Math.Abs(jent_ccw)).i_end_point Then

                                subregions1(jreg).seq_arr(jseq).internal_or_boundary = Type_Sequence_Connectivity.BOUNDARY
                                GoTo next_sequence

                            End If

                        End If

                    Next

                Next

                ' Assume internal.
                subregions1(jreg).seq_arr(jseq).internal_or_boundary = Type_Sequence_Connectivity.INTERNAL

next_sequence:
            Next
        Next

    End Sub

End Module
