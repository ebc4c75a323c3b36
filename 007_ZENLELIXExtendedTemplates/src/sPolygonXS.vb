' Extrudes a closed 2D section outline along the line from Pt1 to Pt2 into a triangle mesh of side
' walls. GetLocalMesh builds the walls along local Z, either as one straight prism or, with
' sExtrudeParams, as segments between stations that can shift, scale and recolor the section.
' GetGlobalMesh then lifts the local mesh by Offset1, turns local Z onto DirVector and moves it to
' Pt1. Offset1 and Offset2 shorten the walls at the Pt1 and Pt2 ends.
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common

Public Class sPolygonXS
    ''' <summary>
    ''' Section outline in local X/Y with index 0 unused. Only X and Y are read when edge normals
    ''' are formed.
    ''' </summary>
    Public Points As sPoint3D()
    Public Pt0 As sPoint3D
    Public Pt1 As sPoint3D
    Public Pt2 As sPoint3D
    ''' <summary>
    ''' Distance trimmed at the Pt1 end. GetGlobalMesh starts the walls this far past Pt1.
    ''' </summary>
    Public Offset1 As Double
    Public Offset2 As Double
    Public Sub New(inPts As sPoint3D(), inPtCenter As sPoint3D, inP1 As sPoint3D, inP2 As sPoint3D)
        Points = inPts ' 1-based arrays
        Pt0 = inPtCenter
        Pt1 = inP1
        Pt2 = inP2
    End Sub
    ''' <summary>
    ''' Unit vector from Pt1 toward Pt2, used as the extrusion direction.
    ''' </summary>
    Public Function DirVector() As sVector3
        Dim lRet = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
        lRet.Normalize()
        Return lRet
    End Function
    Public Function Length() As Double
        Return sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3).Length
    End Function
    ''' <summary>
    ''' Order matters: the Offset1 lift happens in local Z before the rotation, so it follows the
    ''' member direction. The move to Pt1 comes last, so the rotation turns about the local origin.
    ''' With Pt1 = (0,0,0), Pt2 = (10,0,0), Offset1 = 1 and Offset2 = 2, the walls are 7 long; once
    ''' Z is turned onto DirVector, they run along X from 1 to 8.
    ''' </summary>
    Public Function GetGlobalMesh(inMeshPref As cMeshPreferences) As cGMEntities
        Dim lRet = GetLocalMesh(inMeshPref)
        lRet.Move(0, 0, Offset1)
        Dim lM0 = sMatrix.GetMatrixForGlobalZToVector(DirVector)
        lRet.Transform(lM0)
        lRet.Move(Pt1.X, Pt1.Y, Pt1.Z)
        Return lRet
    End Function
    ''' <summary>
    ''' Same placement as the other overload, plus a quarter turn of the section about local Z. The
    ''' turn comes before the Offset1 lift and the alignment to DirVector.
    ''' </summary>
    Public Function GetGlobalMesh(inMeshPref As cMeshPreferences, inExtParams As sExtrudeParams) As cGMEntities
        Dim lRet = GetLocalMesh(inMeshPref, inExtParams)
        Dim lV = DirVector()
        Dim lM As sMatrix = sMatrix.RotationZ(Math.PI / 2.0)
        lRet.Transform(lM)
        lRet.Move(0, 0, Offset1)
        Dim lM0 = sMatrix.GetMatrixForGlobalZToVector(lV)
        lRet.Transform(lM0)
        lRet.Move(Pt1.X, Pt1.Y, Pt1.Z)
        Return lRet
    End Function
    ''' <summary>
    ''' Builds side walls only, with no end caps, from Z=0 to the Pt1-Pt2 length less Offset1 and
    ''' Offset2. Edges run 1..n-1, so the last point must repeat the first to close the
    ''' tube.
    ''' </summary>
    Public Function GetLocalMesh(inMeshPref As cMeshPreferences) As cGMEntities
        Dim lRet As New cGMEntities(0)
        Dim lPts0 As sPoint3D() = Points.Clone
        Dim lPts As sPoint3D() = Points.Clone
        ' lN counts outline points including the closing repeat, giving lN - 1 edges.
        Dim lN As Integer = Points.GetUpperBound(0)
        Dim lPts1 As sPoint3D() = New sPoint3D(lN - 1) {}
        Dim lPts2 As sPoint3D() = New sPoint3D(lN - 1) {}
        ' Each edge normal is the edge's X/Y direction turned a quarter turn clockwise. An edge
        ' from (0,0) to (1,0) gives (0,-1), outward for a counterclockwise outline. Two equal
        ' neighbouring points make lD zero and the normal NaN.
        For i As Integer = 1 To lN - 1
            Dim lDX As Double = Points(i + 1).X - Points(i).X
            Dim lDY As Double = Points(i + 1).Y - Points(i).Y
            Dim lD As Double = Math.Sqrt(lDX * lDX + lDY * lDY)
            lPts1(i).X = lDY / lD
            lPts1(i).Y = -lDX / lD
            lPts1(i).Z = 0.0
        Next
        Dim lTris(lN * 2 + lN * 2) As cGMTriangle : Dim lT As Integer = 0
        ' Wall height. It is negative when Offset1 + Offset2 exceed the Pt1-Pt2 length, which
        ' places the top ring below the bottom.
        Dim lDTot As Double = New sLine3D(Pt1, Pt2).Length - (Offset1 + Offset2)
        For i As Integer = 1 To lN
            lPts0(i).Z = 0 : lPts(i).Z = lDTot
        Next
        ' Two triangles per edge fill the quad between the rings. All three vertex normals take
        ' the edge normal, so each wall face shades flat. A 5-point closed rectangle gives 4 edges
        ' and 8 triangles; the 11-point outline from GetPointsForXSSection gives 20.
        For i As Integer = 1 To lN - 1
            lT += 1 : lTris(lT) = New cGMTriangle(lPts(i + 1), lPts0(i + 1), lPts0(i), inMeshPref.ParentType, inMeshPref.ParentID)
            lTris(lT).N1 = lPts1(i) : lTris(lT).N2 = lPts1(i) : lTris(lT).N3 = lPts1(i)

            lT += 1 : lTris(lT) = New cGMTriangle(lPts(i), lPts(i + 1), lPts0(i), inMeshPref.ParentType, inMeshPref.ParentID)
            lTris(lT).N1 = lPts1(i) : lTris(lT).N2 = lPts1(i) : lTris(lT).N3 = lPts1(i)
        Next
        ' Only the lT filled triangles are copied, 1-based, into the result.
        lRet = New cGMEntities(lT)
        For i As Integer = 1 To lT
            lRet.Items(i) = lTris(i)
        Next
        Return lRet
    End Function
    ''' <summary>
    ''' Builds the walls segment by segment between consecutive sExtrudeParams stations. A station's
    ''' Z is its Station fraction of the trimmed length plus its Offset1. Offset2 and Offset3 shift
    ''' the section in X and Y, and Scale2 and Scale3 scale it. With a trimmed length of 20, Station
    ''' 0.25 and Offset1 1, the ring sits at Z = 6.
    ''' </summary>
    Public Function GetLocalMesh(inMeshPref As cMeshPreferences, inParams As sExtrudeParams) As cGMEntities
        Dim lDTot = Length() - (Offset1 + Offset2)
        Dim lPtsO As sPoint3D() = Points.Clone
        Dim lNP = Points.GetUpperBound(0)
        Dim lN = inParams.NPoints
        Dim lPts1 As sPoint3D() : Dim lPts2 As sPoint3D()
        Dim lPtsD1 As sPoint3D() = New sPoint3D(lNP) {}
        Dim lPtsD2 As sPoint3D() = New sPoint3D(lNP) {}
        ' Each of the lN - 1 segments adds two triangles per outline edge, so a 5-point rectangle
        ' over 3 stations yields 16.
        Dim lNTris As Integer = (lNP - 1) * lN : Dim lT = 0
        Dim lRet As New cGMEntities(lT)
        Dim lM0, lM1, lMT0, lMT1 As sMatrix
        Dim lTris(lNTris * 2) As cGMTriangle
        For i = 1 To lN - 1
            Dim lStat0 = inParams.Points(i).Station * lDTot : Dim lStat1 As Double = inParams.Points(i + 1).Station * lDTot
            lStat0 += inParams.Points(i).Offset1 : lStat1 += inParams.Points(i + 1).Offset1
            lPts1 = CType(lPtsO.Clone, sPoint3D()) : lPts2 = CType(lPtsO.Clone, sPoint3D())

            Dim lDx1 = inParams.Points(i + 1).Offset2 - inParams.Points(i).Offset2
            Dim lDy1 = inParams.Points(i + 1).Offset3 - inParams.Points(i).Offset3
            Dim lDZ1 = lStat1 - lStat0
            Dim lV1 As New sVector3(lDx1, lDy1, lDZ1) : Dim lV1I As New sVector3(lDx1, lDy1, lDZ1)
            lV1.Normalize() : lV1I.Normalize()
            ' The start ring is turned so local Z follows the segment direction. It then gets a
            ' quarter turn whose sign follows the direction's X component; within 0.00001 of zero,
            ' no turn is applied.
            lM0 = sMatrix.GetMatrixForGlobalZToVector(lV1)
            lMT0 = sMatrix.Identity()
            If lV1.X > 0.00001 Then
                lMT0 = sMatrix.RotationZ(Math.PI / 2.0)
            ElseIf lV1.X < -0.00001 Then
                lMT0 = sMatrix.RotationZ(-Math.PI / 2.0)
            End If
            ' The far end of a segment takes its direction from the next segment. The last segment
            ' takes its own, from points lN-1 to lN.
            If i < lN - 1 Then
                Dim lDx2 = inParams.Points(i + 2).Offset2 - inParams.Points(i + 1).Offset2
                Dim lDy2 = inParams.Points(i + 2).Offset3 - inParams.Points(i + 1).Offset3
                Dim lDZ2 = inParams.Points(i + 2).Station * lDTot + inParams.Points(i + 2).Offset1 - lStat1
                lV1I = New sVector3(lDx2, lDy2, lDZ2)
                lV1I.Normalize()
                lM1 = sMatrix.GetMatrixForGlobalZToVector(lV1I)
                lMT1 = sMatrix.Identity()
                If lV1I.X > 0.00001 Then
                    lMT1 = sMatrix.RotationZ(Math.PI / 2.0)
                ElseIf lV1I.X < -0.00001 Then
                    lMT1 = sMatrix.RotationZ(-Math.PI / 2.0)
                End If
            Else
                Dim lDx2 = inParams.Points(lN).Offset2 - inParams.Points(lN - 1).Offset2
                Dim lDy2 = inParams.Points(lN).Offset3 - inParams.Points(lN - 1).Offset3
                Dim lDZ2 = lStat1 - lStat0
                lV1I = New sVector3(lDx2, lDy2, lDZ2)
                lV1I.Normalize()
                lM1 = sMatrix.GetMatrixForGlobalZToVector(lV1I)
                lMT1 = sMatrix.Identity()
                If lV1I.X > 0.00001 Then
                    lMT1 = sMatrix.RotationZ(Math.PI / 2.0)
                ElseIf lV1I.X < -0.00001 Then
                    lMT1 = sMatrix.RotationZ(-Math.PI / 2.0)
                End If
            End If

            For j As Integer = 1 To lNP
                ' Colors are copied only when station i has them, and then station i + 1 must also
                ' carry at least lNP colors.
                If inParams.Points(i).Colors IsNot Nothing Then
                    lPts1(j).Color = inParams.Points(i).Colors(j) : lPts2(j).Color = inParams.Points(i + 1).Colors(j)
                End If
                ' Each point is scaled, aligned to the segment, quarter-turned and then shifted
                ' sideways, so Offset2 and Offset3 are not rotated. The Z move to the station
                ' follows in the next loop.
                lPts1(j).Scale(inParams.Points(i).Scale2, inParams.Points(i).Scale3, 1.0) : lPts2(j).Scale(inParams.Points(i + 1).Scale2, inParams.Points(i + 1).Scale3, 1.0)
                lPts1(j).Transform(lM0) : lPts2(j).Transform(lM1)
                lPts1(j).Transform(lMT0) : lPts2(j).Transform(lMT1)
                lPts1(j).Move(inParams.Points(i).Offset2, inParams.Points(i).Offset3, 0.0)
                lPts2(j).Move(inParams.Points(i + 1).Offset2, inParams.Points(i + 1).Offset3, 0.0)
            Next
            For j As Integer = 1 To lNP
                lPts1(j).Move(0, 0, lStat0) : lPts2(j).Move(0, 0, lStat1)
            Next

            ' Vertex normals come from the placed rings' X/Y edge directions and pass through the
            ' same alignment and quarter-turn matrices as the ring.
            For j As Integer = 1 To lNP - 1
                Dim lDX As Double = lPts1(j + 1).X - lPts1(j).X
                Dim lDY As Double = lPts1(j + 1).Y - lPts1(j).Y
                Dim lD As Double = Math.Sqrt(lDX * lDX + lDY * lDY)
                lPtsD1(j).X = lDY / lD
                lPtsD1(j).Y = -lDX / lD
                lPtsD1(j).Z = 0.0

                Dim lDX2 As Double = lPts2(j + 1).X - lPts2(j).X
                Dim lDY2 As Double = lPts2(j + 1).Y - lPts2(j).Y
                Dim lD2 As Double = Math.Sqrt(lDX2 * lDX2 + lDY2 * lDY2)
                lPtsD2(j).X = lDY2 / lD2
                lPtsD2(j).Y = -lDX2 / lD2
                lPtsD2(j).Z = 0.0

                lPtsD1(j).Transform(lM0) : lPtsD2(j).Transform(lM1)
                lPtsD1(j).Transform(lMT0) : lPtsD2(j).Transform(lMT1)
            Next
            ' The closing point reuses the first edge's normal, so the seam vertex shades like the
            ' start of the outline.
            lPtsD1(lNP) = lPtsD1(1) : lPtsD2(lNP) = lPtsD2(1)
            ' Unlike the straight overload, each vertex takes the normal of the edge that starts
            ' at it, so shading varies across a face.
            For j As Integer = 1 To lNP - 1
                lT += 1 : lTris(lT) = New cGMTriangle(lPts2(j + 1), lPts1(j + 1), lPts1(j), inMeshPref.ParentType, inMeshPref.ParentID)
                lTris(lT).N1.X = lPtsD2(j + 1).X : lTris(lT).N1.Y = lPtsD2(j + 1).Y : lTris(lT).N1.Z = lPtsD2(j + 1).Z
                lTris(lT).N2.X = lPtsD1(j + 1).X : lTris(lT).N2.Y = lPtsD1(j + 1).Y : lTris(lT).N2.Z = lPtsD1(j + 1).Z
                lTris(lT).N3.X = lPtsD1(j).X : lTris(lT).N3.Y = lPtsD1(j).Y : lTris(lT).N3.Z = lPtsD1(j).Z

                lT += 1 : lTris(lT) = New cGMTriangle(lPts2(j), lPts2(j + 1), lPts1(j), inMeshPref.ParentType, inMeshPref.ParentID)
                lTris(lT).N1.X = lPtsD2(j).X : lTris(lT).N1.Y = lPtsD2(j).Y : lTris(lT).N1.Z = lPtsD2(j).Z
                lTris(lT).N2.X = lPtsD2(j + 1).X : lTris(lT).N2.Y = lPtsD2(j + 1).Y : lTris(lT).N2.Z = lPtsD2(j + 1).Z
                lTris(lT).N3.X = lPtsD1(j).X : lTris(lT).N3.Y = lPtsD1(j).Y : lTris(lT).N3.Z = lPtsD1(j).Z
            Next
        Next
        ' Replaces the empty lRet with the lT filled triangles, copied 1-based.
        lRet = New cGMEntities(lT)
        For i As Integer = 1 To lT
            lRet.Items(i) = lTris(i)
        Next
        Return lRet
    End Function
End Class
