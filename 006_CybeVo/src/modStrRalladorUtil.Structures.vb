' Defines the module's geometric value types and an octree-style spatial index over points, lines
' and areas. The value types are weighted polygonal areas, shapes made of paths, dimension lines,
' volumes, bars, arcs, and array wrappers around them. Most structures pair Initialize, which
' resets fields and sizes arrays to a lone slot 0, with Clone, which builds fresh arrays for the
' copy; arrays are filled from index 1, with slot 0 unused. udtSpArea adds polygon work: section
' properties by trapezoid decomposition, orientation tests and point-order reversal, intersection
' of its edges with a line, and merging of right triangles into quadrilaterals.
' QuadRegionForUDTPointLineArea clones the input points, lines and areas, can grow an X/Y/Z
' bounding box over them, and files elements into a region tree that splits crowded leaves up to a
' fixed depth.
Option Strict Off
Option Explicit On

Imports ZENLELIX.ZenvoTia

Partial Module modStrRalladorUtil

#Region "NAME SPACE"

#Region "STRUCTURES"

    Partial Friend Structure udtSpArea
        Implements IFileIO
        'A weight of 2 might represent a part having double thickness.
        'When Weight=0, It is a hole.

#Region "public functions"
        ''' <summary>
        ''' Pairs alive triangles that share an edge and have near-right angles at the two vertices
        ''' opposite it, rewriting the first as a quadrilateral and killing the second. Then it
        ''' compacts Answer to alive entries only, updating totAns. It always returns True.
        ''' </summary>
        Private Function MergeTwoTrianglesToMakeGoodRectangles(ByRef totAns As Integer, ByRef Answer() As udtSpArea, ByVal AngTol As Double) As Boolean
            ' Used marks triangles already merged, so each triangle takes part in at most one
            ' merge. Indexes follow Answer from 1 to totAns.
            Dim Used(totAns) As Boolean
            For i As Integer = 1 To totAns
                If Answer(i).alive AndAlso Answer(i).TotalPoints = 3 AndAlso Used(i) = False Then
                    Dim InnerAngles() As Double = Answer(i).InnerAngles(True)
                    Dim IR As Integer = 0, IJ As Integer = 0, IK As Integer = 0
                    For J As Integer = 1 To 3
                        ' An angle counts as right when within AngTol degrees of 90. For example,
                        ' AngTol = 1 accepts 89.5 but not 88.9.
                        If Math.Abs(InnerAngles(J) - 90) < AngTol Then
                            'Found the RightAngle in the first triangle
                            IR = J
                            ' IJ and IK are the other two vertices in cyclic order, so edge IJ-IK
                            ' lies opposite the right angle. For J = 3 this gives IJ = 1 and IK =
                            ' 2; for J = 1 it gives IJ = 2 and IK = 3.
                            IJ = J + 1 : If IJ > 3 Then IJ = 1
                            IK = IJ + 1 : If IK > 3 Then IK = 1
                            Dim done As Boolean = False
                            If IR > 0 AndAlso IK > 0 AndAlso IJ > 0 Then
                                For ii As Integer = 1 To totAns
                                    If ii <> i AndAlso Answer(ii).alive AndAlso Answer(ii).TotalPoints = 3 AndAlso Used(ii) = False Then
                                        ' The shared edge is looked up by the points' n
                                        ' identifiers, not by coordinates. A positive side is read
                                        ' as the edge running from vertex side to the next vertex
                                        ' of triangle ii.
                                        Dim side As Integer = Answer(ii).FindEdgeIJ(Answer(i).Points(IJ).n, Answer(i).Points(IK).n)
                                        Dim IAi As Integer = 0, iai1 As Integer = 0, iai2 As Integer = 0
                                        If side > 0 Then
                                            ' Maps the edge number to its two end vertices and to
                                            ' IAi, the vertex of ii opposite that edge. For
                                            ' example, side 2 is edge 2-3 with vertex 1 opposite.
                                            If side = 1 Then
                                                iai1 = 1 : iai2 = 2 : IAi = 3
                                            ElseIf side = 2 Then
                                                iai1 = 2 : iai2 = 3 : IAi = 1
                                            ElseIf side = 3 Then
                                                iai1 = 3 : iai2 = 1 : IAi = 2
                                            End If
                                        End If
                                        If IAi > 0 AndAlso iai2 > 0 AndAlso iai1 > 0 Then
                                            Dim inneran() As Double = Answer(ii).InnerAngles(True)
                                            ' The second triangle qualifies only if its own vertex
                                            ' opposite the shared edge is also near 90 degrees.
                                            If Math.Abs(inneran(IAi) - 90) < AngTol Then
                                                'it is a good match, now create the NewPoints.
                                                Dim NewPoints(4) As udtSpPoint
                                                ' The order IR, IJ, IAi, IK walks around the
                                                ' outline, replacing the shared edge with the detour
                                                ' through the other triangle's apex. This keeps the
                                                ' quadrilateral simple rather than self-crossing.
                                                NewPoints(1) = Answer(i).Points(IR).Clone()
                                                NewPoints(2) = Answer(i).Points(IJ).Clone()
                                                NewPoints(3) = Answer(ii).Points(IAi).Clone()
                                                NewPoints(4) = Answer(i).Points(IK).Clone()
                                                With Answer(i)
                                                    .TotalPoints = 4
                                                    ReDim .Points(4)
                                                    For l As Integer = 1 To 4
                                                        .Points(l) = NewPoints(l).Clone()
                                                    Next l
                                                End With
                                                ' Triangle ii is only flagged dead here; the
                                                ' compaction below removes it from Answer.
                                                Answer(ii).alive = False
                                                done = True
                                                Used(i) = True
                                                Used(ii) = True
                                                ' Stops searching for partners, and the done test
                                                ' then leaves the vertex loop, so triangle i merges
                                                ' at most once.
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next ii
                            End If
                            If done Then
                                Exit For
                            End If
                        End If
                    Next J
                End If
            Next i
            ' Rebuilds Answer with only alive entries, in their original order, starting at index
            ' 1. Entries that were never alive, such as freshly initialized areas, are dropped
            ' too. If none survive, totAns becomes 0 and Answer keeps only slot 0.
            Dim NAlives As Integer = 0
            Dim tempAnswer(totAns) As udtSpArea
            For n As Integer = 1 To totAns
                If Answer(n).alive Then
                    NAlives = NAlives + 1
                    tempAnswer(NAlives) = Answer(n).Clone
                End If
            Next n
            ReDim Preserve tempAnswer(NAlives)
            totAns = NAlives
            ReDim Answer(totAns)
            For n As Integer = 1 To NAlives
                Answer(n) = tempAnswer(n).Clone()
            Next n
            Return True
        End Function

        ''' <summary>
        ''' Computes weighted area, first moments and second moments of the closed polygon by
        ''' summing, per edge, a rectangle from y = 0 up to the start point plus the triangle
        ''' between the edge and that rectangle. Each term is scaled by factor*Weight. With
        ''' UseCentroid, a first pass finds the centroid, and the second pass reports moments about
        ''' it. Otherwise cx = cy = 0 and moments are about the origin.
        ''' </summary>
        Friend Sub GetBasicProperties(ByVal UseCentroid As Boolean, ByRef Area As Double, ByRef QX As Double, ByRef QY As Double, ByRef Ixx As Double, ByRef Iyy As Double, ByRef Ixy As Double, ByRef cx As Double, ByRef cy As Double)
            Dim x1 As Double
            Dim y1 As Double
            Dim X2 As Double
            Dim Y2 As Double
            Dim TotalPoints As Integer
            TotalPoints = Me.TotalPoints
            ' A Weight of 0 zeroes every contribution, so Area is 0. With UseCentroid, the
            ' centroid divisions then yield NaN instead of raising an error.
            Dim weight_Renamed As Double = Me.factor * Me.Weight
            'Calculated Values.

            Dim i As Integer
            Dim x As Double, y As Double, base_Renamed As Double, height As Double, area_s As Double, A As Double, B As Double, Qx_i As Double, QY_i As Double, Ixx_i As Double, Iyy_i As Double, Ixy_i As Double
            'Initialize the Properties
            Area = 0
            Ixx = 0
            Iyy = 0
            QX = 0
            QY = 0
            Ixy = 0
            cx = 0
            cy = 0
            If UseCentroid = True Then
                For i = 1 To TotalPoints
                    If i < TotalPoints Then
                        x1 = Points(i).X : y1 = Points(i).Y : X2 = Points(i + 1).X : Y2 = Points(i + 1).Y
                    Else
                        x1 = Points(i).X : y1 = Points(i).Y : X2 = Points(1).X : Y2 = Points(1).Y
                    End If
                    ' Per edge, base is dx, height is dy, area_s = dx*dy/2 is the triangle, and A
                    ' = dx*y1 is the rectangle below it. Their sum is signed: a unit square listed
                    ' counter-clockwise from (0,0) gets -1 from edge (1,1)-(0,1) and 0 from the
                    ' rest, so Area = -1. Listed clockwise, it gives +1.
                    base_Renamed = X2 - x1 : y = y1 : height = Y2 - y1
                    area_s = 0.5 * base_Renamed * height
                    A = base_Renamed * y
                    ' Qx_i sums x-centroid times area, using x1+2dx/3 for the triangle and x1+dx/2
                    ' for the rectangle. QY_i likewise sums y-centroid times area. They are
                    ' cross-assigned below, so QX ends as the integral of y dA and QY as the
                    ' integral of x dA.
                    Qx_i = (x1 + 2 * base_Renamed / 3) * area_s + (x1 + base_Renamed / 2) * A
                    QY_i = (y1 + height / 3) * area_s + y / 2 * A
                    Area = Area + (area_s + A) * weight_Renamed
                    QX = QX + QY_i * weight_Renamed
                    QY = QY + Qx_i * weight_Renamed
                Next i
                ' Centroid is moment over area. For the clockwise unit square, QY = 0.5 and Area =
                ' 1, so cx = 0.5.
                cx = QY / Area
                cy = QX / Area
                ' The totals are reset so the second loop recomputes everything about the
                ' centroid. The first-pass values serve only to find cx and cy.
                Area = 0
                Ixx = 0
                Iyy = 0
                QX = 0
                QY = 0
                Ixy = 0
            End If
            ' The same per-edge decomposition as above, now on coordinates shifted by the
            ' centroid. When UseCentroid is on, QX and QY come out near zero.
            For i = 1 To TotalPoints
                If i < TotalPoints Then
                    x1 = Points(i).X : y1 = Points(i).Y : X2 = Points(i + 1).X : Y2 = Points(i + 1).Y
                Else
                    x1 = Points(i).X : y1 = Points(i).Y : X2 = Points(1).X : Y2 = Points(1).Y
                End If
                'Move the coordinate system to have origin in the centroid
                x1 = x1 - cx : y1 = y1 - cy
                X2 = X2 - cx : Y2 = Y2 - cy
                base_Renamed = X2 - x1 : y = y1 : height = Y2 - y1
                area_s = 0.5 * base_Renamed * height
                A = base_Renamed * y
                Qx_i = (x1 + 2 * base_Renamed / 3) * area_s + (x1 + base_Renamed / 2) * A
                QY_i = (y1 + height / 3) * area_s + y / 2 * A
                ' Each piece adds its own centroidal moment plus area times the squared centroid
                ' offset, which is the parallel-axis rule. Ixx_i uses x-distances and Iyy_i uses
                ' y-distances.
                Ixx_i = (y * base_Renamed ^ 3) / 12 + A * (x1 + base_Renamed / 2) ^ 2
                Ixx_i = Ixx_i + (height * base_Renamed ^ 3) / 36 + area_s * (2 * base_Renamed / 3 + x1) ^ 2
                Iyy_i = (base_Renamed * y ^ 3) / 12 + A * (y / 2) ^ 2
                Iyy_i = Iyy_i + (base_Renamed * height ^ 3) / 36 + area_s * (height / 3 + y) ^ 2
                Ixy_i = base_Renamed * y * (base_Renamed / 2 + x1) * (y / 2)
                Ixy_i = Ixy_i + (1 / 72 * base_Renamed ^ 2 * height ^ 2) + area_s * (height / 3 + y) * (2 * base_Renamed / 3 + x1)
                Area = Area + (area_s + A) * weight_Renamed
                ' Cross-assigned like the first moments: Ixx receives the y-distance sum and Iyy
                ' the x-distance sum. The results are signed with Area, so reversing the point
                ' order flips all of them.
                Ixx = Ixx + Iyy_i * weight_Renamed
                Iyy = Iyy + Ixx_i * weight_Renamed
                Ixy = Ixy + Ixy_i * weight_Renamed
                QX = QX + QY_i * weight_Renamed
                QY = QY + Qx_i * weight_Renamed
            Next i
        End Sub
        ''' <summary>
        ''' Fewer than three points always reports False. Otherwise the answer follows the sign of
        ''' CalculateAreaForChecking, and an area of exactly 0 reports True.
        ''' </summary>
        Friend Function IsCounterClockwise() As Boolean
            If TotalPoints <= 2 Then
                IsCounterClockwise = False
            Else
                Dim x(TotalPoints) As Double, y(TotalPoints) As Double
                For i As Integer = 1 To TotalPoints
                    x(i) = Points(i).X : y(i) = Points(i).Y
                Next i
                If CalculateAreaForChecking(x, y) < 0.0# Then
                    IsCounterClockwise = False
                Else
                    IsCounterClockwise = True
                End If
            End If
        End Function
        ''' <summary>
        ''' Reverses the point order only when IsCounterClockwise returns True. The copy into ap is
        ''' needed because reversing in place would overwrite points not yet moved. With 4 points,
        ''' Points(1) takes ap(4) and Points(4) takes ap(1).
        ''' </summary>
        Friend Sub MakeCounterClockWise()
            If IsCounterClockwise() Then
                Dim ap(TotalPoints) As udtSpPoint
                For i As Integer = 1 To TotalPoints
                    ap(i) = Points(i).Clone()
                Next i
                For i As Integer = 1 To TotalPoints
                    Points(i) = ap(TotalPoints + 1 - i).Clone()
                Next i
            End If
        End Sub
        ''' <summary>
        ''' Reverses the point order only when IsCounterClockwise returns False. That includes paths
        ''' of one or two points, for which IsCounterClockwise is always False.
        ''' </summary>
        Friend Sub MakeClockWise()
            If Not (IsCounterClockwise()) Then
                Dim ap(TotalPoints) As udtSpPoint
                For i As Integer = 1 To TotalPoints
                    ap(i) = Points(i).Clone()
                Next i
                For i As Integer = 1 To TotalPoints
                    Points(i) = ap(TotalPoints + 1 - i).Clone()
                Next i
            End If
        End Sub
        ''' <summary>
        ''' Tests every edge, including the closing edge from the last point back to point 1,
        ''' against inLine. Each hit is appended, so the result is 1-based, and an empty result has
        ''' upper bound 0.
        ''' </summary>
        Friend Function FindIntersectionPointsWithLine2D(ByVal inLine As udtSpLine) As udtSpPoint()
            Dim ians(0) As udtSpPoint
            Dim ic As Integer = 0
            Dim i As Integer
            For i = 1 To TotalPoints
                Dim Ln As udtSpLine
                If i < TotalPoints Then
                    Ln.pt1 = Points(i).Clone()
                    Ln.Pt2 = Points(i + 1).Clone()
                Else
                    Ln.pt1 = Points(i).Clone()
                    Ln.Pt2 = Points(1).Clone()
                End If
                Dim pt As udtSpPoint
                ' pt is read only when the call reports an intersection. The two flags are passed
                ' unchanged to FindIntersectionPoint2D.
                If inLine.FindIntersectionPoint2D(Ln, pt, True, False) Then
                    ic = ic + 1
                    ReDim Preserve ians(ic)
                    ians(ic) = pt.Clone
                End If
            Next i
            Return (ians)
        End Function


        ''' <summary>
        ''' Copies every field into new arrays, but also repairs TotalPoints on the source itself.
        ''' With Points Nothing, both counts become 0. A count that is 0 or exceeds UBound(Points)
        ''' is set to UBound(Points); for example, 9 with Points(0 To 6) becomes 6.
        ''' </summary>
        Public Function Clone() As udtSpArea
            Const Cmn As String = "Clone"
            Clone.n = n
            If Points Is Nothing Then
                ReDim Clone.Points(0)
                TotalPoints = 0
                Clone.TotalPoints = TotalPoints
            Else
                If TotalPoints > UBound(Points) OrElse TotalPoints = 0 Then
                    TotalPoints = UBound(Points)
                End If
                Clone.TotalPoints = TotalPoints
                ReDim Clone.Points(Clone.TotalPoints)
                For i As Integer = 1 To Clone.TotalPoints
                    Clone.Points(i) = Points(i).Clone()
                Next i
            End If
            Clone.factor = factor
            Clone.Weight = Weight
            Clone.Tag = Tag
            Clone.alive = alive
            Clone.MatTag = MatTag
            Clone.IDName = IDName
            If wallPoints Is Nothing Then
                ReDim Clone.wallPoints(0)
            Else
                ' wallPoints is copied with Array.Clone, which copies the elements without calling
                ' their Clone.
                Clone.wallPoints = wallPoints.Clone()
            End If
            Clone.GeometryArea = GeometryArea
            Clone.Limits = Limits.Clone
            Return Clone
        End Function
        ''' <summary>
        ''' Leaves the area dead (alive = False) with empty arrays.
        ''' MergeTwoTrianglesToMakeGoodRectangles would drop such an entry during compaction.
        ''' </summary>
        Public Function Initialize() As Boolean
            Const Cmn As String = "Initialize"
            n = 0
            TotalPoints = 0
            ReDim Points(0)
            factor = 0
            Weight = 0.0#
            Tag = ""
            alive = False
            MatTag = ""
            IDName = ""
            ReDim wallPoints(0)
            GeometryArea = 0.0#
            Limits.initialize()
            Return True
        End Function
        ''' <summary>
        ''' If all four arrays are Nothing, nothing changes. Otherwise the point count is the upper
        ''' bound of the first non-Nothing array, taken in X, Y, Z, tags order. The other supplied
        ''' arrays must reach that index. Coordinates are divided by LengthFactor; components with
        ''' no array stay at their default because ReDim recreates Points.
        ''' </summary>
        Public Sub IntializeFromCoords(ByVal XCoords() As Double, ByVal YCoords() As Double, ByVal ZCoords() As Double, ByVal tags() As String, ByVal LengthFactor As Double)
            If XCoords Is Nothing And YCoords Is Nothing And ZCoords Is Nothing And tags Is Nothing Then
                Exit Sub
            End If
            If XCoords IsNot Nothing Then
                TotalPoints = UBound(XCoords)
            ElseIf YCoords IsNot Nothing Then
                TotalPoints = UBound(YCoords)
            ElseIf ZCoords IsNot Nothing Then
                TotalPoints = UBound(ZCoords)
            ElseIf tags IsNot Nothing Then
                TotalPoints = UBound(tags)
            End If
            ReDim Points(TotalPoints)
            For s As Integer = 1 To TotalPoints
                If XCoords IsNot Nothing Then
                    Points(s).X = XCoords(s) / LengthFactor
                End If
                If YCoords IsNot Nothing Then
                    Points(s).Y = YCoords(s) / LengthFactor
                End If
                If ZCoords IsNot Nothing Then
                    Points(s).Z = ZCoords(s) / LengthFactor
                End If
                If tags IsNot Nothing Then
                    Points(s).Tag = tags(s)
                End If
            Next s
        End Sub
        ''' <summary>
        ''' Writes slots 1 to TotalPoints of each array, multiplying by LengthFactor. This undoes
        ''' the division in IntializeFromCoords, so a round trip with the same factor returns the
        ''' original coordinates.
        ''' </summary>
        Public Sub GetCoords(ByRef XCoords() As Double, ByRef YCoords() As Double, ByRef ZCoords() As Double, ByVal LengthFactor As Double)
            Memory1DoublePreserve(XCoords, TotalPoints)
            Memory1DoublePreserve(YCoords, TotalPoints)
            Memory1DoublePreserve(ZCoords, TotalPoints)
            For s As Integer = 1 To TotalPoints
                XCoords(s) = Points(s).X * LengthFactor
                YCoords(s) = Points(s).Y * LengthFactor
                ZCoords(s) = Points(s).Z * LengthFactor
            Next s
        End Sub
#End Region 'public functions


    End Structure

    ''' <summary>
    ''' Section data for a shape: origin, angle, area and second moments, a factor and weight, and
    ''' its boundary paths from index 1.
    ''' </summary>
    Friend Structure udtSpShape
        Public Xo As Double, Yo As Double, angle As Double, area As Double
        Public Ixx As Double, Iyy As Double, Ixy As Double
        Public factor As Integer, Weight As Double
        Public paths() As udtSpArea


        ''' <summary>
        ''' Deep copies paths by cloning each entry from 1 upward. Slot 0 of the copy is left at its
        ''' default.
        ''' </summary>
        Public Function Clone() As udtSpShape
            Const Cmn As String = "Clone"

            With Clone
                .Xo = Xo : .Yo = Yo : .angle = angle : .area = area
                .Ixx = Ixx : .Iyy = Iyy : .Ixy = Ixy
                .factor = factor : .Weight = Weight
                If paths Is Nothing Then
                    ReDim .paths(0)
                Else
                    ReDim .paths(UBound(paths))
                    For i As Integer = 1 To UBound(paths)
                        .paths(i) = paths(i).Clone()
                    Next i
                End If
            End With
        End Function

        Public Function Initialize() As Boolean
            Xo = 0.0#
            Yo = 0.0#
            angle = 0.0#
            area = 0.0#
            Ixx = 0.0#
            Iyy = 0.0#
            Ixy = 0.0#
            factor = 0
            Weight = 0.0#
            ReDim paths(0)
            Return True
        End Function

    End Structure

    ''' <summary>
    ''' Three points plus text fields for a dimension annotation. Clone and Initialize pass each
    ''' point through its own Clone or Initialize.
    ''' </summary>
    Friend Structure udtSPDimLine
        Public pt1 As udtSpPoint, Pt2 As udtSpPoint, pt3 As udtSpPoint
        Public Text As String, Caption As String, Desc As String, Alignment As String
        Public Tag As String

        Public Function Clone() As udtSPDimLine
            Const Cmn As String = "Clone"

            With Clone
                .pt1 = pt1.Clone()
                .Pt2 = Pt2.Clone()
                .pt3 = pt3.Clone()
                .Text = Text
                .Caption = Caption
                .Desc = Desc
                .Alignment = Alignment
                .Tag = Tag
            End With
        End Function

        Public Function Initialize() As Boolean
            pt1.Initialize()
            Pt2.Initialize()
            pt3.Initialize()
            Text = ""
            Caption = ""
            Desc = ""
            Alignment = ""
            Tag = ""
            Return True
        End Function
    End Structure

    ''' <summary>
    ''' Two faces plus a tag. Copies go through udtSpArea.Clone, so cloning also applies that
    ''' method's TotalPoints repair to each face.
    ''' </summary>
    Friend Structure udtSpVolume
        Public face1 As udtSpArea, face2 As udtSpArea, Tag As String

        Public Function Clone() As udtSpVolume
            Const Cmn As String = "Clone"

            With Clone
                .face1 = face1.Clone()
                .face2 = face2.Clone()
                .Tag = Tag
            End With
        End Function

        Public Function Initialize() As Boolean
            face1.Initialize()
            face2.Initialize()
            Tag = ""
            Return True
        End Function

    End Structure

    ''' <summary>
    ''' A single point with a diameter and text identifiers. Dia is Single.
    ''' </summary>
    Friend Structure udtSpBar
        Public pt1 As udtSpPoint, Dia As Single, Desig As String, Code As String, name As String

        Public Function Clone() As udtSpBar
            Const Cmn As String = "Clone"

            With Clone
                .pt1 = pt1.Clone()
                .Dia = Dia : .Desig = Desig : .Code = Code : .name = name
            End With
        End Function

        Public Function Initialize() As Boolean
            pt1.Initialize()
            Dia = 0.0#
            Desig = ""
            Code = ""
            name = ""
            Return True
        End Function

    End Structure

    ''' <summary>
    ''' Arc endpoints, centre, radius and two angles. totPoints is stored as Single even though it
    ''' is a count.
    ''' </summary>
    Friend Structure udtSpArc
        Dim Pt1No As Short 'used as temporary id
        Dim pt1 As udtSpPoint, Pt2 As udtSpPoint, center As udtSpPoint, Radius As Single, theta1 As Single, theta2 As Single
        Dim totPoints As Single, length As Single

        Public Function Clone() As udtSpArc
            Const Cmn As String = "Clone"

            With Clone
                .Pt1No = Pt1No
                .pt1 = pt1.Clone()
                .Pt2 = Pt2.Clone()
                .center = center.Clone()
                .Radius = Radius : .theta1 = theta1 : .theta2 = theta2 : .totPoints = totPoints
                .length = length
            End With
        End Function

        Public Function Initialize() As Boolean
            Pt1No = 0
            pt1.Initialize()
            Pt2.Initialize()
            center.Initialize()
            Radius = 0.0#
            theta1 = 0.0#
            theta2 = 0.0#
            totPoints = 0.0#
            length = 0.0#
            Return True
        End Function

    End Structure

    Friend Structure udtSpPoints
        Public Points() As udtSpPoint
        Public Tag As String

        ''' <summary>
        ''' Array.Clone copies the point elements without calling udtSpPoint.Clone on each.
        ''' udtSpAreas and udtSpShapes clone element by element instead.
        ''' </summary>
        Public Function Clone() As udtSpPoints
            Const Cmn As String = "Clone"

            With Clone
                If Points Is Nothing Then
                    ReDim .Points(0)
                Else
                    .Points = Points.Clone()
                End If
                .Tag = Tag
            End With
        End Function

        Public Function Initialize() As Boolean
            ReDim Points(0)
            Tag = ""
            Return True
        End Function

    End Structure

    Friend Structure udtSpPointAreas
        Public Points() As udtSpPointArea
        Public Tag As String
        Public factor As Single

        ''' <summary>
        ''' Like udtSpPoints: the array is copied with Array.Clone, and factor is carried over.
        ''' </summary>
        Public Function Clone() As udtSpPointAreas
            Const Cmn As String = "Clone"

            With Clone
                If Points Is Nothing Then
                    ReDim .Points(0)
                Else
                    .Points = Points.Clone()
                End If
                .Tag = Tag
                .factor = factor
            End With
        End Function

        Public Function Initialize() As Boolean
            ReDim Points(0)
            Tag = ""
            factor = 0.0#
            Return True
        End Function
    End Structure

    Friend Structure udtSpLines
        Public lines() As udtSpLine
        Public Tag As String

        Public Function Clone() As udtSpLines
            Const Cmn As String = "Clone"

            With Clone
                If lines Is Nothing Then
                    ReDim .lines(0)
                Else
                    .lines = lines.Clone()
                End If
                .Tag = Tag
            End With
        End Function

        Public Function Initialize() As Boolean
            ReDim lines(0)
            Tag = ""
            Return True
        End Function

    End Structure

    Friend Structure udtSpAreas
        Public Areas() As udtSpArea
        Public Tag As String
        Public factor As Single

        ''' <summary>
        ''' Clones each area from index 1, so udtSpArea.Clone runs, including its count repair. Slot
        ''' 0 of the copy stays default.
        ''' </summary>
        Public Function Clone() As udtSpAreas
            Const Cmn As String = "Clone"

            With Clone
                If Areas Is Nothing Then
                    ReDim .Areas(0)
                Else
                    ReDim .Areas(UBound(Areas))
                    For i As Integer = 1 To UBound(Areas)
                        .Areas(i) = Areas(i).Clone()
                    Next i
                End If
                .Tag = Tag
                .factor = factor
            End With
        End Function

        Public Function Initialize() As Boolean
            ReDim Areas(0)
            Tag = ""
            factor = 0.0#
            Return True
        End Function

    End Structure

    Friend Structure udtSpShapes
        Public shapes() As udtSpShape
        Public Tag As String

        Public Function Clone() As udtSpShapes
            Const Cmn As String = "Clone"

            With Clone
                If shapes Is Nothing Then
                    ReDim .shapes(0)
                Else
                    ReDim .shapes(UBound(shapes))
                    For i As Integer = 1 To UBound(shapes)
                        .shapes(i) = shapes(i).Clone()
                    Next i
                End If
                .Tag = Tag
            End With
        End Function

        Public Function Initialize() As Boolean
            ReDim shapes(0)
            Tag = ""
            Return True
        End Function

    End Structure

    Friend Structure udtSpVolumes
        Public Volumes() As udtSpVolume
        Public Tag As String

        Public Function Clone() As udtSpVolumes
            Const Cmn As String = "Clone"

            With Clone
                If Volumes Is Nothing Then
                    ReDim .Volumes(0)
                Else
                    ReDim .Volumes(UBound(Volumes))
                    For i As Integer = 1 To UBound(Volumes)
                        .Volumes(i) = Volumes(i).Clone()
                    Next i
                End If
                .Tag = Tag
            End With
        End Function

        Public Function Initialize() As Boolean
            ReDim Volumes(0)
            Tag = ""
            Return True
        End Function

    End Structure

#End Region 'STRUCTURES

    ''' <summary>
    ''' A reference number r plus the element's bounding box. max and min use slots 1 to 3 for X, Y,
    ''' Z, matching UpdateMaxMin.
    ''' </summary>
    Private Structure TYElement
        Dim r As Integer 'number of the reference to the element
        Dim max() As Double
        Dim min() As Double

        Function Initialize() As Boolean
            r = 0
            ReDim max(3) : ReDim min(3)
            Return True
        End Function

        ''' <summary>
        ''' Expects max and min to exist, as Initialize guarantees.
        ''' </summary>
        Function Clone() As TYElement
            Const Cmn As String = "Clone"
            With Clone
                .r = r
                .max = max.Clone
                .min = min.Clone
            End With
        End Function
    End Structure

    ''' <summary>
    ''' A node of the region tree: child node numbers in SubRegion, depth in Level, the elements
    ''' stored at this node, and the node's box.
    ''' </summary>
    Private Structure TYOctRegion
        Dim NumberofSubRegions As Integer ' number of subregions and regions
        Dim SubRegion() As Integer ' reference number of sub-regions
        Dim Level As Integer
        Dim NumberofElements As Integer 'number of reference elements in octant
        Dim Element() As TYElement
        Dim max() As Double
        Dim min() As Double

        Function Initialize() As Boolean
            NumberofSubRegions = 0 : ReDim SubRegion(0)
            Level = 0
            NumberofElements = 0 : ReDim Element(0) : Element(0).Initialize()
            ReDim max(3) : ReDim min(3)
            Return True
        End Function

        ''' <summary>
        ''' Copies Element slots 0 through NumberofElements, so Element must have at least that many
        ''' slots. SubRegion, max and min must not be Nothing.
        ''' </summary>
        Function Clone() As TYOctRegion
            Const Cmn As String = "Clone"
            With Clone
                .NumberofSubRegions = NumberofSubRegions : .SubRegion = SubRegion.Clone()
                .Level = Level : .NumberofElements = NumberofElements
                ReDim .Element(.NumberofElements)
                For s As Integer = 0 To .NumberofElements
                    .Element(s) = Element(s).Clone()
                Next s
                .max = max.Clone() : .min = min.Clone()
            End With
        End Function

    End Structure

    Partial Friend Structure QuadRegionForUDTPointLineArea
        ''' <summary>
        ''' Base number of elements a leaf accepts before splitting. AddElementtoOctRegion raises
        ''' the limit by 10 for each level of depth.
        ''' </summary>
        Private MaxElements As Integer
        ''' <summary>
        ''' Depth cap: at level 9 or deeper a leaf accepts any number of elements instead of
        ''' splitting.
        ''' </summary>
        Private Const MaxLevels As Integer = 9
        Private Const AbsMaxElements As Integer = 1000
        Private OctRegionsNotPossible As Boolean
        ''' <summary>
        ''' Separate trees and node counts are kept for points, lines and areas.
        ''' </summary>
        Private OctRegionPoints() As TYOctRegion
        Private NumberOctRegionPoints As Integer
        Private OctRegionLines() As TYOctRegion
        Private NumberOctRegionLines As Integer
        Private OctRegionAreas() As TYOctRegion
        Private NumberOctRegionAreas As Integer
        Friend TotalPoints As Integer, Points() As udtSpPoint
        Friend TotalLines As Integer, Lines() As udtSpLine
        Friend TotalAreas As Integer, Areas() As udtSpArea


        ''' <summary>
        ''' Stores cloned copies of the inputs from index 1. With CalculateMaxMin, Max and Min are
        ''' reset to an inverted box and grown over every point, line endpoint and area vertex. With
        ''' no elements, Max stays -Double.MaxValue and Min Double.MaxValue. Without
        ''' CalculateMaxMin, the caller's Max and Min are left untouched.
        ''' </summary>
        Public Sub Initialize(ByVal InTotalPoints As Integer, ByVal InPoints() As udtSpPoint, ByVal InTotalLines As Integer, ByVal InLines() As udtSpLine, ByVal InTotalAreas As Integer, ByVal inAreas() As udtSpArea, ByRef Max() As Double, ByRef Min() As Double, ByVal CalculateMaxMin As Boolean)
            Dim i As Integer
            If CalculateMaxMin Then
                ReDim Max(3) : ReDim Min(3)
                For i = 1 To 3
                    Max(i) = -Double.MaxValue
                    Min(i) = Double.MaxValue
                Next
            End If
            If CalculateMaxMin Then
                TotalPoints = InTotalPoints
                ReDim Points(TotalPoints)
                For i = 1 To TotalPoints
                    Points(i) = InPoints(i).Clone()
                    UpdateMaxMin(Points(i), Max, Min)
                Next
                TotalLines = InTotalLines
                ReDim Lines(TotalLines)
                For i = 1 To TotalLines
                    Lines(i) = InLines(i).Clone()
                    UpdateMaxMin(Lines(i).pt1, Max, Min)
                    UpdateMaxMin(Lines(i).Pt2, Max, Min)
                Next
                TotalAreas = InTotalAreas
                ReDim Areas(TotalAreas)
                For i = 1 To TotalAreas
                    Areas(i) = inAreas(i).Clone()
                    For J As Integer = 1 To inAreas(i).TotalPoints
                        UpdateMaxMin(Areas(i).Points(J), Max, Min)
                    Next J
                Next
            Else
                TotalPoints = InTotalPoints
                ReDim Points(TotalPoints)
                For i = 1 To TotalPoints
                    Points(i) = InPoints(i).Clone()
                Next
                TotalLines = InTotalLines
                ReDim Lines(TotalLines)
                For i = 1 To TotalLines
                    Lines(i) = InLines(i).Clone()
                Next
                TotalAreas = InTotalAreas
                ReDim Areas(TotalAreas)
                For i = 1 To TotalAreas
                    Areas(i) = inAreas(i).Clone()
                Next
            End If
            ClearOctRegions() 'sets flag to rebuild the limits
        End Sub

        ''' <summary>
        ''' Slots 1, 2 and 3 track X, Y and Z, so both arrays need an upper bound of at least 3.
        ''' </summary>
        Public Sub UpdateMaxMin(ByVal InPt As udtSpPoint, ByRef Max() As Double, ByRef Min() As Double)
            If Max(1) < InPt.X Then Max(1) = InPt.X
            If Max(2) < InPt.Y Then Max(2) = InPt.Y
            If Max(3) < InPt.Z Then Max(3) = InPt.Z
            If Min(1) > InPt.X Then Min(1) = InPt.X
            If Min(2) > InPt.Y Then Min(2) = InPt.Y
            If Min(3) > InPt.Z Then Min(3) = InPt.Z
        End Sub

        ''' <summary>
        ''' Files element r, with bounding box Emax/Emin, into the tree starting from node startn.
        ''' It returns False if no node is found or any recursive insert fails. An element crossing
        ''' several child boxes is stored in each of them.
        ''' </summary>
        Private Function AddElementtoOctRegion(ByRef OctRegion() As TYOctRegion, ByRef NumberOctRegions As Integer, ByVal startn As Integer, ByVal r As Integer, ByRef Emax() As Double, ByRef Emin() As Double) As Boolean
            Dim i As Integer
            Dim whichOctRegion As Integer = ElementRegion(OctRegion, startn, Emax, Emin)
            If whichOctRegion > 0 Then
                Dim j As Integer, OctRegionMax() As Double, OctRegionMin() As Double
                ' An internal node keeps no elements itself: the element is passed to every child
                ' whose box it lies in or crosses.
                If OctRegion(whichOctRegion).NumberofSubRegions > 0 Then
                    For i = 1 To OctRegion(whichOctRegion).NumberofSubRegions
                        j = OctRegion(whichOctRegion).SubRegion(i)
                        OctRegionMax = OctRegion(j).max.Clone : OctRegionMin = OctRegion(j).min.Clone
                        If ElementInorTraversesRegion(Emax, Emin, OctRegionMax, OctRegionMin) Then
                            If AddElementtoOctRegion(OctRegion, NumberOctRegions, j, r, Emax, Emin) = False Then
                                Return (False)
                            End If
                        End If
                    Next i
                ElseIf OctRegion(whichOctRegion).NumberofElements < MaxElements + OctRegion(whichOctRegion).Level * 10 Or OctRegion(whichOctRegion).Level >= MaxLevels Then
                    ' Appends to the leaf while it holds fewer than MaxElements + 10*Level, or
                    ' without limit at the depth cap. For example, with MaxElements 50, a level-2
                    ' leaf accepts until it holds 70.
                    OctRegion(whichOctRegion).NumberofElements = OctRegion(whichOctRegion).NumberofElements + 1
                    i = OctRegion(whichOctRegion).NumberofElements
                    ReDim Preserve OctRegion(whichOctRegion).Element(i)
                    OctRegion(whichOctRegion).Element(i).r = r
                    OctRegion(whichOctRegion).Element(i).max = Emax.Clone
                    OctRegion(whichOctRegion).Element(i).min = Emin.Clone
                ElseIf OctRegion(whichOctRegion).Level < MaxLevels Then
                    ' A full leaf is divided, and the element is then routed to the new children
                    ' just like an internal node's.
                    Call DivideRegion(OctRegion, NumberOctRegions, whichOctRegion)
                    For i = 1 To OctRegion(whichOctRegion).NumberofSubRegions
                        j = OctRegion(whichOctRegion).SubRegion(i)
                        OctRegionMax = OctRegion(j).max.Clone : OctRegionMin = OctRegion(j).min.Clone
                        If ElementInorTraversesRegion(Emax, Emin, OctRegionMax, OctRegionMin) Then
                            If AddElementtoOctRegion(OctRegion, NumberOctRegions, j, r, Emax, Emin) = False Then
                                Return (False)
                            End If
                        End If
                    Next i
                Else
                    Return (False)
                End If
                Return (True)
            Else
                Return (False)
            End If
        End Function

    End Structure




#End Region 'NAME SPACE
End Module
