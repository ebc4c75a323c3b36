' Models a bridge deck component: its width, depth, cable offsets, centerline path, stay-cable
' sets, material and deck type, with property-grid support, cloning, versioned persistence and a
' 3D mesh. A deck is built in one of three ways: by running the base initialization, by copying
' another deck through InitializeMeFrom, or by setting fields straight from constructor arguments.
' When the source is not a deck, InitializeMeFrom falls back to unit-based defaults. A private tab
' class wraps the deck so the properties window edits the deck's own fields through its public
' properties. ReadSelf and WriteSelf persist the deck fields before the base class data, and the
' cable-path and mesh methods derive geometry from the centerline points and the offsets.
Option Strict On
Option Explicit On
Option Infer Off

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr3D
''' <summary>
''' Represents a Bridge Deck
''' </summary>
''' <remarks>
''' <para>All properties and variables have an initial value of zero unless otherwise specified in comments for that item.</para>
''' </remarks>
<System.ComponentModel.TypeConverter(GetType(cBridgeDeck.PropertyNameSorter))>
<cClassIDAttribute("c3973fd1-e7ca-4c84-8ae2-b6204ba494de")>
Public Class cBridgeDeck
    Inherits cBridgeComponent

    ''' <summary>
    ''' Highest persisted format this class reads; ReadSelf accepts versions 1 and 2, and version 1
    ''' data carries no deck fields, only base-class data.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2

    Protected m_Width As Double
    Protected m_Depth As Double
    ''' <summary>
    ''' Sideways shift, along Y, applied to each centerline point by GetLeftCablePath; the named
    ''' constructor sets it to 0.9 of half the width.
    ''' </summary>
    Private m_LeftCabOffset As Double
    ''' <summary>
    ''' Sideways shift applied by GetRightCablePath; the named constructor sets it to the negative
    ''' of the left value, so the two cable paths sit symmetrically about the centerline.
    ''' </summary>
    Private m_RightCabOffset As Double
    ''' <summary>
    ''' Stored, copied and persisted as a whole array; the default path in InitializeMeFrom makes it
    ''' a one-element array.
    ''' </summary>
    Private m_Dims() As Double
    ''' <summary>
    ''' Centerline points, indexed from 1 to Count in every loop in this class; the mesh uses only
    ''' the first and last points.
    ''' </summary>
    Protected m_CLPath As sPoints3D
    Protected m_StartStays As cStayCablePatternSet
    Protected m_EndStays As cStayCablePatternSet
    Protected m_Material As eStandardMatUsage
    Protected m_DeckType As BridgeDeckXSTypes

    Protected m_Elevation As Double ' infoXML only

    ''' <summary>
    ''' Starts at 10; SetDfeaultMeshParam replaces it with a length scaled to the database length
    ''' unit.
    ''' </summary>
    Protected m_MeshL As Double = 10 ' internal mesh parameters

    ''' <summary>
    ''' Auto-property that stays Nothing until InitializeMeFrom assigns a list or a caller sets one.
    ''' </summary>
    Public Property Pier As System.Collections.Generic.List(Of cBridgePier)

#Region " TypeConverter support "
    ''' <summary>
    ''' Supplies an empty sort order for the deck's own properties; the tab class has its own sorter
    ''' that sets the display order.
    ''' </summary>
    Public Class PropertyNameSorter
        Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase

        Public Sub New()
            MyBase.SortOrder = New String() {}
        End Sub

    End Class
#End Region

#Region " Show up as a readonly string (text in double quotes) in properties window "
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        ''' <summary>
        ''' Returning the deck type lets the base attribute resolve its text against cBridgeDeck
        ''' rather than against the attribute class.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cBridgeDeck)
            End Get
        End Property

    End Class
#End Region

#Region " Pulls the description from resource file "
    ''' <summary>
    ''' Attribute to set the category based on a type
    ''' </summary>
    ''' <remarks>You can also retrieve the Description (using a resource string)</remarks>
    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase

        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cBridgeDeck)
            End Get
        End Property

        ''' <summary>
        ''' Passes the stored category and this type's full name to cI18N.GT, so the lookup is keyed
        ''' per class.
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
                Return cI18N.GT(MyBase.Category, MyType.FullName)
            End Get
        End Property

    End Class
#End Region

#Region " Show in the properties window with this text instead of the property name "
    Public Class cDisplayNameAttribute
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
#End Region

#Region " Table use attribute to control how all properties are handled in tables "

    ''' <summary>
    ''' Specifies a default user field name (used when adding new user table fields)
    ''' </summary>
    ''' <remarks>
    ''' Specifies whether or not the property should display in the table builder 
    ''' or if it needs to be hidden.
    ''' Specifies if this field repeats at each table break or just at the first table break.
    ''' </remarks>
    Public Class cUserTableAttribute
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
#End Region

#Region " cTabProperties class "
    ''' <summary>
    ''' Property-grid tab that holds no data of its own: each property reads and writes the matching
    ''' property of Parent, so an edit in the grid changes the deck immediately.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties
        Inherits cSubProperyObject

        ''' <summary>
        ''' Category key shared by every property on this tab, so all of them group together under
        ''' one category.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\1"

        ''' <summary>
        ''' Hidden from the grid; every proxy property dereferences it, so it must be set before any
        ''' property is read, and the constructor does that first.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public Property Parent() As cBridgeDeck

        ''' <summary>
        ''' Initializes a new instance of the <see cref="cTabProperties" /> class.
        ''' </summary>
        ''' <param name="inObj">The parent object.</param>
        ''' <param name="inCap">The tab caption.</param>
        Public Sub New(ByVal inObj As cBridgeDeck, ByVal inCap As String)
            ' Parent and Caption are assigned before UpdateBrowsableProperties so the base class
            ' sees a complete object when it refreshes.
            Me.Parent = inObj
            Me.Caption = inCap
            UpdateBrowsableProperties()
        End Sub

#Region " Properties "

        <cModelNamed.cCategoryAttribute(cTabProperties.CategoryGeneral)> _
        <cDisplayNameAttribute("Width")> _
        <cModelNamed.cDescription("Width.")> _
        <System.ComponentModel.EditorAttribute(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))> _
        <System.ComponentModel.TypeConverterAttribute(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.[ReadOnly](False)> _
        Public Property Width() As Double
            Get
                Return Me.Parent.Width
            End Get
            Set(ByVal inValue As Double)
                Me.Parent.Width = inValue
            End Set
        End Property
        ''' <summary>
        ''' Each ShouldSerialize method returns False so the designer never persists the proxied
        ''' values; they are stored with the deck through WriteSelf.
        ''' </summary>
        Private Function ShouldSerializeWidth() As Boolean
            Return False
        End Function

        <cModelNamed.cCategoryAttribute(cTabProperties.CategoryGeneral)> _
        <cDisplayNameAttribute("Depth")> _
        <cModelNamed.cDescription("Depth.")> _
        <System.ComponentModel.EditorAttribute(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))> _
        <System.ComponentModel.TypeConverterAttribute(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.[ReadOnly](False)> _
        Public Property Depth() As Double
            Get
                Return Me.Parent.Depth
            End Get
            Set(ByVal inValue As Double)
                Me.Parent.Depth = inValue
            End Set
        End Property
        Private Function ShouldSerializeDepth() As Boolean
            Return False
        End Function

        <cModelNamed.cCategoryAttribute(cTabProperties.CategoryGeneral)> _
        <cDisplayNameAttribute("LeftCabOffset")> _
        <cModelNamed.cDescription("LeftCabOffset.")> _
        <System.ComponentModel.EditorAttribute(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))> _
        <System.ComponentModel.TypeConverterAttribute(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.[ReadOnly](False)> _
        Public Property LeftCabOffset() As Double
            Get
                Return Me.Parent.LeftCabOffset
            End Get
            Set(ByVal inValue As Double)
                Me.Parent.LeftCabOffset = inValue
            End Set
        End Property
        Private Function ShouldSerializeLeftCabOffset() As Boolean
            Return False
        End Function

        <cModelNamed.cCategoryAttribute(cTabProperties.CategoryGeneral)> _
        <cDisplayNameAttribute("RightCabOffset")> _
        <cModelNamed.cDescription("RightCabOffset.")> _
        <System.ComponentModel.EditorAttribute(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))> _
        <System.ComponentModel.TypeConverterAttribute(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.[ReadOnly](False)> _
        Public Property RightCabOffset() As Double
            Get
                Return Me.Parent.RightCabOffset
            End Get
            Set(ByVal inValue As Double)
                Me.Parent.RightCabOffset = inValue
            End Set
        End Property
        Private Function ShouldSerializeRightCabOffset() As Boolean
            Return False
        End Function

        <cModelNamed.cCategoryAttribute(cTabProperties.CategoryGeneral)> _
        <cDisplayNameAttribute("Dims")> _
        <cModelNamed.cDescription("Dims.")> _
        <System.ComponentModel.EditorAttribute(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))> _
        <System.ComponentModel.TypeConverterAttribute(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.[ReadOnly](False)> _
        Public Property Dims() As Double()
            Get
                ' Hands out the deck's own array, not a copy, so element edits made through the
                ' grid change the deck's dimensions directly.
                Return Me.Parent.Dims
            End Get
            Set(ByVal inValue As Double())
                Me.Parent.Dims = inValue
            End Set
        End Property
        Private Function ShouldSerializeDims() As Boolean
            Return False
        End Function

        <cModelNamed.cCategoryAttribute(cTabProperties.CategoryGeneral)> _
        <cDisplayNameAttribute("CLPath")> _
        <cModelNamed.cDescription("CLPath.")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.[ReadOnly](False)> _
        Public Property CLPath() As sPoints3D
            Get
                Return Me.Parent.CLPath
            End Get
            Set(ByVal inValue As sPoints3D)
                Me.Parent.CLPath = inValue
            End Set
        End Property
        Private Function ShouldSerializeCLPath() As Boolean
            Return False
        End Function

        <cModelNamed.cCategoryAttribute(cTabProperties.CategoryGeneral)> _
        <cDisplayNameAttribute("StartStays")> _
        <cModelNamed.cDescription("StartStays.")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.[ReadOnly](False)> _
        Public Property StartStays() As cStayCablePatternSet
            Get
                Return Me.Parent.StartStays
            End Get
            Set(ByVal inValue As cStayCablePatternSet)
                Me.Parent.StartStays = inValue
            End Set
        End Property
        Private Function ShouldSerializeStartStays() As Boolean
            Return False
        End Function

        <cModelNamed.cCategoryAttribute(cTabProperties.CategoryGeneral)> _
        <cDisplayNameAttribute("EndStays")> _
        <cModelNamed.cDescription("EndStays.")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.[ReadOnly](False)> _
        Public Property EndStays() As cStayCablePatternSet
            Get
                Return Me.Parent.EndStays
            End Get
            Set(ByVal inValue As cStayCablePatternSet)
                Me.Parent.EndStays = inValue
            End Set
        End Property
        Private Function ShouldSerializeEndStays() As Boolean
            Return False
        End Function

        <cModelNamed.cCategoryAttribute(cTabProperties.CategoryGeneral)> _
        <cDisplayNameAttribute("Material")> _
        <cModelNamed.cDescription("Material.")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.[ReadOnly](False)> _
        Public Property Material() As eStandardMatUsage
            Get
                Return Me.Parent.Material
            End Get
            Set(ByVal inValue As eStandardMatUsage)
                Me.Parent.Material = inValue
            End Set
        End Property
        Private Function ShouldSerializeMaterial() As Boolean
            Return False
        End Function

#End Region

#Region " Show in the properties window with this text instead of the property name "
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase

            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property

        End Class
#End Region

#Region " TypeConverter support "
        Public Class PropertyNameSorter
            Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase

            Public Sub New()
                ' Lists the tab's properties in display order; the lambdas are passed to
                ' GetPropertyName so a renamed property updates this order at compile time instead
                ' of leaving a stale string.
                MyBase.SortOrder = New String() {Me.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Width), Me.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Depth), Me.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.LeftCabOffset), Me.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.RightCabOffset), Me.GetPropertyName(Of cTabProperties, Double())(Function(obj) obj.Dims), Me.GetPropertyName(Of cTabProperties, sPoints3D)(Function(obj) obj.CLPath), Me.GetPropertyName(Of cTabProperties, cStayCablePatternSet)(Function(obj) obj.StartStays), Me.GetPropertyName(Of cTabProperties, cStayCablePatternSet)(Function(obj) obj.EndStays), Me.GetPropertyName(Of cTabProperties, eStandardMatUsage)(Function(obj) obj.Material)}
            End Sub

        End Class
#End Region

        '''<summary>
        ''' Update the list of browsable objects
        ''' </summary>
        ''' <remarks>
        '''<para>Call this routine after changing any property that must change.</para>
        ''' </remarks>
        Friend Overrides Sub UpdateBrowsableProperties()
            ' The base refresh comes first; any per-property browsable changes for this tab would
            ' follow it, since they work by installing custom type descriptors.
            MyBase.UpdateBrowsableProperties()

            ' handle browsable here if needed -- in derived class(es) as well as here because 
            ' we make the change by installing the custom type descriptors.

        End Sub

    End Class
#End Region

    ''' <summary>
    ''' Initializes a new instance of the <see cref="cBridgeDeck" /> class.
    ''' </summary>
    ''' <remarks>
    ''' Calls <see cref="Initialize" />.
    ''' </remarks>
    Public Sub New()
        ' Delegates to the Boolean constructor with True, so a plain New runs the base Initialize.
        Me.New(True)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="cBridgeDeck" /> class.
    ''' </summary>
    ''' <param name="DoInitialize">True if initialization is required, false otherwise.</param>
    Public Sub New(ByVal DoInitialize As Boolean)
        ' The base is built with False so it skips its own initialization; this constructor then
        ' decides whether to run it.
        MyBase.New(False)
        If DoInitialize Then
            MyBase.Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="cBridgeDeck" /> class.
    ''' </summary>
    ''' <param name="value">The template.</param>
    ''' <remarks>
    ''' Calls <see cref="InitializeMeFrom(cModelBase)" />.
    ''' </remarks>
    Public Sub New(ByVal value As cBridgeDeck)
        ' Base initialization is skipped here because InitializeMeFrom fills every field from the
        ' template.
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub


    ''' <summary>
    ''' Builds a deck straight from values without going through InitializeMeFrom, so Pier,
    ''' StartStays and EndStays stay Nothing unless set later.
    ''' </summary>
    Public Sub New(ByVal inName As String, inMat As eStandardMatUsage, ByVal inWidth As Double, inHeight As Double,
                   ByVal inDims() As Double, ByVal inPath As sPoints3D)
        Me.Name = inName
        m_Material = inMat
        m_Width = inWidth
        m_Depth = inHeight
        ' The caller's array and path are kept as given, not copied, so later changes the caller
        ' makes to them show up in this deck.
        m_Dims = inDims
        m_CLPath = inPath
        ' Example: width 30 gives a left offset of 0.9 * 30 / 2 = 13.5 and a right offset of
        ' -13.5.
        m_LeftCabOffset = 0.9 * m_Width / 2
        m_RightCabOffset = -0.9 * m_Width / 2
    End Sub


    ''' <summary>
    ''' Initializes <c>Me</c> from another instance.
    ''' </summary>
    ''' <param name="inValue">The template.</param>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        ' Base data is copied first, then the deck's own fields, whether or not the source turns
        ' out to be a deck.
        MyBase.InitializeMeFrom(inValue)

        ' compatibility check
        Dim badVal As Boolean = True
        ' A Nothing source or a source of another type leaves badVal True, which leads to the
        ' defaults branch below.
        If inValue IsNot Nothing Then
            Dim tmp As cBridgeDeck = TryCast(inValue, cBridgeDeck)
            If tmp IsNot Nothing Then
                badVal = False
                ' copy all data members
                m_Width = tmp.m_Width
                m_Depth = tmp.m_Depth
                m_LeftCabOffset = tmp.m_LeftCabOffset
                m_RightCabOffset = tmp.m_RightCabOffset
                ' Dims, the CLPath points and the Pier list are copied, so the copy does not share
                ' them with the source. StartStays and EndStays are assigned as they stand.
                m_Dims = If(tmp.m_Dims Is Nothing, Nothing, CType(tmp.m_Dims.Clone, Double()))
                m_CLPath = tmp.m_CLPath
                ' After the assignment the path shares its point array with the source, so the
                ' array is replaced with a clone here.
                If m_CLPath.Points IsNot Nothing Then m_CLPath.Points = CType(m_CLPath.Points.Clone, sPoint3D())
                m_StartStays = tmp.m_StartStays
                m_EndStays = tmp.m_EndStays
                m_Material = tmp.m_Material
                m_DeckType = tmp.m_DeckType
                m_Elevation = tmp.m_Elevation
                m_MeshL = tmp.m_MeshL
                ' The new list holds the same pier entries as the source but can be added to or
                ' removed from on its own.
                Pier = If(tmp.Pier Is Nothing, Nothing, New System.Collections.Generic.List(Of cBridgePier)(tmp.Pier))
            End If
        End If

        ' Defaults branch: width and depth come from the work units, and the collections and stay
        ' sets start empty; m_DeckType, m_Elevation and m_MeshL are not touched here.
        If badVal Then
            Me.InitializeDefaultValues()
            Me.Pier = New System.Collections.Generic.List(Of cBridgePier)
            m_LeftCabOffset = 0
            m_RightCabOffset = 0
            ' New Double(0) {} creates one element, not zero, so Dims is never an empty array
            ' after this path.
            m_Dims = New Double(0) {}
            m_CLPath = New sPoints3D()
            m_StartStays = New cStayCablePatternSet()
            m_EndStays = New cStayCablePatternSet()
            m_Material = eStandardMatUsage.DeckSlab
        End If
    End Sub

    ''' <summary>
    ''' Initializes the default values based on units.
    ''' </summary>
    Private Sub InitializeDefaultValues()
        ' Scale factor from a base size to the database length unit; a unit not listed in the
        ' cases leaves width and depth as they were.
        Dim fact As Double = 1
        Select Case NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case NAUtil.Common.eLengthUnitType.English, NAUtil.Common.eLengthUnitType.EnglishInches
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.English Then
                    ' Feet: the inch-based sizes are divided by 12, so width becomes 1200 / 12 =
                    ' 100 and depth 138 / 12 = 11.5; for inches they stay 1200 and 138.
                    fact = 1 / 12
                Else
                    fact = 1
                End If
                m_Width = 1200 * fact
                m_Depth = 1.38# * 100 * fact
            Case NAUtil.Common.eLengthUnitType.Meter, NAUtil.Common.eLengthUnitType.Centimeter, NAUtil.Common.eLengthUnitType.Millimeter
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Meter Then
                    fact = 1
                ElseIf NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Centimeter Then
                    ' Metric sizes start from metres: width 30 and depth 3.5 become 3000 and 350
                    ' in centimetres, and 30000 and 3500 in millimetres.
                    fact = 100
                Else
                    fact = 1000
                End If
                m_Width = 30 * fact
                m_Depth = 3.5 * fact
        End Select
    End Sub

    ''' <summary>
    ''' Clone this object and its data.
    ''' </summary>
    ''' <returns>The cloned object.</returns>
    Public Overrides Function Clone() As cModelBase
        ' The copy goes through InitializeMeFrom, so the clone gets its own Dims, path points
        ' and Pier list.
        Return New cBridgeDeck(Me)
    End Function

    ''' <summary>
    ''' Hidden from the grid and not shown on the properties tab, but still copied and persisted
    ''' with the other fields.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property Elevation() As Double
        Get
            Return m_Elevation
        End Get
        Set(ByVal Value As Double)
            m_Elevation = Value
        End Set
    End Property

    ''' <summary>
    ''' The public properties below are hidden from the grid because the cTabProperties tab exposes
    ''' them instead; the setters store values without any checks.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property Width() As Double
        Get
            Return m_Width
        End Get
        Set(ByVal Value As Double)
            m_Width = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property Depth() As Double
        Get
            Return m_Depth
        End Get
        Set(ByVal Value As Double)
            m_Depth = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property LeftCabOffset() As Double
        Get
            Return m_LeftCabOffset
        End Get
        Set(ByVal Value As Double)
            m_LeftCabOffset = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property RightCabOffset() As Double
        Get
            Return m_RightCabOffset
        End Get
        Set(ByVal Value As Double)
            m_RightCabOffset = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property Dims() As Double()
        Get
            Return m_Dims
        End Get
        Set(ByVal Value As Double())
            m_Dims = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property CLPath() As sPoints3D
        Get
            Return m_CLPath
        End Get
        Set(ByVal Value As sPoints3D)
            m_CLPath = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property StartStays() As cStayCablePatternSet
        Get
            Return m_StartStays
        End Get
        Set(ByVal value As cStayCablePatternSet)
            m_StartStays = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property EndStays() As cStayCablePatternSet
        Get
            Return m_EndStays
        End Get
        Set(ByVal value As cStayCablePatternSet)
            m_EndStays = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property Material() As eStandardMatUsage
        Get
            Return m_Material
        End Get
        Set(ByVal value As eStandardMatUsage)
            m_Material = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property DeckType() As BridgeDeckXSTypes
        Get
            Return m_DeckType
        End Get
        Set(ByVal value As BridgeDeckXSTypes)
            m_DeckType = value
        End Set
    End Property

    ''' <summary>
    ''' Reads this object's properties from persisted storage.
    ''' </summary>
    ''' <param name="stream">The persisted storage.</param>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        ' figure out version

        If stream Is Nothing Then
            ' A Nothing stream is rejected before any read so the stream position is never left
            ' half-consumed.
            Throw New cException(ZENLELIX.ZenvoTia.cException.eType.ArgumentInvalid)
        End If

        ' The read order (start, version, deck data, base data, end) must mirror WriteSelf.
        With stream
            .ReadStart()

            Dim FileClassVer As Integer
            .Read("s_ClassVersion", FileClassVer)

            ' is it a compatible version?
            If FileClassVer <= 0 OrElse FileClassVer > s_ClassVersion Then
                Throw New cException(ZENLELIX.ZenvoTia.cException.eType.ReadIncompatibleVersion)
            End If

            ' Version 1 data has no deck fields, so for it every deck field keeps whatever value
            ' it had before the read.
            If FileClassVer >= 2 Then
                .Read("Width", m_Width)
                .Read("Depth", m_Depth)
                .Read("LeftCabOffset", m_LeftCabOffset)
                .Read("RightCabOffset", m_RightCabOffset)
                .Read("Dims", m_Dims)
                Dim nPts As Integer
                ' The point count is read first so the path can be sized before its coordinates
                ' follow, three values per point, in the same order WriteSelf wrote them.
                .Read("CLPathCount", nPts)
                ' Sized for nPts points and filled from index 1 up; with a count of 0 the loop is
                ' skipped and the path holds no points.
                m_CLPath = New sPoints3D(nPts)
                For i As Integer = 1 To nPts
                    Dim x, y, z As Double
                    .Read("X", x) : .Read("Y", y) : .Read("Z", z)
                    m_CLPath.Points(i) = New sPoint3D(x, y, z)
                Next
                .Read("StartStays", m_StartStays)
                .Read("EndStays", m_EndStays)
                .Read("Material", m_Material)
                .Read("DeckType", m_DeckType)
                .Read("Elevation", m_Elevation)
            End If

            ' read data that was written by each class in the heirarchy from this one down
            If FileClassVer <= 2 Then
                MyBase.ReadSelf(stream)
            Else
                ' newer version than we understand... fail
                Throw New cException(ZENLELIX.ZenvoTia.cException.eType.ReadIncompatibleVersion)
            End If

            .ReadEnd()
        End With
    End Sub

    ''' <summary>
    ''' Writes this object's properties to persisted storage.
    ''' </summary>
    ''' <param name="stream">The persisted storage.</param>
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        ' write data that was read by each class in the heirarchy from this one down
        If (stream Is Nothing) Then
            Throw New cException(ZENLELIX.ZenvoTia.cException.eType.ArgumentInvalid)
        End If

        ' Writes the runtime type name, so a derived deck records its own type rather than
        ' cBridgeDeck.
        stream.WriteStart(Me.GetType.ToString)
        ' The literal 2 must match s_ClassVersion; ReadSelf compares the stored number against
        ' that constant.
        stream.Write("s_ClassVersion", 2)
        With stream
            .Write("Width", m_Width)
            .Write("Depth", m_Depth)
            .Write("LeftCabOffset", m_LeftCabOffset)
            .Write("RightCabOffset", m_RightCabOffset)
            .Write("Dims", m_Dims)
            ' Writing the count before the coordinates is what lets ReadSelf size the path before
            ' reading the points.
            .Write("CLPathCount", m_CLPath.Count)
            For i As Integer = 1 To m_CLPath.Count
                .Write("X", m_CLPath.Points(i).X) : .Write("Y", m_CLPath.Points(i).Y) : .Write("Z", m_CLPath.Points(i).Z)
            Next
            .Write("StartStays", m_StartStays)
            .Write("EndStays", m_EndStays)
            .Write("Material", m_Material)
            .Write("DeckType", m_DeckType)
            .Write("Elevation", m_Elevation)
            ' Base data is written after the deck fields and before WriteEnd, the same position
            ' ReadSelf reads it from.
            MyBase.WriteSelf(stream)
            .WriteEnd()
        End With
    End Sub

    ''' <summary>
    ''' Clones the centerline point array and shifts each point along Y by the right offset, leaving
    ''' the stored centerline as it is; for example, a point at Y = 0 with offset -13.5 ends at Y =
    ''' -13.5.
    ''' </summary>
    Public Overridable Function GetRightCablePath() As sPoints3D
        GetRightCablePath = New sPoints3D()
        GetRightCablePath.Points = CType(m_CLPath.Points.Clone, sPoint3D())
        Dim i As Integer
        For i = 1 To GetRightCablePath.Count
            GetRightCablePath.Points(i).Move(0, m_RightCabOffset, 0)
        Next i
    End Function

    ''' <summary>
    ''' Same as GetRightCablePath but with the left offset, so for a deck of width 30 built with the
    ''' named constructor the two paths lie 27 apart.
    ''' </summary>
    Public Overridable Function GetLeftCablePath() As sPoints3D
        GetLeftCablePath = New sPoints3D()
        GetLeftCablePath.Points = CType(m_CLPath.Points.Clone, sPoint3D())
        Dim i As Integer
        For i = 1 To GetLeftCablePath.Count
            GetLeftCablePath.Points(i).Move(0, m_LeftCabOffset, 0)
        Next i
    End Function

    ''' <summary>
    ''' Returns the stored centerline with no offset, and unlike the left and right variants it
    ''' makes no Clone of the points.
    ''' </summary>
    Public Overridable Function GetCenterCablePath() As sPoints3D
        Return m_CLPath
    End Function

    ''' <summary>
    ''' Builds one extruded solid: a seven-point cross-section swept along the straight line from
    ''' the first to the last centerline point, then aligned with that line and coloured by the deck
    ''' tag.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(inDS As NAUtil.Gr3D.cDisplaySettings) As NAUtil.Gr3D.cGMEntities
        ' Sets ParentType on the caller's mesh preferences, so the change stays on that settings
        ' object after the call returns.
        inDS.MeshPrefs.ParentType = "Deck"
        Dim tmpVEs As New NAUtil.Gr3D.cGMEntities(0)

        Dim cntPts As Integer
        cntPts = m_CLPath.Count
        ' With no centerline points an empty entity list is returned and no mesh is built.
        If cntPts < 1 Then Return tmpVEs
        Dim Ln As Double
        ' Length of the straight chord from the first to the last point; any points in between do
        ' not affect the mesh, and a single point gives a length of 0.
        Ln = New NAUtil.Gr3D.sLine3D(m_CLPath(1), m_CLPath(cntPts)).Length()
        ' Declared with bound 7 and filled from index 1, following the 1-based convention used for
        ' the path points; point 7 repeats point 1 to close the outline.
        Dim xsPts(7) As NAUtil.Gr3D.sPoint3D
        ' Outline with the top edge at Y = 0: the sides drop 0.2 of the depth, then slope inward
        ' to a bottom at -Depth that is inset by Depth on each side. For width 30 and depth 3.5
        ' the points are (-15,0), (-15,-0.7), (-11.5,-3.5), (11.5,-3.5), (15,-0.7), (15,0) and
        ' back to (-15,0).
        xsPts(1) = New NAUtil.Gr3D.sPoint3D(-m_Width / 2, 0, 0)
        xsPts(2) = New NAUtil.Gr3D.sPoint3D(-m_Width / 2, -0.2 * m_Depth, 0)
        xsPts(3) = New NAUtil.Gr3D.sPoint3D(-m_Width / 2 + m_Depth, -m_Depth, 0)
        xsPts(4) = New NAUtil.Gr3D.sPoint3D(m_Width / 2 - m_Depth, -m_Depth, 0)
        xsPts(5) = New NAUtil.Gr3D.sPoint3D(m_Width / 2, -0.2 * m_Depth, 0)
        xsPts(6) = New NAUtil.Gr3D.sPoint3D(m_Width / 2, 0, 0)
        xsPts(7) = New NAUtil.Gr3D.sPoint3D(-m_Width / 2, 0, 0)


        Dim inCumCL As NAUtil.Gr3D.sPoint3D
        ' Reference point half the depth below the top, (0, -1.75, 0) for depth 3.5, passed to the
        ' cross-section along with the extrusion from Z = 0 to Z = Ln.
        inCumCL = New NAUtil.Gr3D.sPoint3D(0, -m_Depth / 2, 0)
        Dim inXS As New sPolygonXS(xsPts, inCumCL, New NAUtil.Gr3D.sPoint3D(0, 0, 0), New NAUtil.Gr3D.sPoint3D(0, 0, Ln))
        Dim tmpMesh As NAUtil.Gr3D.cGMEntities
        tmpMesh = inXS.GetLocalMesh(inDS.MeshPrefs)
        ' The mesh is built in local coordinates along Z and only then placed onto the chord
        ' between the first and last centerline points.
        tmpMesh.AlignWithLine(m_CLPath(1), m_CLPath(cntPts))
        tmpMesh.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BriviNor.Core.BridgeObjectDisplayTags.Deck))
        tmpVEs.Add(tmpMesh)
        Return tmpVEs
    End Function

    Public Overrides Sub UpdateBounds(ByRef inB As ZENLELIX.NAUtil.Gr3D.sBounds3D)
    End Sub
    Public Overrides Sub Move(inDx As Double, inDy As Double, inDz As Double)
    End Sub

    ''' <summary>
    ''' The transom length equals the deck width.
    ''' </summary>
    Public Overridable Function GetTransomLength() As Double
        Return m_Width
    End Function

    ''' <summary>
    ''' The transom top depth equals the deck depth.
    ''' </summary>
    Public Overridable Function GetTransomTopDepth() As Double
        Return m_Depth
    End Function

    ''' <summary>
    ''' Sets the mesh length per length unit; a unit not listed in the cases keeps the current
    ''' value, which is 10 unless already changed.
    ''' </summary>
    Protected Sub SetDfeaultMeshParam()
        Dim fact As Double = 1
        Select Case NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case NAUtil.Common.eLengthUnitType.English, NAUtil.Common.eLengthUnitType.EnglishInches
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.English Then
                    fact = 1 / 12
                Else
                    fact = 1
                End If
                ' Imperial: 12 * 12 = 144 inches, which becomes 144 / 12 = 12 in feet.
                m_MeshL = 12 * 12 * fact
            Case NAUtil.Common.eLengthUnitType.Meter, NAUtil.Common.eLengthUnitType.Centimeter, NAUtil.Common.eLengthUnitType.Millimeter
                If NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Meter Then
                    fact = 1
                ElseIf NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Centimeter Then
                    fact = 100
                Else
                    fact = 1000
                End If
                ' Metric: 4 metres, which becomes 400 in centimetres and 4000 in millimetres.
                m_MeshL = 4 * fact
        End Select
    End Sub


#Region " cSubProperyObject overrides "

    ''' <summary>
    ''' Get <c>Me</c>'s subproperty objects.
    ''' </summary>
    ''' <returns>List of subproperty objects.</returns>
    <System.ComponentModel.Browsable(False)>
    Public Overrides Property SubPropertyObjects() As System.Collections.Generic.List(Of cSubProperyObject)
        Get
            ' A new list and a new tab are built on every get, so each tab always wraps the
            ' current deck and holds no stale state.
            Dim propVals As New System.Collections.Generic.List(Of cSubProperyObject)

            ' setup custom properties browser - each cSubProperyObject instance is a "Tab" of the custom properties browser.
            propVals.Add(New cTabProperties(Me, "Properties"))

            ' The setter below ignores its value, so the tab set cannot be replaced from outside.
            Return propVals
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of cSubProperyObject))
            ' do not allow setting
        End Set
    End Property


#End Region


End Class
