''' <summary>
''' Merges connected sequences inside each subregion, where a sequence takes part only if its name
''' has "@" as the second character. Two such sequences are joined when any member entity of the
''' later one shares a start or end point index with any member of the earlier one. Entities are
''' found by name, and ip_start and ip_end, indexed by entity position, give the point indices. The
''' later sequence's names are appended to the earlier one, and it is left with no members and an
''' empty name, so the "@" test skips it afterwards. Passes repeat until one makes no merge, then
''' True is returned.
''' </summary>
Module modSRNC

    Public Function rework_new_s_connections(ByRef num_entities As Integer,
                                             ByRef entities As Type_Entity(),
                                             ByRef num_subregions As Integer,
                                             ByRef subregions As Type_Subregion(),
                                             ByRef ip_start() As Integer,
                                             ByRef ip_end() As Integer) As Boolean
        Dim i_flag As Boolean
        Dim jmax, itmax, jsreg, jmax1, ipat, jmax2, jent As Integer
        Dim ipoisstart, ipoisend, ipoijs, isi_start, isi_end, i7 As Integer
        Dim jmax3, jcount As Integer
        Dim A As Integer()

        Dim as_name As String

        itmax = 0

        ' Each merge jumps straight to the next subregion, so a subregion gets at most one merge
        ' per pass, and the loop runs again while any pass merged something.
        Do

            i_flag = False
            itmax = itmax + 1

            For jsreg = 1 To num_subregions

                jmax = subregions(jsreg).nseq

                For jmax1 = 1 To jmax

                    If Mid$(subregions(jsreg).seq(jmax1).name, 2, 1) = "@" Then
                        jmax2 = subregions(jsreg).seq(jmax1).num_ent_in_seq

                        ' A holds the endpoint indices of this sequence's members in pairs: member
                        ' jent puts its start in A(2*jent-1) and its end in A(2*jent), and A(0) is
                        ' unused. For example, members running 3→4 and 4→5 give A(1..4) = 3, 4, 4,
                        ' 5.
                        ReDim A(jmax2 * 2 + 1)

                        For jent = 1 To jmax2
                            For ipat = 1 To num_entities
                                If Not strcmp(subregions(jsreg).seq(jmax1).ent_s_name(jent),
                                              New String(entities(ipat).name)) Then
                                    A(2 * jent - 1) = ip_start(ipat)
                                    A(2 * jent) = ip_end(ipat)
                                    Exit For
                                End If
                            Next ipat
                        Next jent

                        For i7 = jmax1 + 1 To jmax
                            If Mid$(subregions(jsreg).seq(i7).name, 2, 1) = "@" Then
                                jmax3 = subregions(jsreg).seq(i7).num_ent_in_seq
                                For isi_start = 1 To jmax3
                                    as_name = subregions(jsreg).seq(i7).ent_s_name(isi_start)
                                    For ipoijs = 1 To num_entities
                                        If Not strcmp(as_name, New String(entities(ipoijs).name)) Then
                                            ipoisstart = ip_start(ipoijs)
                                            ipoisend = ip_end(ipoijs)
                                            Exit For
                                        End If
                                    Next ipoijs
                                    ' After the search, ipoijs exceeds num_entities only when the
                                    ' name matched no entity, and then no comparison runs.
                                    For isi_end = 1 To If(ipoijs <= num_entities, 2 * jmax2, 0)
                                        ' In the example, a later member running 5→6 has start 5 =
                                        ' A(4), so the sequences touch.
                                        If ipoisstart = A(isi_end) Or ipoisend = A(isi_end) Then
                                            jcount = jmax2
                                            For ipat = 1 To jmax3
                                                jcount = jcount + 1
                                                subregions(jsreg).seq(jmax1).num_ent_in_seq = jcount

                                                subregions(jsreg).seq(jmax1).CheckMemory()

                                                ' The count is raised and CheckMemory is called
                                                ' before slot jcount is written, so the later
                                                ' sequence's names follow the existing jmax2 names
                                                ' in their own order.
                                                StrCpy(subregions(jsreg).seq(jmax1).ent_s_name(jcount),
                                                       subregions(jsreg).seq(i7).ent_s_name(ipat))
                                            Next ipat
                                            subregions(jsreg).seq(jmax1).num_ent_in_seq = jmax2 + jmax3

                                            subregions(jsreg).seq(jmax1).CheckMemory()

                                            subregions(jsreg).seq(i7).num_ent_in_seq = 0

                                            subregions(jsreg).seq(i7).CheckMemory()

                                            StrCpy(subregions(jsreg).seq(i7).name, "")

                                            i_flag = True
                                            ReDim A(0)
                                            GoTo next_subregion
                                        End If
                                    Next isi_end
                                Next isi_start
                            End If
                        Next i7

                        ReDim A(0)

                    End If

                Next jmax1

next_subregion:
            Next jsreg

        Loop While i_flag

        rework_new_s_connections = True

    End Function

End Module
