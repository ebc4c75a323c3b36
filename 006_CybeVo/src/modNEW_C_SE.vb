''' <summary>
''' Compacts the sequence list of each subregion in place, dropping sequences with empty names and
''' shifting the rest down so they fill slots 1 to nseq. compress_seq also renames each sequence
''' whose name starts with "E" to "S@" plus a six-digit counter. compress1_seq does not rename such
''' sequences; it stops at the first one and returns False.
''' </summary>
Module modNEW_C_SE

    Public Sub compress_seq(ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion)
        Dim new_snum As Integer
        Dim i As Integer
        Dim nseq As Integer
        Dim is_ As Integer
        Dim js As Integer
        Dim ks As Integer
        Dim ks1 As Integer

        ' Set once outside the subregion loop, so the numbers keep running: two "E" sequences in
        ' subregion 1 and one in subregion 2 become 1, 2 and 3.
        new_snum = 0

        For i = 1 To num_subregions
            nseq = subregions(i).nseq
            ks = 0
            For is_ = 1 To nseq
                ' An empty name is skipped without advancing ks, and that is what removes the
                ' slot.
                If strLen(subregions(i).seq(is_).name) = 0 Then GoTo [Continue]

                If Left(subregions(i).seq(is_).name, 1) = "E" Then
                    new_snum = new_snum + 1
                    subregions(i).seq(is_).name = "S@" & AddZerosInString(new_snum, 6)
                End If
                ' ks never exceeds is_, so writing slot ks only overwrites a slot already read.
                ' For example, names A, empty and E1 leave A in slot 1 and the renamed E1 in slot
                ' 2, with nseq 2.
                ks = ks + 1
                ks1 = subregions(i).seq(is_).num_ent_in_seq
                For js = 1 To ks1
                    StrCpy(subregions(i).seq(ks).ent_s_name(js), subregions(i).seq(is_).ent_s_name(js))
                Next js

                StrCpy(subregions(i).seq(ks).name, subregions(i).seq(is_).name)
                subregions(i).seq(ks).num_ent_in_seq = subregions(i).seq(is_).num_ent_in_seq
                subregions(i).seq(ks).CheckMemory()
[Continue]:

            Next is_
            subregions(i).nseq = ks
            subregions(i).CheckMemorySeq()

        Next i

    End Sub

    Public Function compress1_seq(ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion) As Boolean
        'USA' ASSUME QUE NO HAY CIRCLE
        Dim i As Integer
        Dim nseq As Integer
        Dim is_ As Integer
        Dim js As Integer
        Dim ks As Integer

        For i = 1 To num_subregions
            nseq = subregions(i).nseq
            ks = 0
            For is_ = 1 To nseq
                If strLen(subregions(i).seq(is_).name) = 0 Then GoTo [Continue]

                If Left(subregions(i).seq(is_).name, 1) = "E" Then
                    ' Returning here leaves earlier subregions compacted but this subregion's nseq
                    ' unchanged.
                    compress1_seq = False
                    Exit Function
                End If
                ks = ks + 1
                For js = 1 To subregions(i).seq(is_).num_ent_in_seq
                    StrCpy(subregions(i).seq(ks).ent_s_name(js), subregions(i).seq(is_).ent_s_name(js))
                Next js
                StrCpy(subregions(i).seq(ks).name, subregions(i).seq(is_).name)
                subregions(i).seq(ks).num_ent_in_seq = subregions(i).seq(is_).num_ent_in_seq
                subregions(i).seq(ks).CheckMemory()
[Continue]:

            Next is_
            subregions(i).nseq = ks
            subregions(i).CheckMemorySeq()

        Next i


        compress1_seq = True
    End Function

End Module
