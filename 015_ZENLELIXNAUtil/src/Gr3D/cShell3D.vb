Namespace Gr3D
Public Structure sPipeBend
    'tho this structure deals with bends, It assumes that the bend is an element comprising of two straight pipe sections
    'joined by a a bend of radius Radius.  Thus the inPJ-inPK are the culling lines of that element, RadPipeBendand defines the radius of the bend.
    Public PipeDia As Double
    Public BendRadius As Double
    Public StartAng As Double
    Public EndAng As Double
    Public Params As ZENLELIX.NAUtil.Common.sParameterInTextSet
    Public Sub New(inDia As Double, inRad As Double, inAng1 As Double, inAng2 As Double)
        PipeDia = inDia
        BendRadius = inRad
        StartAng = inAng1
        EndAng = inAng2
    End Sub

    ''' <summary>
    ''' tP0 is the corner and tP1 and tP2 are its neighbours. Only PipeDia and BendRadius of this
    ''' instance are used; the arc angles are recomputed from the points. If the three points are
    ''' nearly collinear (tAngleArc between the two thresholds), an empty collection is returned.
    ''' </summary>
    Public Function GetGlobalMesh(ByVal tP1 As sPoint3D, ByVal tP0 As sPoint3D, ByVal tP2 As sPoint3D, inPref As cMeshPreferences) As cGMEntities
        Dim tvPlaneNormal As sVector3
        Dim Mat1 As sMatrix
        Dim Mat2 As sMatrix

        Dim tP(3) As sPoint3D, tPi(3) As sPoint3D
        Dim tAngleArc As Double
        Dim cl1 As Gr2D.cLine2D, cl2 As Gr2D.cLine2D
        Dim theta As Double
        Dim bHasBend As Boolean
        Dim DepthShift As Double, OffSetShift As Double
        Dim StartAng1 As Double, EndAng1 As Double
        Dim Angle1 As Double
        'First find Plane formed by the two vectors, and a unit vector perpendicular to them
        tvPlaneNormal = mVectors3.PlaneNormal(tP2, tP0, tP1, True)

        'Now we will transform so as to make a plane passing through the two joining vectors  parallel to the XY plane of the shell
        Mat1 = sMatrix.GetMatrixForVectorToGlobalZ(tvPlaneNormal)
        ' Mat2 takes the mesh from the XY working plane back to the plane of the three points. It
        ' is used only after the local mesh has been placed.
        Mat2 = sMatrix.GetMatrixForGlobalZToVector(tvPlaneNormal)

        tP(1) = tP1 : tP(2) = tP0 : tP(3) = tP2
        tPi(1) = tP(1)
        tPi(1).Transform(Mat1)
        tPi(2) = tP(2)
        tPi(2).Transform(Mat1)
        tPi(3) = tP(3)
        tPi(3).Transform(Mat1)

        'Now if we know if we need a bend or not, then form pipe bend between P1 P0 and P2 if we need a bend
        cl1 = New Gr2D.cLine2D(tPi(2).X, tPi(2).Y, tPi(1).X, tPi(1).Y)
        ' theta is the direction of P0→P1 in the working plane. Rotating cl2 by it gives the angle
        ' of P0→P2 measured from P0→P1.
        theta = cl1.AngleRad
        cl2 = New Gr2D.cLine2D(tPi(2).X, tPi(2).Y, tPi(3).X, tPi(3).Y)
        cl2.Rotate(Math.Cos(theta), Math.Sin(theta))
        tAngleArc = cl2.AngleRad
        'tAngleArc is measured about z from 0 to 360 degrees (i..e 0 to 2 PI radians)
        'Now if tAngleArc<2.827, then we have to project so that a spherical section can be generated
        'if it is >3.46 then we have to do a downward bending OK, this being said, proceed with a scheme such that
        'You take the tangent vectors TV1 and tV2 and find the angle between them and subract from 180 degrees
        'that is half the angle subtended because if the angle thus found is ALPHA then
        'ALPHA=180-subtendedangle/ 2  ---------->>>>>>>equation (1)
        'OK, now this being done, you need to move back along the elements AJ0 and A0K by a distance L0=Radius*Tan(ALPHA)
        'note Tan(ALPHA)=Tan(180-subtendedangle/2)= Cot(subtendedangle/2).....-------equation(2)
        'So you find this shift i.e. L0= radius * Tan(180-subtendedangle/2)------------equation(3)
        If tAngleArc < 2.827433388230814 Then
            'so we have an upward bend, find Alpha
            Dim Alpha As Double
            ' The turn is π − tAngleArc, and the arc sweeps 2·Alpha, which equals that turn. For
            ' example, tAngleArc = 90° gives Alpha = 45°, DepthShift = BendRadius·tan 45° =
            ' BendRadius, and an arc from 90° to 180°.
            Alpha = (Math.PI - tAngleArc) / 2
            ' DepthShift is the distance from the corner P0 back along each leg to where the arc
            ' meets the straight pipe. GetStartPointDistance returns the same value, so the
            ' straight runs end exactly where this arc begins.
            DepthShift = BendRadius * Math.Tan(Alpha)
            ' The arc centre sits BendRadius off the P0→P1 line, on the inside of the turn. For
            ' downward bends it is the negative of this.
            OffSetShift = BendRadius

            'Now that we have the shift, define the start and end angles of the pipe bend element
            StartAng1 = Math.PI / 2
            EndAng1 = StartAng1 + 2 * Alpha
            bHasBend = True
        ElseIf tAngleArc > 3.4557519189487729 Then
            'so we have a downward bend, find Alpha
            Dim Alpha As Double
            ' For the downward case the code computes Alpha = (2π − tAngleArc)/2. For example,
            ' tAngleArc = 270° gives Angle1 = 90°, Alpha = 45°, an arc from 180° to 270°, and
            ' DepthShift = BendRadius.
            Angle1 = tAngleArc - Math.PI
            Alpha = (Math.PI - Angle1) / 2
            DepthShift = BendRadius * Math.Tan(Alpha)
            OffSetShift = -BendRadius
            'Now that we have the shift, define the start and end angles of the pipe bend element
            StartAng1 = Math.PI * 3 / 2 - 2 * Alpha
            ' The arc ends at 270° and starts 2·Alpha earlier, so it mirrors the upward case on
            ' the −Y side.
            EndAng1 = Math.PI * 3 / 2
            bHasBend = True
        Else 'its too small just cull the points J0 , 0K and their normals Jn nK
            'This Sub Element has no Structure Elements so return empty
            bHasBend = False
        End If

        'All that Needs to be done is to mesh into points the pipe bend element defined by:
        ' inStartAng (i.e StartAng1 or endang1 ), endangLe, Radiusbend

        Dim cgm As cGMEntities = New cGMEntities(0)
        If bHasBend Then
            ' The constructor takes degrees, which matches how GetLocalMesh reads StartAng and
            ' EndAng through DegToRad.
            Dim sPipeBend1 As New Gr3D.sPipeBend(PipeDia, BendRadius, _
                                  StartAng1 * 180 / Math.PI, EndAng1 * 180 / Math.PI)

            ' The number of sections along the arc is fixed at 8; ring points come from the
            ' preferences.
            Dim cgm1 As cGMEntities = sPipeBend1.GetLocalMesh(inPref, 8, inPref.NPipeXSDiv)
            ' The order here matters. Shift within the bend plane first, undo the theta rotation
            ' that put P0→P1 along X, then use Mat2 to go back to 3D, and translate to P0 last.
            ' Any other order turns the mesh about the wrong origin.
            cgm1.Move(DepthShift, OffSetShift, 0)

            'so now you must rotate by -ANGLE about z
            Dim mat As sMatrix = sMatrix.RotationZ(-theta)
            cgm1.Transform(mat)
            cgm1.Transform(Mat2)
            cgm1.Move(tP0.X, tP0.Y, tP0.Z)

            cgm.Add(cgm1)
        End If
        Return (cgm)
    End Function
    Public Function GetGlobalMesh(ByVal tP1 As sPoint3D, ByVal tP0 As sPoint3D, ByVal tP2 As sPoint3D, inPref As cMeshPreferences, inExtParams As sExtrudeParams, inTDiv As Integer) As cGMEntities
        Dim tvPlaneNormal As sVector3
        Dim Mat1 As sMatrix
        Dim Mat2 As sMatrix

        Dim tP(3) As sPoint3D, tPi(3) As sPoint3D
        Dim tAngleArc As Double
        Dim cl1 As Gr2D.cLine2D, cl2 As Gr2D.cLine2D
        Dim theta As Double
        Dim bHasBend As Boolean
        Dim DepthShift As Double, OffSetShift As Double
        Dim StartAng1 As Double, EndAng1 As Double
        Dim Angle1 As Double
        'First find Plane formed by the two vectors, and a unit vector perpendicular to them
        tvPlaneNormal = mVectors3.PlaneNormal(tP2, tP0, tP1, True)

        'Now we will transform so as to make a plane passing through the two joining vectors  parallel to the XY plane of the shell
        Mat1 = sMatrix.GetMatrixForVectorToGlobalZ(tvPlaneNormal)
        Mat2 = sMatrix.GetMatrixForGlobalZToVector(tvPlaneNormal)

        tP(1) = tP1 : tP(2) = tP0 : tP(3) = tP2
        tPi(1) = tP(1)
        tPi(1).Transform(Mat1)
        tPi(2) = tP(2)
        tPi(2).Transform(Mat1)
        tPi(3) = tP(3)
        tPi(3).Transform(Mat1)

        'Now if we know if we need a bend or not, then form pipe bend between P1 P0 and P2 if we need a bend
        cl1 = New Gr2D.cLine2D(tPi(2).X, tPi(2).Y, tPi(1).X, tPi(1).Y)
        theta = cl1.AngleRad
        cl2 = New Gr2D.cLine2D(tPi(2).X, tPi(2).Y, tPi(3).X, tPi(3).Y)
        cl2.Rotate(Math.Cos(theta), Math.Sin(theta))
        tAngleArc = cl2.AngleRad
        'tAngleArc is measured about z from 0 to 360 degrees (i..e 0 to 2 PI radians)
        'Now if tAngleArc<2.827, then we have to project so that a spherical section can be generated
        'if it is >3.46 then we have to do a downward bending OK, this being said, proceed with a scheme such that
        'You take the tangent vectors TV1 and tV2 and find the angle between them and subract from 180 degrees
        'that is half the angle subtended because if the angle thus found is ALPHA then
        'ALPHA=180-subtendedangle/ 2  ---------->>>>>>>equation (1)
        'OK, now this being done, you need to move back along the elements AJ0 and A0K by a distance L0=Radius*Tan(ALPHA)
        'note Tan(ALPHA)=Tan(180-subtendedangle/2)= Cot(subtendedangle/2).....-------equation(2)
        'So you find this shift i.e. L0= radius * Tan(180-subtendedangle/2)------------equation(3)
        If tAngleArc < 2.827433388230814 Then
            'so we have an upward bend, find Alpha
            Dim Alpha As Double
            Alpha = (Math.PI - tAngleArc) / 2
            DepthShift = BendRadius * Math.Tan(Alpha)
            OffSetShift = BendRadius

            'Now that we have the shift, define the start and end angles of the pipe bend element
            StartAng1 = Math.PI / 2
            EndAng1 = StartAng1 + 2 * Alpha
            bHasBend = True
        ElseIf tAngleArc > 3.4557519189487729 Then
            'so we have a downward bend, find Alpha
            Dim Alpha As Double
            Angle1 = tAngleArc - Math.PI
            Alpha = (Math.PI - Angle1) / 2
            DepthShift = BendRadius * Math.Tan(Alpha)
            OffSetShift = -BendRadius
            'Now that we have the shift, define the start and end angles of the pipe bend element
            StartAng1 = Math.PI * 3 / 2 - 2 * Alpha
            EndAng1 = Math.PI * 3 / 2
            bHasBend = True
        Else 'its too small just cull the points J0 , 0K and their normals Jn nK
            'This Sub Element has no Structure Elements so return empty
            bHasBend = False
        End If

        Dim cgm As cGMEntities = New cGMEntities(0)
        If bHasBend Then
            Dim sPipeBend1 As New Gr3D.sPipeBend(PipeDia, BendRadius, _
                                  StartAng1 * 180 / Math.PI, EndAng1 * 180 / Math.PI)

            Dim cgm1 As cGMEntities = sPipeBend1.GetLocalMesh(inPref, inExtParams, inTDiv)
            cgm1.Move(DepthShift, OffSetShift, 0)

            'so now you must rotate by -ANGLE about z
            Dim mat As sMatrix = sMatrix.RotationZ(-theta)
            cgm1.Transform(mat)
            cgm1.Transform(Mat2)
            cgm1.Move(tP0.X, tP0.Y, tP0.Z)

            cgm.Add(cgm1)
        End If
        Return (cgm)
    End Function

    ''' <summary>
    ''' This builds a bend about the local Z axis, centred at the origin, with radius BendRadius,
    ''' from StartAng to EndAng in inLDiv equal steps. Only Triangles produces output; Quads returns
    ''' an empty collection. The triangle count is 2·(nt−1)·inLDiv.
    ''' </summary>
    Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences, ByVal inLDiv As Integer, ByVal inTDiv As Integer) As cGMEntities
        Dim R As Double
        Dim RBend As Double
        Dim Theta As Double
        Dim tcir() As sPoint3D
        Dim i As Integer, j As Integer, k1 As Integer, j1 As Integer
        Dim nt As Integer
        Dim nl As Integer
        Dim tlp1() As sPoint3D, tlp2() As sPoint3D
        Dim tn() As sPoint3D, tp1() As sPoint3D, tp2() As sPoint3D
        Dim T1 As sPoint3D, T2 As sPoint3D
        Dim Angle1 As Double, Angle2 As Double, AngleDelTT As Double
        Dim tri As cGMTriangle

        R = PipeDia / 2
        RBend = BendRadius
        Theta = mPipingMeshing.DegToRad(EndAng - StartAng)
        nl = inLDiv : nt = inTDiv
        tcir = mPipingMeshing.GenPathCircleArcXZ(R, 0, 360, nt)
        ' nt is taken from the returned ring, not from inTDiv, and every later loop depends on
        ' that count.
        nt = tcir.GetUpperBound(0)
        k1 = nl + 1
        AngleDelTT = (EndAng - StartAng) / nl
        j1 = (nt - 1) * k1
        Dim cgm As cGMEntities = New cGMEntities
        ReDim tn(nt)
        'Since the end caps are not to be meshed, for it is assumed that these end caps will be removed
        'so set the normals of these end caps as the normals of their mother points
        'Note that Vector3.UpdateNormals is so defined such that it does not overwite the normal of points whose omissions have been set to false
        For i = 1 To nt
            ' Normals are taken while the ring is still centred on the pipe axis, so each one is a
            ' unit radial vector in XZ. They must be computed before the move below.
            tn(i).X = tcir(i).X / R
            tn(i).Z = tcir(i).Z / R
        Next
        For i = 1 To nt : tcir(i).Move(RBend, 0, 0) : Next

        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Quads
            Case eMeshEnitityTypes.Triangles
                Dim lotriagl(j1 * 2) As cGMTriangle
                For j = 1 To k1 - 1
                    ' Both end sections of a step are rebuilt from the base ring and rotated by
                    ' absolute angles, so rounding does not build up from step to step.
                    Angle1 = StartAng + (j - 1) * AngleDelTT
                    Angle2 = StartAng + j * AngleDelTT
                    tlp1 = tcir.Clone : tlp2 = tcir.Clone
                    tp1 = tn.Clone : tp2 = tn.Clone

                    For i = 1 To nt
                        tlp1(i).RotateAboutZ(Angle1) : tlp2(i).RotateAboutZ(Angle2)
                    Next
                    T1 = New sPoint3D(RBend, 0, 0) : T2 = New sPoint3D(RBend, 0, 0)
                    T1.RotateAboutZ(Angle1) : T2.RotateAboutZ(Angle2)
                    For i = 1 To nt : tp1(i).RotateAboutZ(Angle1) : tp2(i).RotateAboutZ(Angle2) : Next

                    For i = 1 To nt - 1
                        ' Each pair of adjacent ring points on two sections forms one quad, split
                        ' into two triangles. The normals follow the same vertex order as the
                        ' triangle points.
                        tri = New cGMTriangle(tlp2(i + 1), tlp1(i + 1), tlp1(i), inMeshPref.ParentType, inMeshPref.ParentID)
                        With tri
                            .N1.X = tp2(i + 1).X : .N1.Y = tp2(i + 1).Y : .N1.Z = tp2(i + 1).Z
                            .N2.X = tp1(i + 1).X : .N2.Y = tp1(i + 1).Y : .N2.Z = tp1(i + 1).Z
                            .N3.X = tp1(i).X : .N3.Y = tp1(i).Y : .N3.Z = tp1(i).Z
                        End With
                        cgm.Items.Add(tri)
                        tri = New cGMTriangle(tlp2(i), tlp2(i + 1), tlp1(i), inMeshPref.ParentType, inMeshPref.ParentID)
                        With tri
                            .N1.X = tp2(i).X : .N1.Y = tp2(i).Y : .N1.Z = tp2(i).Z
                            .N2.X = tp2(i + 1).X : .N2.Y = tp2(i + 1).Y : .N2.Z = tp2(i + 1).Z
                            .N3.X = tp1(i).X : .N3.Y = tp1(i).Y : .N3.Z = tp1(i).Z
                        End With
                        cgm.Items.Add(tri)
                    Next
                Next
        End Select
        Return cgm
    End Function
    ''' <summary>
    ''' This variant is driven by inParams. It uses NPoints sections, which give NPoints−1 steps,
    ''' and Points is indexed from 1 to NPoints. With fewer than 2 points the loop does not run and
    ''' the result is empty.
    ''' </summary>
    Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences, ByVal inParams As sExtrudeParams, inTDiv As Integer) As cGMEntities
        Dim R As Double
        Dim RBend As Double
        Dim Theta As Double
        Dim tcir() As sPoint3D
        Dim i As Integer, j As Integer, k1 As Integer, j1 As Integer
        Dim nt As Integer
        Dim nl As Integer
        Dim tlp1() As sPoint3D, tlp2() As sPoint3D
        Dim tn() As sPoint3D, tp1() As sPoint3D, tp2() As sPoint3D
        Dim Angle1 As Double, Angle2 As Double, AngleDelTT As Double
        Dim mat1 As sMatrix
        Dim Mat2 As sMatrix, mat3 As sMatrix
        Dim tri As cGMTriangle

        R = PipeDia / 2
        RBend = BendRadius
        Theta = mPipingMeshing.DegToRad(EndAng - StartAng)
        nl = inParams.NPoints
        nt = inTDiv
        tcir = mPipingMeshing.GenPathCircleArcXZ(R, 0, 360, nt)
        nt = tcir.GetUpperBound(0)
        k1 = nl
        AngleDelTT = (EndAng - StartAng) / (nl - 1)
        j1 = (nt - 1) * k1
        Dim cgm As cGMEntities = New cGMEntities
        ReDim tn(nt)
        'Since the end caps are not to be meshed, for it is assumed that these end caps will be removed
        'so set the normals of these end caps as the normals of their mother points
        'Note that Vector3.UpdateNormals is so defined such that it does not overwite the normal of points whose omissions have been set to false
        For i = 1 To nt
            tn(i).X = tcir(i).X / R
            tn(i).Z = tcir(i).Z / R
        Next
        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Quads
            Case eMeshEnitityTypes.Triangles
                For j = 1 To k1 - 1
                    Angle1 = StartAng + (j - 1) * AngleDelTT
                    Angle2 = StartAng + j * AngleDelTT
                    tlp1 = tcir.Clone : tlp2 = tcir.Clone
                    ' When Colors is set for point j, the code also reads Colors for point j+1.
                    ' Each must hold at least nt entries.
                    If Not inParams.Points(j).Colors Is Nothing Then
                        For i = 1 To nt
                            tlp1(i).Color = inParams.Points(j).Colors(i)
                            tlp2(i).Color = inParams.Points(j + 1).Colors(i)
                        Next
                    End If
                    'first scale the ring by the given scaling parameters at points 1 and 2
                    For i = 1 To nt
                        ' The ring lies in XZ, so Scale2 stretches X and Scale3 stretches Z. Y is
                        ' left at 1 because the ring has no Y extent.
                        tlp1(i).Scale(inParams.Points(j).Scale2, 1, inParams.Points(j).Scale3)
                        tlp2(i).Scale(inParams.Points(j + 1).Scale2, 1, inParams.Points(j + 1).Scale3)
                    Next
                    'Now rotate the ring by given angles at points 1 and 2
                    mat1 = sMatrix.RotationX(inParams.Points(j).Rot1)
                    Mat2 = sMatrix.RotationY(inParams.Points(j).Rot2)
                    mat3 = sMatrix.RotationZ(inParams.Points(j).Rot3)
                    For i = 1 To nt
                        tlp1(i).Transform(mat1) : tlp1(i).Transform(Mat2)
                        tlp1(i).Transform(mat3)
                    Next
                    mat1 = sMatrix.RotationX(inParams.Points(j + 1).Rot1)
                    Mat2 = sMatrix.RotationY(inParams.Points(j + 1).Rot2)
                    mat3 = sMatrix.RotationZ(inParams.Points(j + 1).Rot3)
                    For i = 1 To nt
                        tlp2(i).Transform(mat1) : tlp2(i).Transform(Mat2)
                        tlp2(i).Transform(mat3)
                    Next

                    'translate the ring to centerline radius
                    For i = 1 To nt
                        tlp1(i).Move(RBend, 0, 0) : tlp2(i).Move(RBend, 0, 0)
                    Next

                    tp1 = tn.Clone : tp2 = tn.Clone
                    For i = 1 To nt
                        tlp1(i).RotateAboutZ(Angle1) : tlp2(i).RotateAboutZ(Angle2)
                    Next
                    For i = 1 To nt
                        tp1(i).RotateAboutZ(Angle1) : tp2(i).RotateAboutZ(Angle2)
                    Next

                    'apply the bloating factors
                    For i = 1 To nt
                        ' Offsets are added after the sweep, so they act along the local bend axes
                        ' and not along the section axes.
                        tlp1(i).X += inParams.Points(j).Offset1 : tlp2(i).X += inParams.Points(j + 1).Offset1
                        tlp1(i).Y += inParams.Points(j).Offset2 : tlp2(i).Y += inParams.Points(j + 1).Offset2
                        tlp1(i).Z += inParams.Points(j).Offset3 : tlp2(i).Z += inParams.Points(j + 1).Offset3
                    Next

                    For i = 1 To nt - 1
                        tri = New cGMTriangle(tlp2(i + 1), tlp1(i + 1), tlp1(i), inMeshPref.ParentType, inMeshPref.ParentID)
                        With tri
                            .N1 = tp2(i + 1) : .N2 = tp1(i + 1) : .N3 = tp1(i)
                        End With
                        cgm.Items.Add(tri)
                        tri = New cGMTriangle(tlp2(i), tlp2(i + 1), tlp1(i), inMeshPref.ParentType, inMeshPref.ParentID)
                        With tri
                            .N1 = tp2(i) : .N2 = tp2(i + 1) : .N3 = tp1(i)
                        End With
                        cgm.Items.Add(tri)
                    Next
                Next
        End Select
        Return cgm
    End Function

    ''' <summary>
    ''' This produces the centreline as NPoints−1 line segments, one vertex per parameter point,
    ''' using only the first colour of each point.
    ''' </summary>
    Public Function GetLocalMeshInLines(ByVal inMeshPref As cMeshPreferences, ByVal inParams As sExtrudeParams, inTDiv As Integer) As cGMEntities
        Dim R As Double
        Dim RBend As Double
        Dim Theta As Double
        Dim tcir() As sPoint3D
        Dim j As Integer
        Dim nt As Integer
        Dim nl As Integer
        Dim Angle1 As Double, AngleDelTT As Double

        R = PipeDia / 2
        RBend = BendRadius
        Theta = mPipingMeshing.DegToRad(EndAng - StartAng)
        nl = inParams.NPoints
        nt = nl
        AngleDelTT = (EndAng - StartAng) / (nl - 1)
        ReDim tcir(nt)
        For j = 1 To nt
            Angle1 = StartAng + (j - 1) * AngleDelTT
            If Not inParams.Points(j).Colors Is Nothing Then
                tcir(j).Color = inParams.Points(j).Colors(1)
            End If
            'first scale the ring by the given scaling parameters at points 1 and 2
            tcir(j).Scale(inParams.Points(j).Scale2, 1, inParams.Points(j).Scale3)
            'apply the bloating factors
            tcir(j).Move(RBend, 0, 0)
            tcir(j).RotateAboutZ(Angle1)
            tcir(j).X += inParams.Points(j).Offset1 : tcir(j).Y += inParams.Points(j).Offset2
            tcir(j).Z += inParams.Points(j).Offset3
        Next
        Dim cgm As New cGMEntities(nt - 1)
        For j = 1 To nt - 1
            cgm(j) = New cGMLine(tcir(j), tcir(j + 1), "")
        Next
        Return cgm
    End Function
    Public Function GetLocalMeshInLines(ByVal inMeshPref As cMeshPreferences) As cGMEntities
        Dim RBend As Double
        Dim Theta As Double
        Dim tcir() As sPoint3D
        Dim j As Integer
        Dim nt As Integer
        Dim nl As Integer
        Dim Angle1 As Double, AngleDelTT As Double

        RBend = BendRadius
        Theta = mPipingMeshing.DegToRad(EndAng - StartAng)
        ' There is roughly one vertex per 15° of sweep and never fewer than 4. For example, a 90°
        ' sweep gives 6 vertices and 5 lines, and 100° gives CInt(6.67) = 7.
        nl = CInt(Math.Max(4, Math.Abs(EndAng - StartAng) / 15))
        nt = nl
        AngleDelTT = (EndAng - StartAng) / (nl - 1)
        ReDim tcir(nt)
        For j = 1 To nt
            Angle1 = StartAng + (j - 1) * AngleDelTT
            tcir(j).Move(RBend, 0, 0)
            tcir(j).RotateAboutZ(Angle1)
        Next
        Dim cgm As New cGMEntities(nt - 1)
        For j = 1 To nt - 1
            cgm(j) = New cGMLine(tcir(j), tcir(j + 1), "")
        Next
        Return cgm
    End Function
    ''' <summary>
    ''' This returns 9 centreline points at 8 equal steps. For example, 0° to 90° places a point
    ''' every 11.25°.
    ''' </summary>
    Public Function GetLocalPath(ByVal inMeshPref As cMeshPreferences) As sGMPath
        'Note this path is at the center of the bend

        Dim RBend As Double
        Dim tStart As sPoint3D
        Dim j As Integer
        Dim nt As Integer
        Dim nl As Integer
        Dim Angle1 As Double, AngleDelTT As Double

        nl = 8
        RBend = BendRadius
        nt = nl + 1
        AngleDelTT = (EndAng - StartAng) / (nl)

        tStart = New sPoint3D(RBend, 0, 0)
        Dim path As New sGMPath(nt)
        For j = 1 To nt
            Angle1 = StartAng + (j - 1) * AngleDelTT
            path.Points(j) = tStart
            path.Points(j).RotateAboutZ(Angle1)
        Next
        Return path
    End Function
    ''' <summary>
    ''' This uses the same thresholds and formulas as GetGlobalMesh, so pipe runs trimmed by this
    ''' value meet the bend mesh. For example, an angle of 90° with BendRadius 150 returns 150. In
    ''' the near-straight band it returns 0 and no bend is made.
    ''' </summary>
    Public Function GetStartPointDistance(inPJ As sPoint3D, inP0 As sPoint3D, inPK As sPoint3D) As Double
        'This is used when rounding elbows.f theangle is subtended is more than a critical angle
        'Then it is necessary tp shift the start point of the pipe run as required by subsequent routine which
        'make the pipe elbow

        'Returns the shift in the Start Point 
        Dim Angle1 As Double

        Dim Angle As Double
        Angle = CalculateInternalAngle(inPJ, inP0, inPK)
        If Angle < 2.827433388230814 Then
            'so we have an upward bend, find Alpha
            Dim Alpha As Double
            Alpha = (Math.PI - Angle) / 2
            GetStartPointDistance = BendRadius * Math.Tan(Alpha)
        ElseIf Angle > 3.4557519189487729 Then
            'so we have a downward bend, find Alpha
            Dim Alpha As Double
            Angle1 = Angle - Math.PI
            Alpha = (Math.PI - Angle1) / 2
            GetStartPointDistance = BendRadius * Math.Tan(Alpha)
        Else
            GetStartPointDistance = 0
        End If
    End Function
    ''' <summary>
    ''' This returns the same tAngleArc that GetGlobalMesh computes, so both callers classify a
    ''' corner identically.
    ''' </summary>
    Private Function CalculateInternalAngle(inPJ As sPoint3D, inP0 As sPoint3D, inPK As sPoint3D) As Double
        'This routine finds the internal angle between Three points ,PJ P0 M PK
        'Theta is the angle generated in the system.
        'Given the two position vectors and Culling point P0 as origin 
        'This function will find the angle The internal angle lying in (0 to  pi) radians

        Dim tPn1 As sPoint3D, tpn2 As sPoint3D, tp0 As sPoint3D
        Dim tvN As sVector3

        tPn1 = inPJ
        tp0 = inP0
        tpn2 = inPK
        'First Find the unit vector perpendicular to the Two vectors
        tvN = mVectors3.PlaneNormal(tpn2, tp0, tPn1, True)
        'Now you know the three Positions P1 ,P0 and P2.
        'The main objective of the next few lines is to find the angle theta between the vectors
        'theta is the angle generated in the system.
        'Given the two position vectors and origin. This function will find the angle 
        'The internal angle lying in (0 to  pi) radians

        'So We will transform so as to make a plane passing through the two joining vectors(which in turn is passing
        'through the z=0 plane) parallel to the XY plane. This will help to find the rotational angle 'theta'
        'Transforms for this
        Dim tMatToXY As sMatrix, tmat As sMatrix
        tMatToXY = sMatrix.GetMatrixForVectorToGlobalZ(tvN)
        tmat = sMatrix.GetMatrixForGlobalZToVector(tvN)


        'Transformed points
        Dim tP(3) As sPoint3D, tPi(3) As sPoint3D
        'Transforming
        tP(1) = tPn1 : tP(2) = tp0 : tP(3) = tpn2
        tPi(1) = tP(1) : tPi(1).Transform(tMatToXY)
        tPi(2) = tP(2) : tPi(2).Transform(tMatToXY)
        tPi(3) = tP(3) : tPi(3).Transform(tMatToXY)

        Dim cl1 As Gr2D.cLine2D, cl2 As Gr2D.cLine2D
        Dim theta As Double
        Dim tAngleArc As Double
        cl1 = New Gr2D.cLine2D(tPi(2).X, tPi(2).Y, tPi(1).X, tPi(1).Y)
        theta = cl1.AngleRad
        'theta is measured about positive Z from the +ve x-axis direction

        cl2 = New Gr2D.cLine2D(tPi(2).X, tPi(2).Y, tPi(3).X, tPi(3).Y)
        ' After this rotation, the angle of cl2 is measured from the P0→PJ direction.
        cl2.Rotate(Math.Cos(theta), Math.Sin(theta))
        'Rotating the system about the +ve z so the Base is aligned with +ve x dir thus theta->0

        tAngleArc = cl2.AngleRad
        'tAngleArc is measured about z from 0 to 360 degrees (i..e 0 to 2 PI radians)
        Return (tAngleArc)
    End Function

End Structure
''' <summary>
''' The clamp is placed at Pt1 and oriented along Pt1→Pt2. FlapAngle is in degrees and is not set by
''' the constructor, so it stays 0 until it is assigned.
''' </summary>
Public Structure sPipeClamp
    Public PipeDia As Double
    Public ClampWidth As Double
    Public ClampTh As Double
    Public UpFlapH As Double
    Public DnFlapH As Double
    Public FlapAngle As Double
    Public Pt1 As sPoint3D
    Public Pt2 As sPoint3D
    Public Params As ZENLELIX.NAUtil.Common.sParameterInTextSet
    Public Sub New(ByVal inPipeDia As Double, ByVal inClampW As Double, ByVal inClampT As Double, ByVal inTopFlapH As Double, ByVal inBotFlapH As Double, ByVal inPt1 As sPoint3D, ByVal inPt2 As sPoint3D)
        Pt1 = inPt1
        Pt2 = inPt2
        PipeDia = inPipeDia
        ClampWidth = inClampW
        ClampTh = inClampT
        UpFlapH = inTopFlapH
        DnFlapH = inBotFlapH
    End Sub


    ''' <summary>
    ''' Pt1 and Pt2 must differ, otherwise there is no direction to normalise.
    ''' </summary>
    Public Function DirVector() As sVector3
        With Me
            DirVector = sVector3.Subtract(.Pt2.ToVector3(), .Pt1.ToVector3())
            DirVector.Normalize()
        End With
    End Function
    Public Function Length() As Double
        With Me
            Length = sVector3.Subtract(.Pt2.ToVector3(), .Pt1.ToVector3()).Length
        End With
    End Function

    ''' <summary>
    ''' The local mesh is built about the Z axis at the origin, then turned onto Pt1→Pt2 and moved
    ''' to Pt1.
    ''' </summary>
    Public Function GetGlobalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
        With Me
            GetGlobalMesh = Me.GetLocalMesh(inMeshPref)
            Dim t As sVector3 = .DirVector()
            Dim mat As sMatrix = sMatrix.GetMatrixForGlobalZToVector(t)
            GetGlobalMesh.Transform(mat)
            GetGlobalMesh.Move(.Pt1.X, .Pt1.Y, .Pt1.Z)

        End With
    End Function
    Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
        With Me
            GetLocalMesh = New cGMEntities(0)
            ' Each part is added only when its size is positive; if all are zero, the result is
            ' empty.
            If .ClampWidth > 0 Then
                Dim sc1 As New sCylinder(.PipeDia / 2 + .ClampTh, _
                                         New sPoint3D(0, 0, 0), New sPoint3D(.ClampWidth, 0, 0))
                Dim cgmi As cGMEntities = sc1.GetLocalMesh(inMeshPref, 0, 0)
                cgmi.Move(0, 0, -.ClampWidth / 2)
                GetLocalMesh.Add(cgmi)
            End If
            If .UpFlapH > 0 Then
                Dim tPoly As New sPlateRectangle(.ClampWidth, .UpFlapH, .ClampTh, _
                                                       New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 10), 0)
                Dim cgmi As cGMEntities = tPoly.GetLocalMesh(inMeshPref)
                ' The flap is turned a quarter turn about Y plus FlapAngle, converted from
                ' degrees.
                cgmi.Transform(sMatrix.RotationY((Math.PI / 2 + .FlapAngle * Math.PI / 180)))

                ' The flap centre sits at pipe radius + thickness + half the flap height, so its
                ' inner edge meets the outer face of the band. For example, PipeDia 100, ClampTh 5
                ' and UpFlapH 40 give a centre at 75 and an inner edge at 55.
                cgmi.Move(0, .PipeDia / 2 + .UpFlapH / 2 + .ClampTh, 0)
                GetLocalMesh.Add(cgmi)
            End If
            If .DnFlapH > 0 Then
                Dim tPoly As New sPlateRectangle(.ClampWidth, .DnFlapH, .ClampTh, _
                                                       New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 10), 0)
                Dim cgmi As cGMEntities = tPoly.GetLocalMesh(inMeshPref)
                cgmi.Transform(sMatrix.RotationY((Math.PI / 2 + .FlapAngle * Math.PI / 180)))
                ' This mirrors the upper flap onto −Y.
                cgmi.Move(0, -(.PipeDia / 2 + .DnFlapH / 2 + .ClampTh), 0)
                GetLocalMesh.Add(cgmi)
            End If
        End With
    End Function

End Structure
''' <summary>
''' L1 to L4 are not read by GetLocalMesh.
''' </summary>
Public Structure sPipeCross
    Public PipeDia As Double
    Public BendRadius As Double
    Public L1 As Double
    Public L2 As Double
    Public L3 As Double
    Public L4 As Double 'FOR UPSTREAM PIPE
    Public Params As ZENLELIX.NAUtil.Common.sParameterInTextSet   'KEEP AS IT IS.AUTOMATICALLY INITIALISED
#Region "CONSTRUCTORS"
    Public Sub New(ByVal inDia As Double, ByVal inRad As Double)
        PipeDia = inDia
        BendRadius = inRad
    End Sub
#End Region

    ''' <summary>
    ''' The cross is assembled from two curved half pipes and four flat corner pieces, and the whole
    ''' set is then mirrored about X.
    ''' </summary>
    Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences, ByVal inL1 As Double, ByVal inL2 As Double, ByVal inL3 As Double) As cGMEntities
        Dim i0 As Integer

        i0 = 0
        GetLocalMesh = New cGMEntities(i0)
        'o.k first create left half of the pipe section starting from the bend
        'for as this is a constant section it has constant cross section
        Dim cgm1 As cGMEntities
        Dim cgm2 As cGMEntities
        ' 16 segments over a half ring and 7 sections over the 90° curve give steps of 15°.
        cgm1 = GetMeshForCurvedHalfPipe(PipeDia, BendRadius, 16, 7, inMeshPref)
        cgm2 = cgm1.Clone
        Dim mat As sMatrix = sMatrix.RotationY(Math.PI)
        cgm2.Transform(mat)
        GetLocalMesh.Add(cgm1)
        GetLocalMesh.Add(cgm2)

        'Now create the top and bottom corner units for joining the sides
        Dim cgm3 As cGMEntities = GetMeshFor90DegArcCorner6Points(BendRadius, inMeshPref, True)
        cgm3.Move(0, 0, PipeDia / 2)
        GetLocalMesh.Add(cgm3)
        Dim cgm4 As cGMEntities = GetMeshFor90DegArcCorner6Points(BendRadius, inMeshPref, False)
        mat = sMatrix.RotationY(-Math.PI)
        cgm4.Transform(mat)
        cgm4.Move(0, 0, PipeDia / 2)
        GetLocalMesh.Add(cgm4)

        ' mat still holds RotationY(-π) here. Rotating this copy of the top corner by π about Y
        ' sends it from z = +PipeDia/2 to z = −PipeDia/2, which makes the bottom corner.
        ' Reordering the mat assignments changes which faces get corners.
        cgm3 = cgm3.Clone
        cgm3.Transform(mat)
        GetLocalMesh.Add(cgm3)
        cgm4 = cgm4.Clone
        ' cgm4 was already rotated by −π and then lifted, so this second half-turn about Y brings
        ' its x back and drops it to the bottom face.
        mat = sMatrix.RotationY(Math.PI)
        cgm4.Transform(mat)
        GetLocalMesh.Add(cgm4)

        ' Clone the whole accumulated mesh and mirror it with a half-turn about X to form the
        ' other half of the cross. Every piece must be added before this point, or it will not be
        ' mirrored.
        cgm4 = GetLocalMesh.Clone
        mat = sMatrix.RotationX(Math.PI)
        cgm4.Transform(mat)
        GetLocalMesh.Add(cgm4)

    End Function


    ''' <summary>
    ''' This builds a half ring (90° to 270° in XZ) swept through 90° about Z around a bend centre
    ''' shifted to (−RBend, −RBend), then turned a quarter turn about Z. inNSegCurve must be at
    ''' least 2.
    ''' </summary>
    Private Function GetMeshForCurvedHalfPipe(ByVal inDia As Double, ByVal inRadCurve As Double, _
                                              ByVal inNSegPipe As Integer, ByVal inNSegCurve As Integer, ByVal inMeshPref As cMeshPreferences) As cGMEntities
        Dim nt As Integer
        Dim I As Integer, j As Integer

        Dim Angle1, Angle2, AngleDelTT As Double
        'this routine will create a half pipe end cap and corner caps
        Dim R As Double
        Dim RBend As Double
        Dim tcir() As sPoint3D
        Dim lk1 As Integer
        Dim nl As Integer, nc As Integer
        Dim tlp1() As sPoint3D, tlp2() As sPoint3D
        Dim mat2 As sMatrix

        nl = inNSegPipe : nc = inNSegCurve


        R = inDia / 2
        RBend = inRadCurve
        tcir = mPipingMeshing.GenPathCircleArcXZ(R, 90, 270, nl)
        nt = tcir.GetUpperBound(0)

        lk1 = 0
        Dim cgm As New cGMEntities(lk1)
        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Quads
            Case eMeshEnitityTypes.Triangles


                Dim lotriagl() As cGMTriangle

                ' The array holds 2·nt·nc entries, which covers the 2·(nt−1)·(nc−1) triangles
                ' actually made.
                ReDim lotriagl(nt * nc * 2)
                AngleDelTT = 90 / (nc - 1)
                For j = 1 To nc - 1
                    Angle1 = -90 + (j - 1) * AngleDelTT
                    Angle2 = -90 + j * AngleDelTT
                    tlp1 = tcir.Clone : tlp2 = tcir.Clone
                    For i = 1 To nt
                        'translate the ring to centerline radius
                        tlp1(i).Move(RBend, 0, 0) : tlp2(i).Move(RBend, 0, 0)
                    Next
                    For i = 1 To nt
                        'rotate the ring about the bend center
                        tlp1(i).RotateAboutZ(Angle1) : tlp2(i).RotateAboutZ(Angle2)
                    Next
                    For i = 1 To nt
                        'shift the ring back from the bend center
                        tlp1(i).Move(-RBend, -RBend, 0) : tlp2(i).Move(-RBend, -RBend, 0)
                    Next
                    For i = 1 To nt - 1
                        lk1 += 1
                        lotriagl(lk1) = New cGMTriangle(tlp2(i + 1), tlp1(i + 1), tlp1(i))
                        lotriagl(lk1).UpdateNormals(True)
                        lk1 += 1
                        lotriagl(lk1) = New cGMTriangle(tlp2(i), tlp2(i + 1), tlp1(i))
                        lotriagl(lk1).UpdateNormals(True)
                    Next
                Next
                For I = 1 To lk1
                    cgm.Add(lotriagl(I))
                Next
        End Select
        mat2 = sMatrix.RotationZ(Math.PI / 2)
        cgm.Transform(mat2)
        Return cgm
    End Function

    ''' <summary>
    ''' This fills the flat region bounded by two straight edges of length inR along X and Y from
    ''' the origin and a 90° arc of radius inR centred at (inR, inR). With inR = 1 the arc runs from
    ''' (0, 1) through (0.293, 0.293) to (1, 0).
    ''' </summary>
    Private Function GetMeshFor90DegArcCorner6Points(ByVal inR As Double, ByVal inMeshPref As cMeshPreferences, ByVal inUseCW As Boolean) As cGMEntities
        'this routine shall generate a triangular mesh for the top where the weld with the tubular is required.
        GetMeshFor90DegArcCorner6Points = New cGMEntities(0)
        Dim ndegree As Integer = 3
        Dim Pis() As sPoint3D, pi1() As sPoint3D
        Dim pio() As sPoint3D, PNOd() As sPoint3D, tPoly() As cGMPolygon

        Dim i As Integer
        Pis = mPipingMeshing.GetPathLinear(New sPoint3D(0, 0, 0), New sPoint3D(inR, 0, 0), ndegree)
        pi1 = mPipingMeshing.GetPathLinear(New sPoint3D(0, 0, 0), New sPoint3D(0, inR, 0), ndegree)
        ' The arc is split at 225° into two halves that share their first point, and each half
        ' gets ndegree segments.
        pio = mPipingMeshing.GenPathCircleArcXY(inR, 225, 180, ndegree)
        PNOd = mPipingMeshing.GenPathCircleArcXY(inR, 225, 270, ndegree)

        For i = 1 To ndegree + 1
            pio(i).Move(inR, inR, 0)
            PNOd(i).Move(inR, inR, 0)
        Next
        ' These interior points are midpoints between the straight edges and the arc. Together
        ' with them, the region is covered by ten quads.
        Dim N3Mid(3) As sPoint3D, N4Mid(3) As sPoint3D
        N3Mid(1) = New sLine3D(pi1(1), pio(1)).GetMidPoint
        N3Mid(3) = New sLine3D(pi1(3), pio(2)).GetMidPoint
        N3Mid(2) = New sLine3D(N3Mid(1), N3Mid(3)).GetMidPoint

        N4Mid(1) = New sLine3D(pi1(1), pio(1)).GetMidPoint
        N4Mid(3) = New sLine3D(Pis(3), PNOd(2)).GetMidPoint
        N4Mid(2) = New sLine3D(N4Mid(1), N4Mid(3)).GetMidPoint

        ReDim tPoly(10)
        tPoly(1) = New cGMPolygon(Pis(3), Pis(4), PNOd(3), N4Mid(3))
        tPoly(2) = New cGMPolygon(Pis(2), Pis(3), N4Mid(3), N4Mid(2))
        tPoly(3) = New cGMPolygon(N4Mid(3), PNOd(3), PNOd(2), N4Mid(2))
        tPoly(4) = New cGMPolygon(Pis(1), Pis(2), N4Mid(2), N4Mid(1))
        tPoly(5) = New cGMPolygon(N4Mid(1), N4Mid(2), PNOd(2), PNOd(1))
        tPoly(6) = New cGMPolygon(pi1(1), N3Mid(1), N3Mid(2), pi1(2))
        tPoly(7) = New cGMPolygon(N3Mid(1), pio(1), pio(2), N3Mid(2))
        tPoly(8) = New cGMPolygon(pi1(2), N3Mid(2), N3Mid(3), pi1(3))
        tPoly(9) = New cGMPolygon(N3Mid(2), pio(2), pio(3), N3Mid(3))
        tPoly(10) = New cGMPolygon(pi1(3), N3Mid(3), pio(3), pio(4))
        ' Each quad becomes two triangles wound according to inUseCW. Quads produces no output.
        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Triangles
                For i = 1 To 10
                    Dim ltriag() As cGMTriangle = tPoly(i).GetTriangles(inUseCW)
                    GetMeshFor90DegArcCorner6Points.Add(ltriag(1))
                    GetMeshFor90DegArcCorner6Points.Add(ltriag(2))
                Next
            Case eMeshEnitityTypes.Quads
        End Select
    End Function


End Structure

End Namespace
