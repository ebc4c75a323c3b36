' Wraps a single sPoint3D as a 3D geometry entity so it can be handled alongside other
' iGeomEntity3D shapes. Move, Scale, the axis-and-angle Rotate, Transform and MirrorAboutAxis are
' all forwarded to the Point field. Caption, IDName, IsAlive, ObjType, ParentID, ParentType and
' Tag are read from and written to the myEnt record. Drawing goes through ToGraphicEnt2D, which
' hands the coordinates to sGMPoint for projection onto a view plane.
Namespace Gr3D
''' <summary>
''' 3D geometry point object
''' </summary>
''' <remarks></remarks>
Public Class cGMPoint
    Implements iGeomEntity3D
    Implements IComparable

    ''' <summary>
    ''' Backing record for Caption, IDName, IsAlive, ObjType, ParentID, ParentType and Tag;
    ''' DisplayTag is a separate auto-property and does not use it.
    ''' </summary>
    Dim myEnt As sBaseEnt3D

    ''' <summary>
    ''' Because this is a field, the mutating calls made in Move, Scale, Rotate, Transform and
    ''' MirrorAboutAxis act on the stored point itself.
    ''' </summary>
    Public Point As sPoint3D

    Public Sub New(inPoint As sPoint3D)
        Point = inPoint
    End Sub

    ''' <summary>
    ''' Neither constructor assigns myEnt, so the metadata properties start from whatever myEnt
    ''' holds by default.
    ''' </summary>
    Public Sub New(inX As Double, inY As Double, inZ As Double)
        Point = New sPoint3D(inX, inY, inZ)
    End Sub

    Public Sub AlignFromLineToOrigin(inRefLine As sLine3D) Implements iGeomEntity3D.AlignFromLineToOrigin

    End Sub

    Public Sub AlignFromOriginToLine(inRefLine As sLine3D) Implements iGeomEntity3D.AlignFromOriginToLine

    End Sub

    Public Sub AssignColor(inClr As Integer) Implements iGeomEntity3D.AssignColor

    End Sub

    Public Property Caption As String Implements iGeomEntity3D.Caption
        Get
            Return myEnt.Caption
        End Get
        Set(value As String)
            myEnt.Caption = value
        End Set
    End Property

    ''' <summary>
    ''' Only the coordinates reach the new object; Caption, IDName, Tag, ParentID, ParentType,
    ''' ObjType, IsAlive and DisplayTag are not carried over.
    ''' </summary>
    Public Function Clone() As iGeomEntity3D Implements iGeomEntity3D.Clone
        Return New cGMPoint(Point)
    End Function

    Public Property DisplayTag As String Implements iGeomEntity3D.DisplayTag

    Public Function EntityType() As eGeomEntityTypes Implements iGeomEntity3D.EntityType
        Return eGeomEntityTypes.Point
    End Function

    Public Sub FromGraphicEntity2D(inEnt As Gr2D.iGraphicEntity2D) Implements iGeomEntity3D.FromGraphicEntity2D

    End Sub

    ''' <summary>
    ''' Returns a default-constructed sBounds3D, so the point's coordinates play no part in the
    ''' result.
    ''' </summary>
    Public Function GetBounds() As sBounds3D Implements iGeomEntity3D.GetBounds
        Dim aa As New sBounds3D
        Return aa
    End Function

    Public Property IDName As String Implements iGeomEntity3D.IDName
        Get
            Return myEnt.IDName
        End Get
        Set(value As String)
            myEnt.IDName = value
        End Set
    End Property

    Public Property IsAlive As Boolean Implements iGeomEntity3D.IsAlive
        Get
            Return myEnt.IsAlive
        End Get
        Set(value As Boolean)
            myEnt.IsAlive = value
        End Set
    End Property

    Public Sub MirrorAboutAxis(inAxis As eMirrorPlaneTypes) Implements iGeomEntity3D.MirrorAboutAxis
        ' Each of the three global planes forwards the same call to the point. Any other
        ' eMirrorPlaneTypes value matches no case and leaves the point unchanged.
        Select Case inAxis
            Case eMirrorPlaneTypes.GlobalXY
                Point.MirrorAboutAxis(inAxis)
            Case eMirrorPlaneTypes.GlobalYZ
                Point.MirrorAboutAxis(inAxis)
            Case eMirrorPlaneTypes.GlobalXZ
                Point.MirrorAboutAxis(inAxis)
        End Select
    End Sub

    Public Sub MirrorAboutPlane(inPlane As sPlane) Implements iGeomEntity3D.MirrorAboutPlane

    End Sub

    ''' <summary>
    ''' Shifts the stored point by the given deltas.
    ''' </summary>
    Public Sub Move(inDx As Double, inDy As Double, inDz As Double) Implements iGeomEntity3D.Move
        Point.Move(inDx, inDy, inDz)
    End Sub

    Public Property ObjType As eZENLELIXObjectTypes Implements iGeomEntity3D.ObjType
        Get
            Return myEnt.ObjType
        End Get
        Set(value As eZENLELIXObjectTypes)
            myEnt.ObjType = value
        End Set
    End Property

    Public Property ParentID As String Implements iGeomEntity3D.ParentID
        Get
            Return myEnt.ParentID
        End Get
        Set(value As String)
            myEnt.ParentID = value
        End Set
    End Property

    Public Property ParentType As String Implements iGeomEntity3D.ParentType
        Get
            Return myEnt.ParentType
        End Get
        Set(value As String)
            myEnt.ParentType = value
        End Set
    End Property

    Public Sub ReadFromXML(ByRef inFile As Common.cXMLFile, inEndTag As String) Implements iGeomEntity3D.ReadFromXML

    End Sub

    Public Sub Rotate(inAxis As eAxisDirections, inAngle As Double) Implements iGeomEntity3D.Rotate
        Point.Rotate(inAxis, inAngle)
    End Sub

    Public Sub Rotate(inAxis As eAxisDirections, inCX As Double, inCY As Double) Implements iGeomEntity3D.Rotate

    End Sub

    Public Sub Rotate(inAngle As Double, inLine As sLine3D) Implements iGeomEntity3D.Rotate

    End Sub

    ''' <summary>
    ''' The per-axis factors go straight to the point's own Scale.
    ''' </summary>
    Public Sub Scale(inSx As Double, inSy As Double, inSz As Double) Implements iGeomEntity3D.Scale
        Point.Scale(inSx, inSy, inSz)
    End Sub

    Public Function SelectAtPoint(inX As Double, inY As Double) As Boolean Implements iGeomEntity3D.SelectAtPoint

    End Function

    Public Property Tag As String Implements iGeomEntity3D.Tag
        Get
            Return myEnt.Tag
        End Get
        Set(value As String)
            myEnt.Tag = value
        End Set
    End Property

    Public Function ToGraphicEnt2D(inPlane As Common.ViewPlanes) As Gr2D.iGraphicEntity2D Implements iGeomEntity3D.ToGraphicEnt2D
        ' The 2D point takes the view plane's two axes, as sGMPoint projects it.
        Return New sGMPoint(Point).ToGraphicEnt2D(inPlane)
    End Function

    Public Sub Transform(inMat As sMatrix) Implements iGeomEntity3D.Transform
        Point.Transform(inMat)
    End Sub

    Public Sub UpdateBounds(ByRef inBound As sBounds3D) Implements iGeomEntity3D.UpdateBounds


    End Sub

    Public Sub WriteToXML(ByRef inFile As Common.cXMLFile, inTabs As Integer) Implements iGeomEntity3D.WriteToXML

    End Sub

    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo

    End Function
End Class

End Namespace
