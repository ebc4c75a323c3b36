' Builds a triangle mesh for a tee in which a branch of one diameter joins a run pipe of another.
' The pieces are built in local coordinates and turned into place with 180° or 90° rotations.
' GetLocalMesh drives the rest: it takes a tapered quarter-bend surface and a mirrored copy, a
' straight half-shell of the run pipe, and two mirrored strips spanning between the bends. It then
' adds a straight cylinder stub for each end whose extra length is positive. The bend and the
' strip builders step the radius the same way per ring, and GetLocalMesh gives both the same ring
' count. RotateTeeEndAboutZ works afterwards on a finished mesh, turning only vertices whose Y
' lies beyond the run pipe's radius.
Namespace Gr3D

    Public Structure sPipeTeeUnEqual
        Public PipeDia, BranchDia As Double
        Public BendRadius As Double
        Public Params As Common.sParameterInTextSet
#Region " CONSTRUCTORS "
        Public Sub New(ByVal inDia1 As Double, ByVal inDia2 As Double, _
                       ByVal inRad As Double)
            PipeDia = inDia1
            BranchDia = inDia2
            BendRadius = inRad
        End Sub
#End Region

#Region " MESHING FOR OPENING "
        ''' <summary>
        ''' inLL, inLR and inLT are how far each stub reaches beyond BendRadius along −X, +X and +Y;
        ''' zero or a negative value leaves that stub out.
        ''' </summary>
        Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences, _
                                     ByVal inLL As Double, _
                                     ByVal inLR As Double, _
                                     ByVal inLT As Double) As cGMEntities
            ' Adding 1 turns the division count for a 90° arc into a ring count, since the bend
            ' and strip loops make nCurveDiv − 1 steps between rings.
            Dim nCurveDiv As Integer = inMeshPref.GetNCurveDiv(90) + 1
            Dim nTDiv As Integer = inMeshPref.NPipeXSDiv / 2
            Dim cnt As Integer = 0
            Dim mesh As New cGMEntities(cnt)

            Dim meshpart1 As cGMEntities
            ' BranchDia is passed as the starting diameter and PipeDia as the end one, so the bend
            ' tapers from the branch radius to the run radius.
            meshpart1 = GetMeshForCurvedHalfPipe(Me.BranchDia, Me.PipeDia, Me.BendRadius, nTDiv, nCurveDiv, inMeshPref)
            mesh.Add(meshpart1)

            ' The clone turned 180° about Y, which negates X and Z, gives the opposite bend with
            ' exactly the same rings.
            Dim meshpart2 As cGMEntities = meshpart1.Clone
            meshpart2.Transform(sMatrix.RotationY(System.Math.PI))
            mesh.Add(meshpart2)

            ' The half-shell spans X from −BendRadius to BendRadius; the 180° turn about X negates
            ' its Y and Z.
            Dim meshpart3 As cGMEntities = GetMeshForHalfPipe(nTDiv)
            meshpart3.Transform(sMatrix.RotationX(System.Math.PI))
            mesh.Add(meshpart3)

            Dim meshpart4 As cGMEntities = GetMeshForMidParts(Me.BranchDia, Me.PipeDia, Me.BendRadius, nTDiv, nCurveDiv, inMeshPref)
            mesh.Add(meshpart4)

            Dim pipe As sCylinder
            ' Each stub runs from the origin along its axis to BendRadius plus its extra length,
            ' e.g. BendRadius 150 and inLL 300 end the left stub at X = −450.
            If inLL > 0 Then
                pipe = New sCylinder(PipeDia / 2, New sPoint3D(0, 0, 0), _
                                     New sPoint3D(-1 * (BendRadius + inLL), 0, 0), _
                                     BendRadius, 0)
                mesh.Add(pipe.GetGlobalMesh(inMeshPref, 0, 0))
            End If

            If inLR > 0 Then
                pipe = New sCylinder(PipeDia / 2, New sPoint3D(0, 0, 0), _
                                     New sPoint3D(BendRadius + inLR, 0, 0), _
                                     BendRadius, 0)
                mesh.Add(pipe.GetGlobalMesh(inMeshPref, 0, 0))
            End If

            If inLT > 0 Then
                pipe = New sCylinder(BranchDia / 2, New sPoint3D(0, 0, 0), _
                                     New sPoint3D(0, BendRadius + inLT, 0), _
                                     BendRadius, 0)
                mesh.Add(pipe.GetGlobalMesh(inMeshPref, 0, 0))
            End If

            Return mesh
        End Function

        ''' <summary>
        ''' Sweeps a half ring through 90° about Z while its radius grows linearly from inDia1/2 to
        ''' inDia2/2, then gives the whole piece a quarter turn about Z. With inNSegCurve 5 and
        ''' radii 50 and 100, each step turns 22.5° and adds 12.5. The five rings then have radii
        ''' 50, 62.5, 75, 87.5 and 100 at −90°, −67.5°, −45°, −22.5° and 0°.
        ''' </summary>
        Public Function GetMeshForCurvedHalfPipe(ByVal inDia1 As Double, ByVal inDia2 As Double, _
                                                 ByVal inRadCurve As Double, _
                                                 ByVal inNSegPipe As Integer, _
                                                 ByVal inNSegCurve As Integer, _
                                                 ByVal inMeshPref As cMeshPreferences) As cGMEntities
            Dim nSegCurve As Integer = inNSegCurve

            Dim nSegPipe As Integer = inNSegPipe
            Dim RoPipe1 As Double = inDia1 / 2
            Dim ROPipe2 As Double = inDia2 / 2

            Dim RCurve As Double = inRadCurve
            ' Radius gained per ring; with nSegCurve 1 this Double division is not finite and the
            ' ring loop below never runs, leaving the mesh empty.
            Dim DR As Double = (ROPipe2 - RoPipe1) / (nSegCurve - 1)

            ' first get circle on the XZ plane for the pipe.
            Dim pipeRing() As sPoint3D = mPipingMeshing.GenPathCircleArcXZ(RoPipe1, 90, 270, nSegPipe)
            Dim nPipeRing As Integer = pipeRing.GetUpperBound(0)
            Dim cnt As Integer = 0
            Dim mesh As New cGMEntities(cnt)
            Dim pipeRing11() As sPoint3D, pipeRing12() As sPoint3D
            ' pipeRingBase holds the unit normal at each ring point, the point divided by the
            ' radius; Y stays 0 because the ring lies in the XZ plane.
            Dim pipeRingBase(0 To nPipeRing) As sPoint3D
            For i1 As Integer = 1 To nPipeRing
                pipeRingBase(i1).X = pipeRing(i1).X / RoPipe1
                pipeRingBase(i1).Z = pipeRing(i1).Z / RoPipe1
            Next i1
            Dim pipeRingBase1() As sPoint3D, pipeRingBase2() As sPoint3D

            Dim rotmatrix As sMatrix
            ' Only the Triangles case emits faces; with Quads the mesh stays empty and just
            ' receives the final rotation.
            Select Case inMeshPref.MeshEtityType
                Case eMeshEnitityTypes.Quads
                    'not implemented
                Case eMeshEnitityTypes.Triangles
                    Dim nC As Integer = nSegCurve
                    Dim faceListElem(0 To nPipeRing * nC * 2) As cGMTriangle
                    Dim dAngZ As Double = 90 / (nSegCurve - 1)
                    Dim ang1 As Double, ang2 As Double
                    For ic As Integer = 1 To nC - 1
                        ang1 = -90 + (ic - 1) * dAngZ
                        ang2 = -90 + (ic - 0) * dAngZ
                        pipeRing11 = pipeRing.Clone
                        pipeRing12 = pipeRing.Clone

                        ' Scale factors are relative to the first radius, so s2 reaches ROPipe2 /
                        ' RoPipe1 on the last step.
                        Dim s1 As Double = (RoPipe1 + DR * (ic - 1)) / RoPipe1
                        Dim s2 As Double = (RoPipe1 + DR * (ic - 0)) / RoPipe1
                        For ix As Integer = 1 To nPipeRing
                            pipeRing11(ix).Scale(s1, s1, s1)
                            pipeRing12(ix).Scale(s2, s2, s2)
                        Next ix
                        For ix As Integer = 1 To nPipeRing
                            ' Pushing the rings out by RCurve before rotating about the origin
                            ' makes their centers trace an arc of radius RCurve, and the later
                            ' shift puts that arc's center at (−RCurve, −RCurve, 0); rotating
                            ' first would only spin a ring in place.
                            pipeRing11(ix).Move(RCurve, 0, 0)
                            pipeRing12(ix).Move(RCurve, 0, 0)
                        Next ix

                        ' Normals start from fresh copies each step and are only rotated, never
                        ' scaled or moved, since they are directions.
                        pipeRingBase1 = pipeRingBase.Clone
                        pipeRingBase2 = pipeRingBase.Clone
                        For ix As Integer = 1 To nPipeRing
                            pipeRing11(ix).RotateAboutZ(ang1)
                            pipeRing12(ix).RotateAboutZ(ang2)
                        Next ix
                        For ix As Integer = 1 To nPipeRing
                            pipeRing11(ix).Move(-RCurve, -RCurve, 0)
                            pipeRing12(ix).Move(-RCurve, -RCurve, 0)
                        Next ix
                        For ix As Integer = 1 To nPipeRing
                            pipeRingBase1(ix).RotateAboutZ(ang1)
                            pipeRingBase2(ix).RotateAboutZ(ang2)
                        Next ix

                        ' Output the triangles to the Entities object
                        For ix As Integer = 1 To nPipeRing - 1
                            ' Two triangles close each quad between ring ic and ic + 1, and every
                            ' vertex carries the normal with the same ring index.
                            cnt += 1
                            faceListElem(cnt) = New cGMTriangle(pipeRing12(ix + 1), pipeRing11(ix + 1), pipeRing11(ix))
                            faceListElem(cnt).N1 = pipeRingBase2(ix + 1)
                            faceListElem(cnt).N2 = pipeRingBase1(ix + 1)
                            faceListElem(cnt).N3 = pipeRingBase1(ix)
                            cnt += 1
                            faceListElem(cnt) = New cGMTriangle(pipeRing12(ix), pipeRing12(ix + 1), pipeRing11(ix))
                            faceListElem(cnt).N1 = pipeRingBase2(ix)
                            faceListElem(cnt).N2 = pipeRingBase2(ix + 1)
                            faceListElem(cnt).N3 = pipeRingBase1(ix)
                        Next ix
                    Next ic
                    For ix As Integer = 1 To cnt
                        mesh.Add(faceListElem(ix))
                    Next ix
            End Select

            rotmatrix = sMatrix.RotationZ(System.Math.PI / 2)
            mesh.Transform(rotmatrix)
            Return mesh
        End Function

        ''' <summary>
        ''' Builds a straight half-cylinder of radius PipeDia/2 along X, centered on the origin and
        ''' 2·BendRadius long. With nH fixed at 2 there is a single segment: dY equals H and the two
        ''' rings sit at −BendRadius and +BendRadius, e.g. −150 and 150 for BendRadius 150.
        ''' </summary>
        Public Function GetMeshForHalfPipe(ByVal inTDiv As Integer) As cGMEntities
            Dim RoPipe1 As Double = Me.PipeDia / 2
            Dim r As Double = Me.BendRadius

            Dim H As Double = 2 * r
            Dim nH As Integer = 2
            Dim nT As Integer = inTDiv

            Dim cnt As Integer = 0
            Dim mesh As New cGMEntities(cnt)

            ' first get circle on the XZ plane for the pipe.
            Dim pipeRing() As sPoint3D = mPipingMeshing.GenPathCircleArcXZ( _
                                                        RoPipe1, 90, 270, nT)
            Dim nPipeRing As Integer = pipeRing.GetUpperBound(0)
            Dim faceListElem(0 To (nPipeRing * nH * 2)) As cGMTriangle
            Dim dY As Double = H / (nH - 1)
            Dim pipeRing1() As sPoint3D, pipeRing2() As sPoint3D
            Dim pipeRingBase(0 To nPipeRing) As sPoint3D
            For i1 As Integer = 1 To nPipeRing
                pipeRingBase(i1).X = pipeRing(i1).X / RoPipe1
                pipeRingBase(i1).Z = pipeRing(i1).Z / RoPipe1
            Next i1
            Dim pipeRingBase1() As sPoint3D, pipeRingBase2() As sPoint3D

            Dim y1 As Double, y2 As Double
            For ic As Integer = 1 To nH - 1
                y1 = -0.5 * H + (ic - 1) * dY
                y2 = -0.5 * H + (ic - 0) * dY
                pipeRing1 = pipeRing.Clone
                pipeRing2 = pipeRing.Clone
                For i1 As Integer = 1 To nPipeRing
                    ' A 90° turn about Z carries the XZ ring into the YZ plane, so the rings can
                    ' be stacked along X.
                    pipeRing1(i1).RotateAboutZ(90)
                    pipeRing2(i1).RotateAboutZ(90)
                Next i1

                pipeRingBase1 = pipeRingBase.Clone
                pipeRingBase2 = pipeRingBase.Clone
                For i1 As Integer = 1 To nPipeRing
                    pipeRingBase1(i1).RotateAboutZ(90)
                    pipeRingBase2(i1).RotateAboutZ(90)
                Next i1
                For i1 As Integer = 1 To nPipeRing
                    pipeRing1(i1).Move(y1, 0, 0)
                    pipeRing2(i1).Move(y2, 0, 0)
                Next i1

                ' Output the triangles to the Entities object
                For ir As Integer = 1 To nPipeRing - 1
                    cnt += 1
                    faceListElem(cnt) = New cGMTriangle(pipeRing1(ir), pipeRing1(ir + 1), pipeRing2(ir + 1))
                    faceListElem(cnt).N1 = pipeRingBase1(ir)
                    faceListElem(cnt).N2 = pipeRingBase1(ir + 1)
                    faceListElem(cnt).N3 = pipeRingBase2(ir + 1)
                    cnt += 1
                    faceListElem(cnt) = New cGMTriangle(pipeRing1(ir), pipeRing2(ir + 1), pipeRing2(ir))
                    faceListElem(cnt).N1 = pipeRingBase1(ir)
                    faceListElem(cnt).N2 = pipeRingBase2(ir + 1)
                    faceListElem(cnt).N3 = pipeRingBase2(ir)
                Next ir
            Next ic
            ' copy the triangles to the GMEntities object.
            mesh = New cGMEntities(cnt)
            For i As Integer = 1 To cnt
                mesh.Items(i) = faceListElem(i)
            Next i

            Return mesh
        End Function

        ''' <summary>
        ''' Builds the strips that span between the bends: a 90° arc in XY of radius inRadCurve,
        ''' shifted by (RCurve, RCurve), with Z rising from Ro1 to Ro2, together with its mirror in
        ''' X. Triangles join the two curves, and a copy turned 180° about Y adds the same strip on
        ''' the other side.
        ''' </summary>
        Public Function GetMeshForMidParts(ByVal inDia1 As Double, ByVal inDia2 As Double, _
                                        ByVal inRadCurve As Double, _
                                        ByVal inNSegPipe As Integer, _
                                        ByVal inNSegCurve As Integer, _
                                        ByVal inMeshPref As cMeshPreferences) As cGMEntities
            Dim nCurve As Integer = inNSegCurve
            Dim Ro1 As Double = inDia1 / 2, Ro2 As Double = inDia2 / 2
            Dim RCurve As Double = inRadCurve
            ' Same radius step as GetMeshForCurvedHalfPipe, so the height at point i equals the
            ' ring radius of step i there; the arc's nCurve − 1 segments match that method's 90 /
            ' (nCurve − 1) angle step.
            Dim DR As Double = (Ro2 - Ro1) / (nCurve - 1)
            Dim ang As Double = 90 / (nCurve - 1)

            Dim cnt As Integer = 0
            Dim mesh As New cGMEntities(cnt)

            Dim pipeRing() As sPoint3D = mPipingMeshing.GenPathCircleArcXY( _
                                                        RCurve, 180, 270, nCurve - 1)
            Dim nPipeRing As Integer = pipeRing.GetUpperBound(0)

            Dim pipeRing1(0 To nPipeRing) As sPoint3D, pipeRing2(0 To nPipeRing) As sPoint3D
            Dim mesh1 As cGMEntities
            Dim d As Double
            For i As Integer = 1 To nPipeRing
                ' Z rises linearly with the point index: Ro1 50, Ro2 100 and nCurve 5 give 50,
                ' 62.5, 75, 87.5 and 100.
                d = Ro1 + DR * (i - 1)
                pipeRing1(i).X = pipeRing(i).X + RCurve
                pipeRing1(i).Y = pipeRing(i).Y + RCurve
                pipeRing1(i).Z = d

                pipeRing2(i).X = -1 * pipeRing1(i).X
                pipeRing2(i).Y = pipeRing1(i).Y
                pipeRing2(i).Z = d
            Next i
            Select Case inMeshPref.MeshEtityType
                Case eMeshEnitityTypes.Quads
                    'not implemented
                Case eMeshEnitityTypes.Triangles
                    Dim faceListElem(0 To nCurve * 2) As cGMTriangle
                    ' Output the triangles to the Entities object
                    For ir As Integer = 1 To nPipeRing - 1
                        cnt += 1
                        faceListElem(cnt) = New cGMTriangle(pipeRing1(ir + 1), pipeRing2(ir + 1), pipeRing2(ir))
                        faceListElem(cnt).UpdateNormals(True)

                        cnt += 1
                        faceListElem(cnt) = New cGMTriangle(pipeRing1(ir), pipeRing1(ir + 1), pipeRing2(ir))
                        faceListElem(cnt).UpdateNormals(True)
                    Next ir
                    For ix As Integer = 1 To cnt
                        mesh.Add(faceListElem(ix))
                    Next ix
            End Select

            mesh1 = mesh.Clone
            ' Turning 180° about Y negates X and Z; since the strip is mirrored in X, the copy
            ' lands at negative Z.
            mesh1.Transform(sMatrix.RotationY(System.Math.PI))
            mesh.Add(mesh1)
            Return mesh
        End Function
#End Region

        ''' <summary>
        ''' Turns every triangle vertex whose Y exceeds 1.02 times the pipe radius by inAng degrees
        ''' about Z, and leaves the other vertices where they are. For inDia 100 the threshold is
        ''' 51: a vertex at Y = 50 stays and one at Y = 80 turns. Cosine and sine are computed once
        ''' for all vertices, non-triangle entities are skipped, and the same collection is
        ''' returned.
        ''' </summary>
        Public Function RotateTeeEndAboutZ(ByVal inMesh As cGMEntities, _
                                           ByVal inAng As Double, ByVal inDia As Double) As cGMEntities
            Dim ro As Double = (inDia / 2) * 1.02
            Dim CA As Double = System.Math.Cos(inAng * System.Math.PI / 180)
            Dim SA As Double = System.Math.Sin(inAng * System.Math.PI / 180)
            For ie As Integer = 1 To inMesh.Count
                If inMesh(ie).EntityType = eGeomEntityTypes.Triangle Then
                    Dim elem As cGMTriangle = CType(inMesh(ie), cGMTriangle)
                    If elem.Pt1.Y > ro Then elem.Pt1.RotateAboutZ(CA, SA)
                    If elem.Pt2.Y > ro Then elem.Pt2.RotateAboutZ(CA, SA)
                    If elem.Pt3.Y > ro Then elem.Pt3.RotateAboutZ(CA, SA)
                End If
            Next ie
            Return inMesh
        End Function
    End Structure
End Namespace
