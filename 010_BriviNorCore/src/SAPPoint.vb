' Mutable point with X, Y, Z and a homogeneous weight W, used as the end of model members.
' Transform applies a 4x4 matrix in place, Move adds an offset, and UpdateBounds widens a box by
' the point.
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr3D

Public Class cSAPPoint
    Public X As Double
    Public Y As Double
    Public Z As Double
    Public W As Double

    Public Sub New()
    End Sub

    Public Sub New(inX As Double, inY As Double, inZ As Double)
        X = inX
        Y = inY
        Z = inZ
    End Sub

    Public Sub New(inPt As sPoint3D)
        X = inPt.X
        Y = inPt.Y
        Z = inPt.Z
    End Sub

    Public Sub Transform(inMat As sMatrix)
        ' A new point has W = 0; it is set to 1 so the translation terms M41-M43 apply, and it
        ' stays 1 afterwards.
        If W = 0 Then W = 1.0#
        ' The first three columns give the linear part and the fourth row the translation: with an
        ' identity matrix and M41 = 5, X grows by 5.
        Dim lx = X * inMat.M11 + Y * inMat.M12 + Z * inMat.M13 + W * inMat.M41
        Dim ly = X * inMat.M21 + Y * inMat.M22 + Z * inMat.M23 + W * inMat.M42
        Dim lz = X * inMat.M31 + Y * inMat.M32 + Z * inMat.M33 + W * inMat.M43
        X = lx
        Y = ly
        Z = lz
    End Sub

    Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
        X += inDx
        Y += inDy
        Z += inDz
    End Sub

    Public Sub UpdateBounds(ByRef inBound As sBounds3D)

        inBound.MinX = Math.Min(inBound.MinX, X)
        inBound.MinY = Math.Min(inBound.MinY, Y)
        inBound.MinZ = Math.Min(inBound.MinZ, Z)
        inBound.MaxX = Math.Max(inBound.MaxX, X)
        inBound.MaxY = Math.Max(inBound.MaxY, Y)
        inBound.MaxZ = Math.Max(inBound.MaxZ, Z)

    End Sub

    Public Function ToPoint3D() As sPoint3D
        Return New sPoint3D(X, Y, Z)
    End Function

End Class

Public Class cSAPPoints
    Inherits List(Of cSAPPoint)
End Class
