''' <summary>
''' Picks, for node inode on a ring of nn nodes listed in ar_nod, the ring node that a dividing line
''' from inode should run to, and reports how that line would be split. Each candidate ar_nod(3) to
''' ar_nod(nn-1) gets an angle score from d_angle values at both ends of the line, and a
''' step-mismatch score from divline, which fills one shared coordinate buffer. The two scores are
''' blended and sorted in ascending order. The first candidate that passes the end-neighbour test,
''' and the visible test when the ring is not convex, is returned through endnode, teta, length,
''' epsil and nodesdiv. If none passes, the result is False with QG_NO_VISIBLE_NODE.
''' </summary>
Module modDIVIDE
    Function divide(
    ByRef constant_or_linear As Type_Step,
    ByRef dense_or_sparse As Type_Interior,
    ByRef convex As Boolean,
    ByRef nn As Integer,
    ByRef ar_nod() As Integer,
    ByRef angles() As Double,
    ByRef nodes() As Type_Node,
    ByRef inode As Integer,
    ByRef endnode As Integer,
    ByRef teta As Double,
    ByRef length As Double,
    ByRef epsil As Double,
    ByRef nodesdiv As Integer,
    ByRef ref_ As Double,
    ByRef ret_code As Return_Code
) As Boolean
        ret_code = Return_Code.QG_SUCCESS
        Dim div_ok As Boolean = True
        Dim teta_(0), teta1, teta2, teta11, teta22, a, b11, b22 As Double
        Dim b_ As Double
        Dim ind_ As Integer
        Dim isort(0) As Integer
        Dim h(0) As Integer
        Dim teta_ort(0), b(0), eps(0), epsilon(0) As Double
        Dim i, j, k, inode_pos As Integer
        Dim sorting As Boolean
        ' Scratch buffer that divline writes the split points into; it is sized past divline's
        ' 20000-point limit. Every candidate overwrites it, so only the point count (isort) and
        ' mismatch (teta_ort) are kept for each candidate.
        ReDim b(20000 + 1)
        Call first(inode, nn, ar_nod, angles, ret_code)
        ' Finds where inode sits in ar_nod after first has run; if it is absent, inode_pos keeps
        ' its default 0.
        For i = 1 To nn
            If inode = ar_nod(i) Then
                inode_pos = i
                Exit For
            End If
        Next

        'smoothness of triangles
        ReDim teta_(nn + 1)
        ' Each of the four angles becomes a penalty: its distance from pi when above 0.75*pi,
        ' otherwise its distance from pi/2. The penalty is doubled below pi/8 and forced to 100
        ' below pi/36, so thin angles dominate the score.
        For i = 3 To nn - 1
            Dim angle0 As Double = d_angle(nodes(inode).x, nodes(inode).y, nodes(ar_nod(i)).x, nodes(ar_nod(i)).y, nodes(ar_nod(nn)).x, nodes(ar_nod(nn)).y)
            teta1 = angles(inode_pos) - angle0
            Dim angle1 As Double = d_angle(nodes(ar_nod(i)).x, nodes(ar_nod(i)).y, nodes(inode).x, nodes(inode).y, nodes(ar_nod(i - 1)).x, nodes(ar_nod(i - 1)).y)
            teta2 = angles(i) - angle1
            ' Example: angle0 = pi/12 gives |pi/2 - pi/12| = 5*pi/12, which is doubled to 5*pi/6
            ' because pi/12 < pi/8. An angle of pi/2 scores 0.
            If angle0 > (0.75 * Math.PI) Then teta11 = Math.Abs(Math.PI - angle0) Else teta11 = Math.Abs(0.5 * Math.PI - angle0)
            If angle0 < (0.125 * Math.PI) Then teta11 = teta11 * 2#
            If angle0 < (1.0 / 36.0 * Math.PI) Then teta11 = 100
            If teta1 > (0.75 * Math.PI) Then teta22 = Math.Abs(Math.PI - teta1) Else teta22 = Math.Abs(0.5 * Math.PI - teta1)
            If teta1 < (0.125 * Math.PI) Then teta22 = teta22 * 2#
            If teta1 < (1.0 / 36.0 * Math.PI) Then teta22 = 100
            If angle1 > (0.75 * Math.PI) Then b11 = Math.Abs(Math.PI - angle1) Else b11 = Math.Abs(0.5 * Math.PI - angle1)
            If angle1 < (0.125 * Math.PI) Then b11 = b11 * 2#
            If angle1 < (1.0 / 36.0 * Math.PI) Then b11 = 100
            If teta2 > (0.75 * Math.PI) Then b22 = Math.Abs(Math.PI - teta2) Else b22 = Math.Abs(0.5 * Math.PI - teta2)
            If teta2 < (0.125 * Math.PI) Then b22 = b22 * 2#
            If teta2 < (1.0 / 36.0 * Math.PI) Then b22 = 100
            ' The sum is scaled by 2*pi; a single angle below pi/36 pushes teta_(i) to at least
            ' 100/(2*pi), about 15.9.
            teta_(i) = (teta11 + teta22 + b11 + b22) / (2 * Math.PI)
        Next

        'sort triangles
        ReDim teta_ort(nn + 1)
        ReDim isort(nn + 1)
        a = 1.0 / 2.0
        Dim temp_x As Double = nodes(inode).x - nodes(ar_nod(2)).x
        Dim temp_y As Double = nodes(inode).y - nodes(ar_nod(2)).y
        Dim fi1_ As Double = Hypot(temp_x, temp_y)
        temp_x = nodes(inode).x - nodes(ar_nod(nn)).x
        temp_y = nodes(inode).y - nodes(ar_nod(nn)).y
        Dim fi2_ As Double = Hypot(temp_x, temp_y)

        ' The wanted first step at inode is the mean of the two ring edges leaving inode, towards
        ' ar_nod(2) and ar_nod(nn).
        Dim fi0_ As Double = a * (fi1_ + fi2_)
        For i = 3 To nn - 1
            temp_x = nodes(inode).x - nodes(ar_nod(i)).x
            temp_y = nodes(inode).y - nodes(ar_nod(i)).y
            Dim fi3_ As Double = Hypot(temp_x, temp_y)
            a = 0.5
            temp_x = nodes(ar_nod(i)).x - nodes(ar_nod(i - 1)).x
            temp_y = nodes(ar_nod(i)).y - nodes(ar_nod(i - 1)).y
            Dim fi_1 As Double = Hypot(temp_x, temp_y)
            temp_x = nodes(ar_nod(i)).x - nodes(ar_nod(i + 1)).x
            temp_y = nodes(ar_nod(i)).y - nodes(ar_nod(i + 1)).y
            Dim fi_2 As Double = Hypot(temp_x, temp_y)
            ' The wanted last step at ar_nod(i) is the mean of the two ring edges meeting at
            ' ar_nod(i).
            Dim fi0_1 As Double = a * (fi_1 + fi_2)
            j = i - 2
            ' ind_ is 0 when i is even and 1 when it is odd; divline uses it to make the number of
            ' pieces odd (0) or even (1).
            If (j \ 2) * 2 = j Then ind_ = 0 Else ind_ = 1

            ' divline splits the line of length fi3_ into isort(i) pieces and returns in
            ' teta_ort(i) the relative mismatch of its end steps; ref_ is passed ByRef, so
            ' divline's cap of 0.35 also changes this function's ref_.
            Call divline(dense_or_sparse, fi3_, fi0_, fi0_1, ind_, isort(i), b, teta_ort(i), ref_, ret_code)

        Next

        'epsilon
        ReDim epsilon(nn + 1)
        ' Both step types currently use the same 70/30 blend of angle score and step mismatch.
        If constant_or_linear = Type_Step.CONSTANT_STEP Then
            For i = 3 To nn - 1
                epsilon(i) = 0.7 * teta_(i) + 0.3 * teta_ort(i)
            Next
        End If
        If constant_or_linear = Type_Step.LINEAR_STEP Then
            For i = 3 To nn - 1
                epsilon(i) = 0.7 * teta_(i) + 0.3 * teta_ort(i)
            Next
        End If

        'sort triangles
        ReDim h(nn + 1)
        ReDim eps(nn + 1)
        For i = 3 To nn - 1
            h(i) = i
            eps(i) = epsilon(i)
        Next
        ' Bubble sort in ascending order of eps; h carries the candidate indices along, so h(k) is
        ' the ring position of the k-th best score.
        Do
            sorting = False
            For i = 3 To nn - 2
                If eps(i + 1) < eps(i) Then
                    sorting = True
                    a = eps(i + 1)
                    eps(i + 1) = eps(i)
                    eps(i) = a
                    k = h(i + 1)
                    h(i + 1) = h(i)
                    h(i) = k
                End If
            Next i
        Loop While (sorting)

        For k = 3 To nn - 1
            j = h(k)
            b_ = eps(k)
            'check triangles
            If j = 3 Or j = nn - 1 Then
                epsilon(j) = 1.0E+35
                eps(k) = 1.0E+35
            ElseIf convex = False Then
                If visible(j, nn, ar_nod, nodes) = False Then
                    epsilon(j) = 1.0E+35
                    eps(k) = 1.0E+35
                Else
                    ' The first acceptable candidate ends the scan with j still holding its ring
                    ' position.
                    Exit For
                End If
            Else
                Exit For
            End If
        Next k
        ' eps(nn-1) is the largest score, and it exceeds 1.0E+34 only if the scan reached the last
        ' sorted entry and rejected it, that is when every candidate was rejected.
        If eps(nn - 1) > 1.0E+34 Then
            div_ok = False
            ret_code = Return_Code.QG_NO_VISIBLE_NODE
            endnode = 0
            nodesdiv = 0
            length = 0.0
            teta = 1.0E+35
            epsil = 1.0E+35
        Else
            endnode = ar_nod(j)
            teta = teta_(j)


            length = Hypot(nodes(inode).x - nodes(endnode).x, nodes(inode).y - nodes(endnode).y)
            epsil = teta_ort(j)
            ' isort counts pieces, and the last point is the end node itself, so nodesdiv is the
            ' number of interior division points.
            nodesdiv = isort(j) - 1
        End If
        ' The work arrays are shrunk to one element so that their memory is released before
        ' returning.
        ReDim epsilon(0)
        ReDim teta_(0)
        ReDim teta_ort(0)
        ReDim isort(0)
        ReDim b(0)
        ReDim h(0)
        ReDim eps(0)
        divide = div_ok
    End Function

    ''' <summary>
    ''' Returns False when some other ring node lies too close to the segment from ar_nod(1) to
    ''' ar_nod(index_i), judged by d_angle tests against 90 degrees and by distances compared with a
    ''' quarter of the longer ring edge at that node.
    ''' </summary>
    Private Function visible(ByRef index_i As Integer, ByRef nn As Integer, ByRef ar_nod() As Integer, ByRef nodes() As Type_Node) As Boolean
        Dim max_angle, max_leng, angle0, angle1 As Double
        Dim j, ii_, i1, i2 As Integer
        Dim x0, y0, x1, y1, x2, y2, a1, a2, leng, leng1, leng2 As Double
        Dim leng_MAX, leng_TEMP1, leng_TEMP2, b_ As Double
        visible = True
        ' The thresholds are 10 degrees, about 0.1745 rad, and a length factor of 0.25; with
        ' leng_MAX = 2 a node is too close below 0.5.
        max_angle = 10.0 * (Math.PI / 180.0)
        max_leng = 4.0 / 16.0
        i1 = ar_nod(1)
        i2 = ar_nod(index_i)
        x1 = nodes(i1).x
        y1 = nodes(i1).y
        x2 = nodes(i2).x
        y2 = nodes(i2).y
        leng = Hypot(x1 - x2, y1 - y2)
        ' First loop: the ring nodes between ar_nod(1) and ar_nod(index_i) on one side.
        For ii_ = 2 To index_i - 1
            j = ar_nod(ii_)
            x0 = nodes(j).x
            y0 = nodes(j).y
            a1 = d_angle(x1, y1, x2, y2, x0, y0)
            a2 = d_angle(x2, y2, x0, y0, x1, y1)
            If a1 <= 0.5 * Math.PI And a2 <= 0.5 * Math.PI Then visible = False : GoTo ONE 'exit
            leng1 = Hypot(nodes(j).x - nodes(ar_nod(ii_ - 1)).x, nodes(j).y - nodes(ar_nod(ii_ - 1)).y)
            leng2 = Hypot(nodes(j).x - nodes(ar_nod(ii_ + 1)).x, nodes(j).y - nodes(ar_nod(ii_ + 1)).y)
            ' leng_MAX is the longer of the two ring edges at node j and sets the local length
            ' scale.
            If leng1 > leng2 Then leng_MAX = leng1 Else leng_MAX = leng2
            angle0 = d_angle(x2, y2, x1, y1, x0, y0)
            angle1 = d_angle(x1, y1, x0, y0, x2, y2)
            If angle0 <= 0.5 * Math.PI And angle1 <= 0.5 * Math.PI Then
                b_ = Math.Sin(angle1)
                ' And binds tighter than Or, so the node is rejected if its scaled distance is too
                ' small, or if both angles are under 10 degrees.
                If b_ * Hypot(nodes(j).x - nodes(i1).x, nodes(j).y - nodes(i1).y) < max_leng * leng_MAX Or angle0 < max_angle And angle1 < max_angle Then visible = False : GoTo ONE 'exit
            Else
                leng_TEMP1 = Hypot(nodes(i1).x - nodes(j).x, nodes(i1).y - nodes(j).y)
                leng_TEMP2 = Hypot(nodes(i2).x - nodes(j).x, nodes(i2).y - nodes(j).y)
                ' The end neighbours (ii_ = 2 and ii_ = index_i - 1) are exempt from the distance
                ' test because they always lie next to an endpoint.
                If (leng_TEMP1 < max_leng * leng_MAX Or leng_TEMP2 < max_leng * leng_MAX) And Not (ii_ = 2) And Not (ii_ = index_i - 1) Then visible = False : GoTo ONE 'exit
            End If
        Next
        ' Second loop: the ring nodes on the other side, up to nn-1, with the two d_angle pairs
        ' trading roles; Exit For has the same effect as the GoTo above.
        For ii_ = index_i + 1 To nn - 1
            j = ar_nod(ii_)
            x0 = nodes(j).x
            y0 = nodes(j).y
            angle0 = d_angle(x2, y2, x1, y1, x0, y0)
            angle1 = d_angle(x1, y1, x0, y0, x2, y2)
            If angle0 <= 0.5 * Math.PI And angle1 <= 0.5 * Math.PI Then visible = False : Exit For
            leng1 = Hypot(nodes(j).x - nodes(ar_nod(ii_ - 1)).x, nodes(j).y - nodes(ar_nod(ii_ - 1)).y)
            leng2 = Hypot(nodes(j).x - nodes(ar_nod(ii_ + 1)).x, nodes(j).y - nodes(ar_nod(ii_ + 1)).y)
            If leng1 > leng2 Then leng_MAX = leng1 Else leng_MAX = leng2
            a1 = d_angle(x1, y1, x2, y2, x0, y0)
            a2 = d_angle(x2, y2, x0, y0, x1, y1)
            If a1 <= 0.5 * Math.PI And a2 <= 0.5 * Math.PI Then
                b_ = Math.Sin(a1)
                If b_ * Hypot(nodes(j).x - nodes(i1).x, nodes(j).y - nodes(i1).y) < max_leng * leng_MAX Or a1 < max_angle And a2 < max_angle Then visible = False : Exit For
            Else
                leng_TEMP1 = Hypot(nodes(i1).x - nodes(j).x, nodes(i1).y - nodes(j).y)
                leng_TEMP2 = Hypot(nodes(i2).x - nodes(j).x, nodes(i2).y - nodes(j).y)
                If (leng_TEMP1 < max_leng * leng_MAX Or leng_TEMP2 < max_leng * leng_MAX) And Not (ii_ = index_i + 1) And Not (ii_ = nn - 1) Then visible = False : Exit For
            End If
        Next
ONE:
    End Function

End Module
