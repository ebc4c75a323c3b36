' Exposes the two-tower bridge's deck, cable sets, pylons, footings, piers, objects and materials
' as editable entries on a property-grid tab, and defines a ground element and a stage-group
' record. Every tab property reads and writes straight through to the parent object, so the tab
' holds no state of its own. A sorter fixes the listing order and a display-name attribute is
' bound to the tab type. cGround keeps three dimensions that are set by one of three routes:
' copied from another cGround, taken from the length unit in use, or passed in directly. Clone
' uses the copy route. cStageGroup pairs a name with an order number.
Option Explicit On
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.ZenvoTia
Imports System.ComponentModel

Partial Public Class cCableStayedBridgeTwoTowrs
    Inherits cObjectsModel

#Region " Property Tab Configuration "
    Partial Private Class cTabProperties
        Inherits cSubProperyObject


        ''' <summary>
        ''' Only runs the base visibility update. No property on this tab is shown or hidden
        ''' conditionally at this level.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()


            MyBase.UpdateBrowsableProperties()


        End Sub

#Region " Tab Properties Display Configuration "

        ''' <summary>
        ''' A display-name attribute specialised for this tab. MyType hands the base class
        ''' cTabProperties as the type the attribute belongs to.
        ''' </summary>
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

        ''' <summary>
        ''' Sets the order in which the tab lists its properties. Names come from lambdas rather
        ''' than string literals, so a renamed property is caught by the compiler here. Each generic
        ''' type argument must match the property's declared type: Double for Materials, cPylon for
        ''' Pylon1 and cBridgeComponents for the pier and footing entries.
        ''' </summary>
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase


            Public Sub New()
                MyBase.New()
                ' Scalar geometry and layout settings come first, then Deck, then the "1" group
                ' and the "2" group of cable set, pylon, footings, piers and pier footings, with
                ' Objects and Materials last.
                SortOrder = New String() {
                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.SpanL1),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.SpanLC),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.SpanL2),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.StartH1),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MidHc),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.EndH2),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.DeckW),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.DeckH),
                    GetPropertyName(Of cTabProperties, BridgeDeckXSTypes)(Function(obj) obj.DeckXSType),
                    GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.Nlanes),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.LaneWidth),
                    GetPropertyName(Of cTabProperties, StayCablePlanes)(Function(obj) obj.EndNPlanes),
                    GetPropertyName(Of cTabProperties, StayCablePlanes)(Function(obj) obj.MainNPlanes),
                    GetPropertyName(Of cTabProperties, StayCablePatternTypes)(Function(obj) obj.CablePattern),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PylonHeight),
                    GetPropertyName(Of cTabProperties, BridgePylonTypes)(Function(obj) obj.PylonType),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.FoundationDepth),
                    GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NPiersLeft),
                    GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NPiersRight),
                    GetPropertyName(Of cTabProperties, cBridgeDeck)(Function(obj) obj.Deck),
                    GetPropertyName(Of cTabProperties, cStayCablePatternSet)(Function(obj) obj.CableSetPier1),
                    GetPropertyName(Of cTabProperties, cPylon)(Function(obj) obj.Pylon1),
                    GetPropertyName(Of cTabProperties, cBridgeComponents)(Function(obj) obj.PylonFtngs1),
                    GetPropertyName(Of cTabProperties, cBridgeComponents)(Function(obj) obj.PiersStart),
                    GetPropertyName(Of cTabProperties, cBridgeComponents)(Function(obj) obj.PierFtngsStart),
                    GetPropertyName(Of cTabProperties, cStayCablePatternSet)(Function(obj) obj.CableSetPier2),
                    GetPropertyName(Of cTabProperties, cPylon)(Function(obj) obj.Pylon2),
                    GetPropertyName(Of cTabProperties, cBridgeComponents)(Function(obj) obj.PylonFtngs2),
                    GetPropertyName(Of cTabProperties, cBridgeComponents)(Function(obj) obj.PiersEnd),
                    GetPropertyName(Of cTabProperties, cBridgeComponents)(Function(obj) obj.PierFtngsEnd),
                    GetPropertyName(Of cTabProperties, cBridgeComponents)(Function(obj) obj.Objects),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Materials)
                }

            End Sub

        End Class

#End Region

        ''' <summary>
        ''' Like every wrapper below, Deck stores nothing itself. Get and set go straight to
        ''' Parent.Deck, so an edit in the grid changes the parent immediately. The Editor and
        ''' TypeConverter attributes choose how the value is edited and displayed.
        ''' </summary>
        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("Deck"),
         cDescriptionAttribute("Deck."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property Deck As cBridgeDeck
            Get
                Return Parent.Deck
            End Get
            Set(ByVal value As cBridgeDeck)
                Parent.Deck = value
            End Set
        End Property
        ''' <summary>
        ''' Found by name through the standard ShouldSerialize&lt;Property&gt; convention. Returning
        ''' False means the grid never shows the value in bold as changed from its default, and
        ''' designer serialization skips it. Every wrapper in this class follows the same pattern.
        ''' </summary>
        Private Function ShouldSerializeDeck() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("CableSetPier1"),
         cDescriptionAttribute("CableSetPier1."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property CableSetPier1 As cStayCablePatternSet
            Get
                ' Hands back the parent's cable set object itself, so edits made inside it in the
                ' grid reach the parent without the setter running.
                Return Parent.CableSetPier1
            End Get
            Set(ByVal value As cStayCablePatternSet)
                Parent.CableSetPier1 = value
            End Set
        End Property
        Private Function ShouldSerializeCableSetPier1() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Unlike the other object wrappers, Pylon1 and Pylon2 carry no Editor or TypeConverter
        ''' attribute, so the grid falls back to whatever editor and converter the cPylon type
        ''' provides.
        ''' </summary>
        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("Pylon1"),
         cDescriptionAttribute("Pylon1.")>
        Public Property Pylon1 As cPylon
            Get
                Return Parent.Pylon1
            End Get
            Set(ByVal value As cPylon)
                Parent.Pylon1 = value
            End Set
        End Property
        Private Function ShouldSerializePylon1() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("PylonFtngs1"),
         cDescriptionAttribute("PylonFtngs1."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property PylonFtngs1 As cBridgeComponents
            Get
                Return Parent.PylonFtngs1
            End Get
            Set(ByVal value As cBridgeComponents)
                Parent.PylonFtngs1 = value
            End Set
        End Property
        Private Function ShouldSerializePylonFtngs1() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("PiersStart"),
         cDescriptionAttribute("PiersStart."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property PiersStart As cBridgeComponents
            Get
                ' The pier and footing entries for the start side and the end side are separate
                ' properties on the parent, so changing one side never touches the other.
                Return Parent.PiersStart
            End Get
            Set(ByVal value As cBridgeComponents)
                Parent.PiersStart = value
            End Set
        End Property
        Private Function ShouldSerializePiersStart() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("PierFtngsStart"),
         cDescriptionAttribute("PierFtngsStart."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property PierFtngsStart As cBridgeComponents
            Get
                Return Parent.PierFtngsStart
            End Get
            Set(ByVal value As cBridgeComponents)
                Parent.PierFtngsStart = value
            End Set
        End Property
        Private Function ShouldSerializePierFtngsStart() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("CableSetPier2"),
         cDescriptionAttribute("CableSetPier2."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property CableSetPier2 As cStayCablePatternSet
            Get
                ' Mirrors CableSetPier1 against the parent's second cable set. The two are
                ' independent parent members.
                Return Parent.CableSetPier2
            End Get
            Set(ByVal value As cStayCablePatternSet)
                Parent.CableSetPier2 = value
            End Set
        End Property
        Private Function ShouldSerializeCableSetPier2() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("Pylon2"),
         cDescriptionAttribute("Pylon2.")>
        Public Property Pylon2 As cPylon
            Get
                ' Same plain attribute set as Pylon1, with no custom editor or converter.
                Return Parent.Pylon2
            End Get
            Set(ByVal value As cPylon)
                Parent.Pylon2 = value
            End Set
        End Property
        Private Function ShouldSerializePylon2() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("PylonFtngs2"),
         cDescriptionAttribute("PylonFtngs2."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property PylonFtngs2 As cBridgeComponents
            Get
                Return Parent.PylonFtngs2
            End Get
            Set(ByVal value As cBridgeComponents)
                Parent.PylonFtngs2 = value
            End Set
        End Property
        Private Function ShouldSerializePylonFtngs2() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("PiersEnd"),
         cDescriptionAttribute("PiersEnd."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property PiersEnd As cBridgeComponents
            Get
                Return Parent.PiersEnd
            End Get
            Set(ByVal value As cBridgeComponents)
                Parent.PiersEnd = value
            End Set
        End Property
        Private Function ShouldSerializePiersEnd() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("PierFtngsEnd"),
         cDescriptionAttribute("PierFtngsEnd."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property PierFtngsEnd As cBridgeComponents
            Get
                Return Parent.PierFtngsEnd
            End Get
            Set(ByVal value As cBridgeComponents)
                Parent.PierFtngsEnd = value
            End Set
        End Property
        Private Function ShouldSerializePierFtngsEnd() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("Objects"),
         cDescriptionAttribute("Objects."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property Objects As cBridgeComponents
            Get
                ' Objects uses the same cBridgeComponents type as the pier and footing entries and
                ' is listed after all of them by the sorter.
                Return Parent.Objects
            End Get
            Set(ByVal value As cBridgeComponents)
                Parent.Objects = value
            End Set
        End Property
        Private Function ShouldSerializeObjects() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Materials is a Double, yet it gets the same calculator editor and global converter as
        ''' the object wrappers. Values are written through to Parent.Materials with no range check.
        ''' </summary>
        <System.ComponentModel.Browsable(True),
         System.ComponentModel.ReadOnly(False),
         cCategoryAttribute("General\1"),
         cDisplayNameAttribute("Materials"),
         cDescriptionAttribute("Materials."),
         System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
        Public Property Materials As Double
            Get
                Return Parent.Materials
            End Get
            Set(ByVal value As Double)
                Parent.Materials = value
            End Set
        End Property
        Private Function ShouldSerializeMaterials() As Boolean
            Return False
        End Function

    End Class

#End Region

End Class 'cCableSatedBridgeTwoTowers
#Region " Ground Model "
''' <summary>
''' Holds three dimensions for a ground element on top of the cBridgeComponent base. When no cGround
''' source is given, the default sizes depend on the current database length unit. In the grid it
''' hides its own dimensions, and its mesh routine returns an empty-constructed entity collection.
''' </summary>
<cClassIDAttribute("7e0dc08d-96f4-410a-b12b-1472145c9tjc")>
Public Class cGround
    Inherits cBridgeComponent
#Region "Constants"
    Private Const s_ClassVersion As Integer = 1
#End Region

    ''' <summary>
    ''' The three dimensions are kept in whatever unit xApp.WorkUnits.DBLengthUnit reported when
    ''' defaults were set. The property setters below store values as given, with no conversion.
    ''' </summary>
    Private m_LengthLx As Double
    Private m_LengthLy As Double
    Private m_Thickness As Double

    ''' <summary>
    ''' Runs full initialisation by chaining to New(True).
    ''' </summary>
    Public Sub New()
        MyClass.New(True)
    End Sub

    ''' <summary>
    ''' Initialize is called only when DoInitialize is True. Passing False lets a caller build the
    ''' object and set every dimension itself.
    ''' </summary>
    Public Sub New(DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then
            Initialize()
        End If

    End Sub

    ''' <summary>
    ''' Copy constructor. InitializeMeFrom copies the three dimensions from value, or falls back to
    ''' unit-based defaults when value is Nothing.
    ''' </summary>
    Public Sub New(ByVal value As cGround)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Calls neither Initialize nor InitializeMeFrom. Only the name, the three dimensions and the
    ''' inherited origin fields m_X0, m_Y0 and m_Z0 are assigned, and the base is built through its
    ''' parameterless constructor implicitly.
    ''' </summary>
    Public Sub New(ByVal inName As String,
                   ByVal inLengthLx As Double,
                   ByVal inLengthLy As Double,
                   ByVal inThickness As Double,
                   ByVal inX0 As Double,
                   ByVal inY0 As Double,
                   ByVal inZ0 As Double)
        Name = inName
        m_LengthLx = inLengthLx
        m_LengthLy = inLengthLy
        m_Thickness = inThickness

        m_X0 = inX0
        m_Y0 = inY0
        m_Z0 = inZ0

    End Sub

    ''' <summary>
    ''' The base copy runs first, so inherited state is in place before this class's fields are set.
    ''' A source that is Nothing or not a cGround leaves doDefaultInitialization True and gets
    ''' unit-based defaults instead of raising an error.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim doDefaultInitialization As Boolean = True
        'Define custom copy code here
        If inValue Is Nothing = False Then
            Dim locValue As cGround = TryCast(inValue, cGround)
            If locValue Is Nothing = False Then
                doDefaultInitialization = False
                m_LengthLx = locValue.m_LengthLx
                m_LengthLy = locValue.m_LengthLy
                m_Thickness = locValue.m_Thickness
            End If

        End If

        If doDefaultInitialization = True Then
            InitializeDefaultValues()
        End If

    End Sub

    ''' <summary>
    ''' Chooses a multiplier from the database length unit and scales fixed base sizes by it. A unit
    ''' outside both Case lists matches nothing, so the dimensions keep their previous values.
    ''' </summary>
    Private Sub InitializeDefaultValues()

        Dim locMultiplier As Double = 1.0

        Select Case xApp.WorkUnits.DBLengthUnit

            Case eLengthUnitType.Feet, eLengthUnitType.FeetInch
                ' Trace: FeetInch gives 1/12, so Lx = Ly = 19700 / 12 ≈ 1641.67 and Thickness = 40
                ' / 12 ≈ 3.33. Feet keeps 19700, 19700 and 40.
                If xApp.WorkUnits.DBLengthUnit = eLengthUnitType.FeetInch Then
                    locMultiplier = 1.0 / 12.0
                Else
                    locMultiplier = 1.0
                End If
                m_LengthLx = 19700 * locMultiplier
                m_LengthLy = 19700 * locMultiplier
                m_Thickness = 40 * locMultiplier
            ' The metric multipliers are Meter 1, Centimeter 100 and Millimeter 1000. For example,
            ' a side length is 500 in metres, 50000 in centimetres and 500000 in millimetres.
            Case eLengthUnitType.Meter, eLengthUnitType.Centimeter, eLengthUnitType.Millimeter
                ' Thickness scales the same way as the sides: 1 in metres, 100 in centimetres and
                ' 1000 in millimetres.
                If xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Millimeter Then
                    locMultiplier = 1000.0
                ElseIf xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Centimeter Then
                    locMultiplier = 100.0
                Else
                    locMultiplier = 1.0
                End If
                m_LengthLx = 500 * locMultiplier
                m_LengthLy = 500 * locMultiplier
                m_Thickness = 1 * locMultiplier

        End Select

    End Sub

    Public Overrides Sub UpdateBounds(ByRef inB As sBounds3D)

    End Sub

    ''' <summary>
    ''' Goes through the copy constructor, so the clone gets these three dimensions plus whatever
    ''' the base InitializeMeFrom copies.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cGround(Me)
    End Function

    ''' <summary>
    ''' Hidden from the property grid. It can only be changed in code.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property LengthLx As Double
        Get
            Return m_LengthLx
        End Get
        Set(ByVal value As Double)
            m_LengthLx = value

        End Set
    End Property

    ''' <summary>
    ''' Hidden from the grid like LengthLx. The stored value is taken as given.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property LengthLy As Double
        Get
            Return m_LengthLy
        End Get
        Set(ByVal value As Double)
            m_LengthLy = value

        End Set
    End Property

    ''' <summary>
    ''' Hidden from the grid. There is no check against zero or negative values.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property Thickness As Double
        Get
            Return m_Thickness
        End Get
        Set(ByVal value As Double)
            m_Thickness = value

        End Set
    End Property

    ''' <summary>
    ''' Sets "Ground" as the mesh parent type on the caller's display settings. That change stays on
    ''' inDS after the call returns. It then returns a new cGMEntities built with 0.
    ''' </summary>
    Public Overrides Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities

        inDS.MeshPrefs.ParentType = "Ground"
        Return New cGMEntities(0)

    End Function

End Class
#End Region
''' <summary>
''' A simple record of a name and an order number, both public fields with no checks.
''' </summary>
Public Class cStageGroup
    Public Name As String
    Public Order As Integer

    ''' <summary>
    ''' Only Name is set here, so Order stays 0 until a caller assigns it.
    ''' </summary>
    Public Sub New(ByVal inName As String)
        Name = inName

    End Sub

End Class
