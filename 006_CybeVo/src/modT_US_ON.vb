Imports System.Math
''' <summary>
''' Variant of modT_US used when no connector is given. Only k_dist_min_add is inserted next to
''' k_dist_min.
''' </summary>
Module modT_US_ON
    'REF_LOWEST_LIMIT -- coefficient of the reference of the subregion made during update subregions
    'based on the proximity = minimum subrefinement. 5 10 would b lower limit for rect if Dist_T_Min/50 would b taken in center.
    Private Const REF_LOWEST_LIMIT As Double = 0.2

    Private ibuffer() As Integer
    Private firstTime As Boolean

    ''' <summary>
    ''' The next update_subregions_on call reallocates ibuffer. The copy in modT_US is not affected.
    ''' </summary>
    Public Sub release_update_subregions_on()
        firstTime = False
        Dim dum(0) As Object
    End Sub

    'On input k_dist_min_add = 0 if to be found
    'k_dist_min_add is mind at boundaries and points in subregions will still be rejected by that pont
    ' but except that now k_dist_min_add can be accepted as Generator or seed.
    Public Function update_subregions_on(ByRef t_subregion_name As String, ByRef i As Integer, ByRef k_dist_min As Integer, ByRef k_dist_min_add As Integer, ByRef num_points As Integer, ByRef points() As Type_Point, ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef subregions1() As Type_Subregion1) As Boolean
        ' Static locals persist across calls and are reassigned before use.
        Static tnt_row As Integer, infos As String
        Static js As Integer, kr As Integer, kr1 As Integer, kr2 As Integer, kr3 As Integer, jr As Integer, jr3 As Integer, irow As Integer, Ks_ibuffer As Integer
        Static Is_Valid_Geometry As Boolean
        Dim jt As Integer, jj As Integer, k As Integer

        If (Not firstTime) Then
            ReDim ibuffer(MAX_ENTITIES_PER_BOUNDARY + 10)
            firstTime = True
        End If


        Is_Valid_Geometry = True

        'Make sure that entity names are scrupulously checked !!!


        'check whether it is possible to update the subregion that is being done now.
        'that is in the t-subregion 
        For js = 1 To num_subregions
            If strcmp(t_subregion_name, subregions(js).name) = False Then Exit For
        Next js
        ' js is reused as a loop variable below, so the found t-subregion index survives only in
        ' jt.
        jt = js
        jj = num_subregions

        ' Unlike modT_US, an added entity index of 0 is rejected rather than searched for.
        If k_dist_min_add = 0 Then
            Is_Valid_Geometry = False
            GoTo LRet
        End If
        ' the terms tnt_row and j_c are meaningless here since the routine did not ask their value when called.

        Ks_ibuffer = 0

        For js = 1 To num_subregions
            kr = subregions(js).num_ent_in_reg

            ' kr is the loop bound here and is reused as the inner loop variable. The bound was
            ' fixed on entry, so reusing it does not change the pass count.
            For kr1 = 1 To kr

                If strcmp(subregions(js).ent_name(kr1), CStr(entities(k_dist_min).name)) = False Then
                    Ks_ibuffer = Ks_ibuffer + 1
                    If subregions(js).ref < REF_LOWEST_LIMIT Then 'make sure that t-subregion js is included in the t-subrmf
                        subregions(js).ref = REF_LOWEST_LIMIT
                    End If


                    subregions(js).num_ent_in_reg = subregions(js).num_ent_in_reg + 1

                    subregions(js).CheckMemoryEnt()
                    If UBound(subregions(js).ent_name) < subregions(js).num_ent_in_reg Then
                        ReDim Preserve subregions(js).ent_name(subregions(js).num_ent_in_reg)
                    End If
                    StrCpy(subregions(js).ent_name(subregions(js).num_ent_in_reg), entities(k_dist_min_add).name)
                    subregions1(js).sub_ent.i_ent_name(subregions(js).num_ent_in_reg) = k_dist_min_add
                    irow = subregions(js).num_ent_in_reg

                    k = irow - 1

                    For jr = 1 To k
                        ibuffer(jr) = subregions1(js).i_ccw_order(jr)
                    Next jr

                    kr2 = 0 ' counter for ibuffer
                    k = irow - 1

                    For kr = 1 To k
                        jr3 = ibuffer(kr)

                        ' Same signed insertion as in modT_US. For k_dist_min=7 and add=9,
                        ' [3,-7,5] becomes [3,-9,-7,5].
                        If Math.Abs(jr3) <> k_dist_min Then
                            kr2 = kr2 + 1
                            subregions1(js).i_ccw_order(kr2) = ibuffer(kr)
                        Else

                            If jr3 > 0 Then
                                kr2 = kr2 + 1
                                subregions1(js).i_ccw_order(kr2) = jr3
                                kr2 = kr2 + 1
                                subregions1(js).i_ccw_order(kr2) = k_dist_min_add

                            Else
                                kr2 = kr2 + 1
                                subregions1(js).i_ccw_order(kr2) = 0 - k_dist_min_add
                                kr2 = kr2 + 1
                                subregions1(js).i_ccw_order(kr2) = jr3
                            End If
                        End If
                    Next kr

                End If

            Next kr1
        Next js

        ' With fewer than two entity-list matches, k_dist_min_add is also put into the first
        ' sequence, in any subregion, that holds k_dist_min.
        If Ks_ibuffer < 2 Then
            '           --Insert k_dist_min_add into the sequence containing k_dist_min.

            For js = 1 To num_subregions
                ' ref is raised for every subregion visited before the match, and for all of them
                ' when nothing matches.
                If subregions(js).ref < REF_LOWEST_LIMIT Then 'make sure that t-subregion js is included in the t-subrmf
                    subregions(js).ref = REF_LOWEST_LIMIT
                End If

                For kr3 = 1 To subregions(js).nseq
                    For kr = 1 To subregions(js).seq(kr3).num_ent_in_seq
                        If strcmp(subregions(js).seq(kr3).ent_s_name(kr), CStr(entities(k_dist_min).name)) = False Then


                            subregions(js).seq(kr3).num_ent_in_seq = subregions(js).seq(kr3).num_ent_in_seq + 1
                            subregions(js).seq(kr3).CheckMemory()

                            jr3 = subregions(js).seq(kr3).num_ent_in_seq

                            StrCpy(subregions(js).seq(kr3).ent_s_name(jr3), entities(k_dist_min_add).name)
                            subregions1(js).seq_arr(kr3).i_ent_s(jr3) = k_dist_min_add

                            ' The result is True whether or not a sequence was found.
                            GoTo LRet 'Break Exit For Found=true
                        End If


                    Next kr
                Next kr3
            Next js
        End If


LRet:
        update_subregions_on = Is_Valid_Geometry
    End Function
End Module
