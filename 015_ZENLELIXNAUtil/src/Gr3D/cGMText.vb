' Represents a 3D text label: a caption with anchor points Pt1, Pt2 and an optional Pt3, plus
' size, colour, angle and alignment, exposed through iGeomEntity3D. The constructors fill these
' fields and set IsAlive to True. Move and Scale apply the same change to all three points. Naming
' and ownership values are plain auto-properties here and are kept apart from the myEnt record.
' ToGraphicEnt2D returns Nothing and GetBounds returns a bounds built from 0.0, so the text adds
' neither a 2D entity nor extents.
Namespace Gr3D
''' <summary>
''' 3D geometry text object
''' </summary>
''' <remarks></remarks>
Public Class cGMText
    Implements iGeomEntity3D
    Implements IComparable

    ''' <summary>
    ''' Created in every constructor and copied by Clone, but none of the properties below read it.
    ''' </summary>
    Dim myEnt As sBaseEnt3D

    Public Pt1 As sPoint3D
    Public Pt2 As sPoint3D
    Public Pt3 As sPoint3D
    Public Size As Double
    Public Color As Integer
    Public Angle As Double
    ''' <summary>
    ''' Stored as Integer even though the constructors take a Double. VB converts the value on
    ''' assignment, rounding to the nearest integer with halves going to even, so 2.5 becomes 2 and
    ''' 3.5 becomes 4.
    ''' </summary>
    Public Align As Integer

    Public Sub New()
        myEnt = New sBaseEnt3D
    End Sub

    ''' <summary>
    ''' Pt3 is left at its default here, yet Move and Scale still act on it like the other two
    ''' points.
    ''' </summary>
    Public Sub New(inText As String, inP1 As sPoint3D, inP2 As sPoint3D, inSize As Double, inClr As Integer, Optional inAng As Double = 0, Optional inAlign As Double = 0)
        Pt1 = inP1
        Pt2 = inP2
        Caption = inText
        Size = inSize
        Color = inClr
        Angle = inAng
        Align = inAlign
        IsAlive = True
        myEnt = New sBaseEnt3D
    End Sub

    Public Sub New(inText As String, inP1 As sPoint3D, inP2 As sPoint3D, inP3 As sPoint3D, inSize As Double, inClr As Integer, Optional inAng As Double = 0, Optional inAlign As Double = 0)
        Pt1 = inP1
        Pt2 = inP2
        Pt3 = inP3
        Caption = inText
        Size = inSize
        Color = inClr
        Angle = inAng
        Align = inAlign
        IsAlive = True
        myEnt = New sBaseEnt3D
    End Sub

    ''' <summary>
    ''' The IDName, Tag, DisplayTag and parent properties are not copied.
    ''' </summary>
    Public Function Clone() As iGeomEntity3D Implements iGeomEntity3D.Clone
        ' ObjType is not copied either. The copy's myEnt is assigned from this object's value,
        ' while its own auto-properties are set one by one below.
        Dim aCpy As New cGMText
        aCpy.myEnt = myEnt
        aCpy.Caption = Caption
        aCpy.IsAlive = IsAlive
        aCpy.Pt1 = Pt1
        aCpy.Pt2 = Pt2
        aCpy.Pt3 = Pt3
        aCpy.Color = Color
        aCpy.Size = Size
        aCpy.Align = Align
        aCpy.Angle = Angle
        Return aCpy
    End Function

    Public Property Caption As String Implements iGeomEntity3D.Caption

    Public Property DisplayTag As String Implements iGeomEntity3D.DisplayTag

    Public Property IDName As String Implements iGeomEntity3D.IDName

    Public Property IsAlive As Boolean Implements iGeomEntity3D.IsAlive

    Public Property ObjType As eZENLELIXObjectTypes Implements iGeomEntity3D.ObjType

    Public Property ParentID As String Implements iGeomEntity3D.ParentID

    Public Property ParentType As String Implements iGeomEntity3D.ParentType

    Public Property Tag As String Implements iGeomEntity3D.Tag

#Region "Transformations"
    Public Sub AlignFromLineToOrigin(inRefLine As sLine3D) Implements iGeomEntity3D.AlignFromLineToOrigin

    End Sub

    Public Sub AlignFromOriginToLine(inRefLine As sLine3D) Implements iGeomEntity3D.AlignFromOriginToLine

    End Sub

    Public Sub MirrorAboutAxis(inAxis As eMirrorPlaneTypes) Implements iGeomEntity3D.MirrorAboutAxis

    End Sub

    Public Sub MirrorAboutPlane(inPlane As sPlane) Implements iGeomEntity3D.MirrorAboutPlane

    End Sub

    ''' <summary>
    ''' Every point gets the same offset, so the spacing between Pt1, Pt2 and Pt3 is kept.
    ''' </summary>
    Public Sub Move(inDx As Double, inDy As Double, inDz As Double) Implements iGeomEntity3D.Move
        Pt1.Move(inDx, inDy, inDz)
        Pt2.Move(inDx, inDy, inDz)
        Pt3.Move(inDx, inDy, inDz)
    End Sub

    Public Sub Rotate(inAxis As eAxisDirections, inAngle As Double) Implements iGeomEntity3D.Rotate

    End Sub

    Public Sub Rotate(inAxis As eAxisDirections, inCX As Double, inCY As Double) Implements iGeomEntity3D.Rotate

    End Sub

    Public Sub Rotate(inAngle As Double, inLine As sLine3D) Implements iGeomEntity3D.Rotate

    End Sub

    ''' <summary>
    ''' Each point applies the factors through its own Scale method.
    ''' </summary>
    Public Sub Scale(inSx As Double, inSy As Double, inSz As Double) Implements iGeomEntity3D.Scale
        Pt1.Scale(inSx, inSy, inSz)
        Pt2.Scale(inSx, inSy, inSz)
        Pt3.Scale(inSx, inSy, inSz)
    End Sub

    Public Sub Transform(inMat As sMatrix) Implements iGeomEntity3D.Transform

    End Sub
#End Region

#Region "Export & Import"
    Public Sub AssignColor(inClr As Integer) Implements iGeomEntity3D.AssignColor

    End Sub

    Public Function EntityType() As eGeomEntityTypes Implements iGeomEntity3D.EntityType
        Return eGeomEntityTypes.Text
    End Function

    Public Sub FromGraphicEntity2D(inEnt As Gr2D.iGraphicEntity2D) Implements iGeomEntity3D.FromGraphicEntity2D

    End Sub

    Public Function SelectAtPoint(inX As Double, inY As Double) As Boolean Implements iGeomEntity3D.SelectAtPoint

    End Function

    ''' <summary>
    ''' Callers get Nothing for text, so any code projecting a mixed list of entities must check the
    ''' result before using it.
    ''' </summary>
    Public Function ToGraphicEnt2D(inPlane As Common.ViewPlanes) As Gr2D.iGraphicEntity2D Implements iGeomEntity3D.ToGraphicEnt2D
        Return Nothing
    End Function

    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo

    End Function
#End Region

#Region "Bounds"
    Public Sub UpdateBounds(ByRef inBound As sBounds3D) Implements iGeomEntity3D.UpdateBounds

    End Sub

    Public Function GetBounds() As sBounds3D Implements iGeomEntity3D.GetBounds
        Dim aa As New sBounds3D
        ' The returned bounds come only from the 0.0 constructor; the text's points do not affect
        ' them.
        aa = New sBounds3D(0.0)
        Return aa
    End Function
#End Region

#Region "XML File"
    Public Sub ReadFromXML(ByRef inFile As Common.cXMLFile, inEndTag As String) Implements iGeomEntity3D.ReadFromXML

    End Sub

    Public Sub WriteToXML(ByRef inFile As Common.cXMLFile, inTabs As Integer) Implements iGeomEntity3D.WriteToXML

    End Sub
#End Region
End Class
End Namespace
