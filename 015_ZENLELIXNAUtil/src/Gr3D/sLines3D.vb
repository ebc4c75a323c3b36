' Holds a 1-based list of 3D lines with slot 0 unused, grows it on append or out-of-range set, and
' groups touching lines into ordered point paths. GetConnectedPaths takes each line not yet joined
' as a seed, extends the chain forward from its end with FindContLineOnRight and backward from its
' start with FindContLineOnLeft, both sharing the IsJoined flags and a space-separated string of
' indices. Chaining reverses lines in the stored array so each one joins head to tail, so calling
' it changes the collection. The index strings are then parsed back into point lists.
Imports ZENLELIX.NAUtil.Common

Namespace Gr3D
Public Structure sLines3D
    Public Lines() As sLine3D
    Public XMLTag As String
    Public Params As sParameterInTextSet
    ''' <summary>
    ''' inCount is the upper bound, giving slots 1 to inCount, which Count then reports.
    ''' </summary>
    Public Sub New(ByVal inCount As Integer)
        ReDim Lines(inCount)
    End Sub
    ''' <summary>
    ''' Copies each line value into a new array of the same size; slot 0 is not copied.
    ''' </summary>
    Public Function Duplicate() As sLines3D

        Dim i As Integer
        Duplicate = New sLines3D(Count)
        For i = 1 To Count
            Duplicate.Lines(i) = Lines(i)
        Next
        Duplicate.XMLTag = XMLTag
        Duplicate.Params = Params
    End Function
    ''' <summary>
    ''' The upper bound, not the array length, because slot 0 is never used; an unset array counts
    ''' as zero.
    ''' </summary>
    Public Function Count() As Integer
        If Not Lines Is Nothing Then
            Count = Lines.GetUpperBound(0)
        Else
            Count = 0
        End If
    End Function
    Default Public Property Item(ByVal Index As Integer) As sLine3D
        Set(ByVal value As sLine3D)
            Dim n As Integer
            ' Setting past the end grows the array to Index and fills any gap with default lines.
            ' Zero and negative indices are ignored.
            If Index > 0 And Index <= Count() Then
                Lines(Index) = value
            ElseIf Index <= 0 Then
                'do nothing
            Else
                n = Index
                ReDim Preserve Lines(n)
                Lines(Index) = value
            End If
        End Set
        Get
            ' Out-of-range reads, including index 0, return an empty line instead of failing.
            If Index > 0 And Index <= Count() Then
                Item = Lines(Index)
            Else
                Item = New sLine3D
            End If
        End Get
    End Property
    ''' <summary>
    ''' Appends after the current last slot, reading the source through its default property so its
    ''' slots 1 to Count are copied.
    ''' </summary>
    Public Sub Add(ByVal inLins As sLines3D)
        Dim n As Integer
        Dim i As Integer
        Dim iIndex As Integer
        iIndex = Count()
        n = inLins.Count
        ReDim Preserve Lines(iIndex + n)
        For i = 1 To n
            Lines(iIndex + i) = inLins(i)
        Next i
    End Sub

    ''' <summary>
    ''' Grows the array by one slot on each call; on an unset array the first call creates slots 0
    ''' and 1.
    ''' </summary>
    Public Sub Add(ByVal inLin As sLine3D)
        Dim iNextIndex As Integer

        iNextIndex = Count()
        ReDim Preserve Lines(iNextIndex + 1)
        Lines(iNextIndex + 1) = inLin

    End Sub
    Public Function GetConnectedPaths() As List(Of sPoints3D)
        Dim NumPaths As Integer
        Dim NumPts As Integer
        Dim i As Integer
        Dim j As Integer
        Dim charStr As String
        ' Holds one index chain per path at slots 1 to NumPaths; slot 0 stays unused.
        Dim myArray(1 - 1) As String
        Dim vals() As Integer
        Dim Pts As List(Of sPoints3D)
        Dim indexPath As Integer
        Dim IsJoined() As Boolean
        Dim NumLines As Integer

        NumLines = Count()
        ' Flags are indexed like Lines, and both FindContLine methods take their line count from
        ' this array's upper bound.
        ReDim IsJoined(NumLines)

        For i = 1 To NumLines

            If Not IsJoined(i) Then
                IsJoined(i) = True
                NumPaths = NumPaths + 1
                ReDim Preserve myArray(NumPaths)

                charStr = Str(i)

                ' Right runs first, from the seed's end, then left from the seed's start; lines
                ' reversed along the way change the endpoints later searches see.
                FindContLineOnRight(charStr, i, IsJoined)
                FindContLineOnLeft(charStr, i, IsJoined)

                myArray(NumPaths) = charStr
            End If

        Next

        Pts = New List(Of sPoints3D)

        indexPath = -1

        For i = 1 To NumPaths
            charStr = myArray(i)
            ' vals is read as 1-based, so NumPts is the number of lines in the chain and the path
            ' gets one more point: the first line's start, then each line's end.
            vals = xApp.ParseListToArray(charStr)
            NumPts = UBound(vals)

            If NumPts > 0 Then
                Pts.Add(New sPoints3D(NumPts + 1))
                indexPath = indexPath + 1
                ' Each point takes the Tag of the line it came from, so the first two points both
                ' carry the first line's tag.
                Pts(indexPath).Points(1) = Lines(vals(1)).Pt1
                Pts(indexPath).Points(1).Tag = Lines(vals(1)).Tag

                For j = 1 To NumPts
                    Pts(indexPath).Points(j + 1) = Lines(vals(j)).Pt2
                    Pts(indexPath).Points(j + 1).Tag = Lines(vals(j)).Tag
                Next j
            End If

        Next i

        GetConnectedPaths = Pts

    End Function
    ''' <summary>
    ''' Takes the first unjoined line, in index order, with an end on the current line's end point
    ''' per CheckOnPoint, so at a junction the other candidates start paths of their own. Recursion
    ''' goes one level deeper per added line.
    ''' </summary>
    Private Sub FindContLineOnRight(ByRef oldConList As String, ByRef curIndex As Integer, ByRef isJoined() As Boolean, Optional ByVal CheckTag As Boolean = True, Optional ByVal CheckHidden As Boolean = True, Optional ByVal CheckDispTag As Boolean = True)
        Dim i As Integer
        Dim p0 As sPoint3D
        Dim p1 As sPoint3D
        Dim p2 As sPoint3D
        Dim Num As Integer
        Dim NumLines As Integer
        Dim j As Integer

        NumLines = UBound(isJoined)

        p0 = Lines(curIndex).Pt2


        For i = 1 To NumLines
            If Not isJoined(i) Then
                p1 = Lines(i).Pt1
                p2 = Lines(i).Pt2

                If p0.CheckOnPoint(p1) OrElse p0.CheckOnPoint(p2) Then
                    Num = 0
                    For j = 1 To NumLines
                        If j <> curIndex Then
                            ' Counts the other lines touching p0; candidate i is among them, since
                            ' it is unjoined while the current line is joined.
                            If p0.CheckOnPoint(Lines(j).Pt1) Or p0.CheckOnPoint(Lines(j).Pt2) Then
                                Num = Num + 1
                            End If
                        End If
                    Next j
                    If Num >= 1 Then
                        ' A candidate touching with its end is reversed so its start follows the
                        ' current line's end.
                        If p0.CheckOnPoint(p2) Then Lines(i).Reverse()
                        oldConList = oldConList & " " & Str(i)
                        isJoined(i) = True
                        FindContLineOnRight(oldConList, i, isJoined, True, True, True)
                        Exit Sub
                    End If
                End If
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Mirrors FindContLineOnRight from the current line's start, prepending indices so the string
    ''' stays in path order.
    ''' </summary>
    Private Sub FindContLineOnLeft(ByRef oldConList As String, ByRef curIndex As Integer, ByRef isJoined() As Boolean, Optional ByVal CheckTag As Boolean = True, Optional ByVal CheckHidden As Boolean = True, Optional ByVal CheckDispTag As Boolean = True)
        Dim i As Integer        'Loop variable
        Dim p1 As sPoint3D      'Point available for line
        Dim p2 As sPoint3D      'Point available for line
        Dim p0 As sPoint3D      'Point of current line

        Dim Num As Integer      'Number of lines at one point
        Dim NumLines As Integer        'Number of lines
        Dim j As Integer        'Loop variable

        NumLines = UBound(isJoined)

        p0 = Lines(curIndex).Pt1

        p2 = Lines(curIndex).Pt1

        For i = 1 To NumLines
            If Not isJoined(i) Then

                p1 = Lines(i).Pt1

                p2 = Lines(i).Pt2

                If p0.CheckOnPoint(p1) OrElse p0.CheckOnPoint(p2) Then

                    Num = 0
                    For j = 1 To NumLines
                        If j <> curIndex Then
                            If p0.CheckOnPoint(Lines(j).Pt2) Or p0.CheckOnPoint(Lines(j).Pt1) Then
                                Num = Num + 1
                            End If
                        End If
                    Next j
                    If Num >= 1 Then
                        ' A candidate touching with its start is reversed so its end meets the
                        ' current line's start.
                        If p0.CheckOnPoint(p1) Then Lines(i).Reverse()
                        oldConList = Str(i) & " " & oldConList
                        isJoined(i) = True
                        FindContLineOnLeft(oldConList, i, isJoined, True, True, True)
                        Exit Sub
                    End If

                End If
            End If
        Next i

    End Sub

End Structure
End Namespace
