' Defines value types that size display symbols and describe members extruded from a
' cross-section, and turns a member into a triangle mesh. sDispObjSizes saves and loads its fields
' through a versioned stream or a plain XML reader and writer, always in the same field order.
' sExtrudeParams holds a 1-based list of sExtrudeParam stations. When triangles are requested,
' sFrameMember.GetLocalMesh sweeps the member's 1-based cross-section lines, which lie in the XY
' plane, along local Z. It covers either the whole clear length or each span between consecutive
' stations. GetGlobalMesh then places that local mesh between Pt1 and Pt2.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.ZenvoTia.cException
Imports ZENLELIX.NAUtil.Common

Namespace Gr3D
    ''' <summary>
    ''' Disp objs scales
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure sDispObjSizes
        Public AxisLength As Double
        Public PointSymbSize As Double
        Public PointTextOffset As Double
        Public SegmentTextOffset As Double
        Public ShrinkLength As Double
        Public PointExtension As Double
        Public ShrinkOffset As Double
        Public SlectedPipeDiaFactor As Double
        Public ReactionArrowLength As Double

#Region "base IO functions"
        ''' <summary>
        ''' Version that WriteSelf writes. ReadSelf accepts only versions from 1 up to this value,
        ''' so raise it together with a new read branch whenever the field list changes.
        ''' </summary>
        Public Const s_ClassVersion As Integer = 1
        ''' <summary>
        ''' Limits a shrink distance to a quarter of the length: lengths above 4 × ShrinkOffset get
        ''' ShrinkOffset, and shorter ones get inL / 4. Example: with ShrinkOffset 0.5, inL 10 gives
        ''' 0.5 and inL 1 gives 0.25. At exactly inL = 4 × ShrinkOffset both branches give the same
        ''' value.
        ''' </summary>
        Public Function ComputeShrink(ByVal inL As Double) As Double
            If inL > ShrinkOffset * 4 Then
                ComputeShrink = ShrinkOffset
            Else
                ComputeShrink = inL / 4
            End If
        End Function
#Region "base IO functions"
        ''' <summary>
        ''' Reads the version tag, then the fields in the same order WriteSelf writes them. A null
        ''' stream, or a version outside 1..s_ClassVersion, raises cException.
        ''' </summary>
        Public Sub ReadSelf(ByVal stream As IStreamRead)
            If stream Is Nothing Then
                Throw New cException(eType.NullAddress)
            End If
            With stream
                .ReadStart()
                Dim aVer As Integer
                .Read("s_ClassVersion", aVer)
                If aVer <= 0 OrElse aVer > s_ClassVersion Then Throw New cException(eType.InvalidInputData)
                ' Only version 1 exists so far, so the Else branch is reached only if
                ' s_ClassVersion is raised without a matching branch here.
                If aVer = 1 Then
                    .Read("AxisLength", AxisLength)
                    .Read("PointSymbSize", PointSymbSize)
                    .Read("PointTextOffset", PointTextOffset)
                    .Read("SegmentTextOffset", SegmentTextOffset)
                    .Read("ShrinkLength", ShrinkLength)
                    .Read("PointExtension", PointExtension)
                    .Read("ShrinkOffset", ShrinkOffset)
                    .Read("SlectedPipeDiaFactor", SlectedPipeDiaFactor)
                    .Read("ReactionArrowLength", ReactionArrowLength)
                Else
                    Throw New cException(eType.InvalidInputData)
                End If
                .ReadEnd()
            End With
        End Sub
        Public Sub WriteSelf(ByVal stream As IStreamWrite)
            If stream Is Nothing Then
                Throw New cException(eType.NullAddress)
            End If
            With stream
                ' Wraps the fields in a block named after the type and writes the version first,
                ' so ReadSelf can check it before reading any field.
                .WriteStart(Me.GetType.Name)
                .Write("s_ClassVersion", s_ClassVersion)
                .Write("AxisLength", AxisLength)
                .Write("PointSymbSize", PointSymbSize)
                .Write("PointTextOffset", PointTextOffset)
                .Write("SegmentTextOffset", SegmentTextOffset)
                .Write("ShrinkLength", ShrinkLength)
                .Write("PointExtension", PointExtension)
                .Write("ShrinkOffset", ShrinkOffset)
                .Write("SlectedPipeDiaFactor", SlectedPipeDiaFactor)
                .Write("ReactionArrowLength", ReactionArrowLength)
                .WriteEnd()
            End With
        End Sub
#End Region
        ''' <summary>
        ''' Unversioned XML form. It reads the same fields in the same order as WriteTo with no
        ''' version check, so the two must always change together.
        ''' </summary>
        Public Function ReadFrom(ByVal stream As Global.ZENLELIX.NAUtil.Common.cXMLrw.Reader) As Boolean
            stream.Read("AxisLength", AxisLength)
            stream.Read("PointSymbSize", PointSymbSize)
            stream.Read("PointTextOffset", PointTextOffset)
            stream.Read("SegmentTextOffset", SegmentTextOffset)
            stream.Read("ShrinkLength", ShrinkLength)
            stream.Read("PointExtension", PointExtension)
            stream.Read("ShrinkOffset", ShrinkOffset)
            stream.Read("SlectedPipeDiaFactor", SlectedPipeDiaFactor)
            stream.Read("ReactionArrowLength", ReactionArrowLength)
        End Function
        Public Function WriteTo(ByVal stream As Global.ZENLELIX.NAUtil.Common.cXMLrw.Writer) As Boolean
            stream.Write("AxisLength", AxisLength)
            stream.Write("PointSymbSize", PointSymbSize)
            stream.Write("PointTextOffset", PointTextOffset)
            stream.Write("SegmentTextOffset", SegmentTextOffset)
            stream.Write("ShrinkLength", ShrinkLength)
            stream.Write("PointExtension", PointExtension)
            stream.Write("ShrinkOffset", ShrinkOffset)
            stream.Write("SlectedPipeDiaFactor", SlectedPipeDiaFactor)
            stream.Write("ReactionArrowLength", ReactionArrowLength)
        End Function
#End Region
    End Structure

    ''' <summary>
    ''' One station of an extrusion, as GetLocalMesh uses it. Station is a fraction of the member's
    ''' clear length and Offset1 shifts it along Z. Offset2 and Offset3 shift the section in X and
    ''' Y, Scale2 and Scale3 scale it, and Rot1, Rot2 and Rot3 turn it about Z, X and Y. Colors
    ''' holds two entries per cross-section line.
    ''' </summary>
    Public Structure sExtrudeParam
        Public Station As Double
        Public Offset2 As Double
        Public Offset3 As Double
        Public Offset1 As Double
        Public Scale2 As Double
        Public Scale3 As Double
        Public Rot1 As Double
        Public Rot2 As Double
        Public Rot3 As Double
        Public Colors() As Integer
        Public Params As sParameterInTextSet
        ''' <summary>
        ''' The parameterless constructor leaves the unset fields at zero or Nothing. Unit scales
        ''' are then set so the section keeps its size.
        ''' </summary>
        Public Sub New(ByVal inDist As Double, ByVal inD2 As Double, ByVal inD3 As Double)
            MyClass.New()
            Station = inDist
            Offset2 = inD2
            Offset3 = inD3
            Scale2 = 1.0
            Scale3 = 1.0
        End Sub
        Public Sub New(ByVal inDist As Double, ByVal inD2 As Double, ByVal inD3 As Double, ByVal inS2 As Double, ByVal inS3 As Double)
            MyClass.New()
            Station = inDist
            Offset2 = inD2
            Offset3 = inD3
            Scale2 = inS2
            Scale3 = inS3
        End Sub
    End Structure
    ''' <summary>
    ''' Ordered stations for an extrusion, stored 1-based: Points(0) is unused and
    ''' Points(1..NPoints) are the stations. GetLocalMesh builds one span between each consecutive
    ''' pair.
    ''' </summary>
    Public Structure sExtrudeParams

        Public NPoints As Integer
        Public Points() As sExtrudeParam
        Public IsNormalized As Boolean
        Public Params As sParameterInTextSet
#Region "BVector.Constructors"
        Public Sub New(ByVal inNPts As Integer)
            MyClass.New()
            NPoints = inNPts
            ' ReDim gives NPoints + 1 elements with index 0 unused; for example, inNPts 3 gives
            ' Points(0..3).
            ReDim Points(NPoints)
        End Sub
        Public Sub New(ByVal inNPts As Integer, ByVal inDist As Double(), ByVal inD2 As Double(), ByVal inD3 As Double())
            MyClass.New()
            NPoints = inNPts
            ReDim Points(NPoints)
            ' The input arrays are zero-based and need at least inNPts items, so inDist(ii) lands
            ' in Points(ii + 1).
            For ii = 0 To NPoints - 1
                Points(ii + 1).Station = inDist(ii)
                Points(ii + 1).Offset2 = inD2(ii)
                Points(ii + 1).Offset3 = inD3(ii)
                Points(ii + 1).Scale2 = 1.0
                Points(ii + 1).Scale3 = 1.0
            Next
        End Sub
        Public Sub New(ByVal inNPts As Integer, ByVal inDist As Double(), ByVal inD2 As Double(), ByVal inD3 As Double(), ByVal inForScale As Boolean)
            MyClass.New()
            NPoints = inNPts
            ReDim Points(NPoints)
            For ii = 0 To NPoints - 1
                Points(ii + 1).Station = inDist(ii)
                ' With inForScale, the second and third arrays are read as scale factors and the
                ' offsets stay zero. Otherwise they are offsets and the scales are set to 1.
                If inForScale Then
                    Points(ii + 1).Scale2 = inD2(ii)
                    Points(ii + 1).Scale3 = inD3(ii)
                Else
                    Points(ii + 1).Offset2 = inD2(ii)
                    Points(ii + 1).Offset3 = inD3(ii)
                    Points(ii + 1).Scale2 = 1.0
                    Points(ii + 1).Scale3 = 1.0
                End If

            Next
        End Sub
        ''' <summary>
        ''' Sets offsets and scales per station from five separate arrays, each needing at least
        ''' inNPts items.
        ''' </summary>
        Public Sub New(ByVal inNPts As Integer, ByVal inDist As Double(), ByVal inD2 As Double(), ByVal inD3 As Double(), ByVal inS2 As Double(), ByVal inS3 As Double())
            MyClass.New()
            NPoints = inNPts
            ReDim Points(NPoints)
            For ii = 0 To NPoints - 1
                Points(ii + 1).Station = inDist(ii)
                Points(ii + 1).Offset2 = inD2(ii)
                Points(ii + 1).Offset3 = inD3(ii)
                Points(ii + 1).Scale2 = inS2(ii)
                Points(ii + 1).Scale3 = inS3(ii)
            Next
        End Sub
#End Region

    End Structure

    ''' <summary>
    ''' A straight member from Pt1 to Pt2 whose cross-section is the 1-based lines in XSLins, lying
    ''' in the local XY plane. Offset1 and Offset2 trim the member at the Pt1 end and the Pt2 end.
    ''' </summary>
    Public Structure sFrameMember
        Public XSLins() As sLine3D
        Public NLines As Integer
        Public Pt1 As sPoint3D
        Public Pt2 As sPoint3D
        Public Offset1 As Double
        Public Offset2 As Double
        Public Params As sParameterInTextSet
#Region "Constructors"
        Public Sub New(ByVal inLins() As sLine3D, ByVal inPt1 As sPoint3D, ByVal inPt2 As sPoint3D)
            MyClass.New()
            XSLins = inLins
            Pt1 = inPt1
            Pt2 = inPt2
            ' The upper bound equals the number of lines because index 0 of XSLins is not used;
            ' the mesh loops run from 1 to NLines.
            NLines = inLins.GetUpperBound(0)
        End Sub
        Public Sub New(ByVal inLins() As sLine3D, ByVal inPt1 As sPoint3D, ByVal inPt2 As sPoint3D, ByVal inOffset1 As Double, ByVal inOffset2 As Double)
            MyClass.New()
            XSLins = inLins
            Pt1 = inPt1
            Pt2 = inPt2
            Offset1 = inOffset1
            Offset2 = inOffset2
            NLines = inLins.GetUpperBound(0)
        End Sub
#End Region


        ''' <summary>
        ''' Unit vector from Pt1 to Pt2; GetGlobalMesh uses it to turn the local Z axis onto the
        ''' member.
        ''' </summary>
        Public Function DirVector() As sVector3
            DirVector = sVector3.Subtract(Pt2.ToVector3(), Pt1.ToVector3)
            DirVector.Normalize()
        End Function
        Public Function Length() As Double
            Length = sVector3.Subtract(Pt2.ToVector3(), Pt1.ToVector3).Length
        End Function

        Public Function GetGlobalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
            ' Order matters here. The Offset1 shift along Z comes before the rotation, so it ends
            ' up along the member axis. The move to Pt1 comes last, so the rotation happens about
            ' the origin. Example: Pt1 (0,0,0), Pt2 (0,0,10), Offset1 1 and Offset2 2 give a local
            ' mesh over z 0..7, which ends up over z 1..8.
            Dim aMesh As cGMEntities = Me.GetLocalMesh(inMeshPref)
            aMesh.Move(0.0, 0.0, Offset1)
            Dim aM As sMatrix = sMatrix.GetMatrixForGlobalZToVector(DirVector)
            aMesh.Transform(aM)
            aMesh.Move(Pt1.X, Pt1.Y, Pt1.Z)
            Return aMesh
        End Function
        Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
            'XSLins are aligned with global z and should be translated and rotated
            Dim aLen As Double = Length() - (Offset1 + Offset2)
            ' A single span, so the outer loop runs once, from z = 0 to z = aDs = aLen.
            Dim aN As Integer = 1
            Dim aNPts As Integer = NLines
            Dim aNSts As Integer = aN + 1
            Dim aN3 As Integer = (aNPts - 1) * aNSts
            Dim aLs() As sLine3D
            Dim aLes() As sLine3D
            Dim aDs As Double = aLen / aN
            Dim aL As Double
            Dim aIndex As Integer = 0
            Dim aNewMesh As New cGMEntities(aIndex)

            Select Case inMeshPref.MeshEtityType
                Case eMeshEnitityTypes.Quads

                Case eMeshEnitityTypes.Triangles
                    ' Room for two triangles per cross-section line. Index 0 stays unused because
                    ' aIndex is incremented before each store.
                    Dim aNewTris(aNPts * 2) As cGMTriangle
                    For ii = 1 To aNSts - 1
                        aL = (ii - 1) * aDs
                        Dim aL2 As Double = ii * aDs
                        ' Copies of the section for the start (aLs) and the end (aLes) of the
                        ' span; each copy is moved along Z to its own station.
                        aLs = XSLins.Clone
                        aLes = XSLins.Clone
                        For jj = 1 To aNPts
                            aLs(jj).Move(0.0, 0.0, aL)
                            aLes(jj).Move(0.0, 0.0, aL2)
                        Next
                        For jj = 1 To aNPts
                            ' The face normal is the line's direction turned a quarter turn in XY,
                            ' (Dy, −Dx) / length. Example: Dx 3 and Dy 4 give length 5 and normal
                            ' (0.8, −0.6). Each line therefore needs a nonzero length.
                            Dim aLenJJ As Double = aLs(jj).Length
                            Dim aCos As Double = aLs(jj).Dx / aLenJJ
                            Dim aSin As Double = aLs(jj).Dy / aLenJJ
                            aIndex += 1
                            ' This triangle and the next together cover the quad between the line
                            ' at the span start and its copy at the span end. All three vertices
                            ' share one normal, so each face is shaded flat.
                            aNewTris(aIndex) = New cGMTriangle(aLes(jj).Pt2, aLs(jj).Pt2, aLs(jj).Pt1, inMeshPref.ParentType, inMeshPref.ParentID)
                            aNewTris(aIndex).N1.X = aSin
                            aNewTris(aIndex).N1.Y = -aCos
                            aNewTris(aIndex).N2.X = aSin
                            aNewTris(aIndex).N2.Y = -aCos
                            aNewTris(aIndex).N3.X = aSin
                            aNewTris(aIndex).N3.Y = -aCos

                            aIndex += 1
                            aNewTris(aIndex) = New cGMTriangle(aLes(jj).Pt1, aLes(jj).Pt2, aLs(jj).Pt1, inMeshPref.ParentType, inMeshPref.ParentID)
                            aNewTris(aIndex).N1.X = aSin
                            aNewTris(aIndex).N1.Y = -aCos
                            aNewTris(aIndex).N2.X = aSin
                            aNewTris(aIndex).N2.Y = -aCos
                            aNewTris(aIndex).N3.X = aSin
                            aNewTris(aIndex).N3.Y = -aCos
                        Next
                    Next
                    ' The result is rebuilt at the final triangle count and filled 1-based from
                    ' the working array.
                    aNewMesh = New cGMEntities(aIndex)
                    For ii = 1 To aIndex
                        aNewMesh.Items(ii) = aNewTris(ii)
                    Next
                Case eMeshEnitityTypes.TriangleMesh

            End Select
            Return aNewMesh
        End Function
        ''' <summary>
        ''' Same sweep as the other overload, but with one span per consecutive pair of stations in
        ''' inParams. At each station the section is scaled, rotated, offset and colored before it
        ''' is placed along Z.
        ''' </summary>
        Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences, ByVal inParams As sExtrudeParams) As cGMEntities
            'XSLins are aligned with global z and should be translated and rotated
            Dim aN As Double = Length() - (Offset1 + Offset2)
            ' Number of spans: NPoints stations give NPoints − 1 spans, so 3 stations give spans
            ' 1–2 and 2–3.
            Dim aNSts As Integer = inParams.NPoints - 1
            Dim aXSL() As sLine3D = XSLins.Clone
            Dim aNPts As Integer = NLines
            Dim aNSts1 As Integer = aNSts + 1
            Dim aLs() As sLine3D
            Dim aLes() As sLine3D
            Dim aNorms1() As sPoint3D
            Dim aNorms2() As sPoint3D
            ReDim aNorms1(aNPts)
            ReDim aNorms2(aNPts)
            ' Lines per section times stations; it is doubled below to allow two triangles per
            ' line per span.
            Dim aN3 As Integer = (aNPts * aNSts1)
            Dim aIndex As Integer = 0
            Dim aNewMesh As New cGMEntities(aIndex)
            Select Case inMeshPref.MeshEtityType
                Case eMeshEnitityTypes.Quads


                Case eMeshEnitityTypes.Triangles
                    Dim aNewTris(aN3 * 2) As cGMTriangle
                    For ii = 1 To aNSts1 - 1
                        ' Station z = Station × clear length + Offset1. Example: clear length 8,
                        ' Station 0.5 and Offset1 0.2 give z 4.2.
                        Dim aStat1 As Double = inParams.Points(ii).Station * aN
                        Dim aStat2 As Double = inParams.Points(ii + 1).Station * aN
                        aStat1 += inParams.Points(ii).Offset1
                        aStat2 += inParams.Points(ii + 1).Offset1
                        aLs = aXSL.Clone
                        aLes = aXSL.Clone
                        Dim aSc2, aSc3 As Single
                        If ii < aNSts1 - 1 Then
                            aSc2 = CSng(inParams.Points(ii + 2).Offset2 - inParams.Points(ii + 1).Offset2)
                            aSc3 = CSng(inParams.Points(ii + 2).Offset3 - inParams.Points(ii + 1).Offset3)
                        End If
                        For jj = 1 To aNPts
                            ' Colors holds two 1-based entries per line: 2·jj − 1 for Pt1 and 2·jj
                            ' for Pt2. Only the start station is tested for Nothing, but the end
                            ' station's array is read as well. So when one station has colors, the
                            ' next one needs them too.
                            If Not inParams.Points(ii).Colors Is Nothing Then
                                Dim aJJ As Integer = jj * 2
                                aLs(jj).Pt1.Color = inParams.Points(ii).Colors(aJJ - 1)
                                aLes(jj).Pt1.Color = inParams.Points(ii + 1).Colors(aJJ - 1)
                                aLes(jj).Pt2.Color = inParams.Points(ii + 1).Colors(aJJ)
                                aLs(jj).Pt2.Color = inParams.Points(ii).Colors(aJJ)
                            End If
                            ' Per line, the order is: scale in X and Y, rotate about Z, then X,
                            ' then Y, then shift in X and Y. Scaling and rotating first keeps them
                            ' about the section origin, so the offsets themselves are neither
                            ' scaled nor turned.
                            aLs(jj).Scale(inParams.Points(ii).Scale2, inParams.Points(ii).Scale3, 1.0)
                            aLes(jj).Scale(inParams.Points(ii + 1).Scale2, inParams.Points(ii + 1).Scale3, 1.0)
                            Dim aM As sMatrix = sMatrix.Identity
                            aM = sMatrix.RotationZ(inParams.Points(ii).Rot1)
                            aLs(jj).Transform(aM)
                            aM = sMatrix.RotationX(inParams.Points(ii).Rot2)
                            aLs(jj).Transform(aM)
                            aM = sMatrix.RotationY(inParams.Points(ii).Rot3)
                            aLs(jj).Transform(aM)
                            aM = sMatrix.RotationZ(inParams.Points(ii + 1).Rot1)
                            aLes(jj).Transform(aM)
                            aM = sMatrix.RotationX(inParams.Points(ii + 1).Rot2)
                            aLes(jj).Transform(aM)
                            aM = sMatrix.RotationY(inParams.Points(ii + 1).Rot3)
                            aLes(jj).Transform(aM)
                            aLs(jj).Move(inParams.Points(ii).Offset2, inParams.Points(ii).Offset3, 0.0)
                            aLes(jj).Move(inParams.Points(ii + 1).Offset2, inParams.Points(ii + 1).Offset3, 0.0)
                        Next
                        ' The Z move to each station comes after all the in-plane work, so the
                        ' rotations do not affect it.
                        For jj = 1 To aNPts
                            aLs(jj).Move(0.0, 0.0, aStat1)
                            aLes(jj).Move(0.0, 0.0, aStat2)
                        Next
                        ' Vertex normals come from the segment joining the midpoints of lines jj
                        ' and jj + 1, turned a quarter turn in XY. Example: midpoints (0,0) and
                        ' (0,2) give normal (1, 0). Adjacent lines need distinct midpoints in XY,
                        ' or the division is by zero.
                        For jj = 1 To aNPts - 1
                            Dim aCos As Double = aLs(jj + 1).GetMidPoint.X - aLs(jj).GetMidPoint.X
                            Dim aSin As Double = aLs(jj + 1).GetMidPoint.Y - aLs(jj).GetMidPoint.Y
                            Dim aLenJJ As Double = System.Math.Sqrt((aCos * aCos + aSin * aSin))
                            aNorms1(jj).X = aSin / aLenJJ
                            aNorms1(jj).Y = -aCos / aLenJJ
                            aNorms1(jj).Z = 0.0
                            aCos = aLes(jj + 1).GetMidPoint.X - aLes(jj).GetMidPoint.X
                            aSin = aLes(jj + 1).GetMidPoint.Y - aLes(jj).GetMidPoint.Y
                            aLenJJ = System.Math.Sqrt((aCos * aCos + aSin * aSin))
                            aNorms2(jj).X = aSin / aLenJJ
                            aNorms2(jj).Y = -aCos / aLenJJ
                            aNorms2(jj).Z = 0.0
                        Next
                        ' The last line has no successor, so it takes the first line's normal,
                        ' which treats the section as closed.
                        aNorms1(aNPts) = aNorms1(1)
                        aNorms2(aNPts) = aNorms2(1)
                        For jj = 1 To aNPts
                            aIndex += 1
                            ' Vertices on the end section get aNorms2 and vertices on the start
                            ' section get aNorms1, so the shading blends across the span.
                            aNewTris(aIndex) = New cGMTriangle(aLes(jj).Pt2, aLs(jj).Pt2, aLs(jj).Pt1, inMeshPref.ParentType, inMeshPref.ParentID)
                            aNewTris(aIndex).N1.X = aNorms2(jj).X : aNewTris(aIndex).N1.Y = aNorms2(jj).Y : aNewTris(aIndex).N1.Z = aNorms2(jj).Z
                            aNewTris(aIndex).N2.X = aNorms1(jj).X : aNewTris(aIndex).N2.Y = aNorms1(jj).Y : aNewTris(aIndex).N2.Z = aNorms1(jj).Z
                            aNewTris(aIndex).N3.X = aNorms1(jj).X : aNewTris(aIndex).N3.Y = aNorms1(jj).Y : aNewTris(aIndex).N3.Z = aNorms1(jj).Z

                            aIndex += 1
                            aNewTris(aIndex) = New cGMTriangle(aLes(jj).Pt1, aLes(jj).Pt2, aLs(jj).Pt1, inMeshPref.ParentType, inMeshPref.ParentID)
                            aNewTris(aIndex).N1.X = aNorms2(jj).X : aNewTris(aIndex).N1.Y = aNorms2(jj).Y : aNewTris(aIndex).N1.Z = aNorms2(jj).Z
                            aNewTris(aIndex).N2.X = aNorms2(jj).X : aNewTris(aIndex).N2.Y = aNorms2(jj).Y : aNewTris(aIndex).N2.Z = aNorms2(jj).Z
                            aNewTris(aIndex).N3.X = aNorms1(jj).X : aNewTris(aIndex).N3.Y = aNorms1(jj).Y : aNewTris(aIndex).N3.Z = aNorms1(jj).Z
                        Next
                    Next
                    aNewMesh = New cGMEntities(aIndex)
                    For ii = 1 To aIndex
                        aNewMesh.Items(ii) = aNewTris(ii)
                    Next
            End Select
            Return aNewMesh
        End Function

    End Structure

End Namespace
