' Keeps an ordered list of 3D points in a one-based array that grows as needed; the Add methods
' never fill slot 0, and Count reports the upper bound rather than the array length. The Add
' overloads append one point or a whole set, and the tolerance versions skip points lying within a
' distance of points already held. RemoveDuplicates marks close neighbours dead through each
' point's Alive flag and then calls Purge, which keeps only live points, so Alive must be set
' before Purge runs. The default Item property reads and writes by one-based index and grows the
' array when writing past the end.
Namespace Gr3D

    Public Structure sPoints3D
        Public Points() As sPoint3D
        Public XMLTag As String
        Public Params As ZENLELIX.NAUtil.Common.sParameterInTextSet

        ''' <summary>
        ''' ReDim to inCount makes slots 1 to inCount usable, so Count returns inCount straight
        ''' away.
        ''' </summary>
        Sub New(ByVal inCount As Integer)
            ReDim Points(inCount)
        End Sub
        ''' <summary>
        ''' Copies slots 1 to Count into a new array with the same bound. Slot 0 is not copied, and
        ''' Params is assigned as it stands.
        ''' </summary>
        Function Duplicate() As sPoints3D
            Dim mycopy As New sPoints3D(Count)
            For i = 1 To Count
                mycopy.Points(i) = Points(i)
            Next
            mycopy.XMLTag = XMLTag
            mycopy.Params = Params
            Return mycopy
        End Function
        ''' <summary>
        ''' Returns the array's upper bound, so New sPoints3D(3) has Count 3 though it holds four
        ''' slots; an array that was never allocated gives 0.
        ''' </summary>
        Function Count() As Integer
            If Not Points Is Nothing Then
                Return Points.GetUpperBound(0)
            Else
                Return 0
            End If
        End Function

        Sub Add(ByVal inLins As sPoints3D)
            Dim mycnt As Integer = inLins.Count
            Dim ocnt As Integer = Count()
            ReDim Preserve Points(ocnt + mycnt)
            For i = 1 To mycnt
                Points(ocnt + i) = inLins(i)
            Next
        End Sub
        ''' <summary>
        ''' Each incoming point is tested only against the points held before the call, so two
        ''' incoming points close to each other can both be kept. The array is first grown to hold
        ''' every incoming point and then cut back to the last one kept: with 5 held, 4 incoming and
        ''' 1 within inTol, the bound ends at 8.
        ''' </summary>
        Sub Add(ByVal inPts As sPoints3D, ByVal inTol As Double)
            Dim incount As Integer = inPts.Count
            Dim ocount As Integer = Count()
            Dim npt As Integer = ocount
            ReDim Preserve Points(ocount + incount)
            For i = 1 To incount
                Dim myfound As Boolean = False
                For j = 1 To ocount
                    If inPts(i).DistanceFromPoint(Points(j)) <= inTol Then
                        myfound = True
                        Exit For
                    End If
                Next
                If Not myfound Then
                    npt = npt + 1
                    Points(npt) = inPts(i)
                End If
            Next
            ReDim Preserve Points(npt)
        End Sub
        Sub Add(ByVal inLin As sPoint3D)
            Dim ptcnt As Integer = Count()
            ReDim Preserve Points(ptcnt + 1)
            Points(ptcnt + 1) = inLin
        End Sub
        ''' <summary>
        ''' Checks every held point and appends inPt only when none lies within inTol of it.
        ''' </summary>
        Sub Add(ByVal inPt As sPoint3D, ByVal inTol As Double)
            Dim ptcnt As Integer = Count()
            Dim myfound As Boolean = False
            For i = 1 To ptcnt
                If Me(i).DistanceFromPoint(inPt) <= inTol Then myfound = True : Exit For
            Next
            If Not myfound Then
                ReDim Preserve Points(ptcnt + 1)
                Points(ptcnt + 1) = inPt
            End If
        End Sub

        ''' <summary>
        ''' Sorts slots 1 to Count by distance from the first point and leaves slot 0 out of the
        ''' sort. The first point has distance 0, so it stays at the front unless another point
        ''' coincides with it.
        ''' </summary>
        Sub SortByDistanceFromP1()
            Dim myd(Count()) As Double
            For i = 1 To Count()
                myd(i) = Points(1).DistanceFromPoint(Points(i))
            Next
            System.Array.Sort(myd, Points, 1, Count())
        End Sub
        ''' <summary>
        ''' Does nothing for two points or fewer. Each live point is compared only with the next
        ''' three, and where CheckOnPoint matches, the point with the larger W is marked dead (the
        ''' later one on a tie). If the first and last points were within inTol before the pass but
        ''' not after Purge, the first point is appended again so a closed path stays closed.
        ''' </summary>
        Sub RemoveDuplicates(ByVal inTol As Double)
            Dim ptcnt As Integer = Count()
            Dim myfirstlastsame As Boolean
            If ptcnt > 2 Then

                If Points(1).DistanceFromPoint(Points(ptcnt)) <= inTol Then
                    myfirstlastsame = True
                End If

                For i = 1 To ptcnt
                    Points(i).Alive = True
                Next
                For i = 1 To ptcnt
                    If Points(i).Alive Then
                        Dim myincr As Integer = i + 3
                        If myincr > ptcnt Then myincr = ptcnt
                        For j = i + 1 To myincr
                            If Points(j).Alive Then
                                If Points(i).CheckOnPoint(Points(j)) Then
                                    If Points(i).W <= Points(j).W Then
                                        Points(j).Alive = False
                                    Else
                                        Points(i).Alive = False
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
                Purge()

                If myfirstlastsame Then
                    ptcnt = Count()
                    If Points(1).DistanceFromPoint(Points(ptcnt)) > inTol Then
                        ReDim Preserve Points(ptcnt + 1)
                        Points(ptcnt + 1) = Points(1)
                    End If
                End If

            End If
        End Sub
        ''' <summary>
        ''' Copies the points whose Alive flag is set into a new array in their order and leaves
        ''' slot 0 at its default. When no point is alive the result has bound 0 and Count 0.
        ''' </summary>
        Sub Purge()
            Dim i, countalive As Integer
            Dim newpoints(0) As sPoint3D
            ReDim newpoints(Count)

            For i = 1 To Count
                If Points(i).Alive Then
                    countalive = countalive + 1
                    newpoints(countalive) = Points(i)
                End If
            Next
            ReDim Preserve newpoints(countalive)
            Points = newpoints
        End Sub

        ''' <summary>
        ''' Get returns the structure's default value for indexes outside 0 to Count. Set overwrites
        ''' in place for 1 to Count. Index 0, or an index past Count, grows the array to that bound
        ''' if needed and leaves any slots in between at their defaults. Negative indexes are
        ''' ignored.
        ''' </summary>
        Default Property Item(ByVal Index As Integer) As sPoint3D
            Get
                If Index >= 0 And Index <= Count() Then
                    Return Points(Index)
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal inPt As sPoint3D)
                If Index > 0 And Index <= Count() Then
                    Points(Index) = inPt
                ElseIf Index >= 0 Then
                    If Points Is Nothing OrElse Index > Count() Then ReDim Preserve Points(Index)
                    Points(Index) = inPt
                End If
            End Set
        End Property

    End Structure


End Namespace
