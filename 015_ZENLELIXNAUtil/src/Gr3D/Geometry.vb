' Defines value types for 3D geometry: a point that carries in-place transforms and text/XML
' output, and three plate shapes (annular disk, polygon, rectangle) that build triangle meshes.
' Each plate first builds a local mesh around its own Z axis. GetGlobalMesh then lifts that mesh
' by Offset1, turns local Z onto the Pt1-to-Pt2 direction and moves it to Pt1. Point arrays are
' read from index 1 to their upper bound, so index 0 is not used. Points and plates are
' structures, so an in-place point method changes only the variable or array element it is called
' on.
Option Explicit On
Option Strict On
Imports System.Math


Namespace Gr3D

#Region "Points, Lines & Planes"
Public Structure sPoint3D

    Public X As Double
    Public Y As Double
    Public Z As Double
    ''' <summary>
    ''' Homogeneous coordinate used only by Transform, which treats 0 as 1 and stores the 1 back.
    ''' </summary>
    Public W As Double
    Public OnArc As Boolean
    ''' <summary>
    ''' Every constructor and FromPoint2D set this True; a default-initialised element, such as
    ''' index 0 of a ReDim'd array, stays False.
    ''' </summary>
    Public Alive As Boolean
    Public Color As Integer
    Public Tag As String

    Public Sub New(inX As Double, inY As Double, inZ As Double)
        X = inX : Y = inY : Z = inZ : Alive = True
    End Sub
    ''' <summary>
    ''' Z takes the 2D point's W, not zero.
    ''' </summary>
    Public Sub New(ByVal inPt As Gr2D.sPoint2D)
        X = inPt.X : Y = inPt.Y : Z = inPt.W : Alive = True
    End Sub
    ''' <summary>
    ''' Index 0 is skipped and X, Y, Z come from indices 1 to 3. With an upper bound of 2, for
    ''' example, X and Y are set and Z stays 0.
    ''' </summary>
    Public Sub New(inVars() As Double)
        Dim x_UB As Double
        x_UB = inVars.GetUpperBound(0)
        If x_UB > 0 Then X = inVars(1)
        If x_UB > 1 Then Y = inVars(2)
        If x_UB > 2 Then Z = inVars(3)
        Alive = True
    End Sub
    ''' <summary>
    ''' Narrows each coordinate to Single, so precision beyond about seven digits is lost.
    ''' </summary>
    Public Function ToVector3() As sVector3
        Return New sVector3(CType(X, Single), CType(Y, Single), CType(Z, Single))
    End Function
    Public Function ToPoint2D() As Gr2D.sPoint2D
        Return New Gr2D.sPoint2D(X, Y)
    End Function
    ''' <summary>
    ''' A zero-length point has M = 0 and is left unchanged.
    ''' </summary>
    Public Sub Normalize()
        Dim M As Double
        M = Sqrt(X * X + Y * Y + Z * Z)
        If M > 0 Then
            X /= M : Y /= M : Z /= M
        End If
    End Sub

    ''' <summary>
    ''' Tests the magnitude rather than each coordinate, so a NaN or infinite coordinate fails. A
    ''' finite point whose sum of squares overflows also fails, for example X = 1E200.
    ''' </summary>
    Public Function CheckIsValid() As Boolean
        Dim M As Double
        CheckIsValid = True
        M = Sqrt(X * X + Y * Y + Z * Z)
        If Double.IsNaN(M) Or Double.IsInfinity(M) Or Double.IsNegativeInfinity(M) Or Double.IsPositiveInfinity(M) Then
            CheckIsValid = False
        End If
    End Function

    Public Sub FromPoint2D(ByVal inPt As Gr2D.sPoint2D)
        X = inPt.X : Y = inPt.Y : Z = inPt.W : Alive = True
    End Sub

    Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
        X += inDx
        Y += inDy
        Z += inDz
    End Sub
    ''' <summary>
    ''' CX and CY are the cosine and sine of the angle. For 90 degrees (CX = 0, CY = 1), (1,0)
    ''' becomes (0,-1), so a positive angle turns clockwise when viewed from +Z.
    ''' </summary>
    Public Sub RotateAboutZ(ByVal CX As Double, ByVal CY As Double)
        'Used to rotate entities about Center Z
        Dim Ta As Double, Tb As Double
        Ta = X
        Tb = Y
        X = Ta * CX + Tb * CY
        Y = -Ta * CY + Tb * CX
    End Sub

    Public Sub Rotate(ByVal inAxis As eAxisDirections, inAngle As Double)
        Dim cx As Double, cy As Double
        Dim Angle As Double = Common.xApp.DegToRad(inAngle)
        cx = Cos(Angle)
        cy = Sin(Angle)
        Rotate(inAxis, cx, cy)
    End Sub

    ''' <summary>
    ''' a keeps the original coordinates, so the second assignment in each case still reads the
    ''' values from before the rotation. The X and Y cases turn counterclockwise viewed from the
    ''' positive axis. The Z case uses the same clockwise form as RotateAboutZ.
    ''' </summary>
    Public Sub Rotate(ByVal inAxis As eAxisDirections, inCX As Double, inCY As Double)
        Dim a As New sGMPoint(X, Y, Z)
        Select Case inAxis
            ' Line is handled exactly like a rotation about X.
            Case eAxisDirections.X, eAxisDirections.Line
                Y = a.Y * inCX - a.Z * inCY
                Z = a.Y * inCY + a.Z * inCX
            Case eAxisDirections.Y
                Z = a.Z * inCX - a.X * inCY
                X = a.Z * inCY + a.X * inCX
            Case eAxisDirections.Z
                X = a.X * inCX + a.Y * inCY
                Y = -a.X * inCY + a.Y * inCX
        End Select
    End Sub

    Public Sub Rotate(ByVal inAngle As Double, ByVal inLine As sLine3D)

    End Sub

    Public Sub Scale(inSx As Double, inSy As Double, inSz As Double)
        X *= inSx
        Y *= inSy
        Z *= inSz
    End Sub

    ''' <summary>
    ''' Global and Local variants negate the same coordinate, reflecting through the origin plane.
    ''' </summary>
    Public Sub MirrorAboutAxis(ByVal inAxis As eMirrorPlaneTypes)
        Select Case inAxis
            Case eMirrorPlaneTypes.GlobalXZ, eMirrorPlaneTypes.LocalXZ
                Y = -Y
            Case eMirrorPlaneTypes.GlobalYZ, eMirrorPlaneTypes.LocalYZ
                X = -X
            Case eMirrorPlaneTypes.GlobalXY, eMirrorPlaneTypes.LocalXY
                Z = -Z
        End Select
    End Sub

    ''' <summary>
    ''' Uses the matrix rows for rotation and row 4 for translation, with no division by W
    ''' afterwards. For example, an identity matrix with M41 = 5 moves X by 5, because W is forced
    ''' to 1.
    ''' </summary>
    Public Sub Transform(inMat As sMatrix)
        If W = 0 Then W = 1
        Dim X2 As Double, Y2 As Double, Z2 As Double
        X2 = X * inMat.M11 + Y * inMat.M12 + Z * inMat.M13 + W * inMat.M41
        Y2 = X * inMat.M21 + Y * inMat.M22 + Z * inMat.M23 + W * inMat.M42
        Z2 = X * inMat.M31 + Y * inMat.M32 + Z * inMat.M33 + W * inMat.M43
        X = X2
        Y = Y2
        Z = Z2
    End Sub

    Public Sub MirrorAboutPlane(inPlane As sPlane)

    End Sub

    ''' <summary>
    ''' Only widens the box. A box seeded with zeros therefore always contains the origin, so
    ''' callers seed it with extreme values.
    ''' </summary>
    Public Sub UpdateBounds(ByRef inBound As sBounds3D)
        inBound.MinX = Math.Min(inBound.MinX, X)
        inBound.MinY = Math.Min(inBound.MinY, Y)
        inBound.MinZ = Math.Min(inBound.MinZ, Z)
        inBound.MaxX = Math.Max(inBound.MaxX, X)
        inBound.MaxY = Math.Max(inBound.MaxY, Y)
        inBound.MaxZ = Math.Max(inBound.MaxZ, Z)
    End Sub
    ''' <summary>
    ''' The function result defaults to False. A distance equal to the PointMerge tolerance counts
    ''' as on the point.
    ''' </summary>
    Public Overloads Function CheckOnPoint(ByVal inPt As sPoint3D) As Boolean
        Dim Distance As Double
        Distance = DistanceFromPoint(inPt)
        If Distance <= Common.xApp.App.Tol.PointMerge Then CheckOnPoint = True
    End Function

    ''' <summary>
    ''' Same test as above, with the caller's tolerance in place of the application setting.
    ''' </summary>
    Public Overloads Function CheckOnPoint(ByVal inPt As sPoint3D, ByVal inTol As Double) As Boolean
        Dim Distance As Double
        Distance = DistanceFromPoint(inPt)
        If Distance <= inTol Then CheckOnPoint = True
    End Function

    Public Function DistanceFromPoint(ByVal inPt As sPoint3D) As Double
        Dim DX As Double, DY As Double, DZ As Double
        DX = X - inPt.X
        DY = Y - inPt.Y
        DZ = Z - inPt.Z
        DistanceFromPoint = Sqrt(DX ^ 2 + DY ^ 2 + DZ ^ 2)
    End Function

    ''' <summary>
    ''' Same clockwise sense as the cosine/sine overload, after converting through DegToRad.
    ''' </summary>
    Public Sub RotateAboutZ(ByVal Angle As Double)
        'Angle is in degrees
        Dim CX As Double, CY As Double
        Dim X2 As Double, Y2 As Double
        CX = Cos(Common.xApp.DegToRad(Angle))
        CY = Sin(Common.xApp.DegToRad(Angle))
        X2 = X : Y2 = Y
        X = X2 * CX + Y2 * CY
        Y = -X2 * CY + Y2 * CX
    End Sub

    ''' <summary>
    ''' Writes only X, Y and Z, under the element name Point3D. W, Alive, Color and Tag are not
    ''' written.
    ''' </summary>
    Public Overloads Sub WriteToXML(ByRef inFile As Common.cXMLFile, ByVal inTabs As Integer)
        inFile.WriteAttributeLine("Point3D", inTabs, _
                                "X", X.ToString, "Y", Y.ToString, "Z", Z.ToString)
    End Sub

    ''' <summary>
    ''' Same attributes as the overload above, written under the caller's element name.
    ''' </summary>
    Public Overloads Function WriteToXML(ByRef inFile As Common.cXMLFile, ByVal inTabs As Integer, ByVal inTag As String) As Boolean
        inFile.WriteAttributeLine(inTag, inTabs, _
                                "X", X.ToString, "Y", Y.ToString, "Z", Z.ToString)
    End Function

    ''' <summary>
    ''' Produces one of four forms, for example "X=1,Y=2,Z=3" or "1,2,3" when unconverted. The
    ''' converted forms pass each value through FormatValue, and the labelled converted form appends
    ''' the unit label after a space.
    ''' </summary>
    Public Function GetCordString(ByVal inConvertUnits As Boolean, ByVal inIncludeLabels As Boolean) As String
        'this function will return a string that represents the X,Y,Z
        Dim UnitString As String
        GetCordString = ""
        If inConvertUnits Then
            If inIncludeLabels Then
                UnitString = Common.xApp.UnitLabel(ZENLELIX.ZenvoTia.cDisplayUnit.eType.Length)
                GetCordString = GetCordString & "X=" & Common.xApp.FormatValue(X, ZENLELIX.ZenvoTia.cDisplayUnit.eType.Length) & " " & UnitString & ","
                GetCordString = GetCordString & "Y=" & Common.xApp.FormatValue(Y, ZENLELIX.ZenvoTia.cDisplayUnit.eType.Length) & " " & UnitString & ","
                GetCordString = GetCordString & "Z=" & Common.xApp.FormatValue(Z, ZENLELIX.ZenvoTia.cDisplayUnit.eType.Length) & " " & UnitString
            Else
                GetCordString = GetCordString & Common.xApp.FormatValue(X, ZENLELIX.ZenvoTia.cDisplayUnit.eType.Length) & ","
                GetCordString = GetCordString & Common.xApp.FormatValue(Y, ZENLELIX.ZenvoTia.cDisplayUnit.eType.Length) & ","
                GetCordString = GetCordString & Common.xApp.FormatValue(Z, ZENLELIX.ZenvoTia.cDisplayUnit.eType.Length)
            End If
        Else
            If inIncludeLabels Then
                UnitString = Common.xApp.UnitLabel(ZENLELIX.ZenvoTia.cDisplayUnit.eType.Length)
                ' Unconverted values are concatenated with the current culture's number format.
                GetCordString = GetCordString & "X=" & X & ","
                GetCordString = GetCordString & "Y=" & Y & ","
                GetCordString = GetCordString & "Z=" & Z
            Else
                GetCordString = GetCordString & X & ","
                GetCordString = GetCordString & Y & ","
                GetCordString = GetCordString & Z
            End If
        End If
    End Function

End Structure
#End Region


#Region "Plates"

''' <summary>
''' Annular plate: InnerD/OuterD are the bore and rim diameters, and InnerT/OuterT are the
''' thicknesses at each, so unequal values give a tapered face.
''' </summary>
Public Structure sPlateDisk
    Public InnerD As Double, OuterD As Double, InnerT As Double, OuterT As Double
    Public Pt1 As sPoint3D, Pt2 As sPoint3D
    Public Offset1 As Double
    Public Params As Common.sParameterInTextSet
    Public Sub New(inInnerD As Double, inOuterD As Double, _
                   inThickness As Double, inPt1 As sPoint3D, _
                   inPt2 As sPoint3D, inOffset1 As Double)
        InnerD = inInnerD : OuterD = inOuterD
        InnerT = inThickness : OuterT = inThickness
        Pt1 = inPt1 : Pt2 = inPt2
        Offset1 = inOffset1
    End Sub
    Public Sub New(inInnerD As Double, inOuterD As Double, _
               inThickness As Double)
        InnerD = inInnerD : OuterD = inOuterD
        InnerT = inThickness : OuterT = inThickness
    End Sub
    ''' <summary>
    ''' Unit vector from Pt1 toward Pt2; it becomes the plate's axis in GetGlobalMesh.
    ''' </summary>
    Public Function DirVector() As sVector3
        Dim output As sVector3
        output = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
        output.Normalize()
        Return output
    End Function
    Public Function GetGlobalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
        Dim out As cGMEntities, mat As sMatrix
        out = GetLocalMesh(inMeshPref)
        ' The offset is applied before the rotation so that it runs along the plate axis. The
        ' translation comes last so that the rotation pivots about the local origin.
        out.Move(0, 0, Me.Offset1)
        'Make the Mesh
        mat = sMatrix.GetMatrixForGlobalZToVector(Me.DirVector)
        'Rotate the LocalMesh
        out.Transform(mat)
        'Translate
        out.Move(Pt1.X, Pt1.Y, Pt1.Z)
        Return out
    End Function
    Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
        Dim out As New cGMEntities
        Dim nDiv As Integer
        ' One division count, NSphereDivXY, is used for all four circles, so the face and ring
        ' vertices line up.
        nDiv = inMeshPref.NSphereDivXY
        ' The bottom face at minus half thickness is wound with inCW True, and the top face at
        ' plus half thickness with False.
        out.Add(GetDiskFace(InnerD, OuterD, InnerT / -2, OuterT / -2, nDiv, True, inMeshPref))
        out.Add(GetDiskFace(InnerD, OuterD, InnerT / 2, OuterT / 2, nDiv, False, inMeshPref))

        ' The bore is wound with inCW False and the rim with True; both are centred on Z = 0.
        out.Add(GetDiskRing(InnerD, InnerT, 0, nDiv, False, inMeshPref))
        out.Add(GetDiskRing(OuterD, OuterT, 0, nDiv, True, inMeshPref))
        Return out
    End Function
    Private Function GetDiskFace(ByVal inD1 As Double, ByVal InD2 As Double, ByVal inZ1 As Double, inZ2 As Double, ByVal inNDiv As Integer, ByVal inCW As Boolean, ByVal inMeshPref As cMeshPreferences) As cGMEntities
        Dim pts1() As sPoint3D, Pts2() As sPoint3D
        pts1 = mPipingMeshing.GenPathCircleArcXY(inD1 / 2, 0, 360, inNDiv)
        Pts2 = mPipingMeshing.GenPathCircleArcXY(InD2 / 2, 0, 360, inNDiv)
        Dim nDiv As Integer, out As New cGMEntities
        ' nDiv is the last valid index, and the loops below use indices 1..nDiv.
        nDiv = pts1.GetUpperBound(0)
        Dim theta As Double, Dr As Double, dz As Double
        ' dz and dr are half the thickness and diameter differences, giving the slope of a tapered
        ' face. They are taken from the plate's fields, not from the parameters.
        Dz = Me.OuterT - Me.InnerT
        Dim sy As Double, sx As Double, sf As Double
        dr = Me.OuterD - Me.InnerD
        dz /= 2 : dr /= 2
        sf = Sqrt(dr * dr + dz * dz)
        ' With equal diameters and thicknesses, sf would be 0; setting it to 1 avoids division by
        ' zero.
        If sf = 0 Then sf = 1
        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Quads
            Case eMeshEnitityTypes.Triangles
                Dim panels(nDiv * 2) As cGMTriangle
                Dim i As Integer
                For i = 1 To nDiv
                    ' Moving the array element directly changes the stored point. Calling Move on
                    ' a copied local structure would leave the array unchanged.
                    pts1(i).Move(0, 0, inZ1)
                    Pts2(i).Move(0, 0, inZ2)
                Next
                theta = 0
                sy = 1 : sx = 0 : theta = 0
                ' Each step from point i to i+1 joins the inner and outer circles with two
                ' triangles.
                For i = 1 To nDiv - 1
                    ' Flat faces keep the normal (0,0,±1). For a taper, with InnerT = 10, OuterT =
                    ' 14, InnerD = 20 and OuterD = 100, dz = 2, dr = 40, sf ≈ 40.05 and sy ≈
                    ' 0.999. The radial tilt scales the inner-circle point by the outer radius.
                    If dz <> 0 Then
                        'Slope
                        sy = dr / sf
                        sx = -(dz / sf) * (pts1(i).Y / (Me.OuterD * 0.5))
                        theta = -(dz / sf) * (pts1(i).X / (Me.OuterD * 0.5))
                    End If
                    ' The inCW winding is reversed and the normal's Z is negated, so this face
                    ' points toward -Z.
                    If inCW Then
                        Dim T1 As New cGMTriangle(Pts2(i + 1), pts1(i + 1), _
                                        pts1(i), inMeshPref.ParentType, inMeshPref.ParentID)
                        With T1
                            .N1.Z = -sy : .N1.Y = sx : .N1.X = theta
                            .N2 = .N1 : .N3 = .N1
                        End With
                        out.Items.Add(T1)
                        Dim t2 As New cGMTriangle(Pts2(i), Pts2(i + 1), _
                                        pts1(i), inMeshPref.ParentType, inMeshPref.ParentID)
                        With t2
                            .N1.Z = -sy : .N1.Y = sx : .N1.X = theta
                            .N2 = .N1 : .N3 = .N1
                        End With
                        out.Items.Add(t2)
                    Else
                        Dim T As New cGMTriangle(pts1(i), pts1(i + 1), _
                               Pts2(i + 1), inMeshPref.ParentType, inMeshPref.ParentID)
                        With T
                            .N1.Z = sy : .N1.Y = sx : .N1.X = theta
                            .N2 = .N1 : .N3 = .N1
                        End With
                        out.Items.Add(T)
                        Dim t2 As New cGMTriangle(pts1(i), Pts2(i + 1), _
                               Pts2(i), inMeshPref.ParentType, inMeshPref.ParentID)
                        With t2
                            .N1.Z = sy : .N1.Y = sx : .N1.X = theta
                            .N2 = .N1 : .N3 = .N1
                        End With
                        out.Items.Add(t2)
                    End If
                Next
        End Select
        Return out
    End Function
    ''' <summary>
    ''' Both circles start the same and are then moved to inZ0 - inTh/2 and inZ0 + inTh/2. The
    ''' normals are X/Rad and Y/Rad, a radial unit vector for points on the circle: outward, or inward
    ''' when inCW is False (the bore, wound to face the axis). A diameter of 0 makes Rad 0 and
    ''' divides by it.
    ''' </summary>
    Private Function GetDiskRing(ByVal inDia As Double, ByVal inTh As Double, _
                                 ByVal inZ0 As Double, ByVal inNDiv As Integer, _
                                 ByVal inCW As Boolean, ByVal inMeshPref As cMeshPreferences) As cGMEntities
        Dim out As New cGMEntities
        Dim pts1() As sPoint3D, pts2() As sPoint3D
        ' Each call returns its own array, so moving pts1 down and pts2 up does not disturb the
        ' other circle.
        pts1 = mPipingMeshing.GenPathCircleArcXY(inDia / 2, 0, 360, inNDiv)
        pts2 = mPipingMeshing.GenPathCircleArcXY(inDia / 2, 0, 360, inNDiv)
        Dim nDiv As Integer
        nDiv = pts1.GetUpperBound(0)
        Dim Rad As Double
        Rad = inDia / 2
        If Not inCW Then Rad = -Rad
        Select Case inMeshPref.MeshEtityType
            Case eMeshEnitityTypes.Quads
            Case eMeshEnitityTypes.Triangles
                Dim panels(nDiv * 2) As cGMTriangle
                Dim i As Integer
                For i = 1 To nDiv
                    pts1(i).Move(0, 0, inZ0 - inTh / 2)
                    pts2(i).Move(0, 0, inZ0 + inTh / 2)
                Next

                ' Each vertex normal is its own position divided by Rad, so normals vary around
                ' the ring for smooth shading.
                For i = 1 To nDiv - 1
                    If inCW Then
                        Dim T1 As New cGMTriangle(pts2(i + 1), pts1(i + 1), _
                                        pts1(i), inMeshPref.ParentType, inMeshPref.ParentID)
                        With T1
                            .N1.X = pts2(i + 1).X / Rad
                            .N1.Y = pts2(i + 1).Y / Rad
                            .N2.X = pts1(i + 1).X / Rad
                            .N2.Y = pts1(i + 1).Y / Rad
                            .N3.X = pts1(i).X / Rad
                            .N3.Y = pts1(i).Y / Rad
                        End With
                        out.Items.Add(T1)
                        Dim t2 As New cGMTriangle(pts2(i), pts2(i + 1), _
                                        pts1(i), inMeshPref.ParentType, inMeshPref.ParentID)
                        With t2
                            .N1.X = pts2(i).X / Rad
                            .N1.Y = pts2(i).Y / Rad
                            .N2.X = pts2(i + 1).X / Rad
                            .N2.Y = pts2(i + 1).Y / Rad
                            .N3.X = pts1(i).X / Rad
                            .N3.Y = pts1(i).Y / Rad
                        End With
                        out.Items.Add(t2)
                    Else
                        Dim T As New cGMTriangle(pts1(i), pts1(i + 1), _
                               pts2(i + 1), inMeshPref.ParentType, inMeshPref.ParentID)
                        With T
                            .N1.X = pts1(i).X / Rad
                            .N1.Y = pts1(i).Y / Rad
                            .N2.X = pts1(i + 1).X / Rad
                            .N2.Y = pts1(i + 1).Y / Rad
                            .N3.X = pts2(i + 1).X / Rad
                            .N3.Y = pts2(i + 1).Y / Rad
                        End With
                        out.Items.Add(T)
                        Dim t2 As New cGMTriangle(pts1(i), pts2(i + 1), _
                               pts2(i), inMeshPref.ParentType, inMeshPref.ParentID)
                        With t2
                            .N1.X = pts1(i).X / Rad
                            .N1.Y = pts1(i).Y / Rad
                            .N2.X = pts2(i + 1).X / Rad
                            .N2.Y = pts2(i + 1).Y / Rad
                            .N3.X = pts2(i).X / Rad
                            .N3.Y = pts2(i).Y / Rad
                        End With
                        out.Items.Add(t2)
                    End If
                Next
        End Select
        Return out
    End Function
End Structure

''' <summary>
''' Polygon plate: Points is the outline, Pt0 is the centre apex, and ThEdge/ThCenter are the
''' thicknesses at outline and centre. Unequal thicknesses make the caps slope toward the centre.
''' </summary>
Public Structure sPlatePolygon
    Public Points() As sPoint3D
    Public Pt0 As sPoint3D
    Public ThEdge As Double, ThCenter As Double
    Public Pt1 As sPoint3D, Pt2 As sPoint3D
    Public Offset1 As Double
    Public Params As Common.sParameterInTextSet
    Public Sub New(ByVal inPts() As sPoint3D, ByVal inPtCenter As sPoint3D, ByVal inThEdge As Double, _
                   ByVal inThCenter As Double, _
                   ByVal inPt1 As sPoint3D, ByVal inPt2 As sPoint3D, ByVal inOffset1 As Double)
        Points = inPts
        Pt0 = inPtCenter
        ThEdge = inThEdge : ThCenter = inThCenter
        Pt1 = inPt1 : Pt2 = inPt2
        Offset1 = inOffset1
    End Sub
    Public Sub New(ByVal inPts() As Gr2D.sPoint2D, ByVal inPtCenter As sPoint3D, ByVal inThEdge As Double, _
                   ByVal inThCenter As Double, _
                   ByVal inPt1 As sPoint3D, ByVal inPt2 As sPoint3D, ByVal inOffset1 As Double)
        Dim i As Integer
        ' Index 0 is left at default with Alive False, matching the 1-based copy loop.
        ReDim Points(inPts.GetUpperBound(0))
        For i = 1 To inPts.GetUpperBound(0)
            Points(i) = New sPoint3D(inPts(i))
        Next
        Pt0 = inPtCenter
        ThEdge = inThEdge : ThCenter = inThCenter
        Pt1 = inPt1 : Pt2 = inPt2
        Offset1 = inOffset1
    End Sub
    Public Function DirVector() As sVector3
        Dim output As sVector3
        output = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
        output.Normalize()
        Return output
    End Function

    ''' <summary>
    ''' Same offset, rotate, translate order as the disk.
    ''' </summary>
    Public Function GetGlobalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
        Dim out As cGMEntities, mat As sMatrix
        out = GetLocalMesh(inMeshPref)
        out.Move(0, 0, Me.Offset1)
        'Make the Mesh
        mat = sMatrix.GetMatrixForGlobalZToVector(Me.DirVector)
        'Rotate the LocalMesh
        out.Transform(mat)
        'Translate
        out.Move(Pt1.X, Pt1.Y, Pt1.Z)
        Return out
    End Function

    Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities

        Dim out As New cGMEntities(0)
        'Lets Create Top And Bottom Lets divide
        Dim TopPts() As sPoint3D, BotPts() As sPoint3D
        ' Clone copies the structure elements, so setting Z on TopPts and BotPts leaves Points
        ' unchanged.
        TopPts = CType(Points.Clone(), sPoint3D())
        BotPts = CType(Points.Clone(), sPoint3D())
        'We Will divide
        Dim STC As sPoint3D, SBC As sPoint3D  'Stiffener Center Top And Bottom
        Dim nDiv As Integer
        ' Only consecutive pairs up to nDiv are joined. The outline closes only if its last point
        ' repeats the first.
        nDiv = Points.GetUpperBound(0)
        Dim dx As Double, dy As Double, df As Double
        Dim NT() As sPoint3D, NB() As sPoint3D  'Normals of top and bottom Points
        ReDim NT(nDiv - 1), NB(nDiv - 1)
        STC = Pt0
        SBC = Pt0
        'Get Top and Bottom Normals
        For i As Integer = 1 To nDiv - 1
            dx = Points(i + 1).X - Points(i).X
            dy = Points(i + 1).Y - Points(i).Y
            df = Math.Sqrt(dx * dx + dy * dy)
            ' (dy, -dx)/length is the segment direction turned a quarter turn clockwise. Segment
            ' (0,0)→(1,0) gives (0,-1,0), which points outward for a counterclockwise outline.
            ' Repeated consecutive points give df = 0 and non-finite normals.
            NT(i).X = dy / df
            NT(i).Y = -dx / df
            NT(i).Z = 0.0
        Next

        'Create Surface
        Dim T(nDiv * 2 + nDiv * 2) As cGMTriangle  'Two faces plus two roof
        Dim iPnl As Integer
        iPnl = 0
        'Make Edge Faces
        For i As Integer = 1 To nDiv
            TopPts(i).Z = ThEdge / 2
            BotPts(i).Z = -ThEdge / 2
        Next
        STC.Z = ThCenter / 2
        SBC.Z = -ThCenter / 2
        ' Side wall: two triangles per segment between the bottom and top copies of the outline,
        ' with the segment's flat normal.
        For i As Integer = 1 To nDiv - 1
            iPnl += 1
            T(iPnl) = New cGMTriangle(BotPts(i + 1), TopPts(i + 1), _
                                     TopPts(i), inMeshPref.ParentType, _
                                     inMeshPref.ParentID)
            T(iPnl).N1 = NT(i)
            T(iPnl).N2 = NT(i)
            T(iPnl).N3 = NT(i)
            iPnl += 1
            T(iPnl) = New cGMTriangle(BotPts(i), BotPts(i + 1), _
                                     TopPts(i), inMeshPref.ParentType, _
                                     inMeshPref.ParentID)
            T(iPnl).N1 = NT(i)
            T(iPnl).N2 = NT(i)
            T(iPnl).N3 = NT(i)
        Next

        'Make Center
        ReDim NT(nDiv), NB(nDiv)
        For i As Integer = 1 To nDiv
            NT(i).X = 0 : NT(i).Y = 0 : NT(i).Z = 1
        Next
        For i As Integer = 1 To nDiv
            NB(i).X = 0 : NB(i).Y = 0 : NB(i).Z = -1
        Next
        ' Each cap is a fan from the outline to the raised or lowered centre point. A closed
        ' square of 5 points gives 4 segments, so 8 wall and 8 cap triangles.
        For i As Integer = 1 To nDiv - 1
            iPnl += 1
            T(iPnl) = New cGMTriangle(TopPts(i), TopPts(i + 1), _
                                     STC, inMeshPref.ParentType, _
                                     inMeshPref.ParentID)
            T(iPnl).N1 = NT(i)
            T(iPnl).N2 = NT(i)
            T(iPnl).N3 = NT(i)
            iPnl += 1
            T(iPnl) = New cGMTriangle(BotPts(i), BotPts(i + 1), _
                                     SBC, inMeshPref.ParentType, _
                                     inMeshPref.ParentID)
            T(iPnl).N1 = NB(i)
            T(iPnl).N2 = NB(i)
            T(iPnl).N3 = NB(i)
        Next
        ' Copies only the iPnl filled triangles, into slots 1..iPnl.
        out = New cGMEntities(iPnl)
        For i As Integer = 1 To iPnl
            out.Items(i) = T(i)
        Next
        Return out
    End Function

End Structure
Public Structure sPlateRectangle
    Public Lx As Double, LY As Double, Thickness As Double
    Public Pt1 As sPoint3D, Pt2 As sPoint3D
    Public Offset1 As Double
    Public Params As Common.sParameterInTextSet
    Public Sub New(ByVal inLx As Double, ByVal inLy As Double, _
                   ByVal inThickness As Double, _
                   ByVal inPt1 As sPoint3D, ByVal inPt2 As sPoint3D, ByVal inOffset1 As Double)
        Lx = inLx : LY = inLy : Thickness = inThickness
        Pt1 = inPt1 : Pt2 = inPt2
        Offset1 = inOffset1
    End Sub
    Public Function DirVector() As sVector3
        Dim output As sVector3
        output = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
        output.Normalize()
        Return output
    End Function

    ''' <summary>
    ''' Same offset, rotate, translate order as the disk.
    ''' </summary>
    Public Function GetGlobalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
        Dim out As cGMEntities, mat As sMatrix
        out = GetLocalMesh(inMeshPref)
        out.Move(0, 0, Me.Offset1)
        'Make the Mesh
        mat = sMatrix.GetMatrixForGlobalZToVector(Me.DirVector)
        'Rotate the LocalMesh
        out.Transform(mat)
        'Translate
        out.Move(Pt1.X, Pt1.Y, Pt1.Z)
        Return out
    End Function

    Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences) As cGMEntities
        Dim out As New cGMEntities(0)
        ' A zero or negative Thickness takes the flat branch below.
        If Thickness > 0 Then
            Dim block1 As sBlock
            block1 = New sBlock(Lx, LY, Thickness)
            out.Add(block1.GetTriangles(True))
        Else
            ' These locals shadow the plate's Pt1 and Pt2 fields; they only hold the rectangle
            ' corners.
            Dim Pt1 As sPoint3D, Pt2 As sPoint3D
            Dim Pt3 As sPoint3D, Pt4 As sPoint3D
            Dim Pt5 As sPoint3D, Pt6 As sPoint3D
            Dim Pt7 As sPoint3D, Pt8 As sPoint3D
            Pt1 = New sPoint3D(-Lx / 2, -LY / 2, 0)
            Pt2 = New sPoint3D(Lx / 2, -LY / 2, 0)
            Pt3 = New sPoint3D(Lx / 2, -LY / 2, 0)
            Pt4 = New sPoint3D(-Lx / 2, -LY / 2, 0)
            Pt5 = New sPoint3D(-Lx / 2, LY / 2, 0)
            Pt6 = New sPoint3D(Lx / 2, LY / 2, 0)
            Pt7 = New sPoint3D(Lx / 2, LY / 2, 0)
            Pt8 = New sPoint3D(-Lx / 2, LY / 2, 0)
            Dim Vz As New sPoint3D(0, 0, 1)
            ' With Lx = 4 and LY = 2, Q spans (2,1), (2,-1), (-2,-1) and Q2 spans (-2,1), (2,1),
            ' (-2,-1). Together they cover the rectangle at Z = 0 with the normal +Z.
            Dim Q As New cGMTriangle(Pt7, Pt3, Pt4, Pt7, Pt3, Pt4)
            Dim Q2 As New cGMTriangle(Pt8, Pt7, Pt4, Pt8, Pt7, Pt4)
            Q.N1 = Vz
            Q.N2 = Vz
            Q.N3 = Vz
            Q2.N1 = Vz
            Q2.N2 = Vz
            Q2.N3 = Vz
            out.Add(Q)
            out.Add(Q2)
        End If
        ' The parent ID and type are set here for both branches. The flat triangles are built
        ' without them, and the block triangles come from sBlock.
        For i As Integer = 1 To out.Count
            out.Items(i).ParentID = inMeshPref.ParentID
            out.Items(i).ParentType = inMeshPref.ParentType
        Next
        Return out
    End Function

End Structure
#End Region

End Namespace
