Module modNEW_M_SE
    ''' <summary>
    ''' Joins sequences of the same subregion that share an entity name, repeating until a full pass
    ''' merges nothing. Sequences in different subregions are never joined.
    ''' </summary>
    Public Function merge_sequences(ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion) As Boolean
        Dim name_ent As String = ""
        Dim i_snum As Integer
        Dim i_seq As Integer
        Dim k_ent As Integer
        Dim k_ent_1 As Integer
        Dim k_seq_b As Integer
        Dim k_ent_in_seq As Integer
        Dim num_sequences_merged As Boolean = True
        Dim OK As Boolean
        'C1 Ya se dispara mas afuera
        'C2 mensaje partial_ira dentro de este mod
        '
        While (num_sequences_merged)
            num_sequences_merged = False
            '
            '       Try to merge sequences
            '
            '       First search for the first sequence in i_seq

            'ET clean_points No pregunta si es Extrude porque ya los saco todos
            For i_snum = 1 To num_subregions
                For i_seq = 1 To subregions(i_snum).nseq
                    If strLen(subregions(i_snum).seq(i_seq).name) <> 0 Then
                        ' Names starting with "E" are skipped both as target and, below, as
                        ' candidate.
                        If Left(subregions(i_snum).seq(i_seq).name, 1) <> "E" Then
                            '   ----------------------------------------------------------------------
                            '     Then search for the second sequence with same entity name and
                            '     a sequence pointing to the same entity
                            '   ----------------------------------------------------------------------
                            For k_ent_1 = 1 To subregions(i_snum).seq(i_seq).num_ent_in_seq
                                name_ent = subregions(i_snum).seq(i_seq).ent_s_name(k_ent_1)
                                '        Also try to IF the beggining of the seq has the same entity name
                                '        work is done in IF ( EV5_PROVA3 == 0 ) IF fails
                                For k_seq_b = 1 To subregions(i_snum).nseq
                                    'Now search in sequences vs. entities
                                    If strLen(subregions(i_snum).seq(k_seq_b).name) <> 0 Then
                                        'to be sure isnt comparing with an empty item
                                        If Left(subregions(i_snum).seq(k_seq_b).name, 1) <> "E" Then
                                            If k_seq_b <> i_seq Then
                                                For k_ent = 1 To subregions(i_snum).seq(k_seq_b).num_ent_in_seq
                                                    ' A merge is taken when strcmp's result is false for
                                                    ' any entity of k_seq_b; with no match, control
                                                    ' moves to the next candidate.
                                                    If Not strcmp(name_ent, subregions(i_snum).seq(k_seq_b).ent_s_name(k_ent)) Then GoTo OK_IF
                                                Next k_ent
                                                GoTo DONT_MERGE_THIS_SEQUENCE
OK_IF:
                                                '                Then merge sequences.
                                                '                k_seq_b SEQUENCE IS ELIMINATED BY NILLIFING THE NAME
                                                '                AND INCREASING NUMBER OF ENTITIES IN OTHER SEQUENCE
                                                num_sequences_merged = True
                                                ' All of k_seq_b's entities are appended, the shared
                                                ' one included, so it then appears twice in i_seq.
                                                ' For example, 3 entities plus 2 gives 5.
                                                k_ent_in_seq = subregions(i_snum).seq(i_seq).num_ent_in_seq
                                                For k_ent = 1 To subregions(i_snum).seq(k_seq_b).num_ent_in_seq
                                                    k_ent_in_seq = k_ent_in_seq + 1
                                                    If k_ent_in_seq > MAX_ENTITIES_PER_SEQUENCE Then
                                                        messegef(" Increase MAX_ENTITIES_PER_SEQUENCE in 'qb_drv.h' ,\n then run QB.EXE again.\n")
                                                        merge_sequences = False
                                                        Exit Function
                                                    End If
                                                    StrCpy(subregions(i_snum).seq(i_seq).ent_s_name(k_ent_in_seq), subregions(i_snum).seq(k_seq_b).ent_s_name(k_ent))
                                                Next k_ent
                                                subregions(i_snum).seq(i_seq).num_ent_in_seq = k_ent_in_seq
                                                subregions(i_snum).seq(i_seq).CheckMemory()
                                                ' Clearing count and name makes k_seq_b fail the
                                                ' empty-name checks, so it is never merged again and
                                                ' compress_seq skips it.
                                                subregions(i_snum).seq(k_seq_b).num_ent_in_seq = 0
                                                subregions(i_snum).seq(k_seq_b).CheckMemory()
                                                StrCpy(subregions(i_snum).seq(k_seq_b).name, "")
                                            End If
                                        End If
                                    End If
DONT_MERGE_THIS_SEQUENCE:

                                Next k_seq_b
                            Next k_ent_1
                        End If
                    End If
NEXT_SEQ:

                Next i_seq
            Next i_snum
            '
            '       Test if sequences were merged
            '       If not finish

        End While
        '
cut_off:
        merge_sequences = True
    End Function

End Module
