' Holds a strip as a 1-based array of sGMStripSegment values, each with start and end points and
' left and right widths. It also keeps a Supports array and parameters, with the base entity
' properties in myEnt. Move and both axis Rotate overloads pass the change on to each segment from
' index 1. Scale reduces the three axis factors to one average that each segment applies to its
' points and widths. Because the strip is a structure holding array references, a plain assignment
' copies only the references, so two copies share segments until one is cloned.
Namespace Gr3D
''' <summary>
''' Defines a 2D segmented area object. The width is defined at the start, and each segment. The width can be a specified distance,
''' or a ratio multiplied by another specified distance.
''' </summary>
''' <remarks></remarks>
Public Structure sGMStrip
    Implements iGeomEntity3D

    Private myEnt As sBaseEnt3D 'Holds all the base properties: ID, NumIDs, Color, LineStyle, LineWeight, Tag
    ''' <summary>
    ''' Slot 0 is unused: the constructor sizes the array 0 to inSegs, and every loop here starts at
    ''' 1. Segments are stored by value, so they change only through the indexed element, as Move,
    ''' Rotate and Scale do.
    ''' </summary>
    Public Segmnets() As sGMStripSegment
    Public Supports() As Double
    Public Params As Common.sParameterInTextSet

#Region "Constructors"

    ''' <summary>
    ''' New(3) gives slots 0 to 3 and three segments at indices 1 to 3, each with default points and
    ''' zero widths.
    ''' </summary>
    Public Sub New(ByVal inSegs As Integer)
        ReDim Me.Segmnets(inSegs)
    End Sub


#End Region

    Public Function Clone() As iGeomEntity3D _
        Implements iGeomEntity3D.Clone

        'Copies values
        Dim aStr As New sGMStrip() With {.myEnt = Me.myEnt,
                  .Segmnets = If(Me.Segmnets Is Nothing, Nothing, CType(Me.Segmnets.Clone, sGMStripSegment())),
                  .Supports = If(Me.Supports Is Nothing, Nothing, CType(Me.Supports.Clone, Double())),
                 .Params = Me.Params}
        ' The base properties, supports, parameters and segments are carried over. Cloning the array copies each
        ' segment because sGMStripSegment is a structure, so the copy's points and widths are its
        ' own.
        Return aStr
    End Function

    Public Sub AssignColor(ByVal inClr As Integer) _
        Implements iGeomEntity3D.AssignColor

        Exit Sub

    End Sub

    Public Property Location() As String
        Get
            Return Me.myEnt.Location
        End Get
        Set(ByVal value As String)
            Me.myEnt.Location = value
        End Set
    End Property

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
        ' Reports Area, the same value cGMPolygon reports, so callers that branch on EntityType
        ' cannot tell a strip from a polygon by this alone.
        Return eGeomEntityTypes.Area
    End Function

    Public Sub FromGraphicEntity2D(ByVal inEnt As Gr2D.iGraphicEntity2D) _
        Implements iGeomEntity3D.FromGraphicEntity2D

        If inEnt.EntityType = Common.GrEntityTypes.sPolygon2D.ToString Then


        End If

    End Sub

    Public Function GetBounds() As sBounds3D _
        Implements iGeomEntity3D.GetBounds

        Dim aBound As New sBounds3D()

        Return aBound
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

    End Sub

    Public Sub MirrorAboutPlane(ByVal inPlane As sPlane) _
        Implements iGeomEntity3D.MirrorAboutPlane


    End Sub

    Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double) _
        Implements iGeomEntity3D.Move

        ' Each segment moves both of its end points by the same offset, and the widths do not
        ' change.
        If Me.Segmnets Is Nothing = False Then
            For i As Integer = 1 To Me.Segmnets.GetUpperBound(0)
                Me.Segmnets(i).Move(inDx, inDy, inDz)
            Next
        End If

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

        ' Each segment rotates its start and end points with sGMPoint.Rotate, so in this angle
        ' overload only the Z axis has an effect. Widths are lengths and stay as they are.
        If Me.Segmnets Is Nothing = False Then
            For i As Integer = 1 To Me.Segmnets.GetUpperBound(0)
                Me.Segmnets(i).Rotate(inAxis, inAngle)
            Next
        End If

    End Sub

    Public Sub Rotate(ByVal inAxis As eAxisDirections, ByVal inCX As Double, ByVal inCY As Double) Implements iGeomEntity3D.Rotate

        ' Passes the cosine and sine pair straight to each segment's points, which handle the X,
        ' Y, Z and Line axes.
        If Me.Segmnets Is Nothing = False Then
            For i As Integer = 1 To Me.Segmnets.GetUpperBound(0)
                Me.Segmnets(i).Rotate(inAxis, inCX, inCY)
            Next
        End If

    End Sub

    Public Sub Rotate(ByVal inAngle As Double, ByVal inLine As sLine3D) Implements iGeomEntity3D.Rotate

    End Sub

    Public Sub Scale(ByVal inSx As Double, ByVal inSy As Double, ByVal inSz As Double) Implements iGeomEntity3D.Scale

        If Me.Segmnets Is Nothing = False Then
            ' Averaging turns any per-axis scale into one uniform factor, because the left and
            ' right widths have no axis of their own. Factors (1, 2, 3) give 2, so every
            ' coordinate and every width doubles. Factors that sum to zero, such as (1, -1, 0),
            ' collapse the strip to the origin with zero widths.
            Dim aScale As Double = (inSx + inSy + inSz) / 3
            For i As Integer = 1 To Me.Segmnets.GetUpperBound(0)
                Me.Segmnets(i).Scale(aScale)
            Next
        End If

    End Sub

    Public Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean Implements iGeomEntity3D.SelectAtPoint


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

    Public Function ToGraphicEnt2D(ByVal inPlane As Common.ViewPlanes) As Gr2D.iGraphicEntity2D Implements iGeomEntity3D.ToGraphicEnt2D

        Return Nothing
    End Function

    Public Sub Transform(ByVal inMat As sMatrix) Implements iGeomEntity3D.Transform

    End Sub

    Public Sub UpdateBounds(ByRef inBound As sBounds3D) Implements iGeomEntity3D.UpdateBounds


    End Sub

    Public Sub WriteToXML(ByRef inFile As Common.cXMLFile, ByVal inTabs As Integer) _
        Implements iGeomEntity3D.WriteToXML


    End Sub

#End Region

    ''' <summary>
    ''' Returns 0 for any argument, so strips have no order among themselves.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer _
        Implements IComparable.CompareTo

        Return 0
    End Function
End Structure
End Namespace
