' Holds a mutable 3D point with a homogeneous W and offers an in-place matrix transform,
' translation, bounds widening and conversion to sPoint3D, plus a zero-based list wrapper for
' points.
Imports System.Collections.Generic
Imports ZENLELIX.NAUtil.Gr3D
Public Class cSAPPoint
    Public X As Double
    Public Y As Double
    Public Z As Double
    Public W As Double

    Sub New()

    End Sub
    Sub New(inX As Double, inY As Double, inZ As Double)
        X = inX
        Y = inY
        Z = inZ
    End Sub
    Public Sub Transform(inMat As sMatrix)
        ' A W of 0, the value every new point starts with, is stored as 1 so the translation terms
        ' M41 to M43 take effect. For example, with an identity rotation part and M41 = 10, X = 1
        ' becomes 11.
        If W = 0 Then W = 1
        ' Results go to temporaries first because each new coordinate is computed from all three
        ' old ones.
        Dim tX As Double = X * inMat.M11 + Y * inMat.M12 + Z * inMat.M13 + W * inMat.M41
        Dim tY As Double = X * inMat.M21 + Y * inMat.M22 + Z * inMat.M23 + W * inMat.M42
        Dim tZ As Double = X * inMat.M31 + Y * inMat.M32 + Z * inMat.M33 + W * inMat.M43
        X = tX
        Y = tY
        Z = tZ
    End Sub
    Public Sub Move(inDx As Double, inDy As Double, inDz As Double)
        X += inDx
        Y += inDy
        Z += inDz
    End Sub
    Public Sub UpdateBounds(ByRef inBound As sBounds3D)

        ' Only widens the box, so Min values should start large and Max values small; a box seeded
        ' with zeros always includes the origin. For example, MaxX 5 with X = 7 becomes 7.
        inBound.MinX = Math.Min(inBound.MinX, Me.X)
        inBound.MinY = Math.Min(inBound.MinY, Me.Y)
        inBound.MinZ = Math.Min(inBound.MinZ, Me.Z)

        inBound.MaxX = Math.Max(inBound.MaxX, Me.X)
        inBound.MaxY = Math.Max(inBound.MaxY, Me.Y)
        inBound.MaxZ = Math.Max(inBound.MaxZ, Me.Z)

    End Sub

    Public Function ToPoint3D() As sPoint3D
        ToPoint3D = New sPoint3D(X, Y, Z)
    End Function
End Class
<ComClass()>
Public Class cSAPPoints

    Private mList As New List(Of cSAPPoint)

    Public Sub Add(inObj As cSAPPoint)
        mList.Add(inObj)
    End Sub
    Public Function Count() As Integer
        Count = mList.Count
    End Function
    Public ReadOnly Property Item(Index As Integer) As cSAPPoint
        Get
            Item = mList(Index)
        End Get
    End Property

End Class
