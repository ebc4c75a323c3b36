' Represents a plane by three points and a unit normal computed from them on construction.
' Constructors cover any three points, the three coordinate planes, and a plane through a 2D line
' and a point above its first end. Move and Rotate act on the points alone. CompareTo reports a
' match when the two unit normals agree component by component, so parallel planes at different
' positions match.
Namespace Gr3D
    Public Structure sPlane
        Implements IComparable

        Public Pt1, Pt2, Pt3 As sPoint3D
        Public UnitNormal As sVector3
        Public Params As Common.sParameterInTextSet
#Region " CONSTRUCTORS "
        Public Sub New(ByVal inPt1 As sPoint3D, ByVal inPt2 As sPoint3D, ByVal inPt3 As sPoint3D)
            Pt1 = inPt1 : Pt2 = inPt2 : Pt3 = inPt3
            UnitNormal = Me.ComputeNormal
        End Sub

        ''' <summary>
        ''' Each standard plane uses the origin and two points 100 units out; any other inType
        ''' leaves Pt2 and Pt3 unset by this switch.
        ''' </summary>
        Public Sub New(ByVal inType As eStandardPlaneTypes)
            Pt1 = New sPoint3D(0, 0, 0)
            Select Case inType
                Case eStandardPlaneTypes.XY
                    Pt2 = New sPoint3D(100, 0, 0)
                    Pt3 = New sPoint3D(0, 100, 0)
                Case eStandardPlaneTypes.YZ
                    Pt2 = New sPoint3D(0, 100, 0)
                    Pt3 = New sPoint3D(0, 100, 100)
                Case eStandardPlaneTypes.XZ
                    Pt2 = New sPoint3D(100, 0, 0)
                    Pt3 = New sPoint3D(100, 0, 100)
            End Select
            UnitNormal = Me.ComputeNormal
        End Sub
        ''' <summary>
        ''' Pt3 sits over the line's first end at Z = 100, so the plane contains the line and rises
        ''' along Z.
        ''' </summary>
        Public Sub New(ByVal inLineXY As Gr2D.cLine2D)
            Pt1.FromPoint2D(inLineXY.Pt1)
            Pt2.FromPoint2D(inLineXY.Pt2)
            Pt3 = New sPoint3D(inLineXY.Pt1.X, inLineXY.Pt1.Y, 100)
            UnitNormal = Me.ComputeNormal
        End Sub

#End Region
#Region " TRANSFORMATIONS "
        ''' <summary>
        ''' Translation does not change orientation, so UnitNormal is left as stored.
        ''' </summary>
        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double)
            Pt1.Move(inDx, inDy, inDz)
            Pt2.Move(inDx, inDy, inDz)
            Pt3.Move(inDx, inDy, inDz)
        End Sub
        ''' <summary>
        ''' UnitNormal also keeps its stored value here; ComputeNormal derives it from the current
        ''' points.
        ''' </summary>
        Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inCX As Double, ByVal inCY As Double)
            Pt1.Rotate(inAxis, inCX, inCY)
            Pt2.Rotate(inAxis, inCX, inCY)
            Pt3.Rotate(inAxis, inCX, inCY)
        End Sub
#End Region


        ''' <summary>
        ''' The normal is the cross product of Pt1 − Pt2 and Pt2 − Pt3, so swapping the order of two
        ''' points flips its sign.
        ''' </summary>
        Public Function ComputeNormal() As sVector3
            Dim v1 As sVector3 = sVector3.Subtract(Pt1.ToVector3, Pt2.ToVector3)
            Dim v2 As sVector3 = sVector3.Subtract(Pt2.ToVector3, Pt3.ToVector3)
            Dim v3 As sVector3
            v3 = sVector3.Cross(v1, v2)
            v3.Normalize()
            Return v3
        End Function

        ''  2009.10.20  INHERITED FROM IComparable
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' 2009.10.23 currently all commands that use CompareTo work off IComparable - bad
            Dim resultret As Common.ObjectCompareResults = Common.ObjectCompareResults.None
            ' A null obj is compared with a default plane, and a cast failure for any other type
            ' is caught and leaves the result None. Normals must also agree in sign, so planes
            ' facing opposite ways do not match.
            Try
                Dim typedobj As sPlane
                If (obj Is Nothing) Then
                    typedobj = New sPlane      'sets empty as thisEmpty
                Else
                    typedobj = CType(obj, sPlane)
                End If
                If Common.xApp.IsEqual(UnitNormal.X, typedobj.UnitNormal.X) AndAlso _
                   Common.xApp.IsEqual(UnitNormal.Y, typedobj.UnitNormal.Y) AndAlso _
                   Common.xApp.IsEqual(UnitNormal.Z, typedobj.UnitNormal.Z) Then
                    resultret = Common.ObjectCompareResults.ExactMatch
                End If
            Catch ex As Exception
            End Try
            Return CInt(resultret)
        End Function
    End Structure
End Namespace
