' Generates triangle meshes for a pipe-like cylinder running from Pt1 to Pt2, shortened by Offset1
' at the start and Offset2 at the end. One GetLocalMesh overload builds a corrugated wall by
' revolving a groove-and-tooth profile about local Z. The other extrudes a plain circle through
' the stations in sExtrudeParams, each station with its own scale, rotation and offset. Both build
' along +Z from the origin, and the matching GetGlobalMesh shifts the result by Offset1, turns +Z
' onto the Pt1-to-Pt2 direction and moves it to Pt1. Only the Triangles mesh type produces output;
' any other type gives an empty collection.
Namespace Gr3D
''' <summary>
''' 3D corrugated cylinder data structure
''' </summary>
''' <remarks></remarks>
Public Structure sCylinderCorrugated
    Public Radius As Double
    Public Pt1 As sPoint3D
    Public Pt2 As sPoint3D
    Public Offset1 As Double
    Public Offset2 As Double
    Public StartAngle As Double
    Public SweepAngle As Double
    Public ToothHeight As Double
    Public ToothWidthTop As Double
    Public ToothWidthBot As Double
    Public GrooveWidth As Double
    Public Params As Common.sParameterInTextSet

    ''' <summary>
    ''' After the height, the arguments arrive as groove width, bottom width and top width, in that
    ''' order.
    ''' </summary>
    Public Sub New(inRad As Double, inPt1 As sPoint3D, inPt2 As sPoint3D, inToothH As Double, inToothWg As Double, inToothWb As Double, inToothWt As Double)
        Radius = inRad
        Pt1 = inPt1
        Pt2 = inPt2
        ToothHeight = inToothH
        ToothWidthTop = inToothWt
        ToothWidthBot = inToothWb
        GrooveWidth = inToothWg
        'Automatically set the full 360 sweep angle for pipes
        StartAngle = 0
        SweepAngle = 360.0
    End Sub

    Public Sub New(inRad As Double, inPt1 As sPoint3D, inPt2 As sPoint3D, inOffset1 As Double, inOffset2 As Double, inToothH As Double, inToothWg As Double, inToothWb As Double, inToothWt As Double)
        Radius = inRad
        Pt1 = inPt1
        Pt2 = inPt2
        Offset1 = inOffset1
        Offset2 = inOffset2
        ToothHeight = inToothH
        ToothWidthTop = inToothWt
        ToothWidthBot = inToothWb
        GrooveWidth = inToothWg
        'Automatically set the full 360 sweep angle for pipes
        StartAngle = 0
        SweepAngle = 360.0
    End Sub

    ''' <summary>
    ''' Direction vector along the local Z axis
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DirVector() As sVector3
        Dim aVec As sVector3
        aVec = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
        aVec.Normalize()
        Return aVec
    End Function

    Public Function Length() As Double
        Return sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3).Length
    End Function

    ''' <summary>
    ''' Get the global mesh representing the cylinder
    ''' </summary>
    ''' <param name="inMeshPref">Mesh control parameters</param>
    ''' <param name="inTdiv">If # of divisions around the circumference is specified use it instead of inMeshPref</param>
    ''' <param name="inLDiv">Fixed length divisions</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetGlobalMesh(inMeshPref As cMeshPreferences, Optional inTdiv As Integer = 0, Optional inLDiv As Integer = 0) As cGMEntities
        Dim aEnts As cGMEntities = GetLocalMesh(inMeshPref, inTdiv, inLDiv)
        aEnts.Move(0, 0, Offset1)
        Dim aZDir As sVector3 = DirVector()
        Dim aMatrix As sMatrix = sMatrix.GetMatrixForGlobalZToVector(aZDir)
        aEnts.Transform(aMatrix)
        aEnts.Move(Pt1.X, Pt1.Y, Pt1.Z)
        Return aEnts
    End Function

    ''' <summary>
    ''' Get the local mesh representing the cylinder
    ''' </summary>
    ''' <param name="inMeshPref">Mesh control parameters</param>
    ''' <param name="inTdiv">If # of divisions around the circumference is specified use it instead of inMeshPref</param>
    ''' <param name="inLDiv">Fixed length divisions</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLocalMesh(inMeshPref As cMeshPreferences, Optional inTdiv As Integer = 0, Optional inLDiv As Integer = 0) As cGMEntities
        'Get the local coordinate mesh
        Dim aRad As Double = Radius
        ' The offsets trim the corrugated length, and GetGlobalMesh restores the start gap by
        ' shifting the mesh by Offset1.
        Dim aLen As Double = Length() - (Offset1 + Offset2)

        'Get the groove width and adjust the tooth width based on the actual length of the part:

        Dim aWg As Double = GrooveWidth
        Dim aWtooth As Double = ToothWidthBot
        Dim aWtooth2 As Double = ToothWidthTop
        Dim aHTooth As Double = ToothHeight


        ' The tooth count is the nearest whole number of pitches (groove plus bottom width) in the
        ' length. The bottom width is then stretched or shrunk so the pitches fill aLen exactly.
        ' For example, aLen 103 with groove 3 and bottom 7 gives 10 teeth with a bottom width of
        ' (103 - 30) / 10 = 7.3.
        Dim NTeeth As Integer = CInt(aLen / (aWg + aWtooth))
        aWtooth = (aLen - NTeeth * aWg) / NTeeth
        ' This is the axial run of each flank as the tooth narrows from its bottom width to its
        ' top width, shared equally between both sides. For example, (7.3 - 3.3) / 2 = 2.
        Dim aTh As Double = (aWtooth - aWtooth2) / 2.0


        Dim aTdiv As Integer = inMeshPref.NPipeXSDiv
        If inTdiv > 0 Then
            aTdiv = inTdiv
        End If
        ' Each angular strip spans SweepAngle divided by the number of divisions, for example 360
        ' / 24 = 15 degrees. The loop stops one step before the end because each strip also uses
        ' aPhi + aAng as its far edge.
        Dim aAng As Double = SweepAngle / aTdiv
        Dim aEndAng As Double = StartAngle + SweepAngle - aAng

        Dim aNTri As Integer = 0
        Dim aEnts As New cGMEntities(aNTri)
        Dim NAngs As Integer = CInt(SweepAngle / aAng)
        ' The capacity allows five profile segments with two triangles each, per tooth and per
        ' strip, which covers the at most four segments a profile can have. Indexing starts at 1.
        Dim aTri(NTeeth * 5 * NAngs * 2) As cGMTriangle
        Dim aK As Integer = 1
        Dim aPts(5) As sPoint3D
        Dim aPts2(5) As sPoint3D
        For aI = 1 To NTeeth
            ' Axial start of tooth aI. Because the width was recomputed, tooth NTeeth ends exactly
            ' at aLen.
            Dim aY As Double = (aI - 1) * (aWg + aWtooth)
            For aPhi = StartAngle To aEndAng Step aAng
                aK = 1
                ' The profile is built in the XZ plane at Y = 0 in this order: groove start,
                ' groove end, flank up to the tip at aRad + aHTooth, tip end, then back down to
                ' aRad at the next pitch. The groove-end and tip-end points are skipped when their
                ' widths are zero, so aK ends between 3 and 5.
                aPts(1) = New sPoint3D(aRad, 0, aY)
                If aWg > 0 Then
                    'Add point on small face of groove if it has width
                    aK = aK + 1
                    aPts(aK) = New sPoint3D(aRad, 0, aY + aWg)
                End If
                aK = aK + 1
                aPts(aK) = New sPoint3D(aRad + aHTooth, 0, aY + aWg + aTh) 'Tip of tooth
                If aWtooth2 > 0 Then
                    'Add point on small face of tooth if it has width
                    aK = aK + 1
                    aPts(aK) = New sPoint3D(aRad + aHTooth, 0, aY + aWg + aTh + aWtooth2)
                End If
                aK = aK + 1
                aPts(aK) = New sPoint3D(aRad, 0, aY + aWg + aWtooth)
                ' aPts2 gets the same profile so it can be turned to the strip's far edge at aPhi
                ' + aAng while aPts is turned to aPhi.
                For aJ = 1 To aK
                    aPts2(aJ) = aPts(aJ)
                Next
                For aJ = 1 To aK
                    aPts(aJ).RotateAboutZ(aPhi)
                    aPts2(aJ).RotateAboutZ(aPhi + aAng)
                Next

                Select Case inMeshPref.MeshEtityType
                    Case eMeshEnitityTypes.Quads
                    Case eMeshEnitityTypes.Triangles
                        ' Each pair of consecutive profile points and their rotated partners form
                        ' a quad, which is split into two triangles. Normal X and Y are the vertex
                        ' position divided by aRad, so they point radially; Z is not set here.
                        For aJ = 1 To aK - 1
                            aNTri += 1
                            aTri(aNTri) = New cGMTriangle(aPts(aJ), aPts2(aJ), aPts2(aJ + 1), inMeshPref.ParentType, inMeshPref.ParentID)
                            aTri(aNTri).N1.X = aPts(aJ).X / aRad
                            aTri(aNTri).N1.Y = aPts(aJ).Y / aRad
                            aTri(aNTri).N2.X = aPts2(aJ).X / aRad
                            aTri(aNTri).N2.Y = aPts2(aJ).Y / aRad
                            aTri(aNTri).N3.X = aPts2(aJ + 1).X / aRad
                            aTri(aNTri).N3.Y = aPts2(aJ + 1).Y / aRad
                            aNTri += 1
                            aTri(aNTri) = New cGMTriangle(aPts(aJ), aPts2(aJ + 1), aPts(aJ + 1), inMeshPref.ParentType, inMeshPref.ParentID)
                            aTri(aNTri).N1.X = aPts(aJ).X / aRad
                            aTri(aNTri).N1.Y = aPts(aJ).Y / aRad
                            aTri(aNTri).N2.X = aPts2(aJ + 1).X / aRad
                            aTri(aNTri).N2.Y = aPts2(aJ + 1).Y / aRad
                            aTri(aNTri).N3.X = aPts(aJ + 1).X / aRad
                            aTri(aNTri).N3.Y = aPts(aJ + 1).Y / aRad
                        Next
                    Case Else
                End Select


            Next
        Next
        ' Only the aNTri triangles actually created are copied into the 1-based Items, so Quads or
        ' any other type return an empty collection.
        aEnts = New cGMEntities(aNTri)
        For aI = 1 To aNTri
            aEnts.Items(aI) = aTri(aI)
        Next
        Return aEnts
    End Function

    Public Function GetGlobalMesh(inMeshPref As cMeshPreferences, inExtParams As sExtrudeParams) As cGMEntities
        Dim aEnts As cGMEntities = GetLocalMesh(inMeshPref, inExtParams)
        ' Taking DirVector before the Offset1 shift gives the same result as the other overload,
        ' because the shift acts on the mesh and not on Pt1 or Pt2.
        Dim aZDir As sVector3 = DirVector()
        aEnts.Move(0, 0, Offset1)
        Dim aMatrix As sMatrix = sMatrix.GetMatrixForGlobalZToVector(aZDir)
        aEnts.Transform(aMatrix)
        aEnts.Move(Pt1.X, Pt1.Y, Pt1.Z)
        Return aEnts
    End Function

    Public Function GetLocalMesh(inMeshPref As cMeshPreferences, inParams As sExtrudeParams) As cGMEntities
        Dim aRad As Double = Radius
        Dim aLen As Double = Length() - (Offset1 + Offset2)
        ' Stations in inParams.Points are read from index 1 to NPoints, and each consecutive pair
        ' forms one ring of triangles.
        Dim aNMaxStations As Integer = inParams.NPoints - 1
        Dim aNDivRad As Integer = inMeshPref.NPipeXSDiv
        ' The circle points are used from index 1 to the upper bound. The last point is treated as
        ' meeting the first when the normals wrap around below.
        Dim aPtsXS1() As sPoint3D = mPipingMeshing.GenPathCircleArcXY(aRad, 0, 360.0, aNDivRad)
        Dim aP1() As sPoint3D
        Dim aP2() As sPoint3D
        Dim aNMaxPtsInXSC As Integer = aPtsXS1.GetUpperBound(0)
        Dim aNPts As Integer = aNMaxStations + 1
        Dim aNis(aNMaxPtsInXSC) As sPoint3D
        Dim aNis2(aNMaxPtsInXSC) As sPoint3D
        Dim aDZ As Double = aLen / aNMaxStations
        Dim aNMaxQuads As Integer = (aNMaxPtsInXSC - 1) * aNPts
        Dim aNQuads As Integer = 0
        Dim aEnts As New cGMEntities(aNQuads)
        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Quads
            Case eMeshEnitityTypes.Triangles
                Dim aTris(aNMaxQuads * 2) As cGMTriangle '2 triangles per quad
                For aI As Integer = 1 To aNPts - 1 'Find the station along the extruded part at which we are creating the mesh
                    ' Station is a fraction of the trimmed length, and Offset1 adds an absolute
                    ' shift on top. For example, Station 0.25 on aLen 200 with Offset1 5 places
                    ' the section at Z = 55.
                    Dim aS1 As Double = inParams.Points(aI).Station * aLen
                    Dim aS2 As Double = inParams.Points(aI + 1).Station * aLen
                    aS1 += inParams.Points(aI).Offset1
                    aS2 += inParams.Points(aI + 1).Offset1
                    aP1 = aPtsXS1.Clone
                    aP2 = aPtsXS1.Clone
                    For aK = 1 To aNMaxPtsInXSC 'Loop thru the points around circle
                        ' When colours are present, Colors must hold an entry for every section
                        ' index from 1 to aNMaxPtsInXSC at both stations.
                        If (inParams.Points(aI).Colors IsNot Nothing) Then 'Only assign color to vertex if color info is present in extrusion params
                            aP1(aK).Color = inParams.Points(aI).Colors(aK)
                            aP2(aK).Color = inParams.Points(aI + 1).Colors(aK)
                        End If

                        ' For each point the order is: scale in local X and Y, rotate about Z by
                        ' Rot1, about X by Rot2, then about Y by Rot3, and finally offset in X and
                        ' Y. Rotations do not commute, so reordering these steps changes the
                        ' shape.
                        aP1(aK).Scale(inParams.Points(aI).Scale2, inParams.Points(aI).Scale3, 1) 'Apply scales first
                        aP2(aK).Scale(inParams.Points(aI + 1).Scale2, inParams.Points(aI + 1).Scale3, 1) 'Apply scales first

                        'Use matrices to rotate about X' & Y' & Z'
                        Dim aM As sMatrix = sMatrix.Identity 'Rotation about local z
                        aM = sMatrix.RotationZ(inParams.Points(aI).Rot1)
                        aP1(aK).Transform(aM)
                        aM = sMatrix.RotationX(inParams.Points(aI).Rot2)
                        aP1(aK).Transform(aM)
                        aM = sMatrix.RotationY(inParams.Points(aI).Rot3)
                        aP1(aK).Transform(aM)

                        'Use matrices to rotate about X' & Y' & Z'
                        aM = sMatrix.RotationZ(inParams.Points(aI + 1).Rot1)
                        aP2(aK).Transform(aM)
                        aM = sMatrix.RotationX(inParams.Points(aI + 1).Rot2)
                        aP2(aK).Transform(aM)
                        aM = sMatrix.RotationY(inParams.Points(aI + 1).Rot3)
                        aP2(aK).Transform(aM)

                        'Apply local offsets
                        aP1(aK).Move(inParams.Points(aI).Offset2, inParams.Points(aI).Offset3, 0)
                        aP2(aK).Move(inParams.Points(aI + 1).Offset2, inParams.Points(aI + 1).Offset3, 0)

                    Next

                    'Now shift all points to the correct station along generating path
                    For aK = 1 To aNMaxPtsInXSC
                        ' The station shift comes after all rotations, so each section tilts about
                        ' its own centre rather than about the global origin.
                        aP1(aK).Move(0, 0, aS1)
                        aP2(aK).Move(0, 0, aS2)
                    Next

                    For aK = 1 To aNMaxPtsInXSC - 1
                        'Compute 2 normal vectors at each point on the XS contour
                        Dim aSX1 As Double = aP1(aK + 1).X - aP1(aK).X
                        Dim aSY1 As Double = aP1(aK + 1).Y - aP1(aK).Y
                        Dim aLength As Double = Math.Sqrt(aSX1 * aSX1 + aSY1 * aSY1)
                        aNis(aK).X = aSY1 / aLength
                        aNis(aK).Y = -aSX1 / aLength
                        aNis(aK).Z = 0
                        'Normal vector 2
                        Dim aSX2 As Double = aP2(aK + 1).X - aP2(aK).X
                        Dim aSY2 As Double = aP2(aK + 1).Y - aP2(aK).Y
                        Dim aLength2 As Double = Math.Sqrt(aSX2 * aSX2 + aSY2 * aSY2)
                        aNis2(aK).X = aSY2 / aLength2
                        aNis2(aK).Y = -aSX2 / aLength2
                        aNis2(aK).Z = 0
                    Next
                    ' The closing point reuses the first point's normal, which treats the contour
                    ' as closed.
                    aNis(aNMaxPtsInXSC) = aNis(1)
                    aNis2(aNMaxPtsInXSC) = aNis2(1)
                    For aK = 1 To aNMaxPtsInXSC - 1 'Now I assume i will have nquads=sum(npoints)=(npts-1)*nptsperxs(i)
                        aNQuads += 1
                        ' Two triangles are made per quad between section aI (aP1) and section aI
                        ' + 1 (aP2). The array was sized for segments times stations quads, which
                        ' is more than the segments times (stations - 1) quads actually made.
                        aTris(aNQuads) = New cGMTriangle(aP2(aK + 1), aP1(aK + 1), aP1(aK), inMeshPref.ParentType, inMeshPref.ParentID)
                        aTris(aNQuads).N1.X = aNis2(aK + 1).X
                        aTris(aNQuads).N1.Y = aNis2(aK + 1).Y
                        aTris(aNQuads).N1.Z = aNis2(aK + 1).Z
                        aTris(aNQuads).N2.X = aNis(aK + 1).X
                        aTris(aNQuads).N2.Y = aNis(aK + 1).Y
                        aTris(aNQuads).N2.Z = aNis(aK + 1).Z
                        aTris(aNQuads).N3.X = aNis(aK).X
                        aTris(aNQuads).N3.Y = aNis(aK).Y
                        aTris(aNQuads).N3.Z = aNis(aK).Z
                        aNQuads += 1
                        aTris(aNQuads) = New cGMTriangle(aP2(aK), aP2(aK + 1), aP1(aK), inMeshPref.ParentType, inMeshPref.ParentID)
                        aTris(aNQuads).N1.X = aNis2(aK).X
                        aTris(aNQuads).N1.Y = aNis2(aK).Y
                        aTris(aNQuads).N1.Z = aNis2(aK).Z
                        aTris(aNQuads).N2.X = aNis2(aK + 1).X
                        aTris(aNQuads).N2.Y = aNis2(aK + 1).Y
                        aTris(aNQuads).N2.Z = aNis2(aK + 1).Z
                        aTris(aNQuads).N3.X = aNis(aK).X
                        aTris(aNQuads).N3.Y = aNis(aK).Y
                        aTris(aNQuads).N3.Z = aNis(aK).Z
                    Next
                Next
                aEnts = New cGMEntities(aNQuads)
                For aI As Integer = 1 To aNQuads
                    aEnts.Items(aI) = aTris(aI)
                Next
            Case Else
        End Select
        Return aEnts
    End Function
End Structure
End Namespace
