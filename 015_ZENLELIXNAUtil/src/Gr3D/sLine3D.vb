' Represents a 3D segment by its two endpoints and offers measurements, point lookups by fraction
' or coordinate, on-line and intersection tests, in-place transforms and XML output. Most lookups
' go through GetPointAtXFraction, where fraction 0 is Pt1 and 1 is Pt2, and Divide and
' GetPointsAlongLength sample the segment with it. Transforms change both endpoints of the
' structure itself, so they only take effect on a variable, not on a copy. Conversion to 2D keeps
' the mean height in LevelZ, while building from a 2D line sets Z to zero.
Imports ZENLELIX.NAUtil.Common

Namespace Gr3D
Public Structure sLine3D
    Public Pt1 As sPoint3D
    Public Pt2 As sPoint3D
    ''' <summary>
    ''' Tag is copied onto each path point that sLines3D.GetConnectedPaths builds from this line.
    ''' </summary>
    Public Tag As String
    Public Params As Common.sParameterInTextSet

    Public Sub New(ByVal inP1 As sPoint3D, ByVal inP2 As sPoint3D)
        Pt1 = inP1
        Pt2 = inP2
    End Sub
    Public Sub New(ByVal inP1 As sPoint3D, ByVal inP2 As sPoint3D, ByVal inTag As String)
        Pt1 = inP1
        Pt2 = inP2
        Tag = inTag
    End Sub
    Public Sub New(ByVal inX1 As Double, ByVal inY1 As Double, ByVal inZ1 As Double, ByVal inX2 As Double, ByVal inY2 As Double, ByVal inZ2 As Double)
        Pt1 = New sPoint3D(inX1, inY1, inZ1)
        Pt2 = New sPoint3D(inX2, inY2, inZ2)
    End Sub
    Public Sub New(ByVal inX1 As Double, ByVal inY1 As Double, ByVal inZ1 As Double, ByVal inX2 As Double, ByVal inY2 As Double, ByVal inZ2 As Double, ByVal inTag As String)
        Pt1 = New sPoint3D(inX1, inY1, inZ1)
        Pt2 = New sPoint3D(inX2, inY2, inZ2)
        Tag = inTag
    End Sub
    ''' <summary>
    ''' The 2D line's LevelZ is not read, so ToLine2D followed by this constructor flattens the line
    ''' to Z = 0.
    ''' </summary>
    Public Sub New(ByVal inLine As Gr2D.cLine2D)
        Pt1 = New sPoint3D(inLine.Pt1.X, inLine.Pt1.Y, 0)
        Pt2 = New sPoint3D(inLine.Pt2.X, inLine.Pt2.Y, 0)
    End Sub
    ''' <summary>
    ''' Reads the array as 1-based: element 0 is ignored and elements 1 to 6 are X1, Y1, Z1, X2, Y2,
    ''' Z2. A shorter array leaves the remaining coordinates at zero, so an array with upper bound 3
    ''' sets only Pt1.
    ''' </summary>
    Public Sub New(ByVal inVars() As Double)
        Dim c As Double
        c = inVars.GetUpperBound(0)
        If c > 0 Then Pt1.X = inVars(1)
        If c > 1 Then Pt1.Y = inVars(2)
        If c > 2 Then Pt1.Z = inVars(3)
        If c > 3 Then Pt2.X = inVars(4)
        If c > 4 Then Pt2.Y = inVars(5)
        If c > 5 Then Pt2.Z = inVars(6)
    End Sub
    Public Function Length() As Double
        Length = Math.Sqrt((Pt2.X - Pt1.X) ^ 2 + (Pt2.Y - Pt1.Y) ^ 2 + (Pt2.Z - Pt1.Z) ^ 2)
    End Function
    ''' <summary>
    ''' LevelZ keeps the mean of the end heights, e.g. Z values 2 and 6 give 4, since the 2D points
    ''' carry no Z.
    ''' </summary>
    Public Function ToLine2D() As Gr2D.cLine2D
        ToLine2D = New Gr2D.cLine2D(Pt1.ToPoint2D, Pt2.ToPoint2D)
        ToLine2D.LevelZ = (Pt1.Z + Pt2.Z) / 2.0
    End Function
    ''' <summary>
    ''' sLines3D relies on this swap to orient lines head to tail while chaining them into paths.
    ''' </summary>
    Public Sub Reverse()
        Dim Pt As sPoint3D
        Pt = Pt2
        Pt2 = Pt1
        Pt1 = Pt
    End Sub
    ''' <summary>
    ''' Returns the unit direction from Pt1 to Pt2, the same result as DirVector.
    ''' </summary>
    Public Function ToVector3() As sVector3
        ToVector3 = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
        ToVector3.Normalize()
    End Function
    Public Function Dx() As Double
        Dx = Pt2.X - Pt1.X
    End Function
    Public Function Dy() As Double
        Dy = Pt2.Y - Pt1.Y
    End Function
    Public Function Dz() As Double
        Dz = Pt2.Z - Pt1.Z
    End Function
    ''' <summary>
    ''' Rise over the length of the line projected to 2D; for a vertical line that length is zero or
    ''' near zero, so 10000000000.0 is returned instead of dividing.
    ''' </summary>
    Public Function SlopeZ() As Double
       If IsVertical Then
            SlopeZ = 10000000000.0
       Else
            SlopeZ = Dz() / ToLine2D.Length()
        End If
    End Function
    Public Function GetMidPoint() As sPoint3D
        GetMidPoint = New sPoint3D((Pt1.X + Pt2.X) / 2.0, (Pt1.Y + Pt2.Y) / 2.0, (Pt1.Z + Pt2.Z) / 2.0)
    End Function
    Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double)
        Pt1.Move(inDx, inDy, inDz)
        Pt2.Move(inDx, inDy, inDz)
    End Sub
    Public Sub Scale(ByVal inSx As Double, ByVal inSy As Double, ByVal inSz As Double)
        Pt1.Scale(inSx, inSy, inSz)
        Pt2.Scale(inSx, inSy, inSz)
    End Sub
    Public Sub RotateAboutZ(ByVal CX As Double, ByVal CY As Double)
        Pt1.RotateAboutZ(CX, CY)
        Pt2.RotateAboutZ(CX, CY)
    End Sub
    Public Sub RotateAboutZ(ByVal inAngle As Double)
        Pt1.RotateAboutZ(inAngle)
        Pt2.RotateAboutZ(inAngle)
    End Sub
    Public Sub Transform(ByVal inMat As sMatrix)
        Pt1.Transform(inMat)
        Pt2.Transform(inMat)
    End Sub
    ''' <summary>
    ''' Includes both endpoints at equal spacing: for 5 points dt is 0.25 and fractions 0, 0.25,
    ''' 0.5, 0.75 and 1 fill slots 1 to 5 of the point set.
    ''' </summary>
    Public Function GetPointsAlongLength(ByVal inNPoints As Integer) As sPoints3D
        Dim a As Double
        Dim i As Integer
        Dim nPts As Integer
        Dim dt As Double
        Dim Pts As sPoints3D

        a = Length()
        nPts = inNPoints

        Pts = New sPoints3D(nPts)

        dt = 1.0 / (nPts - 1)

        For i = 0 To nPts - 1
            Pts(i + 1) = GetPointAtXFraction(dt * i)
        Next

        GetPointsAlongLength = Pts
    End Function
    ''' <summary>
    ''' Returns a 1-based array with slot 0 left at its default. Each segment starts at the previous
    ''' segment's end, so neighbours share identical points; for 4 segments the ends lie at
    ''' fractions 0.25, 0.5, 0.75 and 1.
    ''' </summary>
    Public Function Divide(ByVal inNSeg As Integer) As sLine3D()
        Dim Lins() As sLine3D
        Dim i As Integer
        ReDim Lins(inNSeg)
        Lins(1).Pt1 = Pt1
        For i = 1 To inNSeg
            If i > 1 Then Lins(i).Pt1 = Lins(i - 1).Pt2
            Lins(i).Pt2 = GetPointAtXFraction(i / inNSeg)
        Next i
        Divide = Lins
    End Function
    ''' <summary>
    ''' Accepts the other line in either direction, each end within inTol. Once Pt1 is within
    ''' tolerance of inLin.Pt1, the reversed pairing is not tried.
    ''' </summary>
    Public Function IsSameAsLine(ByVal inLin As sLine3D, ByVal inTol As Double) As Boolean
        If Pt1.DistanceFromPoint(inLin.Pt1) <= inTol Then
            If Pt2.DistanceFromPoint(inLin.Pt2) <= inTol Then
                IsSameAsLine = True
            Else
                IsSameAsLine = False
            End If
        ElseIf Pt1.DistanceFromPoint(inLin.Pt2) <= inTol Then
            If Pt2.DistanceFromPoint(inLin.Pt1) <= inTol Then
                IsSameAsLine = True
            Else
                IsSameAsLine = False
            End If
        Else
            IsSameAsLine = False
        End If
    End Function
    ''' <summary>
    ''' Values outside 0 to 1 extend past the ends, e.g. 1.5 on (0,0,0)-(2,0,0) gives (3,0,0).
    ''' </summary>
    Public Function GetPointAtXFraction(ByVal inDX As Double) As sPoint3D
        GetPointAtXFraction = New sPoint3D(Pt1.X + (Pt2.X - Pt1.X) * inDX, Pt1.Y + (Pt2.Y - Pt1.Y) * inDX, Pt1.Z + (Pt2.Z - Pt1.Z) * inDX)
    End Function
    ''' <summary>
    ''' Solves for the fraction from Z alone and applies it to X and Y; Dz must be non-zero for a
    ''' finite result.
    ''' </summary>
    Public Function GetPointAtZ(ByVal inZ As Double) As sPoint3D
        Dim dlt As Double
        dlt = (inZ - Pt1.Z) / Dz()
        GetPointAtZ = New sPoint3D(Pt1.X + Dx() * dlt, Pt1.Y + Dy() * dlt, inZ)
    End Function
    ''' <summary>
    ''' When X barely changes along the line (within a hundredth of the application's point-merge
    ''' tolerance) no single point has that X, and the origin is returned.
    ''' </summary>
    Public Function GetPointAtX(ByVal inX As Double) As sPoint3D
        Dim dlt As Double
        If Math.Abs(Dx) > xApp.App.Tol.PointMerge / 100.0 Then
            dlt = (inX - Pt1.X) / Dx()
            GetPointAtX = New sPoint3D(inX, Pt1.Y + Dy() * dlt, Pt1.Z + Dz() * dlt)
        Else
            GetPointAtX = New sPoint3D(0, 0, 0)
        End If
    End Function
    ''' <summary>
    ''' Solves by X when the line changes in X and otherwise by Y, so inX is ignored for lines that
    ''' are constant in X.
    ''' </summary>
    Public Function GetPointAtXOrY(ByVal inX As Double, ByVal inY As Double) As sPoint3D
        Dim dlt As Double
        If Math.Abs(Dx) > xApp.App.Tol.PointMerge / 100.0 Then
            dlt = (inX - Pt1.X) / Dx()
            GetPointAtXOrY = New sPoint3D(inX, Pt1.Y + Dy() * dlt, Pt1.Z + Dz() * dlt)
        Else
            dlt = (inY - Pt1.Y) / Dy()
            GetPointAtXOrY = New sPoint3D(Pt1.X + Dx() * dlt, inY, Pt1.Z + Dz() * dlt)
        End If
    End Function
    ''' <summary>
    ''' The tolerance is relative to length: a 10-unit line counts as vertical when X and Y each
    ''' change by at most 0.01. A zero-length line has zero tolerance and zero change, so it is both
    ''' vertical and horizontal.
    ''' </summary>
    Public Function IsVertical() As Boolean
        Dim tol As Double
        tol = Length() / 1000.0
        If Math.Abs(Dx()) <= tol And Math.Abs(Dy()) <= tol Then IsVertical = True
    End Function
    Public Function IsHorizontal() As Boolean
        Dim tol As Double
        tol = Length() / 1000.0
        If Math.Abs(Dz()) <= tol Then IsHorizontal = True
    End Function
    ''' <summary>
    ''' Uses the triangle inequality: d1 + d2 equals the length only for points on the segment, so
    ''' inTol bounds this detour, not the perpendicular distance. For (0,0,0)-(10,0,0) and point
    ''' (4,0,0), d1 = 4, d2 = 6 and the fraction is 0.4.
    ''' </summary>
    Public Function IsPointOnLineApprox(ByVal inPt As sPoint3D, ByVal inTol As Double, ByRef outPtOnLine As sPoint3D) As Boolean
        Dim l1 As Double
        Dim d1 As Double
        Dim d2 As Double
        Dim x1 As Double
        l1 = Length()
        d1 = inPt.DistanceFromPoint(Pt1)
        d2 = inPt.DistanceFromPoint(Pt2)
        If Math.Abs((d1 + d2) - l1) < inTol Then
            x1 = (d1 / l1)
            If x1 < 0 Then x1 = 0
            If x1 > 1 Then x1 = 1
            outPtOnLine = GetPointAtXFraction(x1)
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The cross product of the vectors to both ends has length equal to the perpendicular distance
    ''' times the segment length, so l11 / l12 is the distance from the infinite line and points
    ''' beyond the ends also pass. For (0,0,0)-(10,0,0) and (4,1,0) it gives 10 / 10 = 1.
    ''' </summary>
    Public Function IsPointOnLine(ByVal inPt As sPoint3D, ByVal inTol As Double, ByRef outPtOnLine As sPoint3D) As Boolean
        Dim p1 As sVector3
        Dim p2 As sVector3
        Dim p3 As sVector3
        Dim v1 As sVector3
        Dim v2 As sVector3
        Dim v3 As sVector3
        Dim l11 As Double
        Dim l12 As Double
        Dim d1 As Double

        p1 = Pt1.ToVector3
        p2 = Pt2.ToVector3
        p3 = inPt.ToVector3
        v1 = sVector3.Subtract(p3, p1)
        v2 = sVector3.Subtract(p3, p2)
        v3 = sVector3.Subtract(p2, p1)

        v1 = sVector3.Cross(v1, v2)
        l11 = v1.Length()
        l12 = v3.Length()

        If l11 / l12 <= inTol Then
            ' The fraction comes from the projection onto the line over the length and is not clamped.
            d1 = ((inPt.X - Pt1.X) * Dx() + (inPt.Y - Pt1.Y) * Dy() + (inPt.Z - Pt1.Z) * Dz()) / (l12 * l12)
            outPtOnLine = GetPointAtXFraction(d1)
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Treats this line as given in a local frame whose Z axis is the reference direction; the
    ''' matrix is built from that direction, then the move places the local origin at the reference
    ''' start. Transform runs before Move so the offset is not itself transformed.
    ''' </summary>
    Public Sub AlignFromOriginToLine(ByVal inRefLine As sLine3D)
        Dim mat As sMatrix
        Dim vZ As sVector3

        vZ = sVector3.Subtract(inRefLine.Pt2.ToVector3, inRefLine.Pt1.ToVector3)
        vZ.Normalize()
        mat = sMatrix.GetMatrixForGlobalZToVector(vZ)
        Transform(mat)
        Move(inRefLine.Pt1.X, inRefLine.Pt1.Y, inRefLine.Pt1.Z)

    End Sub
   ''' <summary>
   ''' Finds the point on this line closest to inLine, with w pointing from inLine's start to this
   ''' line's start. For (0,0,0)-(2,0,0) against (1,-1,0)-(1,1,0): a = 4, b = 0, c = 4, so sc = (0 -
   ''' 4 * -2) / 16 = 0.5 and the result is (1,0,0).
   ''' </summary>
   Public Function GetIntersection(ByVal inLine As sLine3D) As sPoint3D
        Dim v1 As sVector3
        Dim v2 As sVector3
        Dim z0 As Double
        Dim x0 As Double
        Dim y0 As Double
        Dim sc As Double
        Dim w As sVector3
        Dim a As Double
        Dim b As Double
        Dim c As Double

        v1 = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
        v2 = sVector3.Subtract(inLine.Pt2.ToVector3, inLine.Pt1.ToVector3)
        w = sVector3.Subtract(Pt1.ToVector3, inLine.Pt1.ToVector3)
        a = Dot3(v1, v1)
        b = Dot3(v1, v2)
        c = Dot3(v2, v2)
        ' X, Y and Z come from this line's own parameter, so the result always lies on this
        ' line's extension. The lines must not be parallel, because sc divides by a * c - b * b.
        sc = (b * Dot3(v2, w) - c * Dot3(v1, w)) / (a * c - b * b)
        z0 = sc * v1.Z + Pt1.Z
        x0 = sc * v1.X + Pt1.X
        y0 = sc * v1.Y + Pt1.Y

        GetIntersection = New sPoint3D(x0, y0, z0)
    End Function

    Private Shared Function Dot3(ByVal inA As sVector3, ByVal inB As sVector3) As Double
        Dot3 = inA.X * inB.X + inA.Y * inB.Y + inA.Z * inB.Z
    End Function

    Public Function DirVector() As sVector3
        DirVector = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
        DirVector.Normalize()
    End Function
    ''' <summary>
    ''' Folds both endpoints into the caller's bounds, which are passed by reference.
    ''' </summary>
    Public Sub UpdateBounds(ByRef inBound As sBounds3D)
        Pt1.UpdateBounds(inBound)
        Pt2.UpdateBounds(inBound)
    End Sub
    ''' <summary>
    ''' Writes one element under inTag with six coordinate attributes formatted by xApp.DblToStr;
    ''' the result is always True.
    ''' </summary>
    Public Function WriteToXML(ByRef inFile As cXMLFile, ByVal inTabs As Integer, ByVal inTag As String) As Boolean
        inFile.WriteAttributeLine(inTag, inTabs, {"X1", xApp.DblToStr(Pt1.X), "Y1", xApp.DblToStr(Pt1.Y), "Z1", xApp.DblToStr(Pt1.Z), "X2", xApp.DblToStr(Pt2.X), "Y2", xApp.DblToStr(Pt2.Y), "Z2", xApp.DblToStr(Pt2.Z)})
        WriteToXML = True
    End Function
End Structure
End Namespace
