''' <summary>
''' Rotates ar_nod and the parallel angles array in place so the entry equal to inode comes first
''' while the cyclic order is kept; e.g. nodes a,b,c,d,e with inode c become c,d,e,a,b.
''' </summary>
Friend Module modFIRST

#Region "Public Methods"

    Public Function first(ByRef inode As Integer, ByRef nn As Integer, ByRef ar_nod() As Integer, ByRef angles() As Double, ByRef ret_code As Return_Code) As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim ar_node() As Integer
        Dim angle() As Double

        first = True
        ret_code = Return_Code.QG_SUCCESS
        For k = 1 To nn

            If ar_nod(k) = inode Then
                Exit For
            End If

        Next k

        ' If inode is absent, k ends at nn + 1 and the copy-back leaves the arrays unchanged; the
        ' result is always True with QG_SUCCESS.
        If k <> 1 Then
            ReDim ar_node(nn + 1)
            ReDim angle(nn + 1)

            For i = 1 To nn
                ar_node(i) = ar_nod(i)
                angle(i) = angles(i)
            Next i

            j = k
            i = 0
            For j = k To nn
                i += 1
                ar_nod(i) = ar_node(j)
                angles(i) = angle(j)
            Next j

            i += 1
            j = 1
            For k = i To nn
                ar_nod(k) = ar_node(j)
                angles(k) = angle(j)
                j += 1
            Next k

            ReDim angle(0)
            ReDim ar_node(0)
        End If

        Return first

    End Function

#End Region ' Public Methods

End Module
