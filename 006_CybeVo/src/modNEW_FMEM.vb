''' <summary>
''' Builds and releases sohs, a per-subregion copy of each subregion's sequence names, entity counts
''' and entity names, indexed from 1 like the source. allocate_subregions_original_holes sizes each
''' copy to exactly the current sequences. allocate_s_now reserves MAX_SEQUENCES_PER_SUBREGION slots
''' per subregion and gives the unused slots empty entity arrays. Both free routines discard
''' whatever sohs holds by replacing it with a one-element array.
''' </summary>
Module modNEW_FMEM

    '*********************SUBREGIONS_ORIGINAL_HOLES (SOH)**********************


    Public Function allocate_subregions_original_holes(ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef sohs() As Type_Subregion_Original_Holes) As Boolean
        '
        'SOH' important las secuencias creadas por piramidalizationes no son
        'llevadas a esta estructura 'piramidalization no disminuye el numero de secuencias
        '
        Dim i_ent As Integer
        Dim is_ As Integer
        Dim ks As Integer
        Dim kp As Integer
        Dim tmp_for(0) As Type_Subregion_Original_Holes
        Dim OK As Boolean

        OK = True
        sohs = tmp_for

        ' Slots 0 to num_subregions+1 exist, but only 1 to num_subregions are filled, matching the
        ' 1-based loops.
        ReDim sohs(num_subregions + 1)

        For ks = 1 To num_subregions
            ReDim sohs(ks).seq(0)
        Next ks

        For ks = 1 To num_subregions
            sohs(ks).nseq = subregions(ks).nseq
            ReDim sohs(ks).seq(sohs(ks).nseq + 1)
            For kp = 1 To sohs(ks).nseq
                ReDim sohs(ks).seq(kp).ent_s_name(0) 'NOW ALLOCATE MEMORY TO ENTITIES
            Next kp

            For kp = 1 To sohs(ks).nseq
                sohs(ks).seq(kp).num_ent_in_seq = subregions(ks).seq(kp).num_ent_in_seq
                sohs(ks).seq(kp).CheckMemory()
                StrCpy(sohs(ks).seq(kp).name, subregions(ks).seq(kp).name)
                ' The entity array gets upper bound num_ent_in_seq, so indices 1 to that count can
                ' be written and slot 0 stays unused.
                ReDim sohs(ks).seq(kp).ent_s_name(subregions(ks).seq(kp).num_ent_in_seq)
                For i_ent = 1 To subregions(ks).seq(kp).num_ent_in_seq
                    StrCpy(sohs(ks).seq(kp).ent_s_name(i_ent), subregions(ks).seq(kp).ent_s_name(i_ent))
                Next i_ent
            Next kp
        Next ks

        ' OK is never cleared, so the function always returns True.
        allocate_subregions_original_holes = OK
    End Function

    Public Function allocate_s_now(ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef sohs() As Type_Subregion_Original_Holes) As Boolean
        'DAL SE LLAMA 'nodes_to_s_now

        Dim i_ent As Integer
        Dim is_ As Integer
        Dim ks As Integer
        Dim kp As Integer
        Dim tmp_for(0) As Type_Subregion_Original_Holes
        Dim max_ent_in_seq As Integer

        ReDim sohs(num_subregions + 1)

        For ks = 1 To num_subregions
            ReDim sohs(ks).seq(0)
        Next ks

        For ks = 1 To num_subregions
            sohs(ks).nseq = subregions(ks).nseq
            ' The sequence array is sized to the fixed maximum rather than to nseq, which leaves
            ' spare slots after nseq.
            ReDim sohs(ks).seq(MAX_SEQUENCES_PER_SUBREGION + 1)
            max_ent_in_seq = 0
            For kp = 1 To MAX_SEQUENCES_PER_SUBREGION
                ReDim sohs(ks).seq(kp).ent_s_name(0) 'NOW ALLOCATE MEMORY TO ENTITIES
            Next kp
            For kp = 1 To sohs(ks).nseq
                sohs(ks).seq(kp).num_ent_in_seq = subregions(ks).seq(kp).num_ent_in_seq
                sohs(ks).seq(kp).CheckMemory()
                ' max_ent_in_seq ends as the largest entity count among this subregion's copied
                ' sequences, and it sizes the spare slots below.
                If max_ent_in_seq < sohs(ks).seq(kp).num_ent_in_seq Then max_ent_in_seq = sohs(ks).seq(kp).num_ent_in_seq
                StrCpy(sohs(ks).seq(kp).name, subregions(ks).seq(kp).name)
                ReDim sohs(ks).seq(kp).ent_s_name(subregions(ks).seq(kp).num_ent_in_seq + 1)
                For i_ent = 1 To subregions(ks).seq(kp).num_ent_in_seq
                    StrCpy(sohs(ks).seq(kp).ent_s_name(i_ent), subregions(ks).seq(kp).ent_s_name(i_ent))
                Next i_ent
            Next kp
            ' Each spare slot gets room for as many entities as the longest copied sequence. With
            ' counts 3 and 5, each spare ent_s_name gets upper bound 6. If nseq is 0, the bound is
            ' 1.
            For kp = sohs(ks).nseq + 1 To MAX_SEQUENCES_PER_SUBREGION
                ReDim sohs(ks).seq(kp).ent_s_name(max_ent_in_seq + 1)
                For i_ent = 1 To max_ent_in_seq
                    'no hay nada
                Next i_ent
            Next kp
        Next ks

        allocate_s_now = True
    End Function
    Public Sub free_subregions_original_holes(ByRef num_initial_subregions As Integer, ByRef sohs() As Type_Subregion_Original_Holes)
        Dim tmp_for(0) As Type_Subregion_Original_Holes
        sohs = tmp_for
    End Sub

    Public Sub free_s_now(ByRef num_initial_subregions As Integer, ByRef sohs() As Type_Subregion_Original_Holes)
        Dim tmp_for(0) As Type_Subregion_Original_Holes
        sohs = tmp_for
    End Sub


End Module
