' Attaches each sequence whose name starts with E, e or Q to a regular sequence in the same
' subregion when the two touch at a shared point, and then empties the attached sequences. Entity
' names are turned into entity indices by linear search. The ip_start and ip_end arrays give one
' start and one end point index per entity. The first pass only appends names and renames each
' absorbed sequence so that it starts with Q. The second pass clears every Q-named sequence, so
' the rename is what carries state from one pass to the next.
Option Strict Off
Option Explicit On

Module modNEW_REC

    ''' <summary>
    ''' Returns True when at least one attachment was made, so it can be run again until nothing
    ''' changes. The success argument reports a failed lookup or a capacity failure separately. On
    ''' such a failure the function returns False at once and leaves earlier appends and renames in
    ''' place.
    ''' </summary>
    Public Function rework_e_connections(ByRef num_entities As Integer, ByRef entities() As modDataStructures.Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As modDataStructures.Type_Subregion, ByRef ip_start() As Integer, ByRef ip_end() As Integer, ByRef success As Boolean) As Boolean
        Dim subreg_seq_nseq As Integer

        success = True

        Dim mod_sequence As Boolean
        Dim entity1, entity2 As String
        Dim number As Integer
        Dim i_ev As Integer
        Dim i_sv As Integer
        Dim i_sv_s, i_ev_s As Integer
        Dim subreg_nsubreg, subreg_seq_i_seq, subreg_seq_ient1, subreg_seq_ient2 As Integer
        Dim entities_ientity, subreg_nentity1, subreg_nentity2 As Integer

        mod_sequence = False

        For subreg_nsubreg = 1 To num_subregions

            subreg_seq_nseq = subregions(subreg_nsubreg).nseq
            For subreg_seq_i_seq = 1 To subreg_seq_nseq

                number = subregions(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq
                ' Receivers are named sequences whose first letter is not E, e or Q.
                If modESD.strcmp(subregions(subreg_nsubreg).seq(subreg_seq_i_seq).name, "") AndAlso Not (Left(subregions(subreg_nsubreg).seq(subreg_seq_i_seq).name, 1) = "E" Or Left(subregions(subreg_nsubreg).seq(subreg_seq_i_seq).name, 1) = "e" Or Left(subregions(subreg_nsubreg).seq(subreg_seq_i_seq).name, 1) = "Q") Then

                    For subreg_seq_ient2 = 1 To number

                        entity2 = subregions(subreg_nsubreg).seq(subreg_seq_i_seq).ent_s_name(subreg_seq_ient2)
                        subreg_nentity2 = 0

                        ' There is no early exit, so if several entities share the name, the last
                        ' one found wins.
                        For entities_ientity = 1 To num_entities
                            If Not modESD.strcmp(entity2, New String(entities(entities_ientity).name)) Then
                                subreg_nentity2 = entities_ientity
                            End If

                        Next entities_ientity
                        ' An entity name that matches no entity aborts the whole function with
                        ' success set to False.
                        If subreg_nentity2 = 0 Then
                            success = False
                            rework_e_connections = False
                            Exit Function
                        End If
                        i_sv = ip_start(subreg_nentity2)
                        i_ev = ip_end(subreg_nentity2)

                        For subreg_seq_ient1 = 1 To subreg_seq_nseq

                            ' This condition is true when the candidate's name starts with E, e or
                            ' Q. Sequences already renamed to Q in this pass therefore remain
                            ' candidates and can be attached again to another receiver.
                            If Not (Left(subregions(subreg_nsubreg).seq(subreg_seq_ient1).name, 1) <> "E" And Left(subregions(subreg_nsubreg).seq(subreg_seq_ient1).name, 1) <> "e" And Left(subregions(subreg_nsubreg).seq(subreg_seq_ient1).name, 1) <> "Q") Then

                                ' Only the candidate's first entity is tested for contact with the
                                ' receiver entity.
                                entity1 = subregions(subreg_nsubreg).seq(subreg_seq_ient1).ent_s_name(1)
                                subreg_nentity1 = 0

                                For entities_ientity = 1 To num_entities
                                    If Not modESD.strcmp(entity1, New String(entities(entities_ientity).name)) Then
                                        subreg_nentity1 = entities_ientity
                                    End If
                                Next entities_ientity

                                If subreg_nentity1 = 0 Then
                                    success = False
                                    rework_e_connections = False
                                    Exit Function
                                End If

                                i_sv_s = ip_start(subreg_nentity1)
                                i_ev_s = ip_end(subreg_nentity1)
                                ' Any shared endpoint counts. For example, a receiver entity
                                ' running from point 5 to point 9 and a candidate first entity
                                ' running from 9 to 12 meet through i_sv_s = i_ev = 9.
                                If i_sv_s = i_sv Or i_ev_s = i_sv Or i_sv_s = i_ev Or i_ev_s = i_ev Then
                                    mod_sequence = True
                                    ' The count is raised and CheckMemory is called before the
                                    ' limit test, so on overflow the sequence keeps the raised
                                    ' count.
                                    subregions(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq = subregions(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq + 1
                                    subregions(subreg_nsubreg).seq(subreg_seq_i_seq).CheckMemory()
                                    If subregions(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq > modDataStructures.MAX_ENTITIES_PER_SEQUENCE Then
                                        Dim ope_mess As String = " Increase MAX_ENTITIES_PER_SEQUENCE in 'qb_drv.h' ,\n then run QB.EXE again.\n"
                                        CybeVo.modQB.messegef(ope_mess)
                                        success = False
                                        rework_e_connections = False
                                        Exit Function
                                    End If
                                    ' Only the candidate's first entity name is appended. Its
                                    ' other entities are dropped when the second pass clears the
                                    ' Q-named sequence.
                                    subregions(subreg_nsubreg).seq(subreg_seq_i_seq).ent_s_name(subregions(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq) = entity1
                                    ' Replaces the first letter with Q, so that "E3" becomes "Q3".
                                    ' This mark tells the second pass to clear the sequence.
                                    subregions(subreg_nsubreg).seq(subreg_seq_ient1).name = "Q" & Mid(subregions(subreg_nsubreg).seq(subreg_seq_ient1).name, 2, Len(subregions(subreg_nsubreg).seq(subreg_seq_ient1).name) - 1)
                                    ' Leaves both inner loops, so each receiver takes at most one
                                    ' candidate per call. Its newly appended name is not scanned
                                    ' as a receiver entity until a later call.
                                    GoTo nextsequence0
                                End If
                            End If
                        Next subreg_seq_ient1
                    Next subreg_seq_ient2
                End If
nextsequence0:
            Next subreg_seq_i_seq
        Next subreg_nsubreg

        ' Clears every Q-named sequence, including ones that already began with Q before this call
        ' and were never attached.
        For subreg_nsubreg = 1 To num_subregions

            For subreg_seq_i_seq = 1 To subregions(subreg_nsubreg).nseq

                If Left(subregions(subreg_nsubreg).seq(subreg_seq_i_seq).name, 1) = "Q" Then
                    modORI_SAVE.StrCpy(subregions(subreg_nsubreg).seq(subreg_seq_i_seq).name, "")
                    subregions(subreg_nsubreg).seq(subreg_seq_i_seq).num_ent_in_seq = 0
                    subregions(subreg_nsubreg).seq(subreg_seq_i_seq).CheckMemory()
                End If

            Next subreg_seq_i_seq
        Next subreg_nsubreg

        ' Reports whether any receiver gained an entity in this call.
        rework_e_connections = mod_sequence

    End Function
End Module
