' Meshes a hollow tapered pipe as an inner cone, an outer cone and two ring-shaped end faces, all
' in a local frame running along +Z. The end faces come from GetDiskFace, which joins an inner and
' an outer circle with triangles. Each end face gets a flat normal along Z, pointing -Z for the
' start face and +Z for the end face. The mesh preference object is passed to every part, and its
' entity type decides whether the end faces are made at all.
Namespace Gr3D
    Public Structure sThickPipe
        Public InnerRad1 As Double
        Public InnerRad2 As Double
        Public OuterRad1 As Double
        Public OuterRad2 As Double
        Public Pt1 As sPoint3D
        Public Pt2 As sPoint3D
        Public Offset1 As Double
        Private myL As Double
        Public Params As ZENLELIX.NAUtil.Common.sParameterInTextSet

        Sub New(ByVal inInnerRad1 As Double, ByVal inInnerRad2 As Double, ByVal inOuterRad1 As Double, ByVal inOuterRad2 As Double, ByVal inPt1 As sPoint3D, ByVal inPt2 As sPoint3D)
            InnerRad1 = inInnerRad1
            InnerRad2 = inInnerRad2
            OuterRad1 = inOuterRad1
            OuterRad2 = inOuterRad2
            Pt1 = inPt1
            Pt2 = inPt2
        End Sub
        Function Length() As Double
            Dim myvec As sVector3
            myvec = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
            Return myvec.Length
        End Function
        Function DirVector() As sVector3
            Dim myvec As sVector3
            myvec = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
            myvec.Normalize()
            Return myvec
        End Function

        Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
            Dim cmp As New cGMEntities(0)
            Dim cn As New sCone(Me.InnerRad1, Me.InnerRad2, Me.Pt1, Me.Pt2)
            cmp.Add(cn.GetLocalMesh(inMeshPref, True))
            Dim cn1 As New sCone(Me.OuterRad1, Me.OuterRad2, Me.Pt1, Me.Pt2)
            cmp.Add(cn1.GetLocalMesh(inMeshPref, False))

            'I have already rotated, so full extrusion
            Dim tdiv As Integer = inMeshPref.NPipeXSDiv

            ' Both faces are built at Z 0; the first with reversed winding so it faces -Z. The second is moved by Length, so
            ' the local mesh runs along +Z from 0 to Length.
            Dim c1xs As cGMEntities = Me.GetDiskFace(Me.InnerRad1 * 2.0, Me.OuterRad1 * 2.0, 0, 0, tdiv, True, inMeshPref)
            cmp.Add(c1xs)
            Dim c2xs As cGMEntities = Me.GetDiskFace(Me.InnerRad2 * 2.0, Me.OuterRad2 * 2.0, 0, 0, tdiv, False, inMeshPref)
            c2xs.Move(0, 0, Length())
            cmp.Add(c2xs)

            Return cmp
        End Function

        ''' <summary>
        ''' Builds a ring between diameters inD1 and inD2 by joining matching points of two circles,
        ''' with inZ1 and inZ2 setting their heights. For n points per circle it makes 2(n − 1)
        ''' triangles, so 17 points give 32. inCW reverses the winding and flips the normal to -Z.
        ''' Only the Triangles entity type produces faces; Quads or any other type returns an empty
        ''' set.
        ''' </summary>
        Private Function GetDiskFace(ByVal inD1 As Double, ByVal inD2 As Double, ByVal inZ1 As Double, ByVal inZ2 As Double, ByVal inNDiv As Integer, ByVal inCW As Boolean, ByVal inMeshPref As cMeshPreferences) As cGMEntities
            Dim ptsID1() As sPoint3D = mPipingMeshing.GenPathCircleArcXY(inD1 / 2.0, 0, 360, inNDiv)
            Dim ptsID2() As sPoint3D = mPipingMeshing.GenPathCircleArcXY(inD2 / 2.0, 0, 360, inNDiv)
            Dim tptcount As Integer = ptsID1.GetUpperBound(0)
            Dim cnt As Integer = 0
            Dim cmp As New cGMEntities(cnt)
            ' dshift is fixed at 0, so the shift branch below is skipped and every normal comes
            ' out as exactly (0, 0, ±1).
            Dim dshift As Double = 0.0
            Dim thshift As Double = (inD2 - inD1) / 2.0
            Dim t As Double = Math.Sqrt(dshift * dshift + thshift * thshift)
            ' t falls back to 1 when the two diameters match, which keeps the divisions by t
            ' finite.
            If t = 0 Then t = 1

            Select Case inMeshPref.MeshEtityType
                Case eMeshEnitityTypes.Quads
                Case eMeshEnitityTypes.Triangles
                    Dim myqds() As cGMTriangle = Nothing
                    ' The array is sized for two triangles per circle point, one pair more than
                    ' the loop fills; only slots 1 to cnt are copied out.
                    ReDim myqds(tptcount * 2)
                    For i = 1 To tptcount
                        ptsID1(i).Move(0, 0, inZ1)
                        ptsID2(i).Move(0, 0, inZ2)
                    Next
                    Dim DirXShift As Double = 1.0
                    Dim DirYShift As Double = 0.0
                    Dim DirZShift As Double = 0.0

                    For i = 1 To tptcount - 1
                        If dshift <> 0.0 Then
                            DirXShift = thshift / t
                            DirYShift = -(dshift / t) * (ptsID1(i).Y / (inD2 * 0.5))
                            DirZShift = -(dshift / t) * (ptsID1(i).X / (inD2 * 0.5))
                        End If
                        If inCW Then
                            cnt = cnt + 1
                            myqds(cnt) = New cGMTriangle(ptsID2(i + 1), ptsID1(i + 1), ptsID1(i), inMeshPref.ParentType, inMeshPref.ParentID)
                            ' Normal components are stored crosswise: the axial value goes in Z
                            ' and the shift values in Y and X. N2 and N3 copy N1, so each face is
                            ' shaded flat.
                            myqds(cnt).N1.Z = -DirXShift
                            myqds(cnt).N1.Y = DirYShift
                            myqds(cnt).N1.X = DirZShift
                            myqds(cnt).N2 = myqds(cnt).N1
                            myqds(cnt).N3 = myqds(cnt).N1
                            cnt = cnt + 1
                            myqds(cnt) = New cGMTriangle(ptsID2(i), ptsID2(i + 1), ptsID1(i), inMeshPref.ParentType, inMeshPref.ParentID)
                            myqds(cnt).N1.Z = -DirXShift
                            myqds(cnt).N1.Y = DirYShift
                            myqds(cnt).N1.X = DirZShift
                            myqds(cnt).N2 = myqds(cnt).N1
                            myqds(cnt).N3 = myqds(cnt).N1

                        Else
                            cnt = cnt + 1
                            myqds(cnt) = New cGMTriangle(ptsID1(i), ptsID1(i + 1), ptsID2(i + 1), inMeshPref.ParentType, inMeshPref.ParentID)
                            myqds(cnt).N1.Z = DirXShift
                            myqds(cnt).N1.Y = DirYShift
                            myqds(cnt).N1.X = DirZShift
                            myqds(cnt).N2 = myqds(cnt).N1
                            myqds(cnt).N3 = myqds(cnt).N1
                            cnt = cnt + 1
                            myqds(cnt) = New cGMTriangle(ptsID1(i), ptsID2(i + 1), ptsID2(i), inMeshPref.ParentType, inMeshPref.ParentID)
                            myqds(cnt).N1.Z = DirXShift
                            myqds(cnt).N1.Y = DirYShift
                            myqds(cnt).N1.X = DirZShift
                            myqds(cnt).N2 = myqds(cnt).N1
                            myqds(cnt).N3 = myqds(cnt).N1
                        End If
                    Next
                    ' The result is rebuilt with exactly cnt items, filled from slot 1.
                    cmp = New cGMEntities(cnt)
                    For i = 1 To cnt
                        cmp.Items(i) = myqds(i)
                    Next
            End Select

            Return cmp
        End Function

    End Structure
End Namespace
