' Meshes a round plate as triangles. GetLocalMesh builds it about the origin with its thickness
' along Z, from two fan-triangulated faces and a band around the rim. GetGlobalMesh places that
' mesh by shifting it Offset1 along Z, turning local Z toward Pt1→Pt2 and moving it to Pt1. Edge
' and center thickness are separate fields, so a face can slope from center to rim, though both
' constructors set them equal. The short constructor leaves Pt1, Pt2 and Offset1 at their
' defaults, so DirVector sees two equal points until they are set.
Namespace Gr3D
    Public Structure sPlateCircular
        ''' <summary>
        ''' A ThicknessCenter of zero or less makes GetLocalMesh emit a single flat disk; NPoints is
        ''' the division count of the rim circle.
        ''' </summary>
        Public OuterDia, ThicknessEdge, ThicknessCenter As Double
        Public Pt1, Pt2 As sPoint3D
        Public Offset1 As Double
        Public NPoints As Integer
        Public Params As Common.sParameterInTextSet
        Public Sub New(ByVal inNPoints As Integer, ByVal inOuterD As Double, _
                       ByVal inThickness As Double, ByVal inPt1 As sPoint3D, _
                       ByVal inPt2 As sPoint3D, ByVal inOffset1 As Double)
            NPoints = inNPoints
            OuterDia = inOuterD
            ThicknessEdge = inThickness
            ThicknessCenter = inThickness
            Pt1 = inPt1 : Pt2 = inPt2
            Offset1 = inOffset1
        End Sub
        Public Sub New(ByVal inNPoints As Integer, ByVal inOuterD As Double, _
                       ByVal inThickness As Double)
            OuterDia = inOuterD
            ThicknessEdge = inThickness
            ThicknessCenter = inThickness
            NPoints = inNPoints
        End Sub
        ''' <summary>
        ''' Unit vector from Pt1 to Pt2, the axis that local Z is turned to in GetGlobalMesh.
        ''' </summary>
        Public Function DirVector() As sVector3
            Dim v As sVector3 = _
                    sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
            v.Normalize()

            Return v
        End Function
        Public Function GetGlobalMesh(ByVal inMeshPref As Gr3D.cMeshPreferences, Optional inAngZ As Double = 0) As cGMEntities
            Dim gm As cGMEntities
            ' The offset is applied in local Z before the rotation, so it ends up measured along
            ' the plate's direction. The move to Pt1 comes last so that the rotation acts about
            ' the origin.
            gm = GetLocalMesh(inMeshPref, inAngZ)    ' auto rotates it if necessary

            gm.Move(0, 0, Offset1)
            ' convert to the ae dir
            Dim m As sMatrix
            m = sMatrix.GetMatrixForGlobalZToVector(Me.DirVector)
            gm.Transform(m)

            ' move to global pt
            gm.Move(Pt1.X, Pt1.Y, Pt1.Z)
            Return gm
        End Function
        ''' <summary>
        ''' With ThicknessCenter 10 and ThicknessEdge 6 the lower face runs from Z = −5 at the
        ''' center to −3 at the rim, the upper face from 5 to 3, and the rim band spans −3 to 3, so
        ''' the pieces share their rim circles. The lower face is built with inCW True and the upper
        ''' with False, so they face opposite ways.
        ''' </summary>
        Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences, Optional inAngZ As Double = 0) As cGMEntities
            Dim nT As Integer = Me.NPoints
            Dim mesh As New cGMEntities(0)
            If ThicknessCenter > 0 Then
                mesh.Add(GetDiskFace(OuterDia, -ThicknessCenter / 2, -ThicknessEdge / 2, nT, True, inMeshPref))
                mesh.Add(GetDiskFace(OuterDia, ThicknessCenter / 2, ThicknessEdge / 2, nT, False, inMeshPref))
                mesh.Add(GetDiskRing(OuterDia, ThicknessEdge, 0, nT, False, inMeshPref))
            Else
                ' Without thickness a single disk at Z = 0 is emitted, its normals pointing to −Z.
                mesh.Add(GetDiskFace(OuterDia, 0, 0, nT, True, inMeshPref))
            End If

            ' inAngZ is in degrees; turning about Z only moves where the ring divisions start, and
            ' the step is skipped at 0.
            If inAngZ <> 0 Then
                Dim m As sMatrix
                m = sMatrix.RotationZ(Common.xApp.DegToRad(inAngZ))
                mesh.Transform(m)
            End If
            Return mesh
        End Function

        ''' <summary>
        ''' Fans triangles from a center point at Z = inZCenter to a circle of diameter inD2 at Z =
        ''' inZEdge. inCW picks both vertex order and normal: ring(ir), ring(ir + 1), center with
        ''' normal Z −1, or center, ring(ir + 1), ring(ir) with +1.
        ''' </summary>
        Private Function GetDiskFace(ByVal inD2 As Double, ByVal inZCenter As Double, _
                                     ByVal inZEdge As Double, _
                                     ByVal inNDiv As Integer, ByVal inCW As Boolean, _
                                    ByVal inMeshPref As Gr3D.cMeshPreferences) As cGMEntities
            Dim nt As Integer = inNDiv
            Dim r As Double = inD2 / 2
            Dim cnt As Integer = 0
            Dim mesh As New cGMEntities(cnt)
            Dim ptCenter As New sPoint3D(0, 0, 0)
            ' first get circle on the XY plane for the pipe.
            Dim pipeRing() As sPoint3D = mPipingMeshing.GenPathCircleArcXY(r, 0, 360, nt)
            Dim nRing As Integer = pipeRing.GetUpperBound(0)
            Select Case inMeshPref.MeshEtityType
                Case eMeshEnitityTypes.Quads
                    'not implemented
                Case eMeshEnitityTypes.Triangles
                    ' Sized for twice the nRing − 1 triangles, which are written from index 1.
                    Dim faceListElem(0 To (nRing * 2)) As cGMTriangle
                    For i1 As Integer = 1 To nRing
                        pipeRing(i1).Move(0, 0, inZEdge)
                    Next i1
                    ptCenter.Move(0, 0, inZCenter)
                    For ir As Integer = 1 To nRing - 1
                        If inCW Then
                            cnt += 1 : faceListElem(cnt) = New cGMTriangle(pipeRing(ir), _
                                                                           pipeRing(ir + 1), _
                                                                           ptCenter, _
                                                                           inMeshPref.ParentType, inMeshPref.ParentID)
                            ' Only the Z component of each vertex normal is assigned here.
                            faceListElem(cnt).N1.Z = -1
                            faceListElem(cnt).N2.Z = -1
                            faceListElem(cnt).N3.Z = -1
                        Else
                            cnt += 1 : faceListElem(cnt) = New cGMTriangle(ptCenter, _
                                                                           pipeRing(ir + 1), _
                                                                           pipeRing(ir), _
                                                                           inMeshPref.ParentType, inMeshPref.ParentID)
                            faceListElem(cnt).N1.Z = 1
                            faceListElem(cnt).N2.Z = 1
                            faceListElem(cnt).N3.Z = 1
                        End If
                    Next ir
                    ' The result is rebuilt to exactly cnt items; with Quads the empty collection
                    ' made at the start is returned.
                    mesh = New cGMEntities(cnt)
                    For i As Integer = 1 To cnt
                        mesh.Items(i) = faceListElem(i)
                    Next i
            End Select
            Return mesh
        End Function

        ''' <summary>
        ''' Builds the band around the rim from two copies of the same circle, moved to inZ0 −
        ''' inTh/2 and inZ0 + inTh/2, joined by two triangles per division with radial vertex
        ''' normals.
        ''' </summary>
        Private Function GetDiskRing(ByVal inDia As Double, ByVal inTh As Double, _
                                     ByVal inZ0 As Double, ByVal inNDiv As Integer, _
                                     ByVal inCW As Boolean, _
                                    ByVal inMeshPref As Gr3D.cMeshPreferences) As cGMEntities
            Dim nt As Integer = inNDiv

            ' first get circle on the XY plane for the pipe.
            Dim pipeRing1() As sPoint3D = mPipingMeshing.GenPathCircleArcXY(inDia / 2, 0, 360, nt)
            Dim pipeRing2() As sPoint3D = mPipingMeshing.GenPathCircleArcXY(inDia / 2, 0, 360, nt)
            Dim nRing As Integer = pipeRing1.GetUpperBound(0)

            Dim cnt As Integer = 0
            Dim mesh As New cGMEntities(cnt)

            ' Dividing a ring point's X and Y by rD gives its radial unit normal, e.g. (100, 0)
            ' with rD 100 gives (1, 0). The Move calls below change only Z, so the ring points
            ' keep their radius rD.
            Dim rD As Double = inDia / 2

            Select Case inMeshPref.MeshEtityType
                Case eMeshEnitityTypes.Quads
                    'not implemented
                Case eMeshEnitityTypes.Triangles
                    Dim faceListElem(0 To (nRing * 2)) As cGMTriangle
                    For i1 As Integer = 1 To nRing
                        pipeRing1(i1).Move(0, 0, inZ0 - inTh / 2)
                        pipeRing2(i1).Move(0, 0, inZ0 + inTh / 2)
                    Next i1
                    For ir As Integer = 1 To nRing - 1
                        ' inCW swaps the winding of both triangles; GetLocalMesh calls this with
                        ' False.
                        If inCW Then
                            cnt += 1
                            faceListElem(cnt) = New cGMTriangle(pipeRing2(ir + 1), pipeRing1(ir + 1), pipeRing1(ir), _
                                                                inMeshPref.ParentType, inMeshPref.ParentID)
                            faceListElem(cnt).N1.X = pipeRing2(ir + 1).X / rD
                            faceListElem(cnt).N1.Y = pipeRing2(ir + 1).Y / rD
                            faceListElem(cnt).N2.X = pipeRing1(ir + 1).X / rD
                            faceListElem(cnt).N2.Y = pipeRing1(ir + 1).Y / rD
                            faceListElem(cnt).N3.X = pipeRing1(ir).X / rD
                            faceListElem(cnt).N3.Y = pipeRing1(ir).Y / rD
                            cnt += 1
                            faceListElem(cnt) = New cGMTriangle(pipeRing2(ir), pipeRing2(ir + 1), pipeRing1(ir), _
                                                                inMeshPref.ParentType, inMeshPref.ParentID)
                            faceListElem(cnt).N1.X = pipeRing2(ir).X / rD
                            faceListElem(cnt).N1.Y = pipeRing2(ir).Y / rD
                            faceListElem(cnt).N2.X = pipeRing2(ir + 1).X / rD
                            faceListElem(cnt).N2.Y = pipeRing2(ir + 1).Y / rD
                            faceListElem(cnt).N3.X = pipeRing1(ir).X / rD
                            faceListElem(cnt).N3.Y = pipeRing1(ir).Y / rD
                        Else
                            cnt += 1
                            faceListElem(cnt) = New cGMTriangle(pipeRing1(ir), pipeRing1(ir + 1), pipeRing2(ir + 1), _
                                                                inMeshPref.ParentType, inMeshPref.ParentID)
                            faceListElem(cnt).N1.X = pipeRing1(ir).X / rD
                            faceListElem(cnt).N1.Y = pipeRing1(ir).Y / rD
                            faceListElem(cnt).N2.X = pipeRing1(ir + 1).X / rD
                            faceListElem(cnt).N2.Y = pipeRing1(ir + 1).Y / rD
                            faceListElem(cnt).N3.X = pipeRing2(ir + 1).X / rD
                            faceListElem(cnt).N3.Y = pipeRing2(ir + 1).Y / rD
                            cnt += 1
                            faceListElem(cnt) = New cGMTriangle(pipeRing1(ir), pipeRing2(ir + 1), pipeRing2(ir), _
                                                                inMeshPref.ParentType, inMeshPref.ParentID)
                            faceListElem(cnt).N1.X = pipeRing1(ir).X / rD
                            faceListElem(cnt).N1.Y = pipeRing1(ir).Y / rD
                            faceListElem(cnt).N2.X = pipeRing2(ir + 1).X / rD
                            faceListElem(cnt).N2.Y = pipeRing2(ir + 1).Y / rD
                            faceListElem(cnt).N3.X = pipeRing2(ir).X / rD
                            faceListElem(cnt).N3.Y = pipeRing2(ir).Y / rD
                        End If
                    Next ir
                    mesh = New cGMEntities(cnt)
                    For i As Integer = 1 To cnt
                        mesh.Items(i) = faceListElem(i)
                    Next i
            End Select

            Return mesh
        End Function
    End Structure
End Namespace
