Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports CybeVo.modStrRalladorUtil
Imports CybeVo.modD_ANGLE
Imports CybeVo.modESD

Partial Module modMesh
    ''' <summary>
    ''' Smooths the mesh in place through Pts. pts1(J) holds indices into Pts of the neighbours of
    ''' node J, and pts2(J) holds indices into Areas of the areas touching it. All arrays are used
    ''' from index 1, and only nodes tagged "FREE" move.
    ''' </summary>
    Private Function LapLasModifiedPartNew( _
                        ByVal tOtPts As Integer, _
                        ByRef Pts() As udtSpPoint, _
                        ByVal pts1() As UdtIntegerIndex, _
                        ByVal pts2() As UdtIntegerIndex, _
                        ByVal TotAreas As Integer, _
                        ByVal Areas() As udtSpArea _
                                    ) As Boolean
        'PURPOSE
        'part 1
        'this Laplas only moves the nodes attached from free to frees along special areas with angles less than lalowdegs and greater than lahighdegs
        'part 2
        'at end we run normal Laplas with degrees 20 to 160
        'this is a laplas with a condition that checks to make sure that the point being moved is free and the original
        'angle is less than a prescribed maximum. The condition prevents points from being continuously moved on sucessive laplas.
        'There are two cases that have been found to provide improved results by integrating this laplas into the standard laplas.
        'The first case as mentioned above is a single sliver triangular element. The second case arises when there is a fine
        'mesh next to a coarse mesh. A series of divims by two properly spaced planes along a surface edge could still generate
        'a free point whose connecting elements are all fainly well shaped yet, at least one of its shape is poor. In this laplas all the
        'free points around the source will be moved force the shape measure higher selieving the poor element. They may also
        'improve the other elements attached to the free point.

        Dim J As Integer
        Dim k As Integer
        Dim K1 As Integer
        Dim K2 As Integer
        Dim K3 As Integer

        Dim Tl As Integer
        Dim loopcutter As Integer
        Dim lastStep As Integer
        Dim QPtsPerSide As Integer
        Dim Pl1 As Integer
        Dim offsetAngle As Double
        Dim tangentAngle As Double
        Dim i1 As Double
        Dim I34 As Double
        Dim I2 As Double
        Dim Angle(4) As Double
        Dim tang As Double

        Dim alpha As Double
        Dim pCenterX As Double
        Dim pCenterY As Double
        Dim DistTotal As Integer
        Dim pAveX As Double
        Dim pAveY As Double
        Dim DistAve As Double
        Dim AngAve As Double
        Dim j1 As Integer
        Dim P2 As Integer
        Dim theArea As Integer

        Dim sTotalFramesAllowed As Integer
        Dim da As Integer
        Dim nos As Integer
        Dim deg(4) As Integer
        Dim toProceed As Boolean
        Dim nx As Integer
        Dim max_interior_ang As Double
        Dim min_interior_ang As Double
        Dim naaa As Double
        Dim nbbb As Double
        Dim ncccC As Double
        Dim ndddd As Double
        Dim bogus_lines(0) As udtSpLine
        ' Part 1 makes two full passes over all nodes. Part 2 also makes two, where QPtsPerSide is
        ' only a pass counter.
        sTotalFramesAllowed = 2

        min_interior_ang = 20
        max_interior_ang = 160

        modQB.MeshingDisplayFormShowing = False
        DisplayLinesAreas(Areas, bogus_lines, Pts, "Before Laplas part 1", True)
        modQB.MeshingDisplayFormShowing = False

        'laplas algorithm, when free points are bounded by by squares or quadrilaterals
        For nos = 1 To sTotalFramesAllowed
            ' tag2 is cleared on every node at the start of each pass, fixed nodes included.
            For J = 1 To tOtPts
                Pts(J).tag2 = ""
                If Pts(J).Tag = "FREE" Then
                    'eihter we have a tangency distance of four or we have a circumscribed circle
                    tang = 0.19198621771937624#
                    alpha = 1.11
                    toProceed = True
                    ' Every area is scanned for every free node, so each pass costs the number of
                    ' nodes times the number of areas.
                    For da = 1 To TotAreas
                        deg(1) = Areas(da).Points(1).n
                        deg(2) = Areas(da).Points(2).n
                        deg(3) = Areas(da).Points(3).n
                        If Areas(da).TotalPoints = 4 Then
                            deg(4) = Areas(da).Points(4).n
                        Else
                            deg(4) = Areas(da).Points(1).n
                        End If
                        ' For triangles deg(4) repeats corner 1, so this four-way membership test
                        ' works for both shapes.
                        If deg(1) <> J And deg(2) <> J And deg(3) <> J And deg(4) <> J Then GoTo l22
                        Select Case Areas(da).TotalPoints
                            Case 3
                                'triangulars
                                toProceed = False
                                Angle(1) = d_angle(Pts(deg(1)).X, Pts(deg(1)).Y, Pts(deg(2)).X, Pts(deg(2)).Y, Pts(deg(3)).X, Pts(deg(3)).Y)
                                Angle(2) = d_angle(Pts(deg(2)).X, Pts(deg(2)).Y, Pts(deg(3)).X, Pts(deg(3)).Y, Pts(deg(1)).X, Pts(deg(1)).Y)
                                Angle(3) = d_angle(Pts(deg(3)).X, Pts(deg(3)).Y, Pts(deg(1)).X, Pts(deg(1)).Y, Pts(deg(2)).X, Pts(deg(2)).Y)
                                If Angle(1) > tang And Angle(2) > tang And Angle(3) > tang Then GoTo l22
                                ' A triangle corner moves only when it is this node, its angle is
                                ' at or below tang, and both other corners are not "FREE".
                                If (deg(1) = J And Pts(deg(1)).Tag = "FREE") And (Pts(deg(2)).Tag <> "FREE" And Pts(deg(3)).Tag <> "FREE") And Angle(1) <= tang Then
                                    Pts(J).tag2 = "must_not_be_moved"
                                    'find the offset
                                    'this is von muses circle
                                    'first case two colliniar points the angle is pi
                                    offsetAngle = Angle(1) / 2.0
                                    'find the common angle tangent
                                    tangentAngle = Atan2(Pts(deg(2)).Y - Pts(deg(1)).Y, Pts(deg(2)).X - Pts(deg(1)).X)
                                    ' I2 is the distance from the sliver corner to the midpoint of
                                    ' its opposite side. With the corner at (0,0) and the others
                                    ' at (10,1) and (10,-1), I2 is 10 and the step is 11.1 long.
                                    i1 = Pts(deg(1)).Y - 0.5 * (Pts(deg(2)).Y + Pts(deg(3)).Y)
                                    I34 = Pts(deg(1)).X - 0.5 * (Pts(deg(2)).X + Pts(deg(3)).X)
                                    I2 = Hypot(i1, I34)
                                    ' The step direction is half the corner angle measured from
                                    ' the edge to the next corner, as in the quadrilateral
                                    ' branches.
                                    Pts(deg(1)).X = Pts(deg(1)).X + I2 * alpha * Cos(offsetAngle + tangentAngle)
                                    Pts(deg(1)).Y = Pts(deg(1)).Y + I2 * alpha * Sin(offsetAngle + tangentAngle)
                                    ' Jumping to nextPoint skips the remaining areas, the freeze
                                    ' after the loop and the averaging. The node therefore stays
                                    ' "FREE" and can be moved again in the next pass and in part
                                    ' 2.
                                    GoTo nextPoint
                                ElseIf (deg(2) = J And Pts(deg(2)).Tag = "FREE") And (Pts(deg(3)).Tag <> "FREE" And Pts(deg(1)).Tag <> "FREE") And Angle(2) <= tang Then
                                    Pts(J).tag2 = "must_not_be_moved"
                                    'find the offset
                                    'this is von muses circle
                                    'first case two colliniar points the angle is pi
                                    offsetAngle = Angle(2) / 2.0
                                    'find the common angle tangent
                                    tangentAngle = Atan2(Pts(deg(3)).Y - Pts(deg(2)).Y, Pts(deg(3)).X - Pts(deg(2)).X)
                                    I2 = Pts(deg(2)).Y - 0.5 * (Pts(deg(3)).Y + Pts(deg(1)).Y)
                                    i1 = Pts(deg(2)).X - 0.5 * (Pts(deg(3)).X + Pts(deg(1)).X)
                                    I34 = Hypot(I2, i1)
                                    Pts(deg(2)).X = Pts(deg(2)).X + I34 * alpha * Cos(offsetAngle + tangentAngle)
                                    Pts(deg(2)).Y = Pts(deg(2)).Y + I34 * alpha * Sin(offsetAngle + tangentAngle)
                                    GoTo nextPoint
                                ElseIf (deg(3) = J And Pts(deg(3)).Tag = "FREE") And (Pts(deg(1)).Tag <> "FREE" And Pts(deg(2)).Tag <> "FREE") And Angle(3) <= tang Then
                                    Pts(J).tag2 = "must_not_be_moved"
                                    'find the offset
                                    'this is von muses circle
                                    'first case two colliniar points the angle is pi
                                    offsetAngle = Angle(3) / 2.0
                                    'find the common angle tangent
                                    tangentAngle = Atan2(Pts(deg(1)).Y - Pts(deg(3)).Y, Pts(deg(1)).X - Pts(deg(3)).X)
                                    i1 = Pts(deg(3)).Y - 0.5 * (Pts(deg(2)).Y + Pts(deg(1)).Y)
                                    I34 = Pts(deg(3)).X - 0.5 * (Pts(deg(2)).X + Pts(deg(1)).X)
                                    I2 = Hypot(i1, I34)
                                    Pts(deg(3)).X = Pts(deg(3)).X + I2 * alpha * Cos(offsetAngle + tangentAngle)
                                    Pts(deg(3)).Y = Pts(deg(3)).Y + I2 * alpha * Sin(offsetAngle + tangentAngle)
                                    GoTo nextPoint
                                End If
                            Case Else 'is_equal(4)
                                'quadrilaterals
                                'find the planar angles
                                Angle(1) = d_angle(Pts(deg(1)).X, Pts(deg(1)).Y, Pts(deg(2)).X, Pts(deg(2)).Y, Pts(deg(4)).X, Pts(deg(4)).Y)
                                Angle(2) = d_angle(Pts(deg(2)).X, Pts(deg(2)).Y, Pts(deg(3)).X, Pts(deg(3)).Y, Pts(deg(1)).X, Pts(deg(1)).Y)
                                Angle(3) = d_angle(Pts(deg(3)).X, Pts(deg(3)).Y, Pts(deg(4)).X, Pts(deg(4)).Y, Pts(deg(2)).X, Pts(deg(2)).Y)
                                Angle(4) = d_angle(Pts(deg(4)).X, Pts(deg(4)).Y, Pts(deg(1)).X, Pts(deg(1)).Y, Pts(deg(3)).X, Pts(deg(3)).Y)
                                If toProceed Then
                                    For nx = 1 To 4
                                        ' Once one quadrilateral corner falls outside pi/2 plus or
                                        ' minus tang, toProceed stays False for this node for the
                                        ' rest of the area scan.
                                        If Abs(Angle(nx) - Math.PI / 2) > tang Then
                                            toProceed = False
                                            Exit For
                                        End If
                                    Next
                                End If
                                If Angle(1) > tang And Angle(2) > tang And Angle(3) > tang And Angle(4) > tang Then GoTo l22

                                ' The angle tested is the one at the opposite corner deg(3), not
                                ' the one at deg(1). The other three corners must all be fixed.
                                If (deg(1) = J And Pts(deg(1)).Tag = "FREE") And (Pts(deg(2)).Tag <> "FREE" And Pts(deg(3)).Tag <> "FREE") And Pts(deg(4)).Tag <> "FREE" And Angle(3) <= tang Then
                                    Pts(J).tag2 = "must_not_be_moved"
                                    'find the offset
                                    'this is von muses circle
                                    'first case two colliniar points the angle is pi
                                    offsetAngle = Angle(3) / 2
                                    'find the common angle tangent
                                    tangentAngle = Atan2(Pts(deg(4)).Y - Pts(deg(3)).Y, Pts(deg(4)).X - Pts(deg(3)).X)
                                    i1 = Pts(deg(3)).Y - 0.5 * (Pts(deg(1)).Y + Pts(deg(4)).Y)
                                    I34 = Pts(deg(3)).X - 0.5 * (Pts(deg(1)).X + Pts(deg(4)).X)
                                    I2 = Hypot(i1, I34)
                                    ' A quadrilateral's free corner is rebuilt from the opposite
                                    ' corner deg(3). It is placed alpha times I2 away, along the
                                    ' edge direction from deg(3) to deg(4) turned by half the
                                    ' angle at deg(3). The other three branches do the same with
                                    ' the corner indices rotated.
                                    Pts(deg(1)).X = Pts(deg(3)).X + I2 * alpha * Cos(offsetAngle + tangentAngle)
                                    Pts(deg(1)).Y = Pts(deg(3)).Y + I2 * alpha * Sin(offsetAngle + tangentAngle)
                                    GoTo nextPoint
                                ElseIf (deg(2) = J And Pts(deg(2)).Tag = "FREE") And (Pts(deg(3)).Tag <> "FREE" And Pts(deg(4)).Tag <> "FREE") And Pts(deg(1)).Tag <> "FREE" And Angle(4) <= tang Then
                                    Pts(J).tag2 = "must_not_be_moved"
                                    'find the offset
                                    'this is von muses circle
                                    'first case two colliniar points the angle is pi
                                    offsetAngle = Angle(4) / 2
                                    'find the common angle tangent
                                    tangentAngle = Atan2(Pts(deg(1)).Y - Pts(deg(4)).Y, Pts(deg(1)).X - Pts(deg(4)).X)
                                    I2 = Pts(deg(4)).Y - 0.5 * (Pts(deg(2)).Y + Pts(deg(1)).Y)
                                    i1 = Pts(deg(4)).X - 0.5 * (Pts(deg(2)).X + Pts(deg(1)).X)
                                    I34 = Hypot(I2, i1)
                                    Pts(deg(2)).X = Pts(deg(4)).X + I34 * alpha * Cos(offsetAngle + tangentAngle)
                                    Pts(deg(2)).Y = Pts(deg(4)).Y + I34 * alpha * Sin(offsetAngle + tangentAngle)
                                    GoTo nextPoint
                                ElseIf (deg(3) = J And Pts(deg(3)).Tag = "FREE") And (Pts(deg(4)).Tag <> "FREE" And Pts(deg(1)).Tag <> "FREE") And Pts(deg(2)).Tag <> "FREE" And Angle(1) <= tang Then
                                    Pts(J).tag2 = "must_not_be_moved"
                                    'find the offset
                                    'this is von muses circle
                                    'first case two colliniar points the angle is pi
                                    offsetAngle = Angle(1) / 2
                                    'find the common angle tangent
                                    tangentAngle = Atan2(Pts(deg(2)).Y - Pts(deg(1)).Y, Pts(deg(2)).X - Pts(deg(1)).X)
                                    I2 = Pts(deg(1)).Y - 0.5 * (Pts(deg(3)).Y + Pts(deg(2)).Y)
                                    i1 = Pts(deg(1)).X - 0.5 * (Pts(deg(3)).X + Pts(deg(2)).X)
                                    I34 = Hypot(I2, i1)
                                    Pts(deg(3)).X = Pts(deg(1)).X + I34 * alpha * Cos(offsetAngle + tangentAngle)
                                    Pts(deg(3)).Y = Pts(deg(1)).Y + I34 * alpha * Sin(offsetAngle + tangentAngle)
                                    GoTo nextPoint
                                ElseIf (deg(4) = J And Pts(deg(4)).Tag = "FREE") And (Pts(deg(1)).Tag <> "FREE" And Pts(deg(2)).Tag <> "FREE") And Pts(deg(3)).Tag <> "FREE" And Angle(2) <= tang Then
                                    Pts(J).tag2 = "must_not_be_moved"
                                    'find the offset
                                    'this is von muses circle
                                    'first case two colliniar points the angle is pi
                                    offsetAngle = Angle(2) / 2
                                    'find the common angle tangent
                                    tangentAngle = Atan2(Pts(deg(3)).Y - Pts(deg(2)).Y, Pts(deg(3)).X - Pts(deg(2)).X)
                                    i1 = Pts(deg(2)).Y - 0.5 * (Pts(deg(4)).Y + Pts(deg(3)).Y)
                                    I2 = Pts(deg(2)).X - 0.5 * (Pts(deg(4)).X + Pts(deg(3)).X)
                                    I34 = Hypot(i1, I2)
                                    Pts(deg(4)).X = Pts(deg(2)).X + I34 * alpha * Cos(offsetAngle + tangentAngle)
                                    Pts(deg(4)).Y = Pts(deg(2)).Y + I34 * alpha * Sin(offsetAngle + tangentAngle)
                                    GoTo nextPoint
                                End If
                        End Select
                        ' This is reached when an area touching J has a corner at or below tang
                        ' but none of the branches above applied. J then stays where it is for
                        ' this pass, with no averaging and no freezing.
                        GoTo nextPoint
l22:
                    Next
                    ' toProceed is still True here only when every area touching this node is a
                    ' quadrilateral with all corners within tang of a right angle. Overwriting
                    ' Tag takes the node out of "FREE", so it is skipped in
                    ' the second pass of part 1 and in all of part 2.
                    If toProceed Then
                        Pts(J).Tag = "must_not_be_moved"
                        Pts(J).tag2 = "must_not_be_moved"
                    Else
                        pCenterX = Pts(J).X
                        pCenterY = Pts(J).Y
                        pAveX = 0
                        pAveY = 0
                        ' average node to node distance
                        For J1 = 1 To pts1(J).Total
                            'node to node distance is the total point to area angle
                            pAveX = pAveX + Pts(pts1(J).Value(J1)).X
                            pAveY = pAveY + Pts(pts1(J).Value(J1)).Y
                        Next J1
                        ' pts1(J).Total must be positive. With no neighbours, 0/0 gives NaN
                        ' coordinates that then spread into later averages.
                        pAveX = pAveX / pts1(J).Total
                        pAveY = pAveY / pts1(J).Total
                        ' DistAve and AngAve hold the step to the average in polar form, so
                        ' backing off keeps the node on the line between its start and the
                        ' average.
                        DistAve = Hypot(pAveY - pCenterY, pAveX - pCenterX)
                        AngAve = Atan2(pAveY - pCenterY, pAveX - pCenterX)
                        P2 = pts2(J).Total

                        'this is old laplas
                        Pts(J).X = pAveX
                        Pts(J).Y = pAveY

                        lastStep = 0
                        ' Backing off starts with the node at the full average, which loopcutter 9
                        ' checks. Each failed check pulls it back to loopcutter tenths of the
                        ' step, 0.9 down to 0.1. The assignment at loopcutter 0 returns it to its
                        ' start with no further check. With DistAve 5 the offsets tried are 5,
                        ' 4.5, 4, ..., 0.5, and then 0.
                        For loopcutter = 9 To lastStep Step -1
                            toProceed = True
                            For K = 1 To P2
                                theArea = pts2(J).Value(K)
                                'find all four points
                                k1 = Areas(theArea).Points(1).n
                                K2 = Areas(theArea).Points(2).n
                                K3 = Areas(theArea).Points(3).n
                                If Areas(theArea).TotalPoints = 4 Then
                                    Tl = Areas(theArea).Points(4).n
                                    'find all four points
                                    naaa = d_angle(Pts(k1).X, Pts(k1).Y, Pts(K2).X, Pts(K2).Y, Pts(Tl).X, Pts(Tl).Y)
                                    nbbb = d_angle(Pts(K2).X, Pts(K2).Y, Pts(K3).X, Pts(K3).Y, Pts(k1).X, Pts(k1).Y)
                                    ncccC = d_angle(Pts(K3).X, Pts(K3).Y, Pts(Tl).X, Pts(Tl).Y, Pts(K2).X, Pts(K2).Y)
                                    ndddd = d_angle(Pts(Tl).X, Pts(Tl).Y, Pts(k1).X, Pts(k1).Y, Pts(K3).X, Pts(K3).Y)
                                Else
                                    Tl = Areas(theArea).Points(1).n
                                    ' all three
                                    naaa = d_angle(Pts(k1).X, Pts(k1).Y, Pts(K2).X, Pts(K2).Y, Pts(K3).X, Pts(K3).Y)
                                    nbbb = d_angle(Pts(K2).X, Pts(K2).Y, Pts(K3).X, Pts(K3).Y, Pts(k1).X, Pts(k1).Y)
                                    ncccC = d_angle(Pts(K3).X, Pts(K3).Y, Pts(k1).X, Pts(k1).Y, Pts(K2).X, Pts(K2).Y)
                                    ndddd = naaa
                                End If
                                ' Every corner of each area around J must lie between 20 and 160
                                ' degrees, which is 0.349 to 2.793 radians. For triangles ndddd
                                ' repeats naaa, so the fourth test adds nothing.
                                If nbbb < (min_interior_ang * Math.PI) / 180.0F Or nbbb > (max_interior_ang * Math.PI) / 180.0F Or (naaa < (min_interior_ang * Math.PI) / 180.0F Or naaa > ((max_interior_ang * Math.PI) / 180.0F) Or (ncccC < (min_interior_ang * Math.PI) / 180.0F Or ncccC > (max_interior_ang * Math.PI) / 180.0F) Or (ndddd < (min_interior_ang * Math.PI) / 180.0F Or (ndddd > ((max_interior_ang * Math.PI) / 180.0F)))) Then toProceed = False
                            Next K
                            If toProceed Then Exit For
                            Pts(J).X = pCenterX + DistAve * loopcutter * 0.1 * Cos(AngAve)
                            Pts(J).Y = pCenterY + DistAve * loopcutter * 0.1 * Sin(AngAve)
                        Next loopcutter
                    End If
                End If
nextPoint:
            Next
        Next
        ReDim bogus_lines(0)
        modQB.MeshingDisplayFormShowing = False
        DisplayLinesAreas(Areas, bogus_lines, Pts, "After Laplas part 1", True)
        modQB.MeshingDisplayFormShowing = False

        'now laplas with all angles between 20 and 160
        For QPtsPerSide = 1 To 2
            For J = 1 To tOtPts
                If Pts(J).Tag = "FREE" Then
                    pCenterX = Pts(J).X
                    pCenterY = Pts(J).Y
                    DistTotal = 0
                    For J1 = 1 To pts1(J).Total
                        For Pl1 = J1 + 1 To pts1(J).Total
                            'check for common points connected together
                            If pts1(J).Value(J1) = pts1(J).Value(Pl1) Then

                                DistTotal = DistTotal + 1
                            End If
                            'average the center positions of all the surrounding points
                        Next Pl1
                    Next J1
                    If DistTotal > 0 Then
                        DistTotal = DistTotal
                    End If

                    pAveX = 0
                    pAveY = 0
                    ' average node to node distance
                    For J1 = 1 To pts1(J).Total
                        'node to node distance is the total point to area angle
                        pAveX = pAveX + Pts(pts1(J).Value(J1)).X
                        pAveY = pAveY + Pts(pts1(J).Value(J1)).Y
                    Next J1
                    pAveX = pAveX / pts1(J).Total
                    pAveY = pAveY / pts1(J).Total
                    DistAve = Hypot(pAveY - pCenterY, pAveX - pCenterX)
                    AngAve = Atan2(pAveY - pCenterY, pAveX - pCenterX)
                    P2 = pts2(J).Total

                    'this is old laplas
                    Pts(J).X = pAveX
                    Pts(J).Y = pAveY

                    lastStep = 0
                    For loopcutter = 9 To lastStep Step -1
                        toProceed = True
                        For K = 1 To P2
                            theArea = pts2(J).Value(K)
                            'find all four points
                            k1 = Areas(theArea).Points(1).n
                            K2 = Areas(theArea).Points(2).n
                            K3 = Areas(theArea).Points(3).n
                            If Areas(theArea).TotalPoints = 4 Then
                                Tl = Areas(theArea).Points(4).n
                                'find all four points
                                naaa = d_angle(Pts(k1).X, Pts(k1).Y, Pts(K2).X, Pts(K2).Y, Pts(Tl).X, Pts(Tl).Y)
                                nbbb = d_angle(Pts(K2).X, Pts(K2).Y, Pts(K3).X, Pts(K3).Y, Pts(k1).X, Pts(k1).Y)
                                ncccC = d_angle(Pts(K3).X, Pts(K3).Y, Pts(Tl).X, Pts(Tl).Y, Pts(K2).X, Pts(K2).Y)
                                ndddd = d_angle(Pts(Tl).X, Pts(Tl).Y, Pts(k1).X, Pts(k1).Y, Pts(K3).X, Pts(K3).Y)
                            Else
                                Tl = Areas(theArea).Points(1).n

                                naaa = d_angle(Pts(k1).X, Pts(k1).Y, Pts(K2).X, Pts(K2).Y, Pts(K3).X, Pts(K3).Y)
                                nbbb = d_angle(Pts(K2).X, Pts(K2).Y, Pts(K3).X, Pts(K3).Y, Pts(k1).X, Pts(k1).Y)
                                ncccC = d_angle(Pts(K3).X, Pts(K3).Y, Pts(k1).X, Pts(k1).Y, Pts(K2).X, Pts(K2).Y)
                                ndddd = naaa

                            End If
                            ' Every corner of each area (naaa to ndddd) is tested here, as in
                            ' the all-corner test of part 1.
                            If naaa < (min_interior_ang * Math.PI) / 180.0F Or naaa > (max_interior_ang * Math.PI) / 180.0F Or nbbb < (min_interior_ang * Math.PI) / 180.0F Or nbbb > (max_interior_ang * Math.PI) / 180.0F Or ncccC < (min_interior_ang * Math.PI) / 180.0F Or ncccC > (max_interior_ang * Math.PI) / 180.0F Or ndddd < (min_interior_ang * Math.PI) / 180.0F Or ndddd > (max_interior_ang * Math.PI) / 180.0F Then toProceed = False
                        Next K
                        If toProceed Then Exit For
                        Pts(J).X = pCenterX + DistAve * loopcutter * 0.1 * Cos(AngAve)
                        Pts(J).Y = pCenterY + DistAve * loopcutter * 0.1 * Sin(AngAve)
                    Next loopcutter
                End If
            Next
        Next
        modQB.MeshingDisplayFormShowing = False
        DisplayLinesAreas(Areas, bogus_lines, Pts, "After Laplas part 2", True)
        modQB.MeshingDisplayFormShowing = False

    End Function
End Module
