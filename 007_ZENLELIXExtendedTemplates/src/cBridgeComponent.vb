' Holds a component's placement: an origin (X0, Y0, Z0) and three rotation angles. It also gives
' overridable, empty defaults for the structural objects, meshes and snap geometry that derived
' components supply. Placement moves through the copy constructor and Clone, through
' InitializeMeFrom, through an XML round trip (AddToXMLStream then ExtractFromXMLStream) and
' through Move. GetTriangles and GetLines both start from GetGeometicMesh and split its result by
' entity type, recoloring only in Selection view. The protected helpers build a hollow rectangular
' outline and a frame section for subclasses.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D

Public Class cBridgeComponent
    Inherits cBaseObject
    Public BridgeObjectType As BridgeObjectTypes
    Protected m_RefStrElements As cBaseObjectCollection
    Protected m_Color As Color
    Protected m_ImageName As String
    ''' <summary>
    ''' Origin of the component. Move shifts it, and AddToXMLStream writes it with the "Length" unit
    ''' category.
    ''' </summary>
    Protected m_X0 As Double
    Protected m_Y0 As Double
    Protected m_Z0 As Double
    ''' <summary>
    ''' Rotation angles about X, Y and Z, written with the "Angle" unit category. Move leaves them
    ''' unchanged.
    ''' </summary>
    Protected m_AngX As Double
    Protected m_AngY As Double
    Protected m_AngZ As Double

    ''' <summary>
    ''' Parameterless construction always runs Initialize through the Boolean overload.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' Passing False skips Initialize, leaving the fields at their defaults for the caller to fill.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New()
        If DoInitialize Then
            Initialize()
        End If
    End Sub
    ''' <summary>
    ''' Copy constructor behind Clone: copies the name, origin, angles and image name on top of
    ''' whatever MyBase.New(value) sets. It does not call Initialize itself.
    ''' </summary>
    Public Sub New(ByVal value As cBridgeComponent)
        MyBase.New(value)
        Name = value.Name

        m_X0 = value.m_X0
        m_Y0 = value.m_Y0
        m_Z0 = value.m_Z0
        m_AngX = value.m_AngX
        m_AngY = value.m_AngY
        m_AngZ = value.m_AngZ

        m_ImageName = value.ImageName
    End Sub
    ''' <summary>
    ''' Copies only the origin and angles after the base copy. CType throws InvalidCastException for
    ''' a cModelBase of another type, so the Nothing check guards only a Nothing argument.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim lVal As cBridgeComponent = CType(inValue, cBridgeComponent)
        If lVal IsNot Nothing Then
            m_X0 = lVal.m_X0
            m_Y0 = lVal.m_Y0
            m_Z0 = lVal.m_Z0
            m_AngX = lVal.m_AngX
            m_AngY = lVal.m_AngY
            m_AngZ = lVal.m_AngZ
        End If
    End Sub
    ''' <summary>
    ''' A subclass that does not override this clones as a plain cBridgeComponent and loses its own
    ''' fields.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cBridgeComponent(Me)
    End Function

    <BrowsableAttribute(False)>
    Public Property ImageName As String
        Get
            Return m_ImageName
        End Get
        Set(ByVal value As String)
            m_ImageName = value
        End Set
    End Property

    <BrowsableAttribute(False)>
    Public Property X0 As Double
        Get
            Return m_X0
        End Get
        Set(ByVal value As Double)
            m_X0 = value
        End Set
    End Property
    <BrowsableAttribute(False)>
    Public Property Y0 As Double
        Get
            Return m_Y0
        End Get
        Set(ByVal value As Double)
            m_Y0 = value
        End Set
    End Property
    <BrowsableAttribute(False)>
    Public Property Z0 As Double
        Get
            Return m_Z0
        End Get
        Set(ByVal value As Double)
            m_Z0 = value
        End Set
    End Property
    <BrowsableAttribute(False)>
    Public Property AngleAboutX() As Double
        Get
            Return m_AngX
        End Get
        Set(ByVal value As Double)
            m_AngX = value
        End Set
    End Property
    <BrowsableAttribute(False)>
    Public Property AngleAboutY() As Double
        Get
            Return m_AngY
        End Get
        Set(ByVal value As Double)
            m_AngY = value
        End Set
    End Property
    <BrowsableAttribute(False)>
    Public Property AngleAboutZ As Double
        Get
            Return m_AngZ
        End Get
        Set(ByVal value As Double)
            m_AngZ = value
        End Set
    End Property
    ''' <summary>
    ''' Writes the six placement values as child lines one tab deeper than the node tags, for
    ''' ExtractFromXMLStream to read back. Name, image name and color are not written.
    ''' </summary>
    Public Overridable Sub AddToXMLStream(inStream As cXMLStream, inTag As String, inTab As String)
        inStream.WriteNodeStart(inTag, inTab)
        With inStream
            .WriteValueLine("X0", m_X0, inTab & inStream.Tab, "Length")
            .WriteValueLine("Y0", m_Y0, inTab & inStream.Tab, "Length")
            .WriteValueLine("Z0", m_Z0, inTab & inStream.Tab, "Length")
            .WriteValueLine("AngleAboutX", m_AngX, inTab & inStream.Tab, "Angle")
            .WriteValueLine("AngleAboutY", m_AngY, inTab & inStream.Tab, "Angle")
            .WriteValueLine("AngleAboutZ", m_AngZ, inTab & inStream.Tab, "Angle")
        End With
        inStream.WriteNodeEnd(inTag, inTab)
    End Sub
    ''' <summary>
    ''' Reads lines until a tag equals inEndTag or the stream ends. Tags may come in any order,
    ''' unknown tags are skipped, and absent ones keep their current values. If inEndTag equals one
    ''' of the six value tags, that value case matches first and the loop does not stop there.
    ''' </summary>
    Public Overridable Sub ExtractFromXMLStream(inStream As cXMLStream, inEndTag As String)
        Dim lTag As String
        While Not inStream.EOF
            inStream.ReadNextLine()
            lTag = inStream.TagText
            Select Case lTag
                Case "X0" : m_X0 = inStream.ValDouble
                Case "Y0" : m_Y0 = inStream.ValDouble
                Case "Z0" : m_Z0 = inStream.ValDouble
                Case "AngleAboutX" : m_AngX = inStream.ValDouble
                Case "AngleAboutY" : m_AngY = inStream.ValDouble
                Case "AngleAboutZ" : m_AngZ = inStream.ValDouble
                Case inEndTag : Exit While
            End Select
        End While
    End Sub
    ''' <summary>
    ''' Empty defaults for the structural objects a component exports. Each call returns a new
    ''' collection, so a caller's additions never touch another call's result.
    ''' </summary>
    Public Overridable Function GetPointObjects() As cSAPPoints
        Return New cSAPPoints()
    End Function
    Public Overridable Function GetFrameObjects() As List(Of cSAPFrame)
        Return New List(Of cSAPFrame)
    End Function
    Public Overridable Function GetCableObjects() As List(Of cSAPCable)
        Return New List(Of cSAPCable)
    End Function
    Public Overridable Function GetShellObjects() As cSAPShells
        Return New cSAPShells()
    End Function
    Public Overridable Function GetSolidObjects() As List(Of cSAPSolid)
        Return New List(Of cSAPSolid)
    End Function

    Public Overridable Function GetRestraints() As List(Of cSAPRestraint)
        Return New List(Of cSAPRestraint)
    End Function

    ''' <summary>
    ''' The base returns Nothing and discards assignments, so callers must handle Nothing unless a
    ''' subclass overrides this.
    ''' </summary>
    <BrowsableAttribute(False)>
    Public Overridable Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            Return Nothing
        End Get
        Set(ByVal value As List(Of cSubProperyObject))
        End Set
    End Property

    ''' <summary>
    ''' Builds one 1-based outline (index 0 unused) of a hollow rectangle with a fixed wall of lR =
    ''' 1.0. Outer corners 1-4 run counterclockwise and inner corners 5-8 clockwise. Points 9, 10
    ''' and 11 repeat 5, 4 and 1, closing the path through a seam on the left side. For inBx = 10
    ''' and inBy = 6: outer (-5,-3), (5,-3), (5,3), (-5,3); inner (-4,2), (4,2), (4,-2), (-4,-2);
    ''' the path ends at (-5,-3). With inBx or inBy of 2 or less, the inner rectangle collapses or
    ''' inverts.
    ''' </summary>
    Protected Function GetPointsForXSSection(inBx As Double, inBy As Double) As sPoint3D()
        Dim lPts As sPoint3D()
        ReDim lPts(11)
        '5,6,7,8 - inside square points
        Dim lR As Double = 1.0

        lPts(1) = New sPoint3D(-inBx / 2, -inBy / 2, 0)
        lPts(2) = New sPoint3D(inBx / 2, -inBy / 2, 0)
        lPts(3) = New sPoint3D(inBx / 2, inBy / 2, 0)
        lPts(4) = New sPoint3D(-inBx / 2, inBy / 2, 0)

        lPts(5) = New sPoint3D(-inBx / 2 + lR, +inBy / 2 - lR, 0)
        lPts(6) = New sPoint3D(inBx / 2 - lR, +inBy / 2 - lR, 0)
        lPts(7) = New sPoint3D(inBx / 2 - lR, -inBy / 2 + lR, 0)
        lPts(8) = New sPoint3D(-inBx / 2 + lR, -inBy / 2 + lR, 0)

        lPts(9) = New sPoint3D(-inBx / 2 + lR, inBy / 2 - lR, 0)
        lPts(10) = New sPoint3D(-inBx / 2, inBy / 2, 0)
        lPts(11) = New sPoint3D(-inBx / 2, -inBy / 2, 0)
        Return lPts
    End Function

    ''' <summary>
    ''' The frame section constructor receives inBy before inBx, the reverse of this method's
    ''' parameter order.
    ''' </summary>
    Protected Function GetSAPLineSection(inName As String, inBx As Double, inBy As Double) As cSAPFrameSection
        Dim lRet As cSAPFrameSection = New cSAPFrameSection(inName, inBy, inBx)

        Return lRet
    End Function

    <BrowsableAttribute(False)>
    Public Overridable Property DisplayColor As Color
        Get
            Return m_Color
        End Get
        Set(ByVal value As Color)
            m_Color = value
        End Set
    End Property

    ''' <summary>
    ''' Returns only the triangle entities of this component's GetGeometicMesh result. In Selection
    ''' view, each non-Nothing triangle takes Math.Abs of the fill color's ARGB value; other view
    ''' types keep the mesh colors. An opaque color has alpha 255, so ToArgb is negative: opaque
    ''' blue gives -16776961, stored as 16776961.
    ''' </summary>
    Public Function GetTriangles(inParentID As String, inDispSetting As cDisplaySettingsPiping) As cGMEntities
        Dim lParentID As String = inParentID & "|" & Name

        Dim lGM As cGMEntities = GetGeometicMesh(inDispSetting)
        Dim lRet As cGMEntities = lGM.GetEntities(eGeomEntityTypes.Triangle)
        Dim lLines As cGMEntities = lGM.GetEntities(eGeomEntityTypes.Line)

        Dim lDispOpt As cObjDisplayOpt = inDispSetting.GetObjectDisplayProps(Color.Blue, Color.Blue)
        Dim lUsePtColors As Boolean = inDispSetting.UsePointColors

        Dim lUseDevCS As Boolean = inDispSetting.UseDevelopedCords
        Dim lFill As Integer = lDispOpt.FillColor.ToArgb
        Dim lLine As Integer = lDispOpt.LineColor.ToArgb
        Dim lSelected As Boolean = Selected
        Select Case inDispSetting.ModelViewType
            Case eModelViewTypes.Selection
                For Each lTri As cGMTriangle In lRet.Items
                    If lTri IsNot Nothing Then
                        lTri.Color = Math.Abs(lFill)
                    End If
                Next
        End Select

        Return lRet
    End Function

    ''' <summary>
    ''' Mirror of GetTriangles for line entities, using the line color instead of the fill color in
    ''' Selection view.
    ''' </summary>
    Public Function GetLines(inParentID As String, inDispSetting As cDisplaySettingsPiping) As cGMEntities
        Dim lParentID As String = inParentID & "|" & Name

        Dim lGM As cGMEntities = GetGeometicMesh(inDispSetting)
        Dim lLines As cGMEntities = lGM.GetEntities(eGeomEntityTypes.Triangle)
        Dim lRet As cGMEntities = lGM.GetEntities(eGeomEntityTypes.Line)

        Dim lDispOpt As cObjDisplayOpt = inDispSetting.GetObjectDisplayProps(Color.Blue, Color.Blue)
        Dim lUsePtColors As Boolean = inDispSetting.UsePointColors

        Dim lUseDevCS As Boolean = inDispSetting.UseDevelopedCords
        Dim lFill As Integer = lDispOpt.FillColor.ToArgb
        Dim lLine As Integer = lDispOpt.LineColor.ToArgb
        Dim lSelected As Boolean = Selected
        Select Case inDispSetting.ModelViewType
            Case eModelViewTypes.Selection
                For Each lTri As cGMLine In lRet.Items
                    If lTri IsNot Nothing Then
                        lTri.Color = Math.Abs(lLine)
                    End If
                Next
        End Select

        Return lRet
    End Function

    ''' <summary>
    ''' Default selection label is Name; subclasses may override it.
    ''' </summary>
    Public Overridable Function NameForSelection() As String
        Return Name
    End Function

    ''' <summary>
    ''' The base mesh is a cGMEntities built with a count of 0. GetTriangles and GetLines therefore
    ''' have nothing to draw unless a subclass overrides this.
    ''' </summary>
    Public Overridable Function GetGeometicMesh(inDispSetting As cDisplaySettings) As cGMEntities
        Return New cGMEntities(0)
    End Function

    Public Overridable Function GetPointsForSnap() As cGMEntities
        Return New cGMEntities()
    End Function

    Public Overridable Function GetLinesForSnap() As cGMEntities
        Return New cGMEntities()
    End Function
    ''' <summary>
    ''' UpdateBounds and Transform do nothing in the base. A component that should grow the bounds
    ''' or follow a matrix must override them.
    ''' </summary>
    Public Overridable Sub UpdateBounds(ByRef inB As sBounds3D)
    End Sub
    Public Overridable Sub Transform(inMat As sMatrix)
    End Sub
    ''' <summary>
    ''' Shifts only the origin. Angles and any geometry a subclass keeps elsewhere stay as they are
    ''' unless it overrides this.
    ''' </summary>
    Public Overridable Sub Move(inDx As Double, inDy As Double, inDz As Double)
        m_X0 += inDx
        m_Y0 += inDy
        m_Z0 += inDz
    End Sub
End Class
