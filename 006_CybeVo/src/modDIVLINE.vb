''' <summary>
''' Splits a straight segment of length leng into mm pieces whose point positions go to
''' coords(0..mm), aiming for a first step lb and a last step le. divline uses a constant-step run
''' followed by linearly growing steps, rescaled to fit; divline2 fills the middle with equal steps
''' no longer than about RunMaxMeshSize. Both put the smaller step first and mirror the result
''' afterwards when lb &gt; le. Both report in epsil the mean relative error of the two end steps.
''' </summary>
Module modDIVLINE
    Const STEP_INCREASE As Double = 2.5

    Function divline(ByRef dense_or_sparse As Type_Interior, ByRef leng As Double, ByRef lb As Double, ByRef le As Double, ByRef ind As Integer, ByRef mm As Integer, ByRef coords() As Double, ByRef epsil As Double, ByRef ref_ As Double, ByRef ret_code As Return_Code) As Boolean
        ret_code = Return_Code.QG_SUCCESS
        Dim div_ok As Boolean = True
        Dim t, le_step_sparse, penult, coords1() As Double
        Dim i, itemp, kod, k1 As Integer
        Dim t1, le_, leng_ As Double
        ' On this single-line If, both assignments run only when ref_ exceeds 0.35, so larger
        ' values are capped at 0.35; because ref_ is ByRef, the caller's value changes too.
        If ref_ > 0.35 Then ref_ = 0.35 : If ref_ < 0.0 Then ref_ = 0.0
        coords(0) = 0.0
        itemp = 0
        ' The smaller step is swapped into lb so the points can always be built from the short
        ' end; itemp = -1 records that they must be mirrored at the end.
        If lb > le Then itemp = -1 : leng_ = le : le = lb : lb = leng_
        If ref_ > 0.05 Then leng_ = 1.0 Else leng_ = 0.9
        ' Short segment: for example leng=10, lb=4, le=7 gives 11 >= 10, so the result is one
        ' piece (ind 0) or two halves (ind 1).
        If lb + le >= leng_ * leng Then
            If ind = 0 Then
                mm = 1
                coords(1) = leng
            Else
                mm = 2
                coords(1) = leng / 2.0
                coords(2) = leng
            End If
        Else
            t = 0.0
            mm = 0
            t1 = ref_ * leng
            le_step_sparse = leng - t1
            ' Constant steps of lb up to t1 = ref_*leng; with ref_ = 0 the loop does not run and
            ' mm stays 0.
            Do Until t >= t1
                t = t + lb
                mm = mm + 1
                If mm > 20000 Then
                    Call messegef(" Increase SIZE_COORDS_ARRAY\n")
                    div_ok = False
                    ret_code = Return_Code.QG_INCREASE_SIZE_COORDS_ARRAY
                    GoTo ONE
                End If
                coords(mm) = t
            Loop
            ' Each later step is lb + leng_*(t - t1), which grows linearly to le at t = leng.
            ' Example: leng=10, ref_=0.2, lb=1, le=3 gives t1=2 and leng_=0.25; the points are 3,
            ' 4.25, 5.81, 7.77, 10.21, so mm=7 and le_=7.77.
            leng_ = (le - lb) / le_step_sparse
            k1 = mm
            penult = t
            Do Until t >= leng
                le_ = t
                t = t + (leng_) * (t - t1) + lb
                mm = mm + 1
                If mm > 20000 Then
                    Call messegef(" Increase SIZE_COORDS_ARRAY\n")
                    div_ok = False
                    ret_code = Return_Code.QG_INCREASE_SIZE_COORDS_ARRAY
                    GoTo ONE
                End If
                coords(mm) = t
            Loop
            If dense_or_sparse = Type_Interior.SPARSE Then

                ' Sparse mode with more than six growth steps and le/lb below 2.5 rebuilds the
                ' growth part from penult in two halves.
                If mm - k1 > 6 And le / lb < STEP_INCREASE Then
                    mm = k1
                    t = penult

                    'first increase step
                    leng_ = ((STEP_INCREASE * lb - lb)) / (le_step_sparse / 2.0)
                    Do Until t >= t1 + le_step_sparse / 2.0
                        le_ = t
                        t = t + (leng_) * (t - t1) + lb
                        mm = mm + 1
                        If mm > 20000 Then
                            Call messegef(" Increase SIZE_COORDS_ARRAY\n")
                            div_ok = False
                            ret_code = Return_Code.QG_INCREASE_SIZE_COORDS_ARRAY
                            GoTo ONE
                        End If
                        coords(mm) = t
                    Loop

                    'second increase step
                    leng_ = (le - STEP_INCREASE * lb) / (le_step_sparse / 2.0)
                    Do Until t >= leng
                        le_ = t
                        t = t + (leng_) * (t - t1) + STEP_INCREASE * lb
                        mm = mm + 1
                        If mm > 20000 Then
                            Call messegef(" Increase SIZE_COORDS_ARRAY\n")
                            div_ok = False
                            ret_code = Return_Code.QG_INCREASE_SIZE_COORDS_ARRAY
                            GoTo ONE
                        End If
                        coords(mm) = t
                    Loop

                End If

            End If


            ' The last point usually overshoots leng. If the parity of mm matches ind, every point
            ' is scaled by leng/t; otherwise the last point is dropped and the one before it is
            ' stretched to leng. As a result mm ends odd for ind 0 and even for ind 1; in the
            ' example mm=7 with ind 1 becomes mm=6, scaled by 10/7.77.
            If Int((mm - 1) / 2.0) * 2.0 = mm - 1 Then kod = 0 Else kod = 1
            If kod = ind Then
                t1 = leng / t
            Else
                mm = mm - 1
                t1 = leng / le_
            End If
            For i = 1 To mm
                coords(i) = coords(i) * t1
            Next
        End If
        ' Mirroring: the point at position x becomes leng - x, so the short steps move to the far
        ' end, and lb and le are restored.
        If itemp <> 0 Then
            ReDim coords1(mm + 1)
            For i = 1 To mm - 1
                coords1(i) = leng - coords(mm - i)
            Next
            coords1(mm) = leng
            For i = 1 To mm
                coords(i) = coords1(i)
            Next
            ReDim coords1(0)
            leng_ = lb : lb = le : le = leng_
        End If
        ' Example: lb=1 with a first step of 0.98 and le=3 with a last step of 2.9 give (0.02/1 +
        ' 0.1/3)/2, about 0.027.
        epsil = (System.Math.Abs(le - (coords(mm) - coords(mm - 1))) / le + System.Math.Abs(lb - (coords(1) - coords(0))) / lb) / 2.0
ONE:
        divline = div_ok
    End Function


    ''' <summary>
    ''' ref_ is passed ByVal here, so the cap only changes the local copy; ind is used only in the
    ''' short-segment case.
    ''' </summary>
    Function divline2(ByRef dense_or_sparse As Type_Interior, ByRef leng As Double, ByRef lb As Double, ByRef le As Double, ByRef ind As Integer, ByRef mm As Integer, ByRef coords() As Double, ByRef epsil As Double, ByVal ref_ As Double, ByRef ret_code As Return_Code) As Boolean
        ret_code = Return_Code.QG_SUCCESS
        Dim div_ok As Boolean = True
        Dim i, itemp As Integer
        Dim l1, coords1(), l2, temp_mesh As Double
        If ref_ > 0.35 Then ref_ = 0.35 : If ref_ < 0.0 Then ref_ = 0.0
        coords(0) = 0.0
        itemp = 0
        If lb > le Then itemp = -1 : l2 = le : le = lb : lb = l2
        If ref_ > 0.05 Then l1 = 1.0 Else l1 = 0.9
        If lb + le >= l1 * leng Then
            If ind = 0 Then
                mm = 1
                coords(1) = leng
            Else
                mm = 2
                coords(1) = leng / 2.0
                coords(2) = leng
            End If
        Else
            l1 = leng - lb - le
            If l1 > RunMaxMeshSize Then
                ' The middle length l1 = leng - lb - le is cut into an even number of equal steps.
                ' Example: leng=10, lb=1, le=2, RunMaxMeshSize=2.5 gives 2.8, rounded to 3 and
                ' raised to 4, so the points are 1, 2.75, 4.5, 6.25, 8, 10 and mm=6.
                temp_mesh = Math.Round(l1 / RunMaxMeshSize, 0)
                If temp_mesh / 2 <> Int(temp_mesh / 2) Then temp_mesh = temp_mesh + 1
                l2 = l1 / temp_mesh
                mm = 1 : coords(1) = lb
                For i = 1 To CInt(temp_mesh)
                    mm = mm + 1
                    coords(mm) = lb + i * l2
                Next
                mm = mm + 1 : coords(mm) = leng
            Else
                ' The middle needs no subdivision, so the segment is split into two halves
                ' whatever the value of ind.
                mm = 2
                coords(1) = leng / 2.0
                coords(2) = leng
            End If
        End If
        ' The unswapped case skips only the mirroring; epsil is still computed below.
        If itemp = 0 Then GoTo ONE
        ReDim coords1(mm + 1)
        For i = 1 To mm - 1
            coords1(i) = leng - coords(mm - i)
        Next
        coords1(mm) = leng
        For i = 1 To mm
            coords(i) = coords1(i)
        Next
        ReDim coords1(0)
        l1 = lb : lb = le : le = l1
ONE:
        epsil = (Math.Abs(le - (coords(mm) - coords(mm - 1))) / le + Math.Abs(lb - (coords(1) - coords(0))) / lb) / 2.0
        divline2 = div_ok
    End Function

End Module
