' Builds a triangle mesh by sweeping a flat cross-section about the X axis, with the section held
' RingRad away from that axis. GetLocalMesh does the sweep in the structure's own frame and ends
' with a quarter turn about Y. GetGlobalMesh takes that result and can flip it. It then pushes the
' mesh along Z by an offset, turns local Z onto the line from the first point to the second, and
' moves the mesh onto the first point.
Namespace Gr3D
    Public Structure sRingGenXS
        Private RingRad As Double 'center @ 0,RingRad
        Private XSPts() As sPoint3D 'center @ 0,0
        Private NPoints As Integer
        ''' <summary>
        ''' Start and end sweep angles are in degrees; each step converts them with xApp.DegToRad.
        ''' </summary>
        Private Ang1 As Double
        Private Ang2 As Double
        Public Params As ZENLELIX.NAUtil.Common.sParameterInTextSet
        Sub New(ByVal inRingRad As Double, ByVal inXYPts() As sPoint3D, ByVal inStartAang As Double, ByVal inEndAng As Double, ByVal inNDiv As Integer)
            RingRad = inRingRad
            XSPts = inXYPts
            Ang1 = inStartAang
            Ang2 = inEndAng
            NPoints = inNDiv
        End Sub


        ''' <summary>
        ''' Order matters here. The flip and the Z offset are applied in local axes before the
        ''' rotation that aligns local Z with inPt1 to inPt2, so the offset ends up along that line.
        ''' </summary>
        Public Function GetGlobalMesh(ByVal inMeshPref As cMeshPreferences, ByVal inPt1 As sPoint3D, ByVal inPt2 As sPoint3D, ByVal inOffset As Double, Optional ByVal inFlip As Boolean = False) As cGMEntities
            Dim outEnts As cGMEntities = GetLocalMesh(inMeshPref)
            If inFlip Then outEnts.Transform(sMatrix.RotationY(Math.PI))
            outEnts.Move(0, 0, inOffset)

            'Now get the dir cosines from the end's to match a normal.
            Dim mydirvector As sVector3 = sVector3.Subtract(inPt2.ToVector3(), inPt1.ToVector3)
            mydirvector.Normalize()

            Dim mymat As sMatrix = sMatrix.GetMatrixForGlobalZToVector(mydirvector)
            outEnts.Transform(mymat)


            outEnts.Move(inPt1.X, inPt1.Y, inPt1.Z)
            Return outEnts
        End Function

        Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
            Dim cmp As New cGMEntities(0)
            '--- Doing this the easy way...no partitioning.
            Dim tdiv As Double = (Me.Ang2 - Me.Ang1) / (Me.NPoints - 1)
            Dim ucnt As Integer = Me.XSPts.GetUpperBound(0)
            Dim myseg(ucnt - 1) As sPoint3D
            ' Each segment's normal is its direction (dx, dy) turned a quarter turn to (dy, -dx)
            ' and scaled to unit length.
            For i = 1 To ucnt - 1
                Dim dx As Double = Me.XSPts(i + 1).X - Me.XSPts(i).X
                Dim dy As Double = Me.XSPts(i + 1).Y - Me.XSPts(i).Y
                Dim mymag As Double = Math.Sqrt(dx * dx + dy * dy)
                myseg(i).X = dy / mymag
                myseg(i).Y = -(dx / mymag)
                myseg(i).Z = 0
            Next
            For i = 1 To Me.NPoints - 1
                ' New copies are made for each band, because Move and Transform change the points
                ' and normals inside the arrays in place.
                Dim mypts1() As sPoint3D = CType(Me.XSPts.Clone, sPoint3D())
                Dim mypts2() As sPoint3D = CType(Me.XSPts.Clone, sPoint3D())
                Dim mynorms1() As sPoint3D = CType(myseg.Clone, sPoint3D())
                Dim mynorms2() As sPoint3D = CType(myseg.Clone, sPoint3D())
                Dim ang1r As Double = ZENLELIX.NAUtil.Common.xApp.DegToRad(Me.Ang1 + tdiv * (i - 1))
                Dim ang2r As Double = ZENLELIX.NAUtil.Common.xApp.DegToRad(Me.Ang1 + tdiv * (i))
                Dim mymat1 As sMatrix = sMatrix.RotationX(ang1r)
                Dim mymat2 As sMatrix = sMatrix.RotationX(ang2r)
                ' Section points are first lifted RingRad along Y and then rotated about X, so
                ' each one traces a circle round the X axis.
                For j = 1 To ucnt
                    mypts1(j).Move(0, Me.RingRad, 0)
                    mypts2(j).Move(0, Me.RingRad, 0)
                    mypts1(j).Transform(mymat1)
                    mypts2(j).Transform(mymat2)
                Next
                For j = 1 To ucnt - 1
                    mynorms1(j).Transform(mymat1)
                    mynorms2(j).Transform(mymat2)
                Next
                ' Two triangles fill the quad between section points j and j+1 at the two angles.
                ' Each vertex takes the segment normal for its own angle rather than a normal of
                ' its own.
                For j = 1 To ucnt - 1
                    Dim nt As New cGMTriangle(mypts2(j + 1), mypts1(j + 1), mypts1(j), inMeshPref.ParentType, inMeshPref.ParentID)
                    nt.N1 = mynorms2(j)
                    nt.N2 = mynorms1(j)
                    nt.N3 = mynorms1(j)
                    cmp.Items.Add(nt)
                    nt = New cGMTriangle(mypts2(j), mypts2(j + 1), mypts1(j), inMeshPref.ParentType, inMeshPref.ParentID)
                    nt.N1 = mynorms2(j)
                    nt.N2 = mynorms2(j)
                    nt.N3 = mynorms1(j)
                    cmp.Items.Add(nt)
                Next
            Next
            ' A quarter turn about Y lays the X sweep axis along the Z direction.
            cmp.Transform(sMatrix.RotationY(Math.PI / 2.0))
            Return cmp
        End Function


    End Structure

End Namespace
