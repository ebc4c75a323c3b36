' Defines the contracts for 3D geometry entities and their collections, paralleling the Gr2D
' interfaces. iGeomEntity3D gives each entity identity properties, transforms (move, scale, three
' rotate forms, mirroring, a matrix, alignment to a line), bounds, cloning, XML persistence and a
' hit test, and links to 2D through FromGraphicEntity2D and ToGraphicEnt2D for a chosen view
' plane. iGeomEntities3D holds entities behind a default indexed Item and adds Add overloads and
' GetEntities filters returning cGMEntities. sBaseEnt3D bundles the identity fields as one value.
Imports System.Drawing.Drawing2D
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr2D

Namespace Gr3D

    Public Interface iGeomEntity3D
        Inherits IComparable
        Property IDName As String
        Property Caption As String
        Property DisplayTag As String
        Property ParentID As String
        Property ParentType As String
        Property ObjType As eZENLELIXObjectTypes
        Property IsAlive As Boolean
        Property Tag As String

        Sub Move(inDx As Double, inDy As Double, inDz As Double)
        Sub Scale(inSx As Double, inSy As Double, inSz As Double)
        Sub Rotate(inAxis As eAxisDirections, inAngle As Double)
        Sub Rotate(inAxis As eAxisDirections, inCX As Double, inCY As Double)
        ''' <summary>
        ''' The three Rotate overloads differ by signature: axis and angle, axis with two Doubles,
        ''' or angle about an sLine3D.
        ''' </summary>
        Sub Rotate(inAngle As Double, inLine As sLine3D)
        Sub MirrorAboutAxis(inAxis As eMirrorPlaneTypes)
        Sub MirrorAboutPlane(inPlane As sPlane)
        Sub AlignFromOriginToLine(inRefLine As sLine3D)
        Sub AlignFromLineToOrigin(inRefLine As sLine3D)
        Sub Transform(inMat As sMatrix)
        Sub FromGraphicEntity2D(inEnt As iGraphicEntity2D)

        Sub UpdateBounds(ByRef inBound As sBounds3D)
        Sub AssignColor(inClr As Integer)
        Function Clone() As iGeomEntity3D
        Sub WriteToXML(ByRef inFile As cXMLFile, inTabs As Integer)
        Sub ReadFromXML(ByRef inFile As cXMLFile, inEndTag As String)
        Function GetBounds() As sBounds3D

        Function SelectAtPoint(inX As Double, inY As Double) As Boolean
        Function EntityType() As eGeomEntityTypes
        Function ToGraphicEnt2D(inPlane As ViewPlanes) As iGraphicEntity2D

    End Interface

    Public Interface iGeomEntities3D
        Property Tag As String
        ''' <summary>
        ''' Declared Default, so a collection can be indexed as coll(i) without naming Item.
        ''' </summary>
        Default Property Item(Index As Integer) As iGeomEntity3D
        Sub Move(inDx As Double, inDy As Double, inDz As Double)
        Sub Scale(inSx As Double, inSy As Double, inSz As Double)
        Sub Rotate(inAxis As eAxisDirections, inAngle As Double)
        Sub Rotate(inAxis As eAxisDirections, inCX As Double, inCY As Double)
        Sub Rotate(inAngle As Double, inLine As sLine3D)
        Sub MirrorAboutAxis(inAxis As eMirrorPlaneTypes, inFlipAsGroup As Boolean)
        Sub MirrorAboutPlane(inPlane As sPlane, inFlipAsGroup As Boolean)
        Sub Transform(inMat As sMatrix)
        Sub UpdateBounds(ByRef inBound As sBounds3D)
        Sub AssignDispTag(inTag As String)
        Sub AssignColor(inClr As Integer)

        Sub SetItem(Index As Integer, inVal As iGeomEntity3D)
        Sub Add(inVal As iGeomEntity3D)
        ''' <summary>
        ''' This Add takes a whole collection, while the other overload takes a single entity.
        ''' </summary>
        Sub Add(ByVal inVal As iGeomEntities3D)
        Function Count() As Integer
        Function Clone() As iGeomEntities3D
        ''' <summary>
        ''' The GetEntities overloads are picked by argument: an eGeomEntityTypes value, an object
        ''' type as a String, or a start and end index.
        ''' </summary>
        Function GetEntities(inType As eGeomEntityTypes) As cGMEntities
        Function GetEntities(inObjType As String) As cGMEntities
        Function GetEntities(inStartIndex As Integer, inEndIndex As Integer) As cGMEntities

        Sub WriteToXML(ByRef inFile As cXMLFile, inTabs As Integer)
        Sub ReadFromXML(ByRef inFile As cXMLFile, inEndTag As String)
        Function RemoveDuplicates() As FunctionResponse

    End Interface

    ''' <summary>
    ''' Fields match the identity properties of iGeomEntity3D one for one, plus Location, which has
    ''' no property there.
    ''' </summary>
    Public Structure sBaseEnt3D
        Public IDName As String
        Public Caption As String
        Public DisplayTag As String
        Public ParentID As String
        Public ParentType As String
        Public ObjType As eZENLELIXObjectTypes
        Public Location As String
        Public IsAlive As Boolean
        Public Tag As String
    End Structure

End Namespace
