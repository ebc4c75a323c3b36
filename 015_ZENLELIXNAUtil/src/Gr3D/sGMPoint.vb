' Represents a point in 3D model space as a mutable structure of X, Y and Z, with the base entity
' properties kept in myEnt. Its transforms change the fields in place: Move adds offsets, Scale
' multiplies per axis and MirrorAboutAxis negates one coordinate. Rotate turns the point about a
' global axis; the angle overload converts its input and hands cosine and sine to the overload
' that does the arithmetic. DistanceFromPoint and CheckOnPoint compare two points, and
' ToGraphicEnt2D projects the point onto a named view plane. Because it is a structure,
' assignments and interface casts copy it, so a change made to a copy does not reach the original.
Namespace Gr3D
''' <summary>
''' Defines a 3D point object for use in Geometry Modeling.
''' </summary>
''' <remarks></remarks>
Public Structure sGMPoint
    Implements iGeomEntity3D
    Private myEnt As sBaseEnt3D 'Holds all the base properties: ID, NumIDs, Color, LineStyle, LineWeight, Tag
    ''' <summary>
    ''' The X coordinate of the point.
    ''' </summary>
    Public X As Double
    ''' <summary>
    ''' The Y coordinate of the point.
    ''' </summary>
    Public Y As Double
    ''' <summary>
    ''' The Z coordinate of the point.
    ''' </summary>
    Public Z As Double
    ''' <summary>
    ''' The fourth dimension in homogeneous transformation matrices
    ''' </summary>
    Public W As Double
    ''' <summary>
    ''' Parameters for the 3D point.
    ''' </summary>
    Public Params As Common.sParameterInTextSet

#Region "Constructors"

    ''' <summary>
    ''' Besides the coordinates, marks the point alive through IsAlive, which is stored in myEnt.
    ''' </summary>
    Public Sub New(ByVal inX As Double, ByVal inY As Double, ByVal inZ As Double)
        Me.X = inX
        Me.Y = inY
        Me.Z = inZ
        Me.IsAlive = True
    End Sub


    ''' <summary>
    ''' Only X and Y come from the 2D point. Z keeps its default of 0, so (4, 7) becomes (4, 7, 0).
    ''' </summary>
    Public Sub New(ByVal inPt As Gr2D.sPoint2D)
        Me.X = inPt.X
        Me.Y = inPt.Y
        Me.IsAlive = True
    End Sub

    ''' <summary>
    ''' Copies only X, Y and Z and marks the point alive. This is how cGMPolygon.ToGraphicEnt2D
    ''' turns each vertex into a projectable point.
    ''' </summary>
    Public Sub New(ByVal inPt As sPoint3D)
        Me.X = inPt.X
        Me.Y = inPt.Y
        Me.Z = inPt.Z
        Me.IsAlive = True
    End Sub


#End Region


    Public Function ToVector3() As sVector3
        Dim aVect As sVector3


        Return aVect
    End Function

    Public Function ToPoint3D() As sPoint3D
        Return New sPoint3D(Me.X, Me.Y, Me.Z)
    End Function


    ''' <summary>
    ''' Returning Me as iGeomEntity3D boxes the structure, which copies its fields, so the result
    ''' does not follow later changes to this point.
    ''' </summary>
    Public Function Clone() As iGeomEntity3D _
        Implements iGeomEntity3D.Clone

        Return Me
    End Function
    ''' <summary>
    ''' Assigns the input color to this point entity, and all of its child entities
    ''' </summary>
    ''' <param name="inClr"></param>
    ''' <remarks>COM Friendly</remarks>
    Public Sub AssignColor(ByVal inClr As Integer) _
        Implements iGeomEntity3D.AssignColor

        Exit Sub

    End Sub
    ''' <summary>
    ''' Determines if the two points are the same within tolerance.
    ''' </summary>
    ''' <param name="inPt">Point to check against</param>
    ''' <param name="inTol">Tolerance to check with</param>
    ''' <returns>True if the points are close enough, False if they are not</returns>
    ''' <remarks></remarks>
    Public Function CheckOnPoint(ByVal inPt As sGMPoint, ByVal inTol As Double) As Boolean
        ' The tolerance is inclusive. (0,0,0) and (3,4,0) are 5 apart, so inTol 5 returns True and
        ' 4.9 returns False. With inTol 0 only an exact match passes, and a negative inTol never
        ' passes.
        If Me.DistanceFromPoint(inPt) <= inTol Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Returns the distance from this point to the input point
    ''' </summary>
    ''' <param name="inPt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DistanceFromPoint(ByVal inPt As sGMPoint) As Double
        ' Straight-line distance over all three axes; W plays no part.
        Return System.Math.Sqrt((Me.X - inPt.X) ^ 2 + (Me.Y - inPt.Y) ^ 2 + (Me.Z - inPt.Z) ^ 2)
    End Function

    Public Sub AlignFromLineToOrigin(ByVal inRefLine As sLine3D) _
        Implements iGeomEntity3D.AlignFromLineToOrigin

    End Sub

    Public Sub AlignFromOriginToLine(ByVal inRefLine As sLine3D) _
        Implements iGeomEntity3D.AlignFromOriginToLine

    End Sub


#Region "Interface Properties and Methods"

    Public Property Caption() As String _
        Implements iGeomEntity3D.Caption
        Get
            Return Me.myEnt.Caption
        End Get
        Set(ByVal value As String)
            Me.myEnt.Caption = value
        End Set
    End Property

    Public Property ObjType() As eZENLELIXObjectTypes _
        Implements iGeomEntity3D.ObjType
        Get
            Return Me.myEnt.ObjType
        End Get
        Set(ByVal value As eZENLELIXObjectTypes)
            Me.myEnt.ObjType = value
        End Set
    End Property

    Public Property DisplayTag() As String _
        Implements iGeomEntity3D.DisplayTag
        Get
            Return Me.myEnt.DisplayTag
        End Get
        Set(ByVal value As String)
            Me.myEnt.DisplayTag = value
        End Set
    End Property

    Public Function EntityType() As eGeomEntityTypes Implements iGeomEntity3D.EntityType
        Return eGeomEntityTypes.Point
    End Function

    Public Sub FromGraphicEntity2D(ByVal inEnt As Gr2D.iGraphicEntity2D) _
        Implements iGeomEntity3D.FromGraphicEntity2D


    End Sub

    Public Function GetBounds() As sBounds3D _
        Implements iGeomEntity3D.GetBounds

        ' A single point gives a zero-size box whose minimum and maximum are equal on each axis.
        Return New sBounds3D(Me.X, Me.Y, Me.Z, Me.X, Me.Y, Me.Z)
    End Function

    Public Property IDName() As String Implements iGeomEntity3D.IDName
        Get
            Return Me.myEnt.IDName
        End Get
        Set(ByVal value As String)
            Me.myEnt.IDName = value
        End Set
    End Property

    Public Property IsAlive() As Boolean _
        Implements iGeomEntity3D.IsAlive
        Get
            Return Me.myEnt.IsAlive
        End Get
        Set(ByVal value As Boolean)
            Me.myEnt.IsAlive = value
        End Set
    End Property

    Public Sub MirrorAboutAxis(ByVal inAxis As eMirrorPlaneTypes) _
        Implements iGeomEntity3D.MirrorAboutAxis

        ' Each case negates the coordinate normal to the plane and keeps the other two, so GlobalYZ
        ' on (1,2,3) gives (-1,2,3). Global and local planes are treated alike, and any other value leaves the
        ' point as it is.
        Select Case inAxis
            Case Gr3D.eMirrorPlaneTypes.GlobalYZ, Gr3D.eMirrorPlaneTypes.LocalYZ
                Me.X = -Me.X

            Case Gr3D.eMirrorPlaneTypes.GlobalXZ, Gr3D.eMirrorPlaneTypes.LocalXZ
                Me.Y = -Me.Y

            Case Gr3D.eMirrorPlaneTypes.GlobalXY, Gr3D.eMirrorPlaneTypes.LocalXY
                Me.Z = -Me.Z
        End Select

    End Sub

    Public Sub MirrorAboutPlane(ByVal inPlane As sPlane) _
        Implements iGeomEntity3D.MirrorAboutPlane

    End Sub

    Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double) _
        Implements iGeomEntity3D.Move

        Me.X += inDx
        Me.Y += inDy
        Me.Z += inDz

    End Sub

    Public Property ParentID() As String _
        Implements iGeomEntity3D.ParentID
        Get
            Return Me.myEnt.ParentID
        End Get
        Set(ByVal value As String)
            Me.myEnt.ParentID = value
        End Set
    End Property

    Public Property ParentType() As String _
        Implements iGeomEntity3D.ParentType
        Get
            Return Me.myEnt.ParentType
        End Get
        Set(ByVal value As String)
            Me.myEnt.ParentType = value
        End Set
    End Property

    Public Sub ReadFromXML(ByRef inFile As Common.cXMLFile, ByVal inEndTag As String) _
        Implements iGeomEntity3D.ReadFromXML

    End Sub

    Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inAngle As Double) _
        Implements iGeomEntity3D.Rotate


        ' Only the Z axis is handled here, and any other axis leaves the point as it is. The angle
        ' goes through Common.xApp.DegToRad before its cosine and sine are passed on.
        Select Case inAxis
            Case eAxisDirections.Z
                Dim aRads As Double = Common.xApp.DegToRad(inAngle)
                Me.Rotate(inAxis, Math.Cos(aRads), Math.Sin(aRads))
        End Select
    End Sub

    Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inCX As Double, ByVal inCY As Double) _
        Implements iGeomEntity3D.Rotate

        ' The original coordinates are copied first because each case overwrites one coordinate
        ' before computing the other from it. Without the copy, the new Y in the Z case would be
        ' built from the already changed X.
        Dim bPt As New sGMPoint(Me.X, Me.Y, Me.Z)

        ' With inCX 0 and inCY 1, (1,2,3) becomes (2,-1,3) about Z, (1,-3,2) about X and (3,2,-1)
        ' about Y. The Z case adds Y times inCY into X, while the X and Y cases subtract in the
        ' first coordinate they change. Line is treated as the X axis.
        Select Case inAxis
            Case eAxisDirections.Z
                Me.X = bPt.X * inCX + bPt.Y * inCY
                Me.Y = -bPt.X * inCY + bPt.Y * inCX
            Case eAxisDirections.X, eAxisDirections.Line
                Me.Y = bPt.Y * inCX - bPt.Z * inCY
                Me.Z = bPt.Y * inCY + bPt.Z * inCX
            Case eAxisDirections.Y
                Me.Z = bPt.Z * inCX - bPt.X * inCY
                Me.X = bPt.Z * inCY + bPt.X * inCX
        End Select
    End Sub

    Public Sub Rotate(ByVal inAngle As Double, ByVal inLine As sLine3D) _
        Implements iGeomEntity3D.Rotate


    End Sub

    ''' <summary>
    ''' Scales about the origin, so (2,4,6) with factors (0.5, 1, 2) becomes (1,4,12). A negative
    ''' factor also mirrors that axis.
    ''' </summary>
    Public Sub Scale(ByVal inSx As Double, ByVal inSy As Double, ByVal inSz As Double) _
        Implements iGeomEntity3D.Scale

        Me.X *= inSx
        Me.Y *= inSy
        Me.Z *= inSz
    End Sub

    Public Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean _
        Implements iGeomEntity3D.SelectAtPoint

    End Function

    Public Property Tag() As String _
        Implements iGeomEntity3D.Tag
        Get
            Return Me.myEnt.Tag
        End Get
        Set(ByVal value As String)
            Me.myEnt.Tag = value
        End Set
    End Property

    Public Function ToGraphicEnt2D(ByVal inPlane As Common.ViewPlanes) As Gr2D.iGraphicEntity2D _
        Implements iGeomEntity3D.ToGraphicEnt2D

        ' Starts at (0,0), so a plane not listed below returns a 2D point at the origin. Each case
        ' puts the first named axis first and the second named axis second, passing the remaining
        ' coordinate as the third argument, negated for YX, ZX and ZY. For example, (1,2,3) gives
        ' (1,3,2) in XZ and (2,1,-3) in YX.
        Dim aPt2D As New Gr2D.sPoint2D(0, 0)

        Select Case inPlane
            Case Common.ViewPlanes.XY
                aPt2D = New Gr2D.sPoint2D(Me.X, Me.Y, Me.Z)
            Case Common.ViewPlanes.XZ
                aPt2D = New Gr2D.sPoint2D(Me.X, Me.Z, Me.Y)
            Case Common.ViewPlanes.YX
                aPt2D = New Gr2D.sPoint2D(Me.Y, Me.X, -Me.Z)
            Case Common.ViewPlanes.YZ
                aPt2D = New Gr2D.sPoint2D(Me.Y, Me.Z, Me.X)
            Case Common.ViewPlanes.ZX
                aPt2D = New Gr2D.sPoint2D(Me.Z, Me.X, -Me.Y)
            Case Common.ViewPlanes.ZY
                aPt2D = New Gr2D.sPoint2D(Me.Z, Me.Y, -Me.X)
        End Select

        Return aPt2D

    End Function

    Public Sub Transform(ByVal inMat As sMatrix) _
        Implements iGeomEntity3D.Transform

    End Sub

    Public Sub UpdateBounds(ByRef inBound As sBounds3D) _
        Implements iGeomEntity3D.UpdateBounds

        ' Widens each minimum and maximum to include this point: a box whose X runs 0 to 5 becomes
        ' 0 to 7 for X = 7. The box comes in ByRef so the caller sees the result, as
        ' sGMPoints.UpdateBounds relies on.
        inBound.MinX = Math.Min(inBound.MinX, Me.X)
        inBound.MinY = Math.Min(inBound.MinY, Me.Y)
        inBound.MinZ = Math.Min(inBound.MinZ, Me.Z)
        inBound.MaxX = Math.Max(inBound.MaxX, Me.X)
        inBound.MaxY = Math.Max(inBound.MaxY, Me.Y)
        inBound.MaxZ = Math.Max(inBound.MaxZ, Me.Z)
    End Sub

    Public Sub WriteToXML(ByRef inFile As Common.cXMLFile, ByVal inTabs As Integer) _
        Implements iGeomEntity3D.WriteToXML

    End Sub


#End Region

    Public Function CompareTo(obj As Object) As Integer _
        Implements IComparable.CompareTo

        ' Returns 0 for any argument, so a sort treats all points as equal.
        Return 0
    End Function
End Structure
End Namespace
