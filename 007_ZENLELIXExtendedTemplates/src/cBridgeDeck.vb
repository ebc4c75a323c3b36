' Models a bridge deck as a named model component: a centerline point path, a width and depth that
' shape a six-sided cross-section, left and right cable offsets, stay-cable pattern sets for each
' end, a material and a cross-section type. Construction either copies another deck or falls back
' to defaults in InitializeMeFrom, and Clone goes through the same copy path. WriteSelf and
' ReadSelf stream the fields in one fixed order behind a version number, so the two must always
' change together. The path functions derive cable paths from the centerline, GetGeometicMesh
' sweeps the cross-section between the path's first and last points, and a nested tab object
' exposes the fields to a property grid through forwarding properties.
Option Strict Off
Option Explicit On 

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.ZenvoTia.cModelBase
Imports ZENLELIX.ZenvoTia.cModelNamed
Imports ZENLELIX.ZenvoTia.cComponent
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Linq.Expressions
Imports ZENLELIX.ExtendedTemplates.cBridgeComponent

''' <summary>
''' The class-level PropertyNameSorter has an empty sort order; the ordered list for the editable
''' fields lives on the nested tab type instead.
''' </summary>
<TypeConverterAttribute(GetType(cBridgeDeck.PropertyNameSorter))> _
<cClassID("c3973fd1-e7ca-4c84-8ae2-b6204ba494de")> _
Public Class cBridgeDeck

    Inherits cBridgeComponent


#Region "Class Factory and Versioning Info Class Constants"

    ''' <summary>
    ''' Version written by WriteSelf. ReadSelf accepts 1 through this value, and only version 2 or
    ''' higher carries the deck's own fields after the base data, so raise this and add a branch in
    ''' ReadSelf whenever the stream layout changes.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2

#End Region

    Protected m_Width As Double
    Protected m_Depth As Double
    ''' <summary>
    ''' Offset along Y applied to every centerline point by GetLeftCablePath; the named constructor
    ''' sets it to plus 0.9 of half the width.
    ''' </summary>
    Private m_LeftCabOffset As Double
    ''' <summary>
    ''' Offset along Y applied by GetRightCablePath; the named constructor sets it to minus 0.9 of
    ''' half the width, putting it on the opposite side from the left path.
    ''' </summary>
    Private m_RightCabOffset As Double
    ''' <summary>
    ''' Copied, streamed and exposed on the tab, but not read by the geometry in this class.
    ''' </summary>
    Private m_Dims() As Double
    ''' <summary>
    ''' Centerline points indexed from 1: the loops run 1 To Count and the mesh uses index 1 and
    ''' Count as its two ends.
    ''' </summary>
    Protected m_CLPath As sPoints3D
    ''' <summary>
    ''' Stay-cable patterns for the deck's start; streamed as whole objects and shared rather than
    ''' cloned on copy.
    ''' </summary>
    Protected m_StartStays As cStayCablePatternSet
    Protected m_EndStays As cStayCablePatternSet
    Protected m_Material As String
    Protected m_DeckType As BridgeDeckXSTypes

#Region " Constructors "

    ''' <summary>
    ''' Parameterless construction always runs the base Initialize.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' The base constructor is told not to initialize, so with DoInitialize False the deck fields
    ''' stay unset until something such as ReadSelf or InitializeMeFrom fills them.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False) ' Be constructed uninitialized
        If DoInitialize Then
            MyBase.Initialize() ' the user wants us to initialize
        End If
    End Sub

    ''' <summary>
    ''' Copy constructor; all field copying happens in InitializeMeFrom so Clone and derived classes
    ''' share one path.
    ''' </summary>
    Public Sub New(ByVal value As cBridgeDeck)
        MyBase.New(False)

        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' The Dims array and path are stored as given, so the caller's array is shared with the deck.
    ''' Offsets are placed at 90% of half the width on each side: width 30 gives 13.5 left and -13.5
    ''' right.
    ''' </summary>
    Public Sub New(ByVal inName As String, ByVal inMat As String, ByVal inWidth As Double, ByVal inHeight As Double, ByVal inDims() As Double, ByVal inPath As sPoints3D)
        MyBase.Name = inName
        m_Material = inMat
        m_Width = inWidth
        m_Depth = inHeight
        m_Dims = inDims
        m_CLPath = inPath
        m_LeftCabOffset = 0.9 * m_Width / 2.0
        m_RightCabOffset = -0.9 * m_Width / 2.0
    End Sub

    ''' <summary>
    ''' Copies every deck field when inValue is a cBridgeDeck; when it is Nothing or another type,
    ''' the defaults below apply instead. Derived classes can call this to get the same fallback.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue) ' call the base class

        Dim didInitialize As Boolean = True
        If inValue IsNot Nothing Then
            Dim valueClass As cBridgeDeck = TryCast(inValue, cBridgeDeck)
            If (valueClass IsNot Nothing) Then

                didInitialize = False
                m_Width = valueClass.m_Width
                m_Depth = valueClass.m_Depth
                m_LeftCabOffset = valueClass.m_LeftCabOffset
                m_RightCabOffset = valueClass.m_RightCabOffset
                ' The Dims array and the CLPath points are copied, so a clone and its original hold
                ' separate elements.
                m_Dims = If(valueClass.m_Dims Is Nothing, Nothing, CType(valueClass.m_Dims.Clone, Double()))
                m_CLPath = valueClass.m_CLPath
                ' Without this Clone the copy would keep the original's points array after the
                ' path itself is assigned.
                If m_CLPath.Points IsNot Nothing Then m_CLPath.Points = CType(m_CLPath.Points.Clone, sPoint3D())
                ' The stay pattern sets are assigned directly, with no Clone call as for the
                ' arrays, so copy and original refer to the same stay objects.
                m_StartStays = valueClass.m_StartStays
                m_EndStays = valueClass.m_EndStays
                m_Material = valueClass.m_Material
                m_DeckType = valueClass.m_DeckType
            End If
        End If

        ' should we initialize this object via direct setting of the member data?
        ' yes...so that the InitializeMeFrom of sub classes will call this by default
        If didInitialize Then
            ' Default deck: width 30, depth 3.5, no cable offset, a one-element Dims array from
            ' ReDim (0), an empty path and empty stay sets. m_DeckType is not reset here and keeps
            ' its current value.
            m_Width = 30
            m_Depth = 3.5
            m_LeftCabOffset = 0
            m_RightCabOffset = 0
            ReDim m_Dims(0)
            m_CLPath = New sPoints3D
            m_StartStays = New cStayCablePatternSet
            m_EndStays = New cStayCablePatternSet
            m_Material = ""
        End If
    End Sub

    ''' <summary>
    ''' Goes through the copy constructor, so the clone gets its own Dims and path point arrays but
    ''' shares the stay sets.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cBridgeDeck(Me)
    End Function

#End Region

#Region " Properties "

    ''' <summary>
    ''' Gets and sets our width member data.
    ''' </summary>
    <Browsable(False)> _
    Public Property Width() As Double
        Get
            Return m_Width
        End Get
        Set(ByVal Value As Double)
            m_Width = Value
        End Set
    End Property
    <Browsable(False)> _
    Public Property Depth() As Double
        Get
            Return m_Depth
        End Get
        Set(ByVal Value As Double)
            m_Depth = Value

        End Set
    End Property

    ''' <summary>
    ''' Gets and sets our left cable offset member data.
    ''' </summary>
    <Browsable(False)> _
    Public Property LeftCabOffset() As Double
        Get
            Return m_LeftCabOffset
        End Get
        Set(ByVal Value As Double)
            m_LeftCabOffset = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property RightCabOffset() As Double
        Get
            Return m_RightCabOffset
        End Get
        Set(ByVal Value As Double)
            m_RightCabOffset = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Dims() As Double()
        Get
            ' Returns the stored array itself, so changing its elements changes the deck directly.
            Return m_Dims
        End Get
        Set(ByVal Value() As Double)
            ' Stores the caller's array without copying or validation.
            m_Dims = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property CLPath() As sPoints3D
        Get
            Return m_CLPath
        End Get
        Set(ByVal Value As sPoints3D)
            m_CLPath = Value
        End Set
    End Property
    <Browsable(False)> _
    Public Property StartStays() As cStayCablePatternSet
        Get
            Return m_StartStays
        End Get
        Set(ByVal Value As cStayCablePatternSet)
            m_StartStays = Value
        End Set
    End Property
    <Browsable(False)> _
    Public Property EndStays() As cStayCablePatternSet
        Get
            Return m_EndStays
        End Get
        Set(ByVal Value As cStayCablePatternSet)
            m_EndStays = Value
        End Set
    End Property
    <Browsable(False)> _
    Public Property Material() As String
        Get
            Return m_Material
        End Get
        Set(ByVal Value As String)
            m_Material = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets and sets our XS type member data.
    ''' </summary>
    <Browsable(False)> _
    Public Property DeckType() As BridgeDeckXSTypes
        Get
            Return m_DeckType
        End Get
        Set(ByVal Value As BridgeDeckXSTypes)
            m_DeckType = Value
        End Set
    End Property
#End Region 'Public Properties --------------------------------------------------------------

#Region " Read/Write "

    ''' <summary>
    ''' Reads in exactly the order WriteSelf writes: start tag, version, base data, then for version
    ''' 2 the deck fields. A version 1 stream leaves the deck fields at whatever values they held
    ''' before the read.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        If stream Is Nothing Then
            Throw New cException(cException.eType.NullPointerError)
        End If

        With stream

            .ReadStart()
            Dim ClassVersion As Integer
            .Read("s_ClassVersion", ClassVersion)

            ' Versions outside 1 to s_ClassVersion raise VersionError before any base or deck data
            ' is read.
            If ClassVersion <= 0 OrElse ClassVersion > s_ClassVersion Then
                Throw New cException(cException.eType.VersionError)
            End If

            If (ClassVersion <= 2) Then

                ' Base data comes first for every accepted version, matching WriteSelf calling
                ' MyBase.WriteSelf before its own fields.
                MyBase.ReadSelf(stream)
                ' Version 2 adds the deck's own fields after the base data.
                If ClassVersion >= 2 Then
                    .Read("Width", m_Width) : .Read("Depth", m_Depth)
                    .Read("LeftCabOffset", m_LeftCabOffset) : .Read("RightCabOffset", m_RightCabOffset)
                    .Read("Dims", m_Dims)
                    Dim nPts As Integer
                    .Read("CLPathCount", nPts)
                    ' The path is rebuilt with the stored count and then filled 1 To nPts,
                    ' matching the 1-based indices WriteSelf used; a count of 0 reads no points.
                    m_CLPath = New sPoints3D(nPts)
                    For ipt As Integer = 1 To nPts
                        ' Each point is read as an X, Y, Z triple in that order, three reads per
                        ' point.
                        .Read("X", m_CLPath.Points(ipt).X) : .Read("Y", m_CLPath.Points(ipt).Y) : .Read("Z", m_CLPath.Points(ipt).Z)
                    Next
                    .Read("StartStays", m_StartStays) : .Read("EndStays", m_EndStays)
                    .Read("Material", m_Material) : .Read("DeckType", m_DeckType)
                End If

            Else
                Throw New cException(cException.eType.VersionError)
            End If
            .ReadEnd()

        End With
    End Sub

    ''' <summary>
    ''' Writes the start tag, the version, the base data, the deck's own fields (width, depth,
    ''' offsets, dims, path points, stays, material, deck type) and the end tag, and ReadSelf
    ''' reads them back in the same order.
    ''' </summary>
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then
            Throw New cException(cException.eType.NullPointerError)
        End If

        ' The type name opens the block and the version follows, which is what ReadSelf reads
        ' first.
        stream.WriteStart(Me.GetType.ToString)
        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream
            MyBase.WriteSelf(stream)
            .Write("Width", m_Width) : .Write("Depth", m_Depth)
            .Write("LeftCabOffset", m_LeftCabOffset) : .Write("RightCabOffset", m_RightCabOffset)
            .Write("Dims", m_Dims)
            ' The count precedes the points so ReadSelf can size the path before reading the X, Y,
            ' Z triples.
            .Write("CLPathCount", m_CLPath.Count)
            For ipt As Integer = 1 To m_CLPath.Count
                .Write("X", m_CLPath.Points(ipt).X) : .Write("Y", m_CLPath.Points(ipt).Y) : .Write("Z", m_CLPath.Points(ipt).Z)
            Next
            .Write("StartStays", m_StartStays) : .Write("EndStays", m_EndStays)
            .Write("Material", m_Material) : .Write("DeckType", m_DeckType)
            .WriteEnd()
        End With

    End Sub
#End Region

#Region " Path Calculations "

    ''' <summary>
    ''' Copies the centerline point array and shifts each point by RightCabOffset along Y; cloning
    ''' the array first keeps these moves off m_CLPath's own array. m_CLPath.Points must be set, as
    ''' Clone is called on it directly. With an offset of -13.5, a point at Y 0 ends at Y -13.5.
    ''' </summary>
    Public Overridable Function GetRightCablePath() As sPoints3D
        Dim CablePath As New sPoints3D
        CablePath.Points = CType(m_CLPath.Points.Clone, sPoint3D())
        Dim count As Integer = CablePath.Count
        For ipt As Integer = 1 To count
            CablePath.Points(ipt).Move(0, m_RightCabOffset, 0)
        Next
        Return CablePath
    End Function

    ''' <summary>
    ''' Same as the right path but shifted by LeftCabOffset, e.g. 13.5 moves a point at Y 0 to Y
    ''' 13.5.
    ''' </summary>
    Public Overridable Function GetLeftCablePath() As sPoints3D
        Dim CablePath As New sPoints3D
        CablePath.Points = CType(m_CLPath.Points.Clone, sPoint3D())
        Dim count As Integer = CablePath.Count
        For ipt As Integer = 1 To count
            CablePath.Points(ipt).Move(0, m_LeftCabOffset, 0)
        Next
        Return CablePath
    End Function

    ''' <summary>
    ''' Returns the centerline itself, with no offset and no copy of its points array.
    ''' </summary>
    Public Overridable Function GetCenterCablePath() As sPoints3D
        Return m_CLPath
    End Function
#End Region ' path calculations --------------------------------------------------------

#Region " Geometric Mesh "

    ''' <summary>
    ''' Returns the deck's cross-section geometric mesh along its centerline.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(ByVal inDS As cDisplaySettings) As cGMEntities
        ' Sets the parent type on the caller's MeshPrefs, and it stays set after this call
        ' returns.
        inDS.MeshPrefs.ParentType = "Deck"
        Dim createdEntities As New cGMEntities(0) ' our result variabel...
        ' At least one point is needed since the path is indexed at 1 and Count; points in between
        ' do not shape the mesh, which runs straight from first to last.
        Dim nSections As Integer = m_CLPath.Count
        Dim totalLength As Double
        Dim tmpLine1 As New sLine3D(m_CLPath(1), m_CLPath(nSections))


        ' Straight-line length between the ends, e.g. first (0,0,0) and last (100,0,0) give 100.
        totalLength = tmpLine1.Length

        ' Index 0 is unused; points 1 to 7 trace a closed outline whose seventh point repeats the
        ' first. Width 30 and depth 3.5 give (-15,0), (-15,-0.7), (-11.5,-3.5), (11.5,-3.5),
        ' (15,-0.7), (15,0) and back to (-15,0): a flat top, short sides down to 20% of depth, and
        ' bottom corners cut in by the depth.
        Dim pointsXS(7) As sPoint3D
        pointsXS(1) = New sPoint3D(-m_Width / 2, 0, 0)
        pointsXS(2) = New sPoint3D(-m_Width / 2, -0.2 * m_Depth, 0)
        pointsXS(3) = New sPoint3D(-m_Width / 2 + m_Depth, -m_Depth, 0)
        pointsXS(4) = New sPoint3D(m_Width / 2 - m_Depth, -m_Depth, 0)
        pointsXS(5) = New sPoint3D(m_Width / 2, -0.2 * m_Depth, 0)
        pointsXS(6) = New sPoint3D(m_Width / 2, 0, 0)
        pointsXS(7) = New sPoint3D(-m_Width / 2, 0, 0)

        ' create a relative orientation point
        Dim sOrient As New sPoint3D(0, -m_Depth / 2, 0)
        ' The section is built on the local Z axis from the origin to the straight-line length,
        ' with the orientation point at half depth, (0,-1.75,0) for depth 3.5; AlignWithLine then
        ' places it on the line from the first to the last path point.
        Dim tmpPolygonModel As New sPolygonXS(pointsXS, sOrient, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, totalLength))

        Dim tmpEntitities As cGMEntities = tmpPolygonModel.GetLocalMesh(inDS.MeshPrefs)
        tmpEntitities.AlignWithLine(m_CLPath(1), m_CLPath(nSections))
        ' Color comes from the application-wide display settings for the Deck tag, not from inDS.
        tmpEntitities.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Deck))
        createdEntities.Add(tmpEntitities)

        Return createdEntities
    End Function
#End Region ' geometric mesh ------------------------------------------------------------

    Public Overrides Sub UpdateBounds(ByRef inB As sBounds3D)

    End Sub

    Public Overrides Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double)

    End Sub

    ''' <summary>
    ''' Builds a new list holding one Properties tab on each read; assignments are ignored.
    ''' </summary>
    <Browsable(False)> _
    Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
        Get
            Dim collect As New List(Of cSubProperyObject)
            collect.Add(New cTabProperties(Me, "Properties"))
            Return collect

        End Get

        'Do Nothing
        Set(ByVal value As List(Of cSubProperyObject))
        End Set
    End Property

    ''' <summary>
    ''' Empty sort order at the deck level, so no order is imposed there.
    ''' </summary>
    Public Class PropertyNameSorter '<- Sorts properties

        Inherits cPropertyNameSorterBase

        Public Sub New()
            SortOrder = New String() {}
        End Sub


    End Class


    ''' <summary>
    ''' MyType ties this attribute to cBridgeDeck; derived classes can reference these nested
    ''' attributes on their own members.
    ''' </summary>
    Public Class cDescriptionAttribute ' can be referenced by a derived class.
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cBridgeDeck)
            End Get
        End Property

    End Class

    Public Class cCategoryAttribute ' can be referenced by a derived class.
        Inherits cCategoryAttributeBase

        Public Sub New(ByVal CategoryData As String)
            MyBase.new(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(cBridgeDeck)
            End Get
        End Property

        ''' <summary>
        ''' Passes the category and this type's full name to cI18N.GT and returns its result.
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
                Return cI18N.GT(category, MyType.FullName)
            End Get
        End Property

    End Class

    Public Class cDisplayNameAttribute ' can be referenced by a derived class.
        Inherits cDisplayNameAttributeBase

        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cBridgeDeck)
            End Get
        End Property

    End Class

    Public Class cUserTableAttribute ' can be referenced by a derived class.
        Inherits cUserTableAttributeBase

        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cBridgeDeck)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Property-grid view of a deck: each public property reads and writes straight through to
    ''' Parent, so edits apply to the deck at once with no copy or validation. DeckType has no
    ''' property here, so it cannot be edited on this tab.
    ''' </summary>
    <TypeConverterAttribute(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties
        Inherits cSubProperyObject


#Region "Constants"
        ''' <summary>
        ''' Category key shared by all properties on this tab, so they appear in one group.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\1"
#End Region



#Region "Class Factory and Versioning Info Class Constants"
        Private _Parent As cBridgeDeck
#End Region

#Region " Constructor: "

        ''' <summary>
        ''' Parent is assigned first so the forwarding properties have a deck to reach; a Nothing
        ''' inObj makes every getter throw.
        ''' </summary>
        Public Sub New(ByVal inObj As cBridgeDeck, ByVal inCap As String)
            MyBase.New()
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub

#End Region

#Region " Properties: "

        <Browsable(False)> _
        Public Property Parent() As cBridgeDeck
            Get
                Return _Parent
            End Get
            Set(ByVal Value As cBridgeDeck)
                _Parent = Value
            End Set
        End Property

#End Region

#Region " Localized Friendly Name and Descriptions for all Properties: "

        <Browsable(True), [ReadOnly](False)> _
        <cModelNamed.cCategoryAttribute(CategoryGeneral), _
         cBridgeDeck.cTabProperties.cDisplayNameAttribute("Width"), _
         cModelNamed.cDescriptionAttribute("Width."), _
         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
         TypeConverter(GetType(cGlobalConverter))> _
        Public Property Width() As Double
            Get
                Return Parent.Width
            End Get
            Set(value As Double)
                Parent.Width = value
            End Set
        End Property

        ''' <summary>
        ''' Each ShouldSerialize method returns False, which the ComponentModel property grid treats
        ''' as a default value, so these properties are not shown in bold and designers do not write
        ''' them.
        ''' </summary>
        Private Function ShouldSerializeWidth() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
        <cModelNamed.cCategoryAttribute(CategoryGeneral), _
         cBridgeDeck.cTabProperties.cDisplayNameAttribute("Depth"), _
         cModelNamed.cDescriptionAttribute("Depth."), _
         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
         TypeConverter(GetType(cGlobalConverter))> _
        Public Property Depth() As Double
            Get
                Return Parent.Depth
            End Get
            Set(value As Double)
                Parent.Depth = value
            End Set
        End Property

        Private Function ShouldSerializeDepth() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
         <cModelNamed.cCategoryAttribute(CategoryGeneral), _
         cBridgeDeck.cTabProperties.cDisplayNameAttribute("LeftCabOffset"), _
         cModelNamed.cDescriptionAttribute("LeftCabOffset."), _
         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
         TypeConverter(GetType(cGlobalConverter))> _
        Public Property LeftCabOffset() As Double
            Get
                Return Parent.LeftCabOffset
            End Get
            Set(value As Double)
                Parent.LeftCabOffset = value
            End Set
        End Property

        Private Function ShouldSerializeLeftCabOffset() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
         <cModelNamed.cCategoryAttribute(CategoryGeneral), _
         cBridgeDeck.cTabProperties.cDisplayNameAttribute("RightCabOffset"), _
         cModelNamed.cDescriptionAttribute("RightCabOffset."), _
         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
         TypeConverter(GetType(cGlobalConverter))> _
        Public Property RightCabOffset() As Double
            Get
                Return Parent.RightCabOffset
            End Get
            Set(value As Double)
                Parent.RightCabOffset = value
            End Set
        End Property

        Private Function ShouldSerializeRightCabOffset() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
         <cModelNamed.cCategoryAttribute(CategoryGeneral), _
         cBridgeDeck.cTabProperties.cDisplayNameAttribute("Dims"), _
         cModelNamed.cDescriptionAttribute("Dims."), _
         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), _
         TypeConverter(GetType(cGlobalConverter))> _
        Public Property Dims() As Double()
            Get
                ' Hands out the deck's own array, so grid edits to its elements land in the deck.
                Return Parent.Dims
            End Get
            Set(ByVal value As Double())
                Parent.Dims = value
            End Set
        End Property

        Private Function ShouldSerializeDims() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Path, stays and material have no calculator editor or global converter, unlike the
        ''' numeric properties above.
        ''' </summary>
        <Browsable(True), [ReadOnly](False)> _
            <cModelNamed.cCategoryAttribute(CategoryGeneral), _
            cBridgeDeck.cTabProperties.cDisplayNameAttribute("CLPath"), _
            cModelNamed.cDescriptionAttribute("CLPath.")> _
        Public Property CLPath() As sPoints3D

            Get
                Return Parent.CLPath
            End Get
            Set(ByVal value As sPoints3D)
                Parent.CLPath = value
            End Set
        End Property

        Private Function ShouldSerializeCLPath() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
            <cModelNamed.cCategoryAttribute(CategoryGeneral), _
            cBridgeDeck.cTabProperties.cDisplayNameAttribute("StartStays"), _
            cModelNamed.cDescriptionAttribute("StartStays.")> _
        Public Property StartStays() As cStayCablePatternSet
            Get
                Return Parent.StartStays
            End Get
            Set(ByVal value As cStayCablePatternSet)
                Parent.StartStays = value
            End Set
        End Property

        Private Function ShouldSerializeStartStays() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
            <cModelNamed.cCategoryAttribute(CategoryGeneral), _
            cBridgeDeck.cTabProperties.cDisplayNameAttribute("EndStays"), _
            cModelNamed.cDescriptionAttribute("EndStays.")> _
        Public Property EndStays() As cStayCablePatternSet
            Get
                Return Parent.EndStays
            End Get
            Set(ByVal value As cStayCablePatternSet)
                Parent.EndStays = value
            End Set
        End Property

        Private Function ShouldSerializeEndStays() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)> _
            <cModelNamed.cCategoryAttribute(CategoryGeneral), _
            cBridgeDeck.cTabProperties.cDisplayNameAttribute("Material"), _
            cModelNamed.cDescriptionAttribute("Material.")> _
        Public Property Material() As String
            Get
                Return Parent.Material
            End Get
            Set(ByVal value As String)
                Parent.Material = value
            End Set
        End Property

        Private Function ShouldSerializeMaterial() As Boolean
            Return False
        End Function

#End Region

        ''' <summary>
        ''' Adds nothing to the base behavior; kept as the place for per-tab visibility changes.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Display names here resolve against cTabProperties, while the category and description
        ''' attributes on the tab use cModelNamed's.
        ''' </summary>
        Public Class cDisplayNameAttribute ' can be referenced by a derived class.
            Inherits cDisplayNameAttributeBase

            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cBridgeDeck.cTabProperties)
                End Get
            End Property

        End Class

        Public Class PropertyNameSorter '<- Sorts properties on Properties Tab

            Inherits cPropertyNameSorterBase

            Public Sub New()
                ' Names come from lambda expressions through GetPropertyName, so renaming a
                ' property breaks this list at compile time instead of silently dropping it; the
                ' array sets the tab's display order from Width through Material.
                SortOrder = New String() { _
                            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Width), _
                            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Depth), _
                            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.LeftCabOffset), _
                            GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.RightCabOffset), _
                            GetPropertyName(Of cTabProperties, Double())(Function(obj) obj.Dims), _
                            GetPropertyName(Of cTabProperties, sPoints3D)(Function(obj) obj.CLPath), _
                            GetPropertyName(Of cTabProperties, cStayCablePatternSet)(Function(obj) obj.StartStays), _
                            GetPropertyName(Of cTabProperties, cStayCablePatternSet)(Function(obj) obj.EndStays), _
                            GetPropertyName(Of cTabProperties, String)(Function(obj) obj.Material)}

            End Sub

        End Class


    End Class
End Class
