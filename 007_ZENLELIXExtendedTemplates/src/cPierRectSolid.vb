' Models a solid rectangular bridge pier whose cross-section goes from a bottom width and depth to
' a top width and depth over its total height. The four section sizes live in private fields.
' Construction, InitializeMeFrom and versioned ReadSelf/WriteSelf keep them in step, while height,
' material, placement and angle come from base fields. The same fields feed three outputs: an
' extruded display mesh rotated about Z and moved to the base point, bounds from the centreline
' ends, and a single tapered analysis frame. Editing goes through the nested cTabProperties
' object, whose properties forward every get and set to the parent pier.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D

''' <summary>
''' The class-level converter is the outer PropertyNameSorter, which supplies an empty SortOrder;
''' the ordered list used for editing belongs to cTabProperties.PropertyNameSorter.
''' </summary>
<TypeConverter(GetType(cPierRectSolid.PropertyNameSorter)), cClassIDAttribute("55991e85-f2e9-4ca2-9ddf-bf82433a1347")>
Public Class cPierRectSolid
    Inherits cBridgePier

    ''' <summary>
    ''' Stream format version written by WriteSelf. ReadSelf accepts 1 through this value, and only
    ''' version 2 and later carry the four section dimensions.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2
    ''' <summary>
    ''' Section width and depth at the bottom (Bot) and top (Top) of the pier. GetGeometicMesh
    ''' divides the top values by the bottom ones, and GetFrameObjects passes them as the start and
    ''' end sections.
    ''' </summary>
    Private m_XSWidthBot As Double
    Private m_XSDepthBot As Double
    Private m_XSWidthTop As Double
    Private m_XSDepthTop As Double

    ''' <summary>
    ''' Default construction takes the full initialization path through New(True).
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' The base receives the same False flag this constructor uses to skip Initialize, so
    ''' initialization, when requested, happens here after the base constructor has returned.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If (DoInitialize = True) Then Initialize()
    End Sub
    ''' <summary>
    ''' Copy constructor: InitializeMeFrom copies base data and then the four dimensions, falling
    ''' back to defaults if value is Nothing.
    ''' </summary>
    Public Sub New(ByVal value As cPierRectSolid)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub
    ''' <summary>
    ''' Builds a pier from explicit values by assigning fields directly. InitializeMeFrom is not
    ''' run, so ImageName and other members not set here keep whatever base construction left them.
    ''' </summary>
    Public Sub New(ByVal inName As String, ByVal inMat As String, ByVal inTotalHeight As Double, ByVal inXSWidthBot As Double, ByVal inXSDepthBot As Double, ByVal inXSWidthTop As Double, ByVal inXSDepthTop As Double)
        MyBase.Name = inName
        MyBase.m_Material = inMat
        MyBase.m_TotalHeight = inTotalHeight
        m_XSWidthBot = inXSWidthBot
        m_XSDepthBot = inXSDepthBot
        m_XSWidthTop = inXSWidthTop
        m_XSDepthTop = inXSDepthTop

        m_PierType = BridgePierType.RectSolid
    End Sub


    ''' <summary>
    ''' Copies base members first, then the section sizes when inValue is a cPierRectSolid. For
    ''' Nothing or any other type, the defaults below apply instead, so both branches assign all
    ''' four dimensions.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim bFirstInit As Boolean = True
        If (inValue IsNot Nothing) Then
            Dim iSecn As cPierRectSolid
            iSecn = TryCast(inValue, cPierRectSolid)
            If (iSecn IsNot Nothing) Then
                bFirstInit = False

                m_XSWidthBot = iSecn.m_XSWidthBot
                m_XSDepthBot = iSecn.m_XSDepthBot
                m_XSWidthTop = iSecn.m_XSWidthTop
                m_XSDepthTop = iSecn.m_XSDepthTop
            End If
        End If
        If (bFirstInit = True) Then

            m_PierType = BridgePierType.RectSolid
            ' Defaults scale with xApp.ApproxLFactor. With a factor of 1.0, the section starts 1.5
            ' wide by 2.0 deep at both ends, giving an untapered prism and ratios of 1.0 in
            ' GetGeometicMesh.
            m_XSWidthBot = 1.5 * xApp.ApproxLFactor
            m_XSDepthBot = 2.0 * xApp.ApproxLFactor
            m_XSWidthTop = 1.5 * xApp.ApproxLFactor
            m_XSDepthTop = 2.0 * xApp.ApproxLFactor
            ' ImageName is cleared only on first-time initialization; a copy keeps whatever the
            ' base copy gave it.
            MyBase.ImageName = ""
        End If
    End Sub
    ''' <summary>
    ''' Returns a separate object built by the copy constructor, so the copy's dimensions can change
    ''' without touching this one.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cPierRectSolid(Me)
    End Function

    ''' <summary>
    ''' Hidden from direct browsing; the grid edits these values through cTabProperties instead. The
    ''' setters here and below store any value without range checks.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property XSWidthBot As Double
        Get
            Return m_XSWidthBot
        End Get
        Set(ByVal value As Double)
            m_XSWidthBot = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property XSDepthBot As Double
        Get
            Return m_XSDepthBot
        End Get
        Set(ByVal value As Double)
            m_XSDepthBot = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property XSWidthTop As Double
        Get
            Return m_XSWidthTop
        End Get
        Set(ByVal value As Double)
            m_XSWidthTop = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property XSDepthTop As Double
        Get
            Return m_XSDepthTop
        End Get
        Set(ByVal value As Double)
            m_XSDepthTop = value
        End Set
    End Property

    ''' <summary>
    ''' The read order must mirror WriteSelf: start tag, version, base data, own fields, end tag.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        ' A null stream is rejected before anything is read.
        If (stream Is Nothing) Then Throw New cException(cException.eType.NullArg)
        With stream
            .ReadStart()
            Dim iVersion As Integer
            .Read("s_ClassVersion", iVersion)
            ' Versions outside 1..2 are refused; for example, a stream written with version 3
            ' throws WrongVersion here, before the base data is read.
            If ((iVersion <= 0) OrElse (iVersion > s_ClassVersion)) Then Throw New cException(cException.eType.WrongVersion)
            If (iVersion <= 2) Then
                MyBase.ReadSelf(stream)
                ' A version 1 stream holds only base data. The four section fields are not read
                ' and keep the values the object had before ReadSelf, for instance its defaults.
                If iVersion >= 2 Then
                    .Read("XSWidthBot", m_XSWidthBot) : .Read("XSDepthBot", m_XSDepthBot) : .Read("XSWidthTop", m_XSWidthTop) : .Read("XSDepthTop", m_XSDepthTop)
                End If
            Else
                Throw New cException(cException.eType.WrongVersion)
            End If
            ' ReadEnd closes the block opened by ReadStart and pairs with WriteEnd in WriteSelf.
            .ReadEnd()
        End With
    End Sub
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If (stream Is Nothing) Then Throw New cException(cException.eType.NullArg)
        ' The start tag carries the runtime type name, and the version follows at once so ReadSelf
        ' can check it before touching base or own data.
        stream.WriteStart(Me.GetType.ToString)
        stream.Write("s_ClassVersion", s_ClassVersion)
        With stream
            MyBase.WriteSelf(stream)
            ' Field names and order here must match the version 2 reads in ReadSelf.
            .Write("XSWidthBot", m_XSWidthBot) : .Write("XSDepthBot", m_XSDepthBot) : .Write("XSWidthTop", m_XSWidthTop) : .Write("XSDepthTop", m_XSDepthTop)
            .WriteEnd()
        End With
    End Sub
    '-------------------------------------------------------------------------------------
    Public Overrides Function GetGeometicMesh(ByVal inDS As cDisplaySettings) As cGMEntities

        ' Sets ParentType on the caller's MeshPrefs object itself, so the change stays on inDS
        ' after this call and is seen by the mesh generation below.
        inDS.MeshPrefs.ParentType = "Pylon"

        Dim rtn As New cGMEntities()
        Dim SecObj As sPolygonXS

        ' The bottom section outline is the profile that gets extruded; the top dimensions enter
        ' only as scale ratios.
        Dim iPts As sPoint3D() = GetPointsForXSSection(m_XSDepthBot, m_XSWidthBot)
        ' The section is placed at the local origin with the path ending at (0, 0, TotalHeight).
        ' The mesh is built in local coordinates and only afterwards rotated and moved.
        SecObj = New sPolygonXS(iPts, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), New sPoint3D(0, 0, m_TotalHeight))
        ' Two stations, 0.0 and 1.0, carry depth and width factors of 1.0 at the start and the
        ' top/bottom ratios at the end. Example: bottom depth 2.0 and top depth 1.0 give {1.0,
        ' 0.5}. A zero bottom dimension gives an infinite or NaN ratio, because Double division
        ' does not throw.
        Dim extrudeParams As New sExtrudeParams(2, New Double() {0.0, 1.0}, New Double() {1.0, m_XSDepthTop / m_XSDepthBot}, New Double() {1.0, m_XSWidthTop / m_XSWidthBot}, True)

        Dim iGeom As cGMEntities = SecObj.GetGlobalMesh(inDS.MeshPrefs, extrudeParams)
        rtn.Add(iGeom)

        ' Colour comes from the application-wide display settings for the Pier tag, not from inDS.
        rtn.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Pier))

        ' Rotation about Z happens before the move, so the pier turns about its own base point;
        ' moving first would swing it around the global origin.
        rtn.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        rtn.Move(m_X0, m_Y0, m_Z0)
        Return rtn
    End Function
    ''' <summary>
    ''' Bounds are widened only by the two centreline end points: the base at (X0, Y0, Z0) and the
    ''' top at Z0 plus TotalHeight. The section width and depth do not enlarge inB.
    ''' </summary>
    Public Overrides Sub UpdateBounds(ByRef inB As sBounds3D)
        Dim ln As New sLine3D(New sPoint3D(0, 0, 0), New sPoint3D(0, 0, m_TotalHeight))

        ln.Transform(sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))
        ln.Move(m_X0, m_Y0, m_Z0)
        ln.Pt1.UpdateBounds(inB)
        ln.Pt2.UpdateBounds(inB)

    End Sub
    ''' <summary>
    ''' Produces one analysis frame running vertically from the base point to TotalHeight above it,
    ''' with the bottom section at the start and the top section at the end. m_AngZ is not applied
    ''' here.
    ''' </summary>
    Public Overrides Function GetFrameObjects() As List(Of cSAPFrame)
        Dim rtn As New List(Of cSAPFrame)
        Dim frame As New cSAPFrame()
        frame.Name = MyBase.Name
        ' Both end sections share one name; a pier named P1 gives P1-XS for start and end alike,
        ' while their dimensions differ.
        frame.XSname = MyBase.Name & "-XS"
        frame.Pt1 = New cSAPPoint(m_X0, m_Y0, m_Z0)
        frame.Pt2 = New cSAPPoint(m_X0, m_Y0, m_Z0 + m_TotalHeight)
        ' cSAPFrameSection receives depth before width here.
        frame.StartXs = New cSAPFrameSection(frame.XSname, m_XSDepthBot, m_XSWidthBot)
        frame.EndXs = New cSAPFrameSection(frame.XSname, m_XSDepthTop, m_XSWidthTop)
        rtn.Add(frame)
        Return rtn
    End Function
    ''' <summary>
    ''' Each get builds a new list holding one cTabProperties that wraps this pier, so edits made
    ''' through it reach this object directly. Assignments to the property are discarded.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            Dim rtn As New List(Of cSubProperyObject)
            rtn.Add(New cTabProperties(Me, "Properties"))
            Return rtn
        End Get
        Set(value As List(Of cSubProperyObject))
        End Set
    End Property
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        Public Sub New()
            SortOrder = {}
        End Sub
    End Class
    ''' <summary>
    ''' These nested attribute classes report cPierRectSolid as MyType, so the base attribute
    ''' classes receive this class as the type tied to each description, category, display name or
    ''' table field.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPierRectSolid)
            End Get
        End Property

    End Class


    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPierRectSolid)
            End Get
        End Property

        ''' <summary>
        ''' Passes the category string and the full name of MyType to cI18N.Tr.GT and returns its
        ''' result.
        ''' </summary>
        Public ReadOnly Property Description As String
            Get
                Return cI18N.Tr.GT(Me.Category, MyType.FullName)
            End Get
        End Property
    End Class
    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPierRectSolid)
            End Get
        End Property
    End Class

    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPierRectSolid)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Editing surface shown for the pier: every property reads and writes through Parent, so it
    ''' holds no data of its own apart from Parent and Caption.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

#Region " Category Constants "
        Protected Const CategoryGeneral As String = "General\3"
        Protected Const CategorySizeAtBottom As String = "Size at Bottom\2"
        Protected Const CategorySizeAtTop As String = "Size at Top\1"
#End Region


        ''' <summary>
        ''' Every getter and setter dereferences Parent, so it must be set before use; the
        ''' constructor sets it first.
        ''' </summary>
        <Browsable(False)>
        Public Property Parent As cPierRectSolid


        ''' <summary>
        ''' Parent is assigned before UpdateBrowsableProperties runs, so the override can already
        ''' see the pier.
        ''' </summary>
        Public Sub New(ByVal inObj As cPierRectSolid, ByVal inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap
            UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Shown but read-only in the grid, although the setter still forwards to Parent.PierType
        ''' if called from code. Inside cTabProperties, cDisplayNameAttribute resolves to the nested
        ''' class below, whose MyType is cTabProperties. cCategoryAttribute and
        ''' cDescriptionAttribute resolve to the outer ones tied to cPierRectSolid.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(True)>
        <cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Pier Type")>
        <cDescriptionAttribute("Secton type of the pier.")>
        <System.ComponentModel.TypeConverter(GetType(cEnumTypeConverter))>
        Public Property PierType As BridgePierType
            Get
                Return Parent.PierType
            End Get
            Set(value As BridgePierType)
                Parent.PierType = value
            End Set
        End Property
        ''' <summary>
        ''' Following the ShouldSerialize naming pattern of System.ComponentModel, returning False
        ''' makes the grid treat the value as unchanged from its default, so it is not shown in bold
        ''' and designers do not serialize it. Each property below uses the same pattern.
        ''' </summary>
        Private Function ShouldSerializePierType() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Material Type")>
        <cDescriptionAttribute("Material Type to be used for this Pier.")>
        Public Property Material As String
            Get
                Return Parent.Material
            End Get
            Set(value As String)
                Parent.Material = value
            End Set
        End Property
        Private Function ShouldSerializeMaterial() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Total Height, H")>
        <cDescriptionAttribute("Total Height of the Pier from Top of Deck.")>
        <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property TotalHeight As Double
            Get
                Return Parent.TotalHeight
            End Get
            Set(value As Double)
                Parent.TotalHeight = value
            End Set
        End Property
        Private Function ShouldSerializeTotalHeight() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategoryGeneral)>
        <cDisplayNameAttribute("Distance from Start, X")>
        <cDescriptionAttribute("Distance of Pier center from start of the bridge deck.")>
        <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property X0 As Double
            Get
                Return Parent.X0
            End Get
            Set(value As Double)
                Parent.X0 = value
            End Set
        End Property
        Private Function ShouldSerializeX0() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Bottom and top sizes are independent. Equal values give a prism and different values a
        ''' taper, since the mesh scales by their ratios.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategorySizeAtBottom)>
        <cDisplayNameAttribute("Total Width, B")>
        <cDescriptionAttribute("Total section width along local axis-2, at the bottom of the Pier (along bridge axis).")>
        <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property XSWidthBot As Double
            Get
                Return Parent.XSWidthBot
            End Get
            Set(value As Double)
                Parent.XSWidthBot = value
            End Set
        End Property
        Private Function ShouldSerializeXSWidthBot() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategorySizeAtBottom)>
        <cDisplayNameAttribute("Total Depth, D")>
        <cDescriptionAttribute("Total section depth along local axis-3, at the bottom of the pier (normal to bridge axis).")>
        <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property XSDepthBot As Double
            Get
                Return Parent.XSDepthBot
            End Get
            Set(value As Double)
                Parent.XSDepthBot = value
            End Set
        End Property
        Private Function ShouldSerializeXSDepthBot() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategorySizeAtTop)>
        <cDisplayNameAttribute("Total Width, B")>
        <cDescriptionAttribute("Total section width along local axis-2, at the top of the pier (along bridge axis).")>
        <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property XSWidthTop As Double
            Get
                Return Parent.XSWidthTop
            End Get
            Set(value As Double)
                Parent.XSWidthTop = value
            End Set
        End Property
        Private Function ShouldSerializeXSWidthTop() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.ReadOnly(False)>
        <cCategoryAttribute(CategorySizeAtTop)>
        <cDisplayNameAttribute("Total Depth, D")>
        <cDescriptionAttribute("Total section depth along local axis-3, at the top of the pier (normal to bridge axis).")>
        <System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property XSDepthTop As Double
            Get
                Return Parent.XSDepthTop
            End Get
            Set(value As Double)
                Parent.XSDepthTop = value
            End Set
        End Property
        Private Function ShouldSerializeXSDepthTop() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Adds nothing to the base behaviour; it is the hook the constructor calls once Parent is
        ''' set.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()

        End Sub
        ''' <summary>
        ''' Shadows the outer cDisplayNameAttribute inside cTabProperties, so display names on these
        ''' properties are tied to cTabProperties instead of cPierRectSolid.
        ''' </summary>
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(cPierRectSolid.cTabProperties)
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Grid order of the tab properties, with X0 listed between the bottom width and the bottom
        ''' depth. Each lambda references a property in code rather than as text, so renaming a
        ''' property breaks compilation here instead of silently dropping it from the list.
        ''' </summary>
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Public Sub New()
                SortOrder = {GetPropertyName(Function(obj As cPierRectSolid.cTabProperties) obj.PierType),
                             GetPropertyName(Function(obj As cPierRectSolid.cTabProperties) obj.Material),
                             GetPropertyName(Function(obj As cPierRectSolid.cTabProperties) obj.TotalHeight),
                             GetPropertyName(Function(obj As cPierRectSolid.cTabProperties) obj.XSWidthBot),
                             GetPropertyName(Function(obj As cPierRectSolid.cTabProperties) obj.X0),
                             GetPropertyName(Function(obj As cPierRectSolid.cTabProperties) obj.XSDepthBot),
                             GetPropertyName(Function(obj As cPierRectSolid.cTabProperties) obj.XSWidthTop),
                             GetPropertyName(Function(obj As cPierRectSolid.cTabProperties) obj.XSDepthTop)
                             }
            End Sub
        End Class

    End Class

End Class
