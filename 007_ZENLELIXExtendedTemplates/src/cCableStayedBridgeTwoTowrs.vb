' Models a three-span bridge with two pylons as a set of component objects: a deck, two pylons,
' piers in the left and right spans, pylon and pier foundations, and two stay-cable pattern sets.
' The graphics, bounds and SAP frame, shell, restraint and cable queries all walk the flat
' m_Objects container that holds these components. InitializeDefaultTemplate builds the components
' from the scalar parameters in a fixed order. The deck comes first because the stays hang from
' its cable paths. Piers and pylons come before their foundations and before the stays, because
' those read the pier and pylon centerlines. After edits made through the nested property-grid
' wrapper, UpdateMainObject regenerates only the parts that the public UpdateObject flags select
' and then points the m_Objects entries at the new instances; UpdateAfterEdit instead moves the
' existing parts into place. Copying deep-clones every component, and stream reads are guarded by
' a class version.
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Diagnostics
Imports System.Math
Imports System.Windows.Forms

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D

''' <summary>
''' Class cCableStayedBridgeTwoTowrs defines the specifications for Modeling the physical configuration and dimensions of  
''' a physical including the Span Length, Deck dimensions, Pier locations,  Pylons(H-frame,A-frame, etc.),Cable Patterns.etc.
''' </summary>
''' <remarks>
''' 1. The Model can be Interrogated to extract the Triangles and Linework required to Represent it Graphically along with
''' cSAPObject Data(Frame, Shell, Cable, Restraint, etc.) required to Map the Model for Performing Structural Analysis.
'''
''' 2. cCableStayedBridgeTwoTowrs Class Inherits from the cObjectsModel Class.  It provides "Modeling" Data required to define a
''' 2-Tower Cable Stayed Bridge, and Contains the Required Mechanism to Extract Triangles Linework and cSAPObjects Data Required
''' to Map it structurally.
'''
''' 3. The Scope of cCableStayedBridgeTwoTowrs is limited to the Modeling Data for the Model and Interrogations to Extract Triangles
''' Linework and Structural Data required to Display it Graphically,and Map it Structurally.
'''
''' 4. Orientation:  The Model is created such that the X-Y Plane is Horizontal and Normal to the direction of Gravity.  The Z-Axis
''' is positive in the opposite direction of Gravity.
'''
''' 5. Local Model Coordinates:  The Model is created with its Centerline origin located in the X-Y Plane, Coincident with the
''' Left End of the Deck Centerline at Pier1.  i.e. The Left End of the Deck Centerline is coincident with the Local Origin. The
''' Front of the Bridge( is selected as Pier1, and the Back(as Pier 2.
'''
''' 6. Class Level Variables are initialized with Data in The Inherited Class, MyBase.Initialize().  Then Data is then Re-Initialized
''' to produce the Model with the precise Modeling parameters required for this Class.
'''
''' 7. This is the Highest level Class in this Project.
''' </remarks>
<TypeConverter(GetType(cCableStayedBridgeTwoTowrs.PropertyNameSorter))>
<cClassID("d7bfdc7d-16f8-4c0d-8b30-864db8bfbe05")>
Public Class cCableStayedBridgeTwoTowrs
    Inherits cObjectsModel

    ''' <summary>
    ''' Version written by WriteSelf. ReadSelf rejects a stored version that is zero, negative or
    ''' greater than this value, so raise it when new data is streamed and add a matching read
    ''' branch.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 1

#Region "Member Properties"
    ''' <summary>
    ''' Sets the X station of Pylon1, because pylons are moved to X = SpanL1. It also sets the
    ''' spacing of the left piers (SpanL1 / NPiersLeft) and the X range of the left back-span stays.
    ''' With the defaults 100, 220 and 100 and an ApproxLFactor of 1, the bridge is 420 long.
    ''' </summary>
    Private m_SpanL1 As Double         'Span Length of the First Span
    <Browsable(False)>
    Public Property SpanL1() As Double
        Get
            Return (m_SpanL1)
        End Get
        Set(ByVal value As Double)
            m_SpanL1 = value
        End Set
    End Property

    ''' <summary>
    ''' Pylon2 sits at X = SpanL1 + SpanLC. Each main-span stay set reaches from 15% to 85% of half
    ''' this length away from its pylon, so the stay anchors of the two pylons stop short of the
    ''' midspan point from both sides.
    ''' </summary>
    Private m_SpanLC As Double         'Span Length of the Main/Center Span
    <Browsable(False)>
    Public Property SpanLC() As Double
        Get
            Return (m_SpanLC)
        End Get
        Set(ByVal value As Double)
            m_SpanLC = value
        End Set
    End Property

    ''' <summary>
    ''' Enters the geometry through TotalLength, the spacing of the right piers and the X range of
    ''' the right back-span stays. The right end of the deck lies at SpanL1 + SpanLC + SpanL2.
    ''' </summary>
    Private m_SpanL2 As Double         'Span Length of the Second Span
    <Browsable(False)>
    Public Property SpanL2() As Double
        Get
            Return (m_SpanL2)
        End Get
        Set(ByVal value As Double)
            m_SpanL2 = value
        End Set
    End Property

    ''' <summary>
    ''' Acts as the deck centerline elevation throughout this class. The deck path, the left pier
    ''' heights, the pylon construction heights, every stay anchor height and one Z grid line all
    ''' derive from it.
    ''' </summary>
    Private m_StartH1 As Double        'Height Elevation at the start (Side) Piers
    <Browsable(False)>
    Public Property StartH1() As Double
        Get
            Return (m_StartH1)
        End Get
        Set(ByVal value As Double)
            m_StartH1 = value
        End Set
    End Property

    Private m_MidHc As Double          'Height Elevation at the middle or Center of the Deck
    <Browsable(False)>
    Public Property MidHc() As Double
        Get
            Return (m_MidHc)
        End Get
        Set(ByVal value As Double)
            m_MidHc = value
        End Set
    End Property

    ''' <summary>
    ''' Sizes the right piers: they are EndH2 - DeckH tall, and EndH2 / 10 is passed as a section
    ''' value. UpdatePiers uses it for their base Z0. GenDefaultPiersEnd also shifts those piers
    ''' vertically by StartH1 - EndH2, which is zero when the two elevations match.
    ''' </summary>
    Private m_EndH2 As Double          'Height Elevation at the end (Side) Piers
    <Browsable(False)>
    Public Property EndH2() As Double
        Get
            Return (m_EndH2)
        End Get
        Set(ByVal value As Double)
            m_EndH2 = value
        End Set
    End Property

    ''' <summary>
    ''' Drives many proportions besides the deck itself. These include the pier section value DeckW
    ''' / 2, the pylon leg spacing (DeckW plus a multiple of the leg width), the single-leg footing
    ''' side (0.75 × DeckW) and the Y grid lines at ±DeckW / 2.
    ''' </summary>
    Private m_DeckW As Double 'Overall Width of the Deck
    <Browsable(False)>
    Public Property DeckW() As Double
        Get
            Return (m_DeckW)
        End Get
        Set(ByVal value As Double)
            m_DeckW = value
        End Set
    End Property

    ''' <summary>
    ''' Subtracted from StartH1 or EndH2 to get pier heights, and from StartH1 for several pylon
    ''' construction heights. A DeckH close to or above the deck elevation therefore drives those
    ''' heights to zero or below.
    ''' </summary>
    Private m_DeckH As Double        'Overall Height (Thickness ) of the Deck
    <Browsable(False)>
    Public Property DeckH() As Double
        Get
            Return (m_DeckH)
        End Get
        Set(ByVal value As Double)
            m_DeckH = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the deck class in GenDefaultDeck: BeamSlab gives cGirderSlabDeck and BoxGirderRC
    ''' gives cSingleCellBoxDeck. UpdateMainObject casts m_Deck to the class that matches this
    ''' value, so the value must agree with the deck actually held.
    ''' </summary>
    Private m_DeckXSType As BridgeDeckXSTypes   'An ENUM of Various Deck "Construction" Types
    <Browsable(False)>
    Public Property DeckXSType() As BridgeDeckXSTypes
        Get
            Return (m_DeckXSType)
        End Get
        Set(ByVal value As BridgeDeckXSTypes)
            m_DeckXSType = value
        End Set
    End Property

    Private m_Nlanes As Integer        'Number of "Traffic-Lanes" on the deck
    <Browsable(False)>
    Public Property Nlanes() As Integer
        Get
            Return (m_Nlanes)
        End Get
        Set(ByVal value As Integer)
            m_Nlanes = value
        End Set
    End Property

    Private m_LaneWidth As Double      'Standard "Traffic-Lane" Width
    <Browsable(False)>
    Public Property LaneWidth() As Double
        Get
            Return (m_LaneWidth)
        End Get
        Set(ByVal value As Double)
            m_LaneWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Number of cable planes for the two back-span stay sets. DoublePlane hangs cables from the
    ''' deck's right and left cable paths; NoPlanes uses its center path. GenDefaultPylons forces
    ''' this to DoublePlane for an H-frame pylon.
    ''' </summary>
    Private m_EndNPlanes As StayCablePlanes
    <Browsable(False)>
    Public Property EndNPlanes() As StayCablePlanes
        Get
            Return (m_EndNPlanes)
        End Get
        Set(ByVal value As StayCablePlanes)
            m_EndNPlanes = value
        End Set
    End Property

    ''' <summary>
    ''' The same choice for the two main-span stay sets. It is read separately from EndNPlanes, so
    ''' back and main spans may differ, and it is also forced to DoublePlane for an H-frame pylon.
    ''' </summary>
    Private m_MainNPlanes As StayCablePlanes
    <Browsable(False)>
    Public Property MainNPlanes() As StayCablePlanes
        Get
            Return (m_MainNPlanes)
        End Get
        Set(ByVal value As StayCablePlanes)
            m_MainNPlanes = value
        End Set
    End Property

    ''' <summary>
    ''' In GenDefaultStays this picks the vertical extent of each stay set's anchor zone on the
    ''' pylon: Fan gives the shortest zone, Harp a taller one, and Parallel a zone derived from the
    ''' horizontal spread for some pylon types. UpdateStays copies it onto every set's PatternType.
    ''' </summary>
    Private m_CablePattern As StayCablePatternTypes   'An ENUM of Various strayCable Arrangements
    <Browsable(False)>
    Public Property CablePattern() As StayCablePatternTypes
        Get
            Return (m_CablePattern)
        End Get
        Set(ByVal value As StayCablePatternTypes)
            m_CablePattern = value
        End Set
    End Property


    ''' <summary>
    ''' Overall pylon height. All pylon section sizes scale from it, for example height / 30 for the
    ''' top width. Stay anchor heights are measured over PylonHeight - StartH1, the part of the
    ''' pylon above the deck, which is 110 with the defaults.
    ''' </summary>
    Private m_PylonHeight As Double    'Overall Pylon Height
    <Browsable(False)>
    Public Property PylonHeight() As Double
        Get
            Return (m_PylonHeight)
        End Get
        Set(ByVal value As Double)
            m_PylonHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the pylon class and which pylon centerlines feed the stays and foundations. Every
    ''' DirectCast on m_Pylon1 and m_Pylon2 keyed by this value throws unless the pylons were built
    ''' from the same value.
    ''' </summary>
    Private m_PylonType As BridgePylonTypes
    <Browsable(False)>
    Public Property PylonType() As BridgePylonTypes
        Get
            Return (m_PylonType)
        End Get
        Set(ByVal value As BridgePylonTypes)
            m_PylonType = value
        End Set
    End Property

    ''' <summary>
    ''' Copied onto the FootingType of every pylon footing or pile cap that
    ''' GenDefaultPylonFoundations creates.
    ''' </summary>
    Private m_PylonFootingType As FootingTypes
    <Browsable(False)>
    Public Property PylonFootingType() As FootingTypes
        Get
            Return (m_PylonFootingType)
        End Get
        Set(ByVal value As FootingTypes)
            m_PylonFootingType = value
        End Set
    End Property

    ''' <summary>
    ''' Also used as the pile length of every cPileGroup and as the lowest Z grid line, at
    ''' -FoundationDepth.
    ''' </summary>
    Private m_FoundationDepth As Double 'Depth below the Local Origin to the Bottom of the Deep Foundations for Both Pylons and Piers
    <Browsable(False)>
    Public Property FoundationDepth() As Double
        Get
            Return (m_FoundationDepth)
        End Get
        Set(ByVal value As Double)
            m_FoundationDepth = value
        End Set
    End Property

    ''' <summary>
    ''' Footing creates cFooting pads under the pylons; PileGroup and PileSingle both create
    ''' cPileGroup pile caps. Pier footings are cFooting whatever this value is.
    ''' </summary>
    Private m_FoundationType As FoundationTypes '"Single" Pile or "Multi-Pile-Group"
    <Browsable(False)>
    Public Property FoundationType() As FoundationTypes
        Get
            Return (m_FoundationType)
        End Get
        Set(ByVal value As FoundationTypes)
            m_FoundationType = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the pier class. Only the rectangular types receive dimensions at construction; the
    ''' circular types use their parameterless constructors. GenDefaultPierFoundations casts each
    ''' pier to the class that matches this value.
    ''' </summary>
    Private m_PierType As BridgePierType      'An ENUM of Various Pier Shape Types
    <Browsable(False)>
    Public Property PierType() As BridgePierType
        Get
            Return (m_PierType)
        End Get
        Set(ByVal value As BridgePierType)
            m_PierType = value
        End Set
    End Property

    ''' <summary>
    ''' Copied onto the FootingType of every pier footing.
    ''' </summary>
    Private m_PierFootingType As FootingTypes
    <Browsable(False)>
    Public Property PierFootingType() As FootingTypes
        Get
            Return (m_PierFootingType)
        End Get
        Set(ByVal value As FootingTypes)
            m_PierFootingType = value
        End Set
    End Property

    ''' <summary>
    ''' Number of piers spread evenly over the left span, starting at X = 0. Pier J sits at J ×
    ''' SpanL1 / NPiersLeft, so two piers with SpanL1 100 stand at 0 and 50. Zero or a negative
    ''' count generates no piers.
    ''' </summary>
    Private m_NPiersLeft As Integer
    <Browsable(False)>
    Public Property NPiersLeft() As Integer
        Get
            Return (m_NPiersLeft)
        End Get
        Set(ByVal value As Integer)
            m_NPiersLeft = value
        End Set
    End Property

    ''' <summary>
    ''' Mirror of NPiersLeft, measured back from the right end. Pier J sits at TotalLength - J ×
    ''' SpanL2 / NPiersRight, which gives 420 and 370 with the defaults.
    ''' </summary>
    Private m_NPiersRight As Integer
    <Browsable(False)>
    Public Property NPiersRight() As Integer
        Get
            Return (m_NPiersRight)
        End Get
        Set(ByVal value As Integer)
            m_NPiersRight = value
        End Set
    End Property

    ''' <summary>
    ''' The deck's centerline path, width and depth define the right, left and center cable paths
    ''' that the stay sets hang from. InitializeDefaultTemplate points its StartStays and EndStays
    ''' at the two cable sets.
    ''' </summary>
    Private m_Deck As cBridgeDeck  'See the Deck XSection Classes
    <Browsable(False)>
    Public Property Deck() As cBridgeDeck

        Get
            Return (m_Deck)
        End Get
        Set(ByVal value As cBridgeDeck)
            m_Deck = value
        End Set
    End Property

    ''' <summary>
    ''' Stay cables of Pylon1, split into BackSpanSet over the left span and MainSpanSet toward
    ''' midspan. GenDefaultStays replaces this instance, so every holder of the old one must be
    ''' pointed at the new one, including m_Objects and the deck's StartStays.
    ''' </summary>
    Private m_CableSetPier1 As cStayCablePatternSet
    <Browsable(False)>
    Public Property CableSetPier1() As cStayCablePatternSet
        Get
            Return (m_CableSetPier1)
        End Get
        Set(ByVal value As cStayCablePatternSet)
            m_CableSetPier1 = value
        End Set
    End Property

    ''' <summary>
    ''' Placed at X = SpanL1. Its concrete class matches PylonType, and its centerlines anchor the
    ''' Pylon1 stays and locate the Pylon1 foundations.
    ''' </summary>
    Private m_Pylon1 As cPylon  'Sub/Menu Bridge Pylon Object
    <Browsable(False)>
    Public Property Pylon1() As cPylon
        Get
            Return (m_Pylon1)
        End Get
        Set(ByVal value As cPylon)
            m_Pylon1 = value
        End Set
    End Property

    ''' <summary>
    ''' Holds one footing for a single-leg or diamond pylon, or two footings (right leg, then left
    ''' leg) for an H-frame or A-frame. UpdateTreeView reads element 0, so the list must not be
    ''' empty when the tree is built.
    ''' </summary>
    Private m_PylonFtngs1 As cBridgeComponents  'Pile Cap'(s) located below the Left Pylon
    <Browsable(False)>
    Public Property PylonFtngs1() As cBridgeComponents
        Get
            Return (m_PylonFtngs1)
        End Get
        Set(ByVal value As cBridgeComponents)
            m_PylonFtngs1 = value
        End Set
    End Property

    ''' <summary>
    ''' Left-span piers in generation order. Index J pairs with index J of PierFtngsStart in the
    ''' foundation routines.
    ''' </summary>
    Private m_PiersStart As cBridgeComponents              '"Column-Type" Pier located under the Left Span Deck
    <Browsable(False)>
    Public Property PiersStart() As cBridgeComponents
        Get
            Return (m_PiersStart)
        End Get
        Set(ByVal value As cBridgeComponents)
            m_PiersStart = value
        End Set
    End Property

    ''' <summary>
    ''' One cFooting per left pier, placed at the bottom point of that pier's centerline.
    ''' </summary>
    Private m_PierFtngsStart As cBridgeComponents          'Pile Cap'(s) located below the Left End Pier
    <Browsable(False)>
    Public Property PierFtngsStart() As cBridgeComponents
        Get
            Return (m_PierFtngsStart)
        End Get
        Set(ByVal value As cBridgeComponents)
            m_PierFtngsStart = value
        End Set
    End Property

    ''' <summary>
    ''' Stay cables of Pylon2: MainSpanSet toward midspan and BackSpanSet over the right span.
    ''' InitializeDefaultTemplate assigns this set to the deck's EndStays.
    ''' </summary>
    Private m_CableSetPier2 As cStayCablePatternSet
    <Browsable(False)>
    Public Property CableSetPier2() As cStayCablePatternSet
        Get
            Return (m_CableSetPier2)
        End Get
        Set(ByVal value As cStayCablePatternSet)
            m_CableSetPier2 = value
        End Set
    End Property

    ''' <summary>
    ''' Placed at X = SpanL1 + SpanLC. In m_Objects this pylon must come after Pylon1, because
    ''' UpdateMainObject maps the first pylon it finds there to m_Pylon1 and any later one to
    ''' m_Pylon2.
    ''' </summary>
    Private m_Pylon2 As cPylon          'Sub/Menu Bridge Pylon Object
    <Browsable(False)>
    Public Property Pylon2() As cPylon
        Get
            Return (m_Pylon2)
        End Get
        Set(ByVal value As cPylon)
            m_Pylon2 = value
        End Set
    End Property

    ''' <summary>
    ''' Same layout as PylonFtngs1 but for Pylon2: one footing for a single-leg or diamond pylon, or
    ''' right-leg then left-leg footings for the two-leg types.
    ''' </summary>
    Private m_PylonFtngs2 As cBridgeComponents        'Pile Cap'(s) located below the Right Pylon
    <Browsable(False)>
    Public Property PylonFtngs2() As cBridgeComponents
        Get
            Return (m_PylonFtngs2)
        End Get
        Set(ByVal value As cBridgeComponents)
            m_PylonFtngs2 = value
        End Set
    End Property

    ''' <summary>
    ''' Right-span piers, the first at the bridge's right end. Index J pairs with index J of
    ''' PierFtngsEnd.
    ''' </summary>
    Private m_PiersEnd As cBridgeComponents         '"Column-Type" Pier located under the Right Deck
    <Browsable(False)>
    Public Property PiersEnd() As cBridgeComponents
        Get
            Return (m_PiersEnd)
        End Get
        Set(ByVal value As cBridgeComponents)
            m_PiersEnd = value
        End Set
    End Property

    ''' <summary>
    ''' One cFooting per right pier, in the same order as PiersEnd.
    ''' </summary>
    Private m_PierFtngsEnd As cBridgeComponents 'Pile Cap'(s) located below the Right End Pier
    <Browsable(False)>
    Public Property PierFtngsEnd() As cBridgeComponents
        Get
            Return (m_PierFtngsEnd)
        End Get
        Set(ByVal value As cBridgeComponents)
            m_PierFtngsEnd = value
        End Set
    End Property

    ''' <summary>
    ''' The triangle, line, bounds and SAP object queries walk only this list, not the named fields.
    ''' A component therefore counts only once it is added here, and it must be the same instance as
    ''' its field; UpdateMainObject restores that link after regeneration.
    ''' </summary>
    Private m_Objects As cBridgeComponents             'An Object Container that holds All the Sub ModelsObjects
    <Browsable(False)>
    Public Property Objects() As cBridgeComponents
        Get
            Return (m_Objects)
        End Get
        Set(ByVal value As cBridgeComponents)
            m_Objects = value
        End Set
    End Property

    Private m_Materials As Double
    <Browsable(False)>
    Public Property Materials() As Double
        Get
            Return (m_Materials)
        End Get
        Set(ByVal value As Double)
            m_Materials = value
        End Set
    End Property

    ''' <summary>
    ''' Edit flags read by UpdateMainObject to decide which parts to regenerate. That method sets
    ''' some of them itself (pier start and end, cable pattern, foundation) as consequences of
    ''' others, but it never clears any, so the caller resets them between edits.
    ''' </summary>
    Public UpdateObjectSpans As Boolean
    Public UpdateObjectHeights As Boolean
    Public UpdateObjectDeck As Boolean
    Public UpdateObjectDeckType As Boolean
    Public UpdateObjectPier As Boolean
    Public UpdateObjectPierStart As Boolean
    Public UpdateObjectPierEnd As Boolean
    Public UpdateObjectPylon As Boolean
    Public UpdateObjectCablePatternType As Boolean
    Public UpdateObjectCablePattern As Boolean
    Public UpdateObjectFoundation As Boolean

#End Region

#Region "Initialize and Clone"
    ''' <summary>
    ''' Parameterless construction runs the initializing path below.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' With DoInitialize False, MyBase.Initialize is skipped and every field stays at its .NET
    ''' default (zero or Nothing) until the caller fills it. The base is constructed with False
    ''' here, so this constructor alone decides whether initialization runs.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize = True Then
            MyBase.Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Copy constructor: builds an uninitialized base and then copies from value through
    ''' InitializeMeFrom. Clone uses this path.
    ''' </summary>
    Public Sub New(ByVal value As cCableStayedBridgeTwoTowrs)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Initializes this structure/cCableStayedBridgeTwoTowrs Class Object by either by
    ''' Assigning data from the passed value Parameter, or to default values.
    ''' </summary>
    ''' <param name="inValue"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        ' The base copies its own state first; the code below then fills the bridge fields.
        MyBase.InitializeMeFrom(inValue) 'Calls the Base Class Initialization

        ' Falls back to defaults when inValue is Nothing. In release builds, where Debug.Assert is
        ' compiled out, it also falls back when inValue is another cModelBase type, since TryCast
        ' then yields Nothing.
        Dim initToDefault As Boolean = True
        If inValue IsNot Nothing Then
            Debug.Assert(TypeOf (inValue) Is cCableStayedBridgeTwoTowrs)
            Dim value As cCableStayedBridgeTwoTowrs = TryCast(inValue, cCableStayedBridgeTwoTowrs)
            If value IsNot Nothing Then
                initToDefault = False

                ' Scalar parameters and enum choices are copied by value.
                m_SpanL1 = value.m_SpanL1
                m_SpanLC = value.m_SpanLC
                m_SpanL2 = value.m_SpanL2
                m_StartH1 = value.m_StartH1
                m_MidHc = value.m_MidHc
                m_EndH2 = value.m_EndH2
                m_DeckW = value.m_DeckW
                m_DeckH = value.m_DeckH
                m_DeckXSType = value.m_DeckXSType
                m_Nlanes = value.m_Nlanes
                m_LaneWidth = value.m_LaneWidth
                m_EndNPlanes = value.m_EndNPlanes
                m_MainNPlanes = value.m_MainNPlanes
                m_CablePattern = value.m_CablePattern
                m_PylonHeight = value.m_PylonHeight
                m_PylonType = value.m_PylonType
                m_PylonFootingType = value.m_PylonFootingType
                m_FoundationDepth = value.m_FoundationDepth
                m_FoundationType = value.m_FoundationType
                m_PierType = value.m_PierType
                m_PierFootingType = value.m_PierFootingType
                m_NPiersLeft = value.m_NPiersLeft
                m_NPiersRight = value.m_NPiersRight

                ' Each component is cloned so the copy can be edited without moving parts of the
                ' source. The DirectCasts recover the concrete field types from Clone's return
                ' value. A source whose component is Nothing throws a NullReferenceException here.
                m_Deck = DirectCast(value.m_Deck.Clone(), cBridgeDeck)
                m_CableSetPier1 = DirectCast(value.m_CableSetPier1.Clone(), cStayCablePatternSet)
                m_Pylon1 = DirectCast(value.m_Pylon1.Clone(), cPylon)
                m_PylonFtngs1 = value.m_PylonFtngs1.Clone()
                m_PiersStart = value.m_PiersStart.Clone()
                m_PierFtngsStart = value.m_PierFtngsStart.Clone()
                m_CableSetPier2 = DirectCast(value.m_CableSetPier2.Clone(), cStayCablePatternSet)
                m_Pylon2 = DirectCast(value.m_Pylon2.Clone(), cPylon)
                m_PylonFtngs2 = value.m_PylonFtngs2.Clone()
                m_PiersEnd = value.m_PiersEnd.Clone()
                m_PierFtngsEnd = value.m_PierFtngsEnd.Clone()

                ' m_Objects is rebuilt from the new clones rather than cloned itself, so it holds
                ' the same instances as the copy's fields. The order (pylons, pylon footings,
                ' piers, pier footings, deck, cable sets) matches InitializeDefaultTemplate and
                ' puts Pylon1 before Pylon2.
                m_Objects = New cBridgeComponents

                m_Objects.Add(m_Pylon1)
                m_Objects.Add(m_Pylon2)
                For J As Integer = 0 To m_PylonFtngs1.Count - 1
                    m_Objects.Add(m_PylonFtngs1(J))
                Next
                For J As Integer = 0 To m_PylonFtngs2.Count - 1
                    m_Objects.Add(m_PylonFtngs2(J))
                Next
                For J As Integer = 0 To m_PiersStart.Count - 1
                    m_Objects.Add(m_PiersStart(J))
                Next
                For J As Integer = 0 To m_PiersEnd.Count - 1
                    m_Objects.Add(m_PiersEnd(J))
                Next
                For J As Integer = 0 To m_PierFtngsStart.Count - 1
                    m_Objects.Add(m_PierFtngsStart(J))
                Next
                For J As Integer = 0 To m_PierFtngsEnd.Count - 1
                    m_Objects.Add(m_PierFtngsEnd(J))
                Next
                m_Objects.Add(m_Deck)
                m_Objects.Add(m_CableSetPier1)
                m_Objects.Add(m_CableSetPier2)

                m_Materials = value.m_Materials
            End If
        End If

        ' Defaults are scaled by xApp.ApproxLFactor. With a factor of 1, the spans are 100, 220
        ' and 100 and the deck centerline sits at elevation 30 along its whole length.
        If initToDefault = True Then
            MyBase.Name = "Cable Stayed Bridge"

            m_SpanL1 = 100 * xApp.ApproxLFactor 'Span Length of the First Span
            m_SpanLC = 220 * xApp.ApproxLFactor 'Span Length of the centerthird(Main) Span
            m_SpanL2 = 100 * xApp.ApproxLFactor 'Span Length of the Second Span

            m_StartH1 = 30 * xApp.ApproxLFactor 'Local Z Coordinate at the Deck Centerline, a distance of L1 from Grid-1
            m_MidHc = 30 * xApp.ApproxLFactor   'Local Z-coordinate at the Deck Centerline, a distance of (L1 + Lc/2) from Grid-1
            m_EndH2 = 30 * xApp.ApproxLFactor   'Local Z-coordinate at the Deck Centerline, a distance of L1 + Lc + L2 from Grid-1

            ' A deck width of 30 and depth of 3.5 put the deck underside at 30 - 3.5 = 26.5, which
            ' is the default pier height, and give a pier section value of 15.
            m_DeckW = 30 * xApp.ApproxLFactor 'Deck Width
            m_DeckH = 3.5 * xApp.ApproxLFactor 'Deck Height (thickness
            m_DeckXSType = BridgeDeckXSTypes.BeamSlab 'Reinforced Concrete Pan-Girder Deck

            m_Nlanes = 6
            m_LaneWidth = 3.2 * xApp.ApproxLFactor

            ' Both spans default to two cable planes with a harp pattern. On the default diamond
            ' pylons this gives an anchor zone 27.5 tall, from 107 up to 134.5.
            m_EndNPlanes = StayCablePlanes.DoublePlane
            m_MainNPlanes = StayCablePlanes.DoublePlane
            m_CablePattern = StayCablePatternTypes.Harp

            ' With a factor of 1, the pylon rises 140 - 30 = 110 above the deck, the height over
            ' which stay anchor positions are measured.
            m_PylonHeight = 140 * xApp.ApproxLFactor
            m_PylonType = BridgePylonTypes.DiamondFrame
            m_PylonFootingType = FootingTypes.Individual

            m_FoundationDepth = 40 * xApp.ApproxLFactor
            m_FoundationType = FoundationTypes.PileGroup

            m_PierType = BridgePierType.RectSolid
            m_PierFootingType = FootingTypes.Individual
            ' Two piers per side by default: at X 0 and 50 on the left, and at X 420 and 370 on
            ' the right.
            m_NPiersLeft = 2
            m_NPiersRight = 2

            ' The deck, pylons and cable sets created here are placeholders that the GenDefault
            ' routines replace with new objects. The component collections are kept and are
            ' cleared and refilled in place.
            m_Deck = New cBridgeDeck
            m_CableSetPier1 = New cStayCablePatternSet

            m_Pylon1 = New cPylon
            m_PylonFtngs1 = New cBridgeComponents
            m_PiersStart = New cBridgeComponents
            m_PierFtngsStart = New cBridgeComponents

            m_CableSetPier2 = New cStayCablePatternSet
            m_Pylon2 = New cPylon
            m_PylonFtngs2 = New cBridgeComponents
            m_PiersEnd = New cBridgeComponents
            m_PierFtngsEnd = New cBridgeComponents

            ' m_Objects starts empty, so a default-constructed model has no components to draw or
            ' export until InitializeDefaultTemplate fills it.
            m_Objects = New cBridgeComponents

            m_Materials = 0

        End If
    End Sub

    ''' <summary>
    ''' Returns a deep copy built by the copy constructor.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cCableStayedBridgeTwoTowrs(Me)
    End Function
#End Region

#Region "Reading and Writing to StreamData"
    ''' <summary>
    ''' Reads in the order WriteSelf writes: start marker, class version, base data, end marker.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        If stream Is Nothing Then Throw New cException(cException.eType.WriterIsNothing)
        With stream
            .ReadStart()
            Dim ClassVersion As Integer
            .Read("s_ClassVersion", ClassVersion)

            ' A version of zero or below, or one newer than this build's s_ClassVersion, is
            ' rejected right after the version number is read.
            If ClassVersion <= 0 OrElse ClassVersion > s_ClassVersion Then _
               Throw New cException(cException.eType.UnsupportedClassVersion)

            ' Version 1 carries only the base-class data, so new bridge data needs a new version
            ' number and a branch here.
            If ClassVersion <= 1 Then
                MyBase.ReadSelf(stream)
            Else
                Throw New cException(cException.eType.UnsupportedClassVersion)
            End If
            'Next item to read here....
            '"Keep Reading until ClassVersion is exhausted"
            .ReadEnd()
        End With
    End Sub


    ''' <summary>
    ''' Writes the runtime type name as the start tag, then the class version, then the base data;
    ''' ReadSelf must consume the same sequence.
    ''' </summary>
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cException.eType.WriterIsNothing)

        stream.WriteStart(Me.GetType.ToString)

        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream
            MyBase.WriteSelf(stream)
            'Next item to write goes here....
            '"Keep Writing until ClassVersion is exhausted"
            .WriteEnd()
        End With
    End Sub
#End Region

#Region "Member Procedures and Functions"

    ''' <summary>
    ''' Returns the total length of the Bridge, the sum of the three span lengths
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TotalLength() As Double
        ' With the defaults, 100 + 220 + 100 = 420. The deck end, the first right pier and the
        ' last X grid line all use this value.
        Return (m_SpanL1 + m_SpanLC + m_SpanL2)
    End Function

    ''' <summary>
    ''' Returns Geometric Interrogation Values in the form of a concrete Class(cModelForSAP) Object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetModelForSAP() As cModelForSAP
        ' This overload fixes the mesh choices: frame pylons, frame-and-shell deck, shell
        ' footings, frame piles and line-spring soil.
        Dim ModelForSAP As New cModelForSAP

        Dim opts As New sSAPMeshOptions With {.Pylons = MeshForPylons.Frame,
                                            .Deck = MeshForDeck.FrameAndShell,
                                            .Footings = MeshForFooting.Shell,
                                            .Piles = MeshForPiles.Frame,
                                            .Soil = MeshForSoil.LineSpring}

        ' Frames, shells, restraints, cables and grids are gathered independently from the same
        ' options; each of the first four walks m_Objects.
        ModelForSAP.Frames = GetFrameObjectsForSAP(opts)
        ModelForSAP.Shells = GetShellObjectsForSAP(opts)
        ModelForSAP.Restraints = GetRestraintsForSAP(opts)
        ModelForSAP.Cables = GetCableObjectsForSAP(opts)
        ModelForSAP.Grids = GetGridsForSAP(opts)

        Return ModelForSAP
    End Function

    ''' <summary>
    ''' Returns Geometric Interrogation Values in the form of a concrete Class(cModelForSAP) Object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetModelForSAP(inMeshForPylons As MeshForPylons,
                                   inMeshForDeck As MeshForDeck,
                                   ByVal inMeshForFootings As MeshForFooting,
                                   inMeshForFiles As MeshForPiles,
                                   inMeshForSoil As MeshForSoil) As cModelForSAP
        ' Same assembly as the parameterless overload, but the caller chooses the mesh options,
        ' which are packed into one sSAPMeshOptions.
        Dim ModelForSAP As New cModelForSAP

        Dim opts As New sSAPMeshOptions With {.Pylons = inMeshForPylons,
                                            .Deck = inMeshForDeck,
                                            .Footings = inMeshForFootings,
                                            .Piles = inMeshForFiles,
                                            .Soil = inMeshForSoil}

        ModelForSAP.Frames = GetFrameObjectsForSAP(opts)
        ModelForSAP.Shells = GetShellObjectsForSAP(opts)
        ModelForSAP.Restraints = GetRestraintsForSAP(opts)
        ModelForSAP.Cables = GetCableObjectsForSAP(opts)
        ModelForSAP.Grids = GetGridsForSAP(opts)

        Return ModelForSAP
    End Function

    ''' <summary>
    ''' Builds the full default model from the scalar parameters. Order matters here: the deck comes
    ''' first because the stays use its cable paths, piers come before pier foundations, and pylons
    ''' come before stays and pylon foundations because those read the centerlines. Returns True in
    ''' every case.
    ''' </summary>
    Public Overloads Function InitializeDefaultTemplate() As Boolean
        ' A fresh container, so repeated calls do not pile up components.
        m_Objects = New cBridgeComponents

        GenDefaultDeck()

        GenDefaultPiersStart()
        GenDefaultPiersEnd()

        GenDefaultPylons()
        ' Pylons are added first, so Pylon1 precedes Pylon2 in m_Objects, the order that
        ' UpdateMainObject relies on when it re-points pylon entries.
        m_Objects.Add(m_Pylon1)
        m_Objects.Add(m_Pylon2)

        GenDefaultStays()

        GenDefaultPylonFoundations()

        GenDefaultPierFoundations()

        ' Linked only after GenDefaultStays, because that routine replaces both cable-set
        ' instances.
        m_Deck.StartStays = m_CableSetPier1
        m_Deck.EndStays = m_CableSetPier2

        ' The remaining parts are appended in the same order as the copy path in InitializeMeFrom.
        For J As Integer = 0 To m_PylonFtngs1.Count - 1
            m_Objects.Add(m_PylonFtngs1(J))
        Next
        For J As Integer = 0 To m_PylonFtngs2.Count - 1
            m_Objects.Add(m_PylonFtngs2(J))
        Next

        For J As Integer = 0 To m_PiersStart.Count - 1
            m_Objects.Add(m_PiersStart(J))
        Next
        For J As Integer = 0 To m_PiersEnd.Count - 1
            m_Objects.Add(m_PiersEnd(J))
        Next

        For J As Integer = 0 To m_PierFtngsStart.Count - 1
            m_Objects.Add(m_PierFtngsStart(J))
        Next
        For J As Integer = 0 To m_PierFtngsEnd.Count - 1
            m_Objects.Add(m_PierFtngsEnd(J))
        Next

        m_Objects.Add(m_Deck)
        m_Objects.Add(m_CableSetPier1)
        m_Objects.Add(m_CableSetPier2)

        Return True
    End Function


    ''' <summary>
    ''' When m_objects are changed directly, the main object will be automatically updated
    ''' For the Curve Linear component objects that are saved on the main object (, manual updating are required.
    ''' The Main Object is updated by replace the objects on the Main Objects with objects with the new values. This procedure updates :
    ''' the deck geometriy, pier geometriy and location, pylon geometriy and location, cable layouts, pile cap location, 
    ''' </summary>
    Public Sub UpdateAfterEdit()
        ' Runs in dependency order. The deck path and pier elevations come first, then the pylon
        ' positions, then the stays and foundations, which read the moved pylon and pier
        ' centerlines.
        UpdateDeck()
        UpdatePiers()
        UpdatePylons()
        UpdateStays()
        UpdatePylonFoundations()
        UpdatePierFoundations()
    End Sub

    ''' <summary>
    ''' Builds a fixed hierarchy under inNode: deck, pylons, left and right piers, the four stay
    ''' sets, pylon foundations and pier foundations. Each leaf's Tag holds its component object, so
    ''' a selected node leads straight to that object. Each pylon foundation node shows only element
    ''' 0 of its footing list.
    ''' </summary>
    Public Overrides Sub UpdateTreeView(inNode As TreeNode, Optional inAddChildren As Boolean = True)

        AddToTreeNode(inNode, "Deck", "Deck", m_Deck)

        ' Group nodes carry a Nothing tag, so code that reads Tag must allow for it.
        Dim node2 As TreeNode = AddToTreeNode(inNode, "Pylons", "Pylons", Nothing)
        AddToTreeNode(node2, "Pylon1", "Pylon-1", m_Pylon1)
        AddToTreeNode(node2, "Pylon2", "Pylon-2", m_Pylon2)

        Dim node3 As TreeNode = AddToTreeNode(inNode, "Piers1", "Piers in Left Span", Nothing)
        For J As Integer = 0 To m_PiersStart.Count - 1
            ' Keys are zero-based (Piers10, Piers11), while captions are one-based (Pier-1,
            ' Pier-2).
            AddToTreeNode(node3, "Piers1" & J.ToString, "Pier-" & (J + 1).ToString, m_PiersStart(J))
        Next J

        Dim node4 As TreeNode = AddToTreeNode(inNode, "Piers2", "Piers in Right Span", Nothing)
        For J As Integer = 0 To m_PiersEnd.Count - 1
            AddToTreeNode(node4, "Piers2" & J.ToString, "Pier-" & (J + 1).ToString, m_PiersEnd(J))
        Next J

        Dim node5 As TreeNode = AddToTreeNode(inNode, "Stays", "Cable Stay Sets", Nothing)
        ' Display order follows the bridge from left to right: Pylon1's back span, Pylon1's main
        ' span, Pylon2's main span, Pylon2's back span.
        AddToTreeNode(node5, "Stays1", "Pier-1: Back Span", m_CableSetPier1.BackSpanSet)
        AddToTreeNode(node5, "Stays2", "Pier-1: Main Span", m_CableSetPier1.MainSpanSet)
        AddToTreeNode(node5, "Stays3", "Pier-2: Main Span", m_CableSetPier2.MainSpanSet)
        AddToTreeNode(node5, "Stays4", "Pier-2: Back Span", m_CableSetPier2.BackSpanSet)

        Dim node6 As TreeNode = AddToTreeNode(inNode, "PylonFtngs", "Pylon Foundations", Nothing)
        AddToTreeNode(node6, "PylonFtngs1", "Pylon-1", m_PylonFtngs1(0))
        AddToTreeNode(node6, "PylonFtngs2", "Pylon-2", m_PylonFtngs2(0))

        Dim node7 As TreeNode = AddToTreeNode(inNode, "PierFtngs", "Pier Foundations Left Span", Nothing)
        For J As Integer = 0 To m_PierFtngsStart.Count - 1
            AddToTreeNode(node7, "PierFtngs1" & J.ToString, "Pier-" & (J + 1).ToString, m_PierFtngsStart(J))
        Next J

        Dim node8 As TreeNode = AddToTreeNode(inNode, "PierFtngs", "Pier Foundations Right Span", Nothing)
        For J As Integer = 0 To m_PierFtngsEnd.Count - 1
            AddToTreeNode(node8, "PierFtngs1" & J.ToString, "Pier-" & (J + 1).ToString, m_PierFtngsEnd(J))
        Next J

    End Sub

    ''' <summary>
    ''' For This Class(Model), GetTriangles populates and Returns a list of cTriangleObjects, SubClass of the cGMEntities, Class. This 
    ''' Class will be Interrogated to extract Triangles to form a graphical representation of this Class.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTriangles(inDispSetting As cDisplaySettings) _
    As cGMEntities 'A Line with 1 or 0(Visibility Toggle)

        Dim modelName As String = MyBase.Name

        ' The global triangle count is set to zero before the components are asked for their
        ' triangles.
        xApp.MeshTriangleCount = 0
        Dim retList As New cGMEntities
        For J As Integer = 0 To m_Objects.Count - 1
            ' Each component is asked with the context string Model. inDispSetting must be a
            ' cDisplaySettingsPiping or Nothing, otherwise DirectCast throws InvalidCastException.
            ' A component that returns Nothing adds nothing.
            Dim list As cGMEntities = m_Objects(J).GetTriangles("Model", DirectCast(inDispSetting, cDisplaySettingsPiping))
            If list IsNot Nothing Then
                For K As Integer = 0 To list.Count
                    If list(K) IsNot Nothing Then
                        retList.Add(list(K))
                    End If
                Next K
            End If
        Next

        Return (retList)
    End Function

    ''' <summary>
    ''' For This Class(Model), GetLines populates and Returns a list of line entities, SubClass of the cGMEntities, Class. This 
    ''' Class will be Interrogated to extract Lines to form a graphical representation of this Class.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLines(inDispSetting As cDisplaySettings) _
    As cGMEntities 'A Line with 1 or 0(Visibility Toggle)

        Dim modelName As String = MyBase.Name

        ' This method also zeroes the triangle count, so either query starts it from zero.
        xApp.MeshTriangleCount = 0
        Dim retList As New cGMEntities
        For J As Integer = 0 To m_Objects.Count - 1
            ' Same collection scheme as GetTriangles, but over each component's line entities.
            Dim list As cGMEntities = m_Objects(J).GetLines("Model", DirectCast(inDispSetting, cDisplaySettingsPiping))
            If list IsNot Nothing Then
                For K As Integer = 0 To list.Count
                    If list(K) IsNot Nothing Then
                        retList.Add(list(K))
                    End If
                Next K
            End If
        Next

        Return (retList)
    End Function


    ''' <summary>
    ''' Overridden I3DKEntity Interface Method
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ComputeBounds() As sBounds3D
        ' Starts from a default sBounds3D and hands it to each component's UpdateBounds in turn.
        ' With no components, the default bounds are returned.
        Dim retBounds As New sBounds3D
        For O As Integer = 0 To m_Objects.Count - 1
            m_Objects(O).UpdateBounds(retBounds)
        Next O
        Return (retBounds)
    End Function

#Region "cSAPModel Data Interrogation Methods"
    ''' <summary>
    '''Return the ZenleLixModel FRAME Objects 
    ''' </summary>
    ''' <returns>cSAPFrames</returns>
    Public Overrides Function GetFrameObjectsForSAP(inOpts As sSAPMeshOptions) As cSAPFrames
        ' Concatenates each component's frames in m_Objects order. A component must return an
        ' empty list rather than Nothing, since Count is read on the result unconditionally.
        Dim retList As New cSAPFrames
        For J As Integer = 0 To m_Objects.Count - 1

            Dim list As List(Of cSAPFrame) = m_Objects(J).GetFrameObjects()
            If list.Count > 0 Then
                For K As Integer = 0 To list.Count - 1
                    retList.Add(list(K))
                Next K
            End If
        Next J
        Return (retList)
    End Function

    ''' <summary>
    '''Return the ZenleLixModel SHELL Objects
    ''' </summary>
    ''' <returns>cSAPShells</returns>
    Public Overrides Function GetShellObjectsForSAP(inOpts As sSAPMeshOptions) As cSAPShells
        ' Same flattening for shells; the order of the result follows m_Objects.
        Dim retList As New cSAPShells
        For J As Integer = 0 To m_Objects.Count - 1

            Dim list As cSAPShells = m_Objects(J).GetShellObjects()
            If list.Count > 0 Then
                For K As Integer = 0 To list.Count - 1
                    retList.Add(list(K))
                Next K
            End If
        Next J
        Return (retList)
    End Function

    ''' <summary>
    '''Return the ZenleLixModel Joint Restraints
    ''' </summary>
    ''' <returns>cSAPRestraints</returns>
    Public Overrides Function GetRestraintsForSAP(inOpts As sSAPMeshOptions) As cSAPRestraints
        ' Same flattening for joint restraints, again requiring a non-Nothing list from each
        ' component.
        Dim retList As New cSAPRestraints
        For J As Integer = 0 To m_Objects.Count - 1
            Dim list As List(Of cSAPRestraint) = m_Objects(J).GetRestraints()
            If list.Count > 0 Then
                For K As Integer = 0 To list.Count - 1
                    retList.Add(list(K))
                Next K
            End If
        Next J
        Return (retList)
    End Function

    ''' <summary>
    '''Return the ZenleLixModel CABLE Objects
    ''' </summary>
    ''' <returns>cSAPCables</returns>
    Public Overrides Function GetCableObjectsForSAP(inOpts As sSAPMeshOptions) As cSAPCables
        ' Same flattening for cable objects; the stay pattern sets are the entries expected to
        ' contribute here.
        Dim retList As New cSAPCables
        For J As Integer = 0 To m_Objects.Count - 1
            Dim list As List(Of cSAPCable) = m_Objects(J).GetCableObjects()
            If list.Count > 0 Then
                For K As Integer = 0 To list.Count - 1
                    retList.Add(list(K))
                Next K
            End If
        Next J
        Return (retList)
    End Function

    ''' <summary>
    '''Returns a cSAPGrids class object containing the Grid Lines of this ZenleLixModel
    ''' </summary>
    '''<param name="inOpts">sSAPMeshOptions type that controls the generation of the cSAPObjects from the Model</param>
    ''' <returns></returns>
    Public Overrides Function GetGridsForSAP(inOpts As sSAPMeshOptions) As cSAPGrids
        ' Four X grids at the span ends, three Y grids at the deck edges and centerline, and four
        ' Z grids at the foundation bottom, the origin, the deck and the pylon top. With the
        ' defaults and a factor of 1: X at 0, 100, 320 and 420; Y at -15, 0 and 15; Z at -40, 0,
        ' 30 and 140.
        Dim retList As New cSAPGrids

        retList.Add(New cSAPGrid(0, eAxisDirections.AlongX))
        retList.Add(New cSAPGrid(m_SpanL1, eAxisDirections.AlongX))
        retList.Add(New cSAPGrid(m_SpanL1 + m_SpanLC, eAxisDirections.AlongX))
        retList.Add(New cSAPGrid(TotalLength(), eAxisDirections.AlongX))

        retList.Add(New cSAPGrid(-m_DeckW / 2, eAxisDirections.AlongY))
        retList.Add(New cSAPGrid(0, eAxisDirections.AlongY))
        retList.Add(New cSAPGrid(m_DeckW / 2, eAxisDirections.AlongY))

        retList.Add(New cSAPGrid(-m_FoundationDepth, eAxisDirections.AlongZ))
        retList.Add(New cSAPGrid(0, eAxisDirections.AlongZ))
        retList.Add(New cSAPGrid(m_StartH1, eAxisDirections.AlongZ))
        retList.Add(New cSAPGrid(m_PylonHeight, eAxisDirections.AlongZ))

        Return retList
    End Function
#End Region

    ''' <summary>
    ''' Keeps each pier's top under the deck by setting its base Z0 to the deck elevation minus the
    ''' pier height. For example, a left pier 26.5 tall under a StartH1 of 30 gets Z0 3.5. Right
    ''' piers use EndH2. The pier heights themselves do not change.
    ''' </summary>
    Private Sub UpdatePiers()

        For J As Integer = 0 To m_PiersStart.Count - 1
            Dim pier As cBridgePier = DirectCast(m_PiersStart(J), cBridgePier)
            m_PiersStart(J).Z0 = m_StartH1 - pier.TotalHeight
        Next J
        For J As Integer = 0 To m_PiersEnd.Count - 1
            Dim pier As cBridgePier = DirectCast(m_PiersEnd(J), cBridgePier)
            m_PiersEnd(J).Z0 = m_EndH2 - pier.TotalHeight
        Next J
    End Sub

    ''' <summary>
    ''' Shifts each pylon along X only, by the difference between its target station and its current
    ''' X0. For example, Pylon1 at X0 100 moves by +20 after SpanL1 becomes 120. Y and Z are
    ''' untouched.
    ''' </summary>
    Private Sub UpdatePylons()
        m_Pylon1.Move(-m_Pylon1.X0 + m_SpanL1, 0, 0)
        m_Pylon2.Move(-m_Pylon2.X0 + m_SpanL1 + m_SpanLC, 0, 0)
    End Sub

    ''' <summary>
    ''' Rebuilds the deck centerline as a straight, level two-point path from X 0 to TotalLength at
    ''' elevation StartH1, so span and height edits reach the deck.
    ''' </summary>
    Private Sub UpdateDeck()
        Dim b() As Double
        ReDim b(0)

        ' The path's points are filled at indices 1 and 2, matching the 1-based indexing of the
        ' geometric collections elsewhere in this class, such as mids(1) and cline1(1).
        Dim Pline1 As New sPoints3D(2)
        Pline1(1) = New sPoint3D(0, 0, m_StartH1)
        Pline1(2) = New sPoint3D(TotalLength(), 0, m_StartH1)

        m_Deck.CLPath = Pline1
    End Sub


    ''' <summary>
    ''' Re-derives each stay set's anchor inputs from the current pylon and deck geometry. It clears
    ''' the four sets' cable lines, adds pylon vertical lines (VLines) and deck horizontal paths
    ''' (HPaths), and copies CablePattern onto every set. StartDistX, EndDistX, StartHeight and
    ''' EndHeight keep the values that GenDefaultStays gave them.
    ''' </summary>
    Private Sub UpdateStays()
        Dim cline1 As New sLines3D(0)
        Dim cline2 As New sLines3D(0)
        m_CableSetPier1.BackSpanSet.ClearCLines()
        m_CableSetPier1.MainSpanSet.ClearCLines()
        m_CableSetPier2.BackSpanSet.ClearCLines()
        m_CableSetPier2.MainSpanSet.ClearCLines()

        'Back Span Stay Cable Lines
        Select Case m_EndNPlanes
            Case StayCablePlanes.SinglePlane
            ' With double planes, each set gets two VLines to pair with its two HPaths, the right
            ' and left deck cable paths. Pylons with one centerline supply it twice; H-frames
            ' supply the right leg and then the left, matching the right-then-left order of the
            ' paths.
            Case StayCablePlanes.DoublePlane
                'Add Vertical Lines(VLines) of the CableStaySet LineSet class
                Select Case m_PylonType
                    Case BridgePylonTypes.SingleLeg
                        With DirectCast(m_Pylon1, cPylonSingle)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonSingle)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.HFrame
                        With DirectCast(m_Pylon1, cPylonHFrame)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetRightLegCline()))
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetLeftLegCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonHFrame)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetRightLegCline()))
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetLeftLegCline()))
                        End With
                    Case BridgePylonTypes.AFrame
                        With DirectCast(m_Pylon1, cPylonAFrame)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonAFrame)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.DiamondFrame
                        With DirectCast(m_Pylon1, cPylonDiamondFrame)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonDiamondFrame)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                End Select
                ' The HPaths come from the deck as it currently stands, so UpdateDeck has to run
                ' before this for span or elevation edits to reach the cables.
                m_CableSetPier1.BackSpanSet.AddToHPaths((m_Deck.GetRightCablePath()))
                m_CableSetPier1.BackSpanSet.AddToHPaths((m_Deck.GetLeftCablePath()))
                m_CableSetPier1.BackSpanSet.PatternType = m_CablePattern
                m_CableSetPier1.PatternType = m_CablePattern

                m_CableSetPier2.BackSpanSet.AddToHPaths((m_Deck.GetRightCablePath()))
                m_CableSetPier2.BackSpanSet.AddToHPaths((m_Deck.GetLeftCablePath()))
                m_CableSetPier2.BackSpanSet.PatternType = m_CablePattern
                m_CableSetPier2.PatternType = m_CablePattern

            ' With no planes, each set gets one VLine and the deck's center cable path.
            Case StayCablePlanes.NoPlanes
                Select Case m_PylonType
                    Case BridgePylonTypes.SingleLeg
                        With DirectCast(m_Pylon1, cPylonSingle)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonSingle)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.AFrame
                        With DirectCast(m_Pylon1, cPylonAFrame)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonAFrame)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.DiamondFrame
                        With DirectCast(m_Pylon1, cPylonDiamondFrame)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonDiamondFrame)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                End Select
                m_CableSetPier1.BackSpanSet.AddToHPaths((m_Deck.GetCenterCablePath()))
                m_CableSetPier2.BackSpanSet.AddToHPaths((m_Deck.GetCenterCablePath()))
                m_CableSetPier1.BackSpanSet.PatternType = m_CablePattern
                m_CableSetPier1.PatternType = m_CablePattern
                m_CableSetPier2.BackSpanSet.PatternType = m_CablePattern
                m_CableSetPier2.PatternType = m_CablePattern
        End Select

        'Main Span Stay Cable Lines
        Select Case m_MainNPlanes
            Case StayCablePlanes.SinglePlane
            ' The main-span sets are built the same way from MainNPlanes, independently of the
            ' back-span choice above.
            Case StayCablePlanes.DoublePlane
                'Add Vertical Lines(VLines) of the CableStaySet LineSet class
                Select Case m_PylonType
                    Case BridgePylonTypes.SingleLeg
                        With DirectCast(m_Pylon1, cPylonSingle)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonSingle)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.HFrame
                        With DirectCast(m_Pylon1, cPylonHFrame)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetRightLegCline()))
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetLeftLegCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonHFrame)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetRightLegCline()))
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetLeftLegCline()))
                        End With
                    Case BridgePylonTypes.AFrame
                        With DirectCast(m_Pylon1, cPylonAFrame)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonAFrame)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.DiamondFrame
                        With DirectCast(m_Pylon1, cPylonDiamondFrame)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonDiamondFrame)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                End Select

                m_CableSetPier1.MainSpanSet.AddToHPaths((m_Deck.GetRightCablePath()))
                m_CableSetPier1.MainSpanSet.AddToHPaths((m_Deck.GetLeftCablePath()))
                m_CableSetPier1.MainSpanSet.PatternType = m_CablePattern
                m_CableSetPier1.PatternType = m_CablePattern

                m_CableSetPier2.MainSpanSet.AddToHPaths((m_Deck.GetRightCablePath()))
                m_CableSetPier2.MainSpanSet.AddToHPaths((m_Deck.GetLeftCablePath()))
                m_CableSetPier2.MainSpanSet.PatternType = m_CablePattern
                m_CableSetPier2.PatternType = m_CablePattern

            ' With no planes in the main span, each set again gets one pylon centerline and the
            ' deck's center path.
            Case StayCablePlanes.NoPlanes
                Select Case m_PylonType
                    Case BridgePylonTypes.SingleLeg
                        With DirectCast(m_Pylon1, cPylonSingle)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonSingle)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.AFrame
                        With DirectCast(m_Pylon1, cPylonAFrame)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonAFrame)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.DiamondFrame
                        With DirectCast(m_Pylon1, cPylonDiamondFrame)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonDiamondFrame)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                End Select
                m_CableSetPier1.MainSpanSet.AddToHPaths((m_Deck.GetCenterCablePath()))
                m_CableSetPier2.MainSpanSet.AddToHPaths((m_Deck.GetCenterCablePath()))
                m_CableSetPier1.MainSpanSet.PatternType = m_CablePattern
                m_CableSetPier1.PatternType = m_CablePattern
                m_CableSetPier2.MainSpanSet.PatternType = m_CablePattern
                m_CableSetPier2.PatternType = m_CablePattern
        End Select
    End Sub

    ''' <summary>
    ''' Moves the existing pylon footings under the bottom points (Pt1) of the pylon centerlines.
    ''' Each footing is first moved by minus its X0, Y0 and Z0 to the origin and then moved by the
    ''' target point, so Move acts as a relative shift. Centerlines are collected for Pylon1 first,
    ''' so the first entries belong to Pylon1's footings and the rest to Pylon2's.
    ''' </summary>
    Private Sub UpdatePylonFoundations()
        Dim cline1 As New sLines3D
        Select Case m_PylonType
            Case BridgePylonTypes.SingleLeg
                With DirectCast(m_Pylon1, cPylonSingle)
                    cline1.Add(.GetMidCline())
                End With
                With DirectCast(m_Pylon2, cPylonSingle)
                    cline1.Add(.GetMidCline())
                End With
                ' For a single leg, cline 1 (Pylon1's mid centerline) places PylonFtngs1(0) and
                ' cline 2 places PylonFtngs2(0).
                m_PylonFtngs1(0).Move(-m_PylonFtngs1(0).X0, -m_PylonFtngs1(0).Y0, -m_PylonFtngs1(0).Z0)
                m_PylonFtngs1(0).Move(cline1(1).Pt1.X, cline1(1).Pt1.Y, cline1(1).Pt1.Z)
                m_PylonFtngs2(0).Move(-m_PylonFtngs2(0).X0, -m_PylonFtngs2(0).Y0, -m_PylonFtngs2(0).Z0)
                m_PylonFtngs2(0).Move(cline1(2).Pt1.X, cline1(2).Pt1.Y, cline1(2).Pt1.Z)

            Case BridgePylonTypes.HFrame
                With DirectCast(m_Pylon1, cPylonHFrame)
                    cline1.Add(.GetRightLegCline())
                    cline1.Add(.GetLeftLegCline())
                End With
                With DirectCast(m_Pylon2, cPylonHFrame)
                    cline1.Add(.GetRightLegCline())
                    cline1.Add(.GetLeftLegCline())
                End With
                ' Two legs per pylon. Clines 1 and 2 (right leg, left leg) go to PylonFtngs1
                ' indices 0 and 1, and clines 3 and 4 go to PylonFtngs2 indices 0 and 1. Each list
                ' must hold two footings, as GenDefaultPylonFoundations builds for this type.
                For J As Integer = 1 To 2
                    m_PylonFtngs1(J - 1).Move(-m_PylonFtngs1(J - 1).X0, -m_PylonFtngs1(J - 1).Y0, -m_PylonFtngs1(J - 1).Z0)
                    m_PylonFtngs1(J - 1).Move(cline1(J).Pt1.X, cline1(J).Pt1.Y, cline1(J).Pt1.Z)
                Next J
                For J As Integer = 3 To 4
                    m_PylonFtngs2(J - 3).Move(-m_PylonFtngs2(J - 3).X0, -m_PylonFtngs2(J - 3).Y0, -m_PylonFtngs2(J - 3).Z0)
                    m_PylonFtngs2(J - 3).Move(cline1(J).Pt1.X, cline1(J).Pt1.Y, cline1(J).Pt1.Z)
                Next J


            Case BridgePylonTypes.AFrame
                With DirectCast(m_Pylon1, cPylonAFrame)
                    cline1.Add(.GetRightLegCline())
                    cline1.Add(.GetLeftLegCline())
                End With
                With DirectCast(m_Pylon2, cPylonAFrame)
                    cline1.Add(.GetRightLegCline())
                    cline1.Add(.GetLeftLegCline())
                End With

                For J As Integer = 1 To 2
                    m_PylonFtngs1(J - 1).Move(-m_PylonFtngs1(J - 1).X0, -m_PylonFtngs1(J - 1).Y0, -m_PylonFtngs1(J - 1).Z0)
                    m_PylonFtngs1(J - 1).Move(cline1(J).Pt1.X, cline1(J).Pt1.Y, cline1(J).Pt1.Z)
                Next J
                For J As Integer = 3 To 4
                    m_PylonFtngs2(J - 3).Move(-m_PylonFtngs2(J - 3).X0, -m_PylonFtngs2(J - 3).Y0, -m_PylonFtngs2(J - 3).Z0)
                    m_PylonFtngs2(J - 3).Move(cline1(J).Pt1.X, cline1(J).Pt1.Y, cline1(J).Pt1.Z)
                Next J

            ' A diamond pylon has one mid centerline, so there is one footing per pylon, placed
            ' like the single-leg case.
            Case BridgePylonTypes.DiamondFrame
                With DirectCast(m_Pylon1, cPylonDiamondFrame)
                    cline1.Add(.GetMidCline())
                End With
                With DirectCast(m_Pylon2, cPylonDiamondFrame)
                    cline1.Add(.GetMidCline())
                End With
                m_PylonFtngs1(0).Move(-m_PylonFtngs1(0).X0, -m_PylonFtngs1(0).Y0, -m_PylonFtngs1(0).Z0)
                m_PylonFtngs1(0).Move(cline1(1).Pt1.X, cline1(1).Pt1.Y, cline1(1).Pt1.Z)
                m_PylonFtngs2(0).Move(-m_PylonFtngs2(0).X0, -m_PylonFtngs2(0).Y0, -m_PylonFtngs2(0).Z0)
                m_PylonFtngs2(0).Move(cline1(2).Pt1.X, cline1(2).Pt1.Y, cline1(2).Pt1.Z)
        End Select

    End Sub

    ''' <summary>
    ''' Pairs pier J with footing J in each span and moves the footing to the bottom point of that
    ''' pier's centerline. The footing lists must be at least as long as the pier lists, which holds
    ''' when GenDefaultPierFoundations ran after the last pier regeneration.
    ''' </summary>
    Private Sub UpdatePierFoundations()

        For J As Integer = 0 To m_PiersStart.Count - 1
            Dim Cline0 As sLine3D = DirectCast(m_PiersStart(J), cBridgePier).GetCLine()
            m_PierFtngsStart(J).Move(-m_PierFtngsStart(J).X0, -m_PierFtngsStart(J).Y0, -m_PierFtngsStart(J).Z0)
            m_PierFtngsStart(J).Move(Cline0.Pt1.X, Cline0.Pt1.Y, Cline0.Pt1.Z)
        Next J

        For J As Integer = 0 To m_PiersEnd.Count - 1
            Dim Cline0 As sLine3D = DirectCast(m_PiersEnd(J), cBridgePier).GetCLine()
            m_PierFtngsEnd(J).Move(-m_PierFtngsEnd(J).X0, -m_PierFtngsEnd(J).Y0, -m_PierFtngsEnd(J).Z0)
            m_PierFtngsEnd(J).Move(Cline0.Pt1.X, Cline0.Pt1.Y, Cline0.Pt1.Z)
        Next J

    End Sub

    ''' <summary>
    ''' Rebuilds the left-span piers from scratch. Each pier is StartH1 - DeckH tall, with section
    ''' values StartH1 / 10 and DeckW / 2. With the defaults, that is 26.5 tall with values 3 and
    ''' 15, at X = 0 and 50.
    ''' </summary>
    Private Sub GenDefaultPiersStart()
        m_PiersStart.Clear()

        For J As Integer = 0 To m_NPiersLeft - 1
            Dim xssHt As Double = m_StartH1 / 10
            Dim xssWidth As Double = m_DeckW / 2
            Dim pierL As Double = J * m_SpanL1 / m_NPiersLeft

            Dim pier As cBridgePier = Nothing
            Select Case m_PierType
                Case BridgePierType.CircularHollow
                    pier = New cPierCircularHollow()
                Case BridgePierType.CircularSolid
                    pier = New cPierCircularSolid()
                Case BridgePierType.RectHollow
                    ' Rectangular piers are named PierL1, PierL2 and so on, and receive the same
                    ' section pair twice.
                    pier = New cPierRectHollow("PierL" + (J + 1).ToString, "Concrete", m_StartH1 - m_DeckH, xssHt, xssWidth, xssHt, xssWidth)
                Case BridgePierType.RectSolid
                    pier = New cPierRectSolid("PierL" + (J + 1).ToString, "Concrete", m_StartH1 - m_DeckH, xssHt, xssWidth, xssHt, xssWidth)
            End Select

            ' An unrecognized PierType leaves pier as Nothing and that slot is skipped, so fewer
            ' piers than NPiersLeft can result.
            If pier IsNot Nothing Then
                pier.Move(pierL, 0, 0)
                m_PiersStart.Add(pier)
            End If
        Next J
    End Sub

    ''' <summary>
    ''' Right-span counterpart of GenDefaultPiersStart. The first pier stands at the right end (X =
    ''' TotalLength) and later ones step left by SpanL2 / NPiersRight; the sizes use EndH2 instead
    ''' of StartH1.
    ''' </summary>
    Private Sub GenDefaultPiersEnd()
        m_PiersEnd.Clear()

        For J As Integer = 0 To m_NPiersRight - 1
            Dim xssHt As Double = m_EndH2 / 10
            Dim xssWidth As Double = m_DeckW / 2
            Dim pierL As Double = Me.TotalLength() - (J) * m_SpanL2 / m_NPiersRight

            Dim pier As cBridgePier = Nothing
            Select Case m_PierType
                Case BridgePierType.CircularHollow
                    pier = New cPierCircularHollow()
                Case BridgePierType.CircularSolid
                    pier = New cPierCircularSolid()
                Case BridgePierType.RectHollow
                    pier = New cPierRectHollow("PierR" + (J + 1).ToString, "Concrete", m_EndH2 - m_DeckH, xssHt, xssWidth, xssHt, xssWidth)
                Case BridgePierType.RectSolid
                    pier = New cPierRectSolid("PierR" + (J + 1).ToString, "Concrete", m_EndH2 - m_DeckH, xssHt, xssWidth, xssHt, xssWidth)
            End Select
            ' The vertical shift of StartH1 - EndH2 is zero with the default equal elevations; a
            ' higher EndH2 lowers the right piers by the difference.
            pier.Move(pierL, 0, m_StartH1 - m_EndH2)
            m_PiersEnd.Add(pier)

        Next J
    End Sub

    ''' <summary>
    ''' Creates both pylons of the chosen type with identical proportions derived from PylonHeight
    ''' and DeckW, and moves them to X = SpanL1 and X = SpanL1 + SpanLC. With a PylonHeight of 140,
    ''' the base proportions are top width 4.67, mid width 2.8, top depth 5.6 and mid depth 4, and
    ''' the leg spacing is 30 + 1.5 × 4.67 = 37.
    ''' </summary>
    Private Sub GenDefaultPylons()

        Dim pylonHt As Double = m_PylonHeight
        Dim toWidth As Double = pylonHt / 30
        Dim midWidth As Double = pylonHt / 50
        Dim toDepth As Double = pylonHt / 25
        Dim midDepth As Double = pylonHt / 35

        Dim widthBot As Double = m_DeckW + (1.5 * toWidth)
        Dim widthTop As Double = m_DeckW + (1.5 * toWidth)

        ' Cross-beam proportions come from this first widthBot (37 with the defaults), including
        ' for the A-frame and diamond cases that recompute widthBot later. This gives gbToWidth
        ' 4.625, gbToDepth and gbMidDepth 2.47, and gbMidWidth 3.7.
        Dim gbToWidth As Double = widthBot / 8
        Dim gbToDepth As Double = widthBot / 15
        Dim gbMidWidth As Double = widthBot / 10
        Dim gbMidDepth As Double = widthBot / 15

        Dim pylType As BridgePylonTypes = Me.m_PylonType
        Select Case pylType
            Case BridgePylonTypes.SingleLeg

                ' For a single leg, the lower height value is the deck underside less 1: 30 - 3.5
                ' - 1 = 25.5 with the defaults.
                Dim pylonHs As Double = m_StartH1 - m_DeckH - 1
                m_Pylon1 = New cPylonSingle("Pylon1", "Concrete", pylonHt, pylonHs, toWidth, toDepth, midWidth, midDepth, midWidth, midDepth)
                m_Pylon1.Move(m_SpanL1, 0, 0)

                m_Pylon2 = New cPylonSingle("Pylon2", "Concrete", pylonHt, pylonHs, toWidth, toDepth, midWidth, midDepth, midWidth, midDepth)
                m_Pylon2.Move((m_SpanL1 + m_SpanLC), 0, 0)

            Case BridgePylonTypes.HFrame
                ' An H-frame carries two cable planes in both spans, so the plane settings are
                ' forced here, before the stays read them.
                m_EndNPlanes = StayCablePlanes.DoublePlane
                m_MainNPlanes = StayCablePlanes.DoublePlane
                ' The deck underside less three quarters of gbToWidth: 30 - 3.5 - 3.47 = 23.03
                ' with the defaults. midHt is 80% of the pylon height, which is 112.
                Dim pylonHs As Double = m_StartH1 - m_DeckH - (gbToWidth * 0.75)
                Dim midHt As Double = 0.8 * pylonHt

                m_Pylon1 = New cPylonHFrame("Pylon1", "Concrete", pylonHt, widthBot, widthTop, toWidth, toDepth, midWidth, midDepth,
                                           pylonHs, gbToDepth, gbToWidth, midHt, gbMidDepth, gbMidWidth)

                m_Pylon1.Move(m_SpanL1, 0, 0)
                m_Pylon2 = New cPylonHFrame("Pylon2", "Concrete", pylonHt, widthBot, widthTop, toWidth, toDepth, midWidth, midDepth,
                                           pylonHs, gbToDepth, gbToWidth, midHt, gbMidDepth, gbMidWidth)
                m_Pylon2.Move((m_SpanL1 + m_SpanLC), 0, 0)

            Case BridgePylonTypes.AFrame
                ' A-frame proportions: top width 3.5, mid width 7 and depths 4.67, with a base
                ' spacing of 30 + 6 × 3.5 = 51 under the defaults.
                toWidth = pylonHt / 40
                midWidth = pylonHt / 20
                toDepth = pylonHt / 30
                midDepth = pylonHt / 30

                widthBot = m_DeckW + (6 * toWidth)
                widthTop = m_DeckW + (6 * toWidth)

                Dim pylonHs As Double = m_StartH1 - m_DeckH - (gbToWidth * 0.75)

                m_Pylon1 = New cPylonAFrame("Pylon1", "Concrete", m_PylonHeight, m_PylonHeight * 0.5, widthBot,
                                        toWidth, toDepth, midWidth, midDepth,
                                        toWidth, toDepth, midWidth, midDepth,
                                        pylonHs, gbToDepth, gbToDepth)

                m_Pylon1.Move(m_SpanL1, 0, 0)

                m_Pylon2 = New cPylonAFrame("Pylon2", "Concrete", m_PylonHeight, m_PylonHeight * 0.5, widthBot,
                        toWidth, toDepth, midWidth, midDepth,
                        toWidth, toDepth, midWidth, midDepth,
                        pylonHs, gbToDepth, gbToDepth)

                m_Pylon2.Move((m_SpanL1 + m_SpanLC), 0, 0)

            Case BridgePylonTypes.DiamondFrame
                ' Diamond frame: the same section sizes as the A-frame, a wide span of 30 + 2 ×
                ' 3.5 = 37 and a narrow span of 0.4 × 37 = 14.8. pylonHs is the deck elevation,
                ' 30, and PylonHm is 0.75 × (140 - 30) = 82.5. The value 30 - 2 × 3.5 = 23 is
                ' passed after the section sizes.
                toWidth = pylonHt / 40
                midWidth = pylonHt / 20
                toDepth = pylonHt / 30
                midDepth = pylonHt / 30

                widthBot = m_DeckW + (2 * toWidth)
                widthTop = 0.4 * widthBot

                Dim pylonHs As Double = m_StartH1
                Dim PylonHm As Double = 0.75 * (pylonHt - m_StartH1)


                m_Pylon1 = New cPylonDiamondFrame("Pylon1", "Concrete", m_PylonHeight, pylonHs, PylonHm, widthTop, widthBot,
                                                  midWidth, midDepth, toWidth, toDepth, toWidth, toDepth, toWidth, toDepth,
                                                  midDepth, midDepth, toWidth, toDepth, pylonHs - 2 * m_DeckH, gbToWidth, gbToDepth)
                m_Pylon1.Move(m_SpanL1, 0, 0)


                m_Pylon2 = New cPylonDiamondFrame("Pylon2", "Concrete", m_PylonHeight, pylonHs, PylonHm, widthTop, widthBot,
                                               midWidth, midDepth, toWidth, toDepth, toWidth, toDepth, toWidth, toDepth,
                                               midDepth, midDepth, toWidth, toDepth, pylonHs - 2 * m_DeckH, gbToWidth, gbToDepth)
                m_Pylon2.Move((m_SpanL1 + m_SpanLC), 0, 0)
        End Select

    End Sub


    ''' <summary>
    ''' Replaces m_Deck with the class for DeckXSType, running along a straight, level path from X 0
    ''' to TotalLength at StartH1.
    ''' </summary>
    Private Sub GenDefaultDeck()

        Dim beta() As Double
        ReDim beta(0)

        Dim Pline1 As New sPoints3D(2)
        Pline1(1) = New sPoint3D(0, 0, m_StartH1)
        Pline1(2) = New sPoint3D(TotalLength(), 0, m_StartH1)


        ' The section height value is 10% of the deck width, which is 3 with the defaults.
        Dim xsHt As Double = m_DeckW * 0.1

        Select Case m_DeckXSType
            Case BridgeDeckXSTypes.BeamSlab
                ' Girder-slab values derived from the deck are DeckH / 4 (0.875), DeckW / 30 (1)
                ' and DeckW / 15 (2) with the defaults; the literal 0.25 and True are passed as
                ' they stand.
                m_Deck = New cGirderSlabDeck("Deck", "Concrete", m_DeckW, m_DeckH, xsHt, 0.25, m_DeckH / 4, m_DeckW / 30, m_DeckW / 15, True, Pline1)

            Case BridgeDeckXSTypes.BoxGirderRC
                m_Deck = New cSingleCellBoxDeck("Deck", "Concrete", m_DeckW, m_DeckH, xsHt, 1.0, 0.25, 0.4, m_DeckH / 4, 0.2, Pline1)
                'Cell xs path locations are allocated on each side of the deck
                'Width of a Cell is entered. Must be nonzero. NCells, cell locations and clear distances are internally determined by W, H and Cell Width
            Case BridgeDeckXSTypes.BoxGirderSteel

        End Select
    End Sub

    ''' <summary>
    ''' Replaces both cable pattern sets and fills their four sub-sets. Each sub-set gets a cable
    ''' count and diameters, a left or right location, the X range it covers along the deck
    ''' (StartDistX nearer the pylon, EndDistX farther away), the deck paths it hangs from, its
    ''' anchor height range on the pylon (EndHeight at the top, StartHeight lower) and the pylon
    ''' VLines.
    ''' </summary>
    Private Sub GenDefaultStays()
        Dim cline1 As New sLines3D(0)
        Dim cline2 As New sLines3D(0)
        ' Ten cables per sub-set. The diameter array declared with this bound has indices 0 to 10;
        ' entries 1 to 10 get 0.2 × ApproxLFactor and entry 0 stays 0. The same array reference is
        ' assigned to all four sub-sets.
        Dim NumStayCables As Integer = 10

        'Assign Stay Cable Sizes
        Dim csDiam(NumStayCables) As Double
        For J As Integer = 1 To NumStayCables
            csDiam(J) = 0.2 * xApp.ApproxLFactor
        Next J
        'Designate the Back and Middle spans and the Location (Left/Right Side of the Deck/Pylon[s]l)
        m_CableSetPier1 = New cStayCablePatternSet
        m_CableSetPier2 = New cStayCablePatternSet

        ' Back spans face outward and main spans inward: Pylon1's back set is Left and its main
        ' set Right, while Pylon2's main set is Left and its back set Right.
        m_CableSetPier1.BackSpanSet.Location = LeftRight.Left
        m_CableSetPier1.MainSpanSet.Location = LeftRight.Right
        m_CableSetPier2.MainSpanSet.Location = LeftRight.Left
        m_CableSetPier2.BackSpanSet.Location = LeftRight.Right

        'Assign values to m_CableSetPier1's CableSet 
        m_CableSetPier1.BackSpanSet.NCables = NumStayCables
        m_CableSetPier1.BackSpanSet.Diameters.Data = csDiam

        'Assign values to m_CableSetPier2's CableSet 
        m_CableSetPier2.BackSpanSet.NCables = NumStayCables
        m_CableSetPier2.BackSpanSet.Diameters.Data = csDiam

        'Assign values to m_CableSetPier1's CableSet 
        m_CableSetPier1.MainSpanSet.NCables = NumStayCables
        m_CableSetPier1.MainSpanSet.Diameters.Data = csDiam

        'Assign values to m_CableSetPier2's MainSpanSet 
        m_CableSetPier2.MainSpanSet.NCables = NumStayCables
        m_CableSetPier2.MainSpanSet.Diameters.Data = csDiam

        'Locate cable Start/Upper Ends and End/Lower Ends
        Dim upFraction As Double = 0.05
        ' upFraction is the Fan fraction in many of the branches below. doFraction is the Harp
        ' fraction only in the double-plane back-span branches for single-leg and H-frame pylons;
        ' the other branches write their fractions as literals.
        Dim doFraction As Double = 0.25
        'Back Span Stay Cable Lines

        Select Case m_EndNPlanes
            Case StayCablePlanes.SinglePlane

            Case StayCablePlanes.DoublePlane

                ' Pylon1's back-span cables land between 85% and 15% of SpanL1, that is from 85
                ' down to 15 with the default 100, with StartDistX being the station nearer the
                ' pylon.
                m_CableSetPier1.BackSpanSet.StartDistX = 0.85 * m_SpanL1
                m_CableSetPier1.BackSpanSet.EndDistX = 0.15 * m_SpanL1
                'Add cable Paths
                'Add Horizontal Paths(HPaths) of the CableStaySet LineSet class
                m_CableSetPier1.BackSpanSet.AddToHPaths((m_Deck.GetRightCablePath()))
                m_CableSetPier1.BackSpanSet.AddToHPaths((m_Deck.GetLeftCablePath()))

                ' Pylon2's back span mirrors it: from 320 + 15 = 335 to 320 + 85 = 405 with the
                ' defaults.
                m_CableSetPier2.BackSpanSet.StartDistX = m_SpanL1 + m_SpanLC + 0.15 * m_SpanL2
                m_CableSetPier2.BackSpanSet.EndDistX = m_SpanL1 + m_SpanLC + 0.85 * m_SpanL2
                'Add Horizontal Paths(HPaths) of the CableStaySet LineSet class
                m_CableSetPier2.BackSpanSet.AddToHPaths((m_Deck.GetRightCablePath()))
                m_CableSetPier2.BackSpanSet.AddToHPaths((m_Deck.GetLeftCablePath()))

                'Locate cable Vertical Lines
                Dim CablePatternHt As Double
                Dim cpht2 As Double

                ' Both horizontal extents, 70 each with the defaults, feed the anchor height only
                ' for the Parallel pattern of single-leg and H-frame pylons; every other pattern
                ' overwrites the value with a fraction of the pylon height above the deck.
                CablePatternHt = m_CableSetPier1.BackSpanSet.StartDistX - m_CableSetPier1.BackSpanSet.EndDistX
                cpht2 = m_CableSetPier2.BackSpanSet.EndDistX - m_CableSetPier2.BackSpanSet.StartDistX

                'Add Vertical Lines(Vlines) of the CableStaySet LineSet class to form a discrete PatternSet Structure
                'Which will be used to "form" the sAxisLocation Vector for the Cable Lines of the PatternSet Structure.
                'This determines the STARTlOWER Height of each of the corresponding cable lines of the pattern.
                Select Case m_PylonType
                    Case BridgePylonTypes.SingleLeg
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                ' With 110 of pylon above the deck: Fan gives 5.5, Harp 27.5, and
                                ' Parallel the mean extent of 70, capped at 0.8 × 110 = 88.
                                CablePatternHt = (m_PylonHeight - m_StartH1) * upFraction
                            Case StayCablePatternTypes.Harp
                                CablePatternHt = (m_PylonHeight - m_StartH1) * doFraction
                            Case StayCablePatternTypes.Parallel
                                CablePatternHt = (CablePatternHt + cpht2) / 2
                                If CablePatternHt > (m_PylonHeight - m_StartH1) * 0.8 Then CablePatternHt = (m_PylonHeight - m_StartH1) * 0.8
                        End Select
                        ' The top anchor sits at 95% of the pylon height above the deck: 30 + 0.95
                        ' × 110 = 134.5. The Harp zone then starts at 134.5 - 27.5 = 107.
                        m_CableSetPier1.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.BackSpanSet.StartHeight = m_CableSetPier1.BackSpanSet.EndHeight - CablePatternHt

                        m_CableSetPier2.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.BackSpanSet.StartHeight = m_CableSetPier2.BackSpanSet.EndHeight - CablePatternHt

                        With DirectCast(m_Pylon1, cPylonSingle)
                            ' A single-leg pylon supplies its mid centerline once per cable plane.
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonSingle)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.HFrame
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                CablePatternHt = (m_PylonHeight - m_StartH1) * upFraction
                            Case StayCablePatternTypes.Harp
                                CablePatternHt = (m_PylonHeight - m_StartH1) * doFraction
                            Case StayCablePatternTypes.Parallel
                                CablePatternHt = (CablePatternHt + cpht2) / 2
                                If CablePatternHt > (m_PylonHeight - m_StartH1) * 0.8 Then CablePatternHt = (m_PylonHeight - m_StartH1) * 0.8
                        End Select
                        m_CableSetPier1.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.BackSpanSet.StartHeight = m_CableSetPier1.BackSpanSet.EndHeight - CablePatternHt

                        m_CableSetPier2.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.BackSpanSet.StartHeight = m_CableSetPier2.BackSpanSet.EndHeight - CablePatternHt

                        With DirectCast(m_Pylon1, cPylonHFrame)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetRightLegCline()))
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetLeftLegCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonHFrame)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetRightLegCline()))
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetLeftLegCline()))
                        End With
                    Case BridgePylonTypes.AFrame
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                CablePatternHt = (m_PylonHeight - m_StartH1) * upFraction
                            Case StayCablePatternTypes.Harp
                                CablePatternHt = (m_PylonHeight - m_StartH1) * 0.25
                            Case StayCablePatternTypes.Parallel
                                ' A-frame and diamond pylons use 25% for both Harp and Parallel,
                                ' so their Parallel zone does not depend on the span.
                                CablePatternHt = (m_PylonHeight - m_StartH1) * 0.25
                        End Select

                        m_CableSetPier1.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.BackSpanSet.StartHeight = m_CableSetPier1.BackSpanSet.EndHeight - CablePatternHt

                        m_CableSetPier2.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.BackSpanSet.StartHeight = m_CableSetPier2.BackSpanSet.EndHeight - CablePatternHt

                        With DirectCast(m_Pylon1, cPylonAFrame)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonAFrame)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.DiamondFrame
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                CablePatternHt = (m_PylonHeight - m_StartH1) * upFraction
                            Case StayCablePatternTypes.Harp
                                CablePatternHt = (m_PylonHeight - m_StartH1) * 0.25
                            Case StayCablePatternTypes.Parallel
                                CablePatternHt = (m_PylonHeight - m_StartH1) * 0.25
                        End Select

                        m_CableSetPier1.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.BackSpanSet.StartHeight = m_CableSetPier1.BackSpanSet.EndHeight - CablePatternHt

                        m_CableSetPier2.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.BackSpanSet.StartHeight = m_CableSetPier2.BackSpanSet.EndHeight - CablePatternHt

                        With DirectCast(m_Pylon1, cPylonDiamondFrame)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonDiamondFrame)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                End Select

            ' With no planes, each back-span set uses the deck center path over the same X ranges
            ' as the double-plane case.
            Case StayCablePlanes.NoPlanes
                m_CableSetPier1.BackSpanSet.StartDistX = 0.85 * m_SpanL1
                m_CableSetPier1.BackSpanSet.EndDistX = 0.15 * m_SpanL1
                'Add cable Paths
                'Add Horizontal Paths(HPaths) of the CableStaySet LineSet class
                m_CableSetPier1.BackSpanSet.AddToHPaths((m_Deck.GetCenterCablePath()))

                m_CableSetPier2.BackSpanSet.StartDistX = m_SpanL1 + m_SpanLC + 0.15 * m_SpanL2
                m_CableSetPier2.BackSpanSet.EndDistX = m_SpanL1 + m_SpanLC + 0.85 * m_SpanL2
                'Add Horizontal Paths(HPaths) of the CableStaySet LineSet class
                m_CableSetPier2.BackSpanSet.AddToHPaths((m_Deck.GetCenterCablePath()))

                'Locate cable Vertical Lines
                Dim cpht1 As Double = m_CableSetPier1.BackSpanSet.StartDistX - m_CableSetPier1.BackSpanSet.EndDistX
                Dim cpht2 As Double = m_CableSetPier2.BackSpanSet.EndDistX - m_CableSetPier2.BackSpanSet.StartDistX

                'Add Vertical Lines(Vlines) of the CableStaySet LineSet class to form a discrete PatternSet Structure
                'Used to "form" the sAxisLocation containing the Stay Cable Lines of the PatternSet Structure.
                Select Case m_PylonType
                    Case BridgePylonTypes.SingleLeg
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                ' The no-plane single-leg fractions are larger: Fan 10% (11) and
                                ' Harp 50% (55) of the default 110 above the deck.
                                cpht1 = (m_PylonHeight - m_StartH1) * 0.1
                            Case StayCablePatternTypes.Harp
                                cpht1 = (m_PylonHeight - m_StartH1) * 0.5
                            Case StayCablePatternTypes.Parallel
                                cpht1 = (cpht1 + cpht2) / 2
                                If cpht1 > (m_PylonHeight - m_StartH1) * 0.8 Then cpht1 = (m_PylonHeight - m_StartH1) * 0.8

                        End Select
                        m_CableSetPier1.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.BackSpanSet.StartHeight = m_CableSetPier1.BackSpanSet.EndHeight - cpht1


                        m_CableSetPier2.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.BackSpanSet.StartHeight = m_CableSetPier2.BackSpanSet.EndHeight - cpht1

                        With DirectCast(m_Pylon1, cPylonSingle)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonSingle)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.AFrame
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                cpht1 = (m_PylonHeight - m_StartH1) * upFraction
                            Case StayCablePatternTypes.Harp
                                cpht1 = (m_PylonHeight - m_StartH1) * 0.25
                            Case StayCablePatternTypes.Parallel
                                cpht1 = (m_PylonHeight - m_StartH1) * 0.25
                        End Select
                        m_CableSetPier1.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.BackSpanSet.StartHeight = m_CableSetPier1.BackSpanSet.EndHeight - cpht1

                        m_CableSetPier2.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.BackSpanSet.StartHeight = m_CableSetPier2.BackSpanSet.EndHeight - cpht1
                        With DirectCast(m_Pylon1, cPylonAFrame)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonAFrame)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.DiamondFrame
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                cpht1 = (m_PylonHeight - m_StartH1) * upFraction
                            Case StayCablePatternTypes.Harp
                                cpht1 = (m_PylonHeight - m_StartH1) * 0.25
                            Case StayCablePatternTypes.Parallel
                                cpht1 = (m_PylonHeight - m_StartH1) * 0.25
                        End Select

                        m_CableSetPier1.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.BackSpanSet.StartHeight = m_CableSetPier1.BackSpanSet.EndHeight - cpht1

                        m_CableSetPier2.BackSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.BackSpanSet.StartHeight = m_CableSetPier2.BackSpanSet.EndHeight - cpht1
                        With DirectCast(m_Pylon1, cPylonDiamondFrame)
                            m_CableSetPier1.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonDiamondFrame)
                            m_CableSetPier2.BackSpanSet.AddToVLines((.GetMidCline()))
                        End With
                End Select
        End Select

        'Main Span Stay Cable Lines
        'This determines the STARTlOWER Distance of each of the corresponding cable lines of the pattern.
        Select Case m_MainNPlanes
            ' Main-span X ranges are measured from each pylon toward midspan.
            Case StayCablePlanes.SinglePlane

            Case StayCablePlanes.DoublePlane

                ' Pylon1's main-span cables land from 15% to 85% of half the center span beyond
                ' the pylon: from 100 + 16.5 = 116.5 to 100 + 93.5 = 193.5 with the defaults.
                m_CableSetPier1.MainSpanSet.StartDistX = m_SpanL1 + (0.15 * m_SpanLC / 2)
                m_CableSetPier1.MainSpanSet.EndDistX = m_SpanL1 + (0.85 * m_SpanLC / 2)

                'Add Horizontal Paths(HPaths) of the CableStaySet LineSet class
                m_CableSetPier1.MainSpanSet.AddToHPaths((m_Deck.GetRightCablePath()))
                m_CableSetPier1.MainSpanSet.AddToHPaths((m_Deck.GetLeftCablePath()))

                ' Pylon2's range is measured back from X 320, giving 303.5 to 226.5, so no anchors
                ' fall between 193.5 and 226.5 around the midspan point at 210.
                m_CableSetPier2.MainSpanSet.StartDistX = m_SpanL1 + m_SpanLC - 0.15 * m_SpanLC / 2
                m_CableSetPier2.MainSpanSet.EndDistX = m_SpanL1 + m_SpanLC - 0.85 * m_SpanLC / 2
                'Add Horizontal Paths(HPaths) of the CableStaySet LineSet class
                m_CableSetPier2.MainSpanSet.AddToHPaths((m_Deck.GetRightCablePath()))
                m_CableSetPier2.MainSpanSet.AddToHPaths((m_Deck.GetLeftCablePath()))


                'Determine Cable Pattern Height
                Dim pht1 As Double = m_CableSetPier1.MainSpanSet.EndDistX - m_CableSetPier1.MainSpanSet.StartDistX
                ' Horizontal extents, 77 for each set by default, used only by the Parallel case
                ' of single-leg and H-frame pylons, with the 88 cap applied.
                Dim pht2 As Double = m_CableSetPier2.MainSpanSet.StartDistX - m_CableSetPier2.MainSpanSet.EndDistX
                'Vertical Lines for PatternSet of Cables in The MainSpanSet

                Select Case m_PylonType
                    Case BridgePylonTypes.SingleLeg
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                ' Single-leg and H-frame main spans use Fan 10% (11) and Harp 50%
                                ' (55) with the defaults.
                                pht1 = (m_PylonHeight - m_StartH1) * 0.1
                            Case StayCablePatternTypes.Harp
                                pht1 = (m_PylonHeight - m_StartH1) * 0.5
                            Case StayCablePatternTypes.Parallel
                                pht1 = (pht1 + pht2) / 2
                                If pht1 > (m_PylonHeight - m_StartH1) * 0.8 Then pht1 = (m_PylonHeight - m_StartH1) * 0.8
                        End Select
                        ' Both main sets share one height range computed from StartH1 and
                        ' PylonHeight, since both pylons are built from the same values.
                        m_CableSetPier1.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.MainSpanSet.StartHeight = m_CableSetPier1.MainSpanSet.EndHeight - pht1


                        m_CableSetPier2.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.MainSpanSet.StartHeight = m_CableSetPier2.MainSpanSet.EndHeight - pht1

                        With DirectCast(m_Pylon1, cPylonSingle)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonSingle)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.HFrame
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                pht1 = (m_PylonHeight - m_StartH1) * 0.1
                            Case StayCablePatternTypes.Harp
                                pht1 = (m_PylonHeight - m_StartH1) * 0.5
                            Case StayCablePatternTypes.Parallel
                                pht1 = (pht1 + pht2) / 2
                                If pht1 > (m_PylonHeight - m_StartH1) * 0.8 Then pht1 = (m_PylonHeight - m_StartH1) * 0.8
                        End Select
                        m_CableSetPier1.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.MainSpanSet.StartHeight = m_CableSetPier1.MainSpanSet.EndHeight - pht1


                        m_CableSetPier2.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.MainSpanSet.StartHeight = m_CableSetPier2.MainSpanSet.EndHeight - pht1

                        With DirectCast(m_Pylon1, cPylonHFrame)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetRightLegCline()))
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetLeftLegCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonHFrame)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetRightLegCline()))
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetLeftLegCline()))
                        End With
                    Case BridgePylonTypes.AFrame
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                pht1 = (m_PylonHeight - m_StartH1) * upFraction
                            Case StayCablePatternTypes.Harp
                                pht1 = (m_PylonHeight - m_StartH1) * 0.25
                            Case StayCablePatternTypes.Parallel
                                pht1 = (m_PylonHeight - m_StartH1) * 0.25
                        End Select

                        m_CableSetPier1.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.MainSpanSet.StartHeight = m_CableSetPier1.MainSpanSet.EndHeight - pht1

                        m_CableSetPier2.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.MainSpanSet.StartHeight = m_CableSetPier2.MainSpanSet.EndHeight - pht1
                        With DirectCast(m_Pylon1, cPylonAFrame)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonAFrame)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.DiamondFrame
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                pht1 = (m_PylonHeight - m_StartH1) * upFraction
                            Case StayCablePatternTypes.Harp
                                pht1 = (m_PylonHeight - m_StartH1) * 0.25
                            Case StayCablePatternTypes.Parallel
                                pht1 = (m_PylonHeight - m_StartH1) * 0.25
                        End Select

                        m_CableSetPier1.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.MainSpanSet.StartHeight = m_CableSetPier1.MainSpanSet.EndHeight - pht1

                        m_CableSetPier2.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.MainSpanSet.StartHeight = m_CableSetPier2.MainSpanSet.EndHeight - pht1
                        With DirectCast(m_Pylon1, cPylonDiamondFrame)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonDiamondFrame)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                End Select

            Case StayCablePlanes.NoPlanes
                m_CableSetPier1.MainSpanSet.StartDistX = m_SpanL1 + (0.15 * m_SpanLC / 2)
                m_CableSetPier1.MainSpanSet.EndDistX = m_SpanL1 + (0.85 * m_SpanLC / 2)

                'Add Horizontal Paths(HPaths) of the CableStaySet LineSet class
                m_CableSetPier1.MainSpanSet.AddToHPaths((m_Deck.GetCenterCablePath()))


                m_CableSetPier2.MainSpanSet.StartDistX = m_SpanL1 + m_SpanLC - 0.15 * m_SpanLC / 2
                m_CableSetPier2.MainSpanSet.EndDistX = m_SpanL1 + m_SpanLC - 0.85 * m_SpanLC / 2
                'Add Horizontal Paths(HPaths) of the CableStaySet LineSet class
                m_CableSetPier2.MainSpanSet.AddToHPaths((m_Deck.GetCenterCablePath()))

                'Determine Cable Pattern Height
                Dim pht1 As Double = m_CableSetPier1.MainSpanSet.EndDistX - m_CableSetPier1.MainSpanSet.StartDistX
                Dim pht2 As Double = m_CableSetPier2.MainSpanSet.StartDistX - m_CableSetPier2.MainSpanSet.EndDistX

                'Vertical Lines for PatternSet of Cables in The MainSpanSet
                Select Case m_PylonType
                    Case BridgePylonTypes.SingleLeg
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                pht1 = (m_PylonHeight - m_StartH1) * 0.1
                            Case StayCablePatternTypes.Harp
                                pht1 = (m_PylonHeight - m_StartH1) * 0.5
                            Case StayCablePatternTypes.Parallel
                                pht1 = (pht1 + pht2) / 2
                                If pht1 > (m_PylonHeight - m_StartH1) * 0.8 Then pht1 = (m_PylonHeight - m_StartH1) * 0.8
                        End Select

                        m_CableSetPier1.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.MainSpanSet.StartHeight = m_CableSetPier1.MainSpanSet.EndHeight - pht1

                        m_CableSetPier2.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.MainSpanSet.StartHeight = m_CableSetPier2.MainSpanSet.EndHeight - pht1

                        With DirectCast(m_Pylon1, cPylonSingle)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonSingle)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With

                    Case BridgePylonTypes.AFrame
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                pht1 = (m_PylonHeight - m_StartH1) * upFraction
                            Case StayCablePatternTypes.Harp
                                pht1 = (m_PylonHeight - m_StartH1) * 0.25
                            Case StayCablePatternTypes.Parallel
                                pht1 = (m_PylonHeight - m_StartH1) * 0.25
                        End Select

                        m_CableSetPier1.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.MainSpanSet.StartHeight = m_CableSetPier1.MainSpanSet.EndHeight - pht1

                        m_CableSetPier2.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.MainSpanSet.StartHeight = m_CableSetPier2.MainSpanSet.EndHeight - pht1

                        With DirectCast(m_Pylon1, cPylonAFrame)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonAFrame)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                    Case BridgePylonTypes.DiamondFrame
                        Select Case m_CablePattern
                            Case StayCablePatternTypes.Fan
                                pht1 = (m_PylonHeight - m_StartH1) * upFraction
                            Case StayCablePatternTypes.Harp
                                pht1 = (m_PylonHeight - m_StartH1) * 0.25
                            Case StayCablePatternTypes.Parallel
                                pht1 = (m_PylonHeight - m_StartH1) * 0.25
                        End Select

                        m_CableSetPier1.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier1.MainSpanSet.StartHeight = m_CableSetPier1.MainSpanSet.EndHeight - pht1

                        m_CableSetPier2.MainSpanSet.EndHeight = m_StartH1 + (m_PylonHeight - m_StartH1) * 0.95
                        m_CableSetPier2.MainSpanSet.StartHeight = m_CableSetPier2.MainSpanSet.EndHeight - pht1
                        With DirectCast(m_Pylon1, cPylonDiamondFrame)
                            m_CableSetPier1.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                        With DirectCast(m_Pylon2, cPylonDiamondFrame)
                            m_CableSetPier2.MainSpanSet.AddToVLines((.GetMidCline()))
                        End With
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the pylon foundations under the bottom points of the pylon centerlines collected in
    ''' mids, Pylon1's first. The footing plan size follows the pylon type. The pile count per side
    ''' is the side length over 2.5 pile diameters, rounded, minus one; the spacing is the side
    ''' length over that count, rounded to two decimals.
    ''' </summary>
    Private Sub GenDefaultPylonFoundations()
        m_PylonFtngs1.Clear()
        m_PylonFtngs2.Clear()

        Dim mids As New sLines3D
        Dim fndDepth As Double = m_FoundationDepth
        ' The pile diameter is 1.5 × ApproxLFactor, so the pile grid pitch before the minus one is
        ' 3.75.
        Dim PileDia As Double = 1.5 * xApp.ApproxLFactor

        Select Case m_PylonType
            Case BridgePylonTypes.SingleLeg
                With DirectCast(m_Pylon1, cPylonSingle)
                    mids.Add(.GetMidCline())
                End With

                With DirectCast(m_Pylon2, cPylonSingle)
                    mids.Add(.GetMidCline())
                End With

                ' Single leg: a square cap with side 0.75 × DeckW. With the defaults, the side is
                ' 22.5, the thickness 3.75 (5.625 for the cap after the 1.5 factor), and there are
                ' Round(22.5 / 3.75) - 1 = 5 piles per side at a spacing of 4.5.
                Dim ftngBaseWidth As Double = m_DeckW * 0.75
                Dim ftngLength As Double = Round(ftngBaseWidth, 2)
                Dim ftngWidth As Double = ftngLength
                Dim ftngthk As Double = Round(ftngLength / 6, 2)
                ' Math.Round rounds midpoints to even. A side shorter than 5.625 rounds to one or
                ' fewer pitches, giving a count of zero or less and, from the Double division, an
                ' infinite or negative spacing.
                Dim npilelng As Integer = CInt(Round((ftngLength / (PileDia * 2.5)))) - 1
                Dim npilewid As Integer = CInt(Round((ftngWidth / (PileDia * 2.5)))) - 1
                Dim pilelngSpc As Double = Round((ftngLength / npilelng), 2)
                Dim pilewidSpc As Double = Round((ftngWidth / npilewid), 2)
                Dim sysClarL As Double = 10000
                Dim sysClarW As Double = 10000

                Select Case m_FoundationType
                    Case FoundationTypes.Footing
                        Dim Ftng1 As New cFooting("Ftng1", "Concrete", ftngLength, ftngWidth, ftngthk, mids(1).Pt1.X, mids(1).Pt1.Y, mids(1).Pt1.Z)
                        ' Each footing and cap takes m_PylonFootingType.
                        Ftng1.FootingType = m_PylonFootingType

                        m_PylonFtngs1.Add(Ftng1)
                        Dim Ftng2 As New cFooting("Ftng2", "Concrete", ftngLength, ftngWidth, ftngthk, mids(2).Pt1.X, mids(2).Pt1.Y, mids(2).Pt1.Z)
                        Ftng2.FootingType = m_PylonFootingType

                        m_PylonFtngs2.Add(Ftng2)


                    Case FoundationTypes.PileGroup, FoundationTypes.PileSingle
                        Dim pilecap As cPileGroup = New cPileGroup(New cPileGroup("Cap1", "Concrete", ftngLength, ftngBaseWidth,
                                                                                         ftngthk * 1.5, PileDia, fndDepth,
                                                                                         npilelng, npilewid, pilelngSpc, pilewidSpc,
                                                                                         sysClarL, mids(1).Pt1.X, mids(1).Pt1.Y, mids(1).Pt1.Z))
                        pilecap.FootingType = m_PylonFootingType

                        m_PylonFtngs1.Add(pilecap)
                        pilecap = New cPileGroup("Cap2", "Concrete", ftngLength, ftngBaseWidth,
                                                              ftngthk * 1.5, PileDia, fndDepth,
                                                              npilelng, npilewid, pilelngSpc, pilewidSpc,
                                                              sysClarL, mids(2).Pt1.X, mids(2).Pt1.Y, mids(2).Pt1.Z)
                        pilecap.FootingType = m_PylonFootingType

                        m_PylonFtngs2.Add(pilecap)


                End Select

            Case BridgePylonTypes.HFrame

                With DirectCast(m_Pylon1, cPylonHFrame)
                    mids.Add(.GetRightLegCline())
                    mids.Add(.GetLeftLegCline())
                End With

                With DirectCast(m_Pylon2, cPylonHFrame)
                    mids.Add(.GetRightLegCline())
                    mids.Add(.GetLeftLegCline())
                End With

                ' H-frame: one square footing per leg, with side half of Pylon1's WidthBot. A
                ' WidthBot of 37 gives side 18.5, thickness 3.08, and Round(4.93) - 1 = 4 piles
                ' per side at a spacing of 4.63.
                Dim ftngLength As Double = Round(DirectCast(m_Pylon1, cPylonHFrame).WidthBot / 2, 2)
                Dim ftngWidth As Double = ftngLength
                Dim ftngthk As Double = Round(ftngLength / 6, 2)

                Dim npilelng As Integer = CInt(Round((ftngLength / (PileDia * 2.5)))) - 1
                Dim npilewid As Integer = CInt(Round((ftngWidth / (PileDia * 2.5)))) - 1
                Dim pilelngSpc As Double = Round((ftngLength / npilelng), 2)
                Dim pilewidSpc As Double = Round((ftngWidth / npilewid), 2)
                Dim sysClarL As Double = 10000
                Dim sysClarW As Double = 10000

                Select Case m_FoundationType
                    Case FoundationTypes.Footing

                        ' mids 1 and 2 (Pylon1's right and left legs) fill PylonFtngs1, and mids 3
                        ' and 4 fill PylonFtngs2, the order UpdatePylonFoundations expects.
                        For J As Integer = 1 To 2
                            Dim Ftng As New cFooting("Ftng" + J.ToString, "Concrete", ftngLength, ftngWidth, ftngthk, mids(J).Pt1.X, mids(J).Pt1.Y, mids(J).Pt1.Z)
                            Ftng.FootingType = m_PylonFootingType

                            m_PylonFtngs1.Add(Ftng)
                        Next J
                        For J As Integer = 3 To 4
                            Dim Ftng As New cFooting("Ftng" + J.ToString, "Concrete", ftngLength, ftngWidth, ftngthk, mids(J).Pt1.X, mids(J).Pt1.Y, mids(J).Pt1.Z)
                            Ftng.FootingType = m_PylonFootingType

                            m_PylonFtngs2.Add(Ftng)
                        Next J

                    Case FoundationTypes.PileGroup, FoundationTypes.PileSingle

                        For J As Integer = 1 To 2
                            ' Caps are named by appending J to Cap1, giving Cap11 and Cap12 under
                            ' Pylon1 and Cap13 and Cap14 under Pylon2.
                            Dim pilecap As New cPileGroup("Cap1" + J.ToString, "Concrete", ftngLength, ftngWidth,
                                                           ftngthk * 1.5, PileDia, fndDepth,
                                                           npilelng, npilewid, pilelngSpc, pilewidSpc,
                                                           sysClarL, mids(J).Pt1.X, mids(J).Pt1.Y, mids(J).Pt1.Z)
                            pilecap.FootingType = m_PylonFootingType

                            m_PylonFtngs1.Add(pilecap)
                        Next J
                        For J As Integer = 3 To 4
                            Dim pilecap As New cPileGroup("Cap1" + J.ToString, "Concrete", ftngLength, ftngWidth,
                                                          ftngthk * 1.5, PileDia, fndDepth,
                                                          npilelng, npilewid, pilelngSpc, pilewidSpc,
                                                          sysClarL, mids(J).Pt1.X, mids(J).Pt1.Y, mids(J).Pt1.Z)
                            pilecap.FootingType = m_PylonFootingType

                            m_PylonFtngs2.Add(pilecap)
                        Next J
                End Select


            Case BridgePylonTypes.AFrame

                With DirectCast(m_Pylon1, cPylonAFrame)
                    mids.Add(.GetRightLegCline())
                    mids.Add(.GetLeftLegCline())
                End With

                With DirectCast(m_Pylon2, cPylonAFrame)
                    mids.Add(.GetRightLegCline())
                    mids.Add(.GetLeftLegCline())
                End With

                ' A-frame: side a third of WidthBot. A WidthBot of 51 gives side 17, thickness
                ' 2.83, and Round(4.53) - 1 = 4 piles at a spacing of 4.25.
                Dim ftngLength As Double = Round(DirectCast(m_Pylon1, cPylonAFrame).WidthBot / 3, 2)
                Dim ftngWidth As Double = ftngLength
                Dim ftngthk As Double = Round(ftngLength / 6, 2)

                Dim npilelng As Integer = CInt(Round((ftngLength / (PileDia * 2.5)))) - 1
                Dim npilewid As Integer = CInt(Round((ftngWidth / (PileDia * 2.5)))) - 1
                Dim pilelngSpc As Double = Round((ftngLength / npilelng), 2)
                Dim pilewidSpc As Double = Round((ftngWidth / npilewid), 2)
                Dim sysClarL As Double = 10000
                Dim sysClarW As Double = 10000

                Select Case m_FoundationType
                    Case FoundationTypes.Footing
                        'Locate Ftng1 separately from that of pylon 2 because they are Individually created.
                        'It is easier to locate them this way.
                        For J As Integer = 1 To 2
                            Dim Ftng As New cFooting("Ftng" + J.ToString, "Concrete", ftngLength, ftngWidth, ftngthk, mids(J).Pt1.X, mids(J).Pt1.Y, mids(J).Pt1.Z)
                            Ftng.FootingType = m_PylonFootingType

                            m_PylonFtngs1.Add(Ftng)
                        Next J
                        For J As Integer = 3 To 4
                            Dim Ftng As New cFooting("Ftng" + J.ToString, "Concrete", ftngLength, ftngWidth, ftngthk, mids(J).Pt1.X, mids(J).Pt1.Y, mids(J).Pt1.Z)
                            Ftng.FootingType = m_PylonFootingType

                            m_PylonFtngs2.Add(Ftng)
                        Next J

                    Case FoundationTypes.PileGroup, FoundationTypes.PileSingle
                        For J As Integer = 1 To 2
                            Dim pilecap As New cPileGroup("Cap1" + J.ToString, "Concrete", ftngLength, ftngWidth,
                                                           ftngthk * 1.5, PileDia, fndDepth,
                                                           npilelng, npilewid, pilelngSpc, pilewidSpc,
                                                           sysClarL, mids(J).Pt1.X, mids(J).Pt1.Y, mids(J).Pt1.Z)
                            pilecap.FootingType = m_PylonFootingType

                            m_PylonFtngs1.Add(pilecap)
                        Next J
                        For J As Integer = 3 To 4
                            Dim pilecap As New cPileGroup("Cap1" + J.ToString, "Concrete", ftngLength, ftngWidth,
                                                          ftngthk * 1.5, PileDia, fndDepth,
                                                          npilelng, npilewid, pilelngSpc, pilewidSpc,
                                                          sysClarL, mids(J).Pt1.X, mids(J).Pt1.Y, mids(J).Pt1.Z)
                            pilecap.FootingType = m_PylonFootingType

                            m_PylonFtngs2.Add(pilecap)
                        Next J
                End Select


            Case BridgePylonTypes.DiamondFrame
                With DirectCast(m_Pylon1, cPylonDiamondFrame)
                    mids.Add(.GetMidCline())
                End With

                With DirectCast(m_Pylon2, cPylonDiamondFrame)
                    mids.Add(.GetMidCline())
                End With

                ' Diamond: one rectangular foundation per pylon, 1.5 × WidthBot long and 1.5 times
                ' that wide. A WidthBot of 20 gives 30 by 45, thickness 5, and 7 by 11 piles at
                ' spacings of 4.29 and 4.09.
                Dim ftngLength As Double = Round(DirectCast(m_Pylon1, cPylonDiamondFrame).WidthBot * 1.5, 2)
                Dim ftngWidth As Double = ftngLength * 1.5
                Dim ftngthk As Double = Round(ftngLength / 6, 2)

                Dim npilelng As Integer = CInt(Round((ftngLength / (PileDia * 2.5)))) - 1
                Dim npilewid As Integer = CInt(Round((ftngWidth / (PileDia * 2.5)))) - 1
                Dim pilelngSpc As Double = Round((ftngLength / npilelng), 2)
                Dim pilewidSpc As Double = Round((ftngWidth / npilewid), 2)
                Dim sysClarL As Double = 10000
                Dim sysClarW As Double = 10000


                Select Case m_FoundationType
                    Case FoundationTypes.Footing
                        Dim Ftng1 As New cFooting("Ftng1", "Concrete", ftngLength, ftngWidth, ftngthk, mids(1).Pt1.X, mids(1).Pt1.Y, mids(1).Pt1.Z)
                        Ftng1.FootingType = m_PylonFootingType

                        m_PylonFtngs1.Add(Ftng1)
                        Dim Ftng2 As New cFooting("Ftng2", "Concrete", ftngLength, ftngWidth, ftngthk, mids(2).Pt1.X, mids(2).Pt1.Y, mids(2).Pt1.Z)
                        Ftng2.FootingType = m_PylonFootingType

                        m_PylonFtngs2.Add(Ftng2)

                    Case FoundationTypes.PileGroup, FoundationTypes.PileSingle
                        Dim pilecap As cPileGroup = New cPileGroup("Cap1", "Concrete", ftngLength, ftngWidth,
                                                                                         ftngthk * 1.5, PileDia, fndDepth,
                                                                                         npilelng, npilewid, pilelngSpc, pilewidSpc,
                                                                                         sysClarL, mids(1).Pt1.X, mids(1).Pt1.Y, mids(1).Pt1.Z)
                        pilecap.FootingType = m_PylonFootingType
                        m_PylonFtngs1.Add(pilecap)
                        pilecap = New cPileGroup("Cap2", "Concrete", ftngLength, ftngWidth,
                                                                                     ftngthk * 1.5, PileDia, fndDepth,
                                                                                     npilelng, npilewid, pilelngSpc, pilewidSpc,
                                                                                     sysClarL, mids(2).Pt1.X, mids(2).Pt1.Y, mids(2).Pt1.Z)
                        pilecap.FootingType = m_PylonFootingType

                        m_PylonFtngs2.Add(pilecap)


                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds one cFooting per pier in each span, sized from the pier's bottom section and placed
    ''' at the bottom of its centerline. The pier lists must already be current, and each pier must
    ''' be of the class that PierType names.
    ''' </summary>
    Private Sub GenDefaultPierFoundations()
        m_PierFtngsStart.Clear()
        m_PierFtngsEnd.Clear()

        For J As Integer = 0 To m_PiersStart.Count - 1
            Dim pier As cBridgePier = Nothing
            Dim ftngLength As Double
            Dim ftngWidth As Double
            Dim ftngthk As Double
            Select Case m_PierType
                Case BridgePierType.CircularHollow
                    Dim circHollow As cPierCircularHollow = DirectCast(m_PiersStart(J), cPierCircularHollow)
                    Dim pierHt As Double = circHollow.TotalHeight
                    ' Circular: the length is twice the bottom diameter, and the width is the
                    ' larger of half that length and three diameters, so it comes out at three
                    ' diameters. A diameter of 2 gives 4 by 6 with thickness 1.
                    ftngLength = Round(circHollow.XSDiaBot * 2, 2)
                    ftngWidth = Round(System.Math.Max((ftngLength / 2), circHollow.XSDiaBot * 3), 2)
                    ftngthk = ftngWidth / 6
                    pier = circHollow
                Case BridgePierType.CircularSolid
                    Dim circSolid As cPierCircularSolid = DirectCast(m_PiersStart(J), cPierCircularSolid)
                    Dim pierHt As Double = circSolid.TotalHeight
                    ftngLength = Round(circSolid.XSDiaBot * 2, 2)
                    ftngWidth = Round(System.Math.Max((ftngLength / 2), circSolid.XSDiaBot * 3), 2)
                    ftngthk = ftngWidth / 6
                    pier = circSolid
                Case BridgePierType.RectHollow
                    Dim rectHollow As cPierRectHollow = DirectCast(m_PiersStart(J), cPierRectHollow)
                    Dim pierHt As Double = rectHollow.TotalHeight
                    ' Rectangular: the length is twice the bottom depth, and the width is the
                    ' larger of half that length and three bottom widths. XSDepthBot 3 and
                    ' XSWidthBot 15 give length 6, width 45 and thickness 7.5.
                    ftngLength = Round(rectHollow.XSDepthBot * 2, 2)
                    ftngWidth = Round(System.Math.Max((ftngLength / 2), rectHollow.XSWidthBot * 3), 2)
                    ftngthk = ftngWidth / 6
                    pier = rectHollow
                Case BridgePierType.RectSolid
                    Dim rectSolid As cPierRectSolid = DirectCast(m_PiersStart(J), cPierRectSolid)
                    Dim pierHt As Double = rectSolid.TotalHeight
                    ftngLength = Round(rectSolid.XSDepthBot * 2, 2)
                    ftngWidth = Round(System.Math.Max((ftngLength / 2), rectSolid.XSWidthBot * 3), 2)
                    ftngthk = ftngWidth / 6
                    pier = rectSolid
            End Select
            ' The footing sits at Pt1 of the pier centerline, the same point UpdatePierFoundations
            ' moves it back to later. Footings are named FootingL1, FootingL2 and so on in pier
            ' order.
            Dim cl1 As sLine3D = pier.GetCLine()
            Dim ftng As New cFooting("FootingL" + (J + 1).ToString, "Concrete", ftngWidth, ftngLength, ftngthk, cl1.Pt1.X, cl1.Pt1.Y, cl1.Pt1.Z)
            ftng.FootingType = m_PierFootingType
            m_PierFtngsStart.Add(ftng)
        Next J

        For J As Integer = 0 To m_PiersEnd.Count - 1
            Dim pier As cBridgePier = Nothing
            Dim ftngLength As Double
            Dim ftngWidth As Double
            Dim ftngthk As Double
            Select Case m_PierType
                Case BridgePierType.CircularHollow
                    Dim circHollow As cPierCircularHollow = DirectCast(m_PiersEnd(J), cPierCircularHollow)
                    Dim pierHt As Double = circHollow.TotalHeight
                    ftngLength = Round(circHollow.XSDiaBot * 2, 2)
                    ftngWidth = Round(System.Math.Max((ftngLength / 2), circHollow.XSDiaBot * 3), 2)
                    ftngthk = ftngWidth / 6
                    pier = circHollow
                Case BridgePierType.CircularSolid
                    Dim circSolid As cPierCircularSolid = DirectCast(m_PiersEnd(J), cPierCircularSolid)
                    Dim pierHt As Double = circSolid.TotalHeight
                    ftngLength = Round(circSolid.XSDiaBot * 2, 2)
                    ftngWidth = Round(System.Math.Max((ftngLength / 2), circSolid.XSDiaBot * 3), 2)
                    ftngthk = ftngWidth / 6
                    pier = circSolid
                Case BridgePierType.RectHollow
                    Dim rectHollow As cPierRectHollow = DirectCast(m_PiersEnd(J), cPierRectHollow)
                    Dim pierHt As Double = rectHollow.TotalHeight
                    ftngLength = Round(rectHollow.XSDepthBot * 2, 2)
                    ftngWidth = Round(System.Math.Max((ftngLength / 2), rectHollow.XSWidthBot * 3), 2)
                    ftngthk = ftngWidth / 6
                    pier = rectHollow
                Case BridgePierType.RectSolid
                    Dim rectSolid As cPierRectSolid = DirectCast(m_PiersEnd(J), cPierRectSolid)
                    Dim pierHt As Double = rectSolid.TotalHeight
                    ftngLength = Round(rectSolid.XSDepthBot * 2, 2)
                    ftngWidth = Round(System.Math.Max((ftngLength / 2), rectSolid.XSWidthBot * 3), 2)
                    ftngthk = ftngWidth / 6
                    pier = rectSolid
            End Select
            Dim cl1 As sLine3D = pier.GetCLine()
            Dim ftng As New cFooting("FootingR" + (J + 1).ToString, "Concrete", ftngWidth, ftngLength, ftngthk, cl1.Pt1.X, cl1.Pt1.Y, cl1.Pt1.Z)
            ftng.FootingType = m_PierFootingType
            m_PierFtngsEnd.Add(ftng)
        Next J

    End Sub

    ''' <summary>
    ''' Adds a child with key inName and caption inText through TreeNodeCollection.Add, stores inTag
    ''' on it, and returns the node so callers can nest further.
    ''' </summary>
    Private Function AddToTreeNode(inNode As TreeNode, inName As String, inText As String, inTag As Object) As TreeNode
        Dim retNode As TreeNode = inNode.Nodes.Add(inName, inText)
        retNode.Tag = inTag
        Return retNode
    End Function
#End Region

    ''' <summary>
    ''' Applies a property edit by regenerating only what the UpdateObject flags select, in
    ''' dependency order: deck, heights, piers, pylons, stays, pylon foundations, pier footings. It
    ''' then points the m_Objects entries at the current pylons, deck and cable sets, and sets every
    ''' pile length to FoundationDepth.
    ''' </summary>
    Public Sub UpdateMainObject()
        ' Any change to piers or foundations ends in a rebuild of the pier footings, which this
        ' variable tracks.
        Dim doPierFootings As Boolean = False

        If UpdateObjectDeck = True Then
            ' A changed deck type rebuilds the deck. Otherwise the existing deck keeps its class
            ' and only its width and depth are set.
            If UpdateObjectDeckType = True Then
                'Updates the Deck Properties from the Properties of m_Deck
                GenDefaultDeck()
            Else
                'this is the existing geomery
                m_Deck.Width = m_DeckW
                m_Deck.Depth = m_DeckH

                ' These casts throw InvalidCastException when m_Deck is not of the class that
                ' DeckXSType names.
                Select Case m_DeckXSType
                    Case BridgeDeckXSTypes.BeamSlab
                        Dim ldk As cGirderSlabDeck = DirectCast(m_Deck, cGirderSlabDeck)
                    Case BridgeDeckXSTypes.BoxGirderRC
                        Dim ldk As cSingleCellBoxDeck = DirectCast(m_Deck, cSingleCellBoxDeck)
                    Case BridgeDeckXSTypes.BoxGirderSteel
                End Select
                'updates the geometry of the existing deck


                'updates the geometry of the Pylons
                Dim pylonHt As Double = Me.m_PylonHeight
                ' Pylon widths are refreshed here for a deck-width change, with height / 30 as the
                ' leg width. With DeckW 30 and height 140, the H-frame span is 37, the A-frame
                ' base 30 + 28 = 58, and the diamond 39.33 wide with 15.73 for its narrower width.
                Dim toWidth As Double = pylonHt / 30
                Dim midWidth As Double = pylonHt / 50
                Dim toDepth As Double = pylonHt / 25
                Dim midDepth As Double = pylonHt / 35

                Dim widthBot As Double = m_DeckW + (1.5 * toWidth)
                Dim widthTop As Double = m_DeckW + (1.5 * toWidth)

                Dim gbToWidth As Double = widthBot / 8
                Dim gbToDepth As Double = widthBot / 15
                Dim gbMidWidth As Double = widthBot / 10
                Dim gbMidDepth As Double = widthBot / 15

                ' Keyed on the pylon object's own PylonType rather than m_PylonType, so the casts
                ' match the pylons actually held.
                Select Case Me.m_Pylon1.PylonType
                    Case BridgePylonTypes.AFrame
                        Dim pyl As cPylonAFrame = DirectCast(m_Pylon1, cPylonAFrame)
                        Dim pyl2 As cPylonAFrame = DirectCast(m_Pylon2, cPylonAFrame)
                        widthBot = m_DeckW + (6 * toWidth)
                        pyl.WidthBot = widthBot
                        pyl2.WidthBot = widthBot
                    Case BridgePylonTypes.DiamondFrame
                        Dim pyl As cPylonDiamondFrame = DirectCast(m_Pylon1, cPylonDiamondFrame)
                        Dim pyl2 As cPylonDiamondFrame = DirectCast(m_Pylon2, cPylonDiamondFrame)

                        widthBot = m_DeckW + (2 * toWidth)
                        widthTop = 0.4 * widthBot
                        ' For a diamond, the narrower value goes to WidthBot and the full span to
                        ' WidthMid.
                        pyl.WidthBot = widthTop
                        pyl.WidthMid = widthBot
                        pyl2.WidthBot = widthTop
                        pyl2.WidthMid = widthBot
                    Case BridgePylonTypes.HFrame
                        Dim pyl As cPylonHFrame = DirectCast(m_Pylon1, cPylonHFrame)
                        Dim pyl2 As cPylonHFrame = DirectCast(m_Pylon2, cPylonHFrame)

                        pyl.WidthBot = widthBot
                        pyl.WidthTop = widthTop
                        pyl2.WidthBot = widthBot
                        pyl2.WidthTop = widthTop

                    Case BridgePylonTypes.SingleLeg
                        Dim pyl As cPylonSingle = DirectCast(m_Pylon1, cPylonSingle)
                        Dim pyl2 As cPylonSingle = DirectCast(m_Pylon2, cPylonSingle)
                End Select
            End If
        End If

        ' Height edits move the piers back under the deck and level the deck path again; the piers
        ' keep their heights.
        If UpdateObjectHeights Then
            'Update the Deck Height
            UpdatePiers()
            UpdateDeck()
        End If

        ' A pier-type change removes every entry of the four pier classes from m_Objects and makes
        ' both spans regenerate.
        If UpdateObjectPier Then
            For K As Integer = 0 To m_Objects.Count - 1
                ' VB evaluates the For upper bound once, so after a RemoveAt the loop would run
                ' past the shortened list. The K < Count check skips those indices, and K -= 1
                ' makes the next pass revisit the slot the following item moved into.
                If K < m_Objects.Count AndAlso m_Objects(K) IsNot Nothing Then
                    Dim tp As Type = m_Objects(K).GetType

                    If tp = GetType(cPierRectSolid) OrElse
                        tp = GetType(cPierRectHollow) OrElse
                        tp = GetType(cPierCircularSolid) OrElse
                        tp = GetType(cPierCircularHollow) Then
                        m_Objects.RemoveAt(K)
                        K -= 1
                    End If
                End If
            Next K

            UpdateObjectPierStart = True
            UpdateObjectPierEnd = True

        End If

        ' Regenerating a span's piers clears and refills its pier list, so the pier footings must
        ' be rebuilt after it.
        If UpdateObjectPierStart Then
            GenDefaultPiersStart()
            doPierFootings = True
        End If

        If UpdateObjectPierEnd Then
            GenDefaultPiersEnd()
            doPierFootings = True
        End If

        ' Clones taken before any regeneration keep the user's pylon rotation angles, which are
        ' copied onto the new pylons below.
        Dim originalPylon1 As cPylon = DirectCast(m_Pylon1.Clone(), cPylon)
        Dim originalPylon2 As cPylon = DirectCast(m_Pylon2.Clone(), cPylon)

        If UpdateObjectPylon Then
            GenDefaultPylons()

            m_Pylon1.AngleAboutX = originalPylon1.AngleAboutX
            m_Pylon1.AngleAboutY = originalPylon1.AngleAboutY
            m_Pylon1.AngleAboutZ = originalPylon1.AngleAboutZ

            m_Pylon2.AngleAboutX = originalPylon2.AngleAboutX
            m_Pylon2.AngleAboutY = originalPylon2.AngleAboutY
            m_Pylon2.AngleAboutZ = originalPylon2.AngleAboutZ
            ' New pylons make the stays' VLines and the foundation positions stale, so both steps
            ' are switched on.
            UpdateObjectCablePattern = True
            UpdateObjectFoundation = True
        End If

        If UpdateObjectCablePattern Then
            ' A pattern-type change rebuilds the stay sets with new anchor ranges. UpdateStays
            ' then attaches the sets to the current pylons and deck whether or not that rebuild
            ' ran.
            If UpdateObjectCablePatternType Then
                GenDefaultStays()

            End If
            UpdateStays()

        End If

        ' Pylon foundations are rebuilt, and the pier footings with them.
        If UpdateObjectFoundation Then
            GenDefaultPylonFoundations()
            doPierFootings = True
        End If

        If UpdateObjectSpans Then
            ' Span edits regenerate the pylons so they move to the new stations; this step comes
            ' after the stay and foundation steps of this call.
            GenDefaultPylons()
        End If

        If doPierFootings Then
            ' Fresh pier footings are built from the current pier lists before the old entries are
            ' taken out of m_Objects.
            GenDefaultPierFoundations()

            ' The same shrinking-list guard applies as in the pier removal above. This pass drops
            ' every exact cFooting or cPileGroup entry and every cBridgePier, whether it belongs to a pylon
            ' or to a pier.
            For K As Integer = 0 To m_Objects.Count - 1
                If K < m_Objects.Count AndAlso m_Objects(K) IsNot Nothing Then
                    Dim tp As Type = m_Objects(K).GetType
                    If tp = GetType(cPileGroup) OrElse
                       tp = GetType(cFooting) OrElse
                       TypeOf m_Objects(K) Is cBridgePier Then
                        m_Objects.RemoveAt(K)
                        K -= 1
                    End If
                End If
            Next K

            ' The current pylon footings, piers and pier footings are appended at the end in the
            ' template's relative order; the pylons, deck and cable sets keep their positions.
            For J As Integer = 0 To m_PylonFtngs1.Count - 1
                m_Objects.Add(m_PylonFtngs1(J))
            Next
            For J As Integer = 0 To m_PylonFtngs2.Count - 1
                m_Objects.Add(m_PylonFtngs2(J))
            Next

            For J As Integer = 0 To m_PiersStart.Count - 1
                m_Objects.Add(m_PiersStart(J))
            Next
            For J As Integer = 0 To m_PiersEnd.Count - 1
                m_Objects.Add(m_PiersEnd(J))
            Next

            For J As Integer = 0 To m_PierFtngsStart.Count - 1
                m_Objects.Add(m_PierFtngsStart(J))
            Next
            For J As Integer = 0 To m_PierFtngsEnd.Count - 1
                m_Objects.Add(m_PierFtngsEnd(J))
            Next

        End If

        ' Pylons and cable sets are matched by order of appearance: the first pylon entry becomes
        ' m_Pylon1 and any later one m_Pylon2, and the cable sets are handled the same way. Their
        ' order in m_Objects must therefore keep the first pylon's objects before the second's.
        Dim pylon As Integer = 0
        Dim cable As Integer = 0

        For K As Integer = 0 To m_Objects.Count - 1
            If m_Objects(K) IsNot Nothing Then
                Dim tp As Type = m_Objects(K).GetType
                If tp = GetType(cPylonAFrame) OrElse
                   tp = GetType(cPylonDiamondFrame) OrElse
                   tp = GetType(cPylonHFrame) OrElse
                   tp = GetType(cPylonSingle) Then
                    pylon = pylon + 1
                    If pylon = 1 Then
                        m_Objects(K) = m_Pylon1
                    Else
                        m_Objects(K) = m_Pylon2
                    End If
                ElseIf tp = GetType(cGirderSlabDeck) OrElse
                       tp = GetType(cSingleCellBoxDeck) Then
                    ' Entries of the two known deck classes are replaced by m_Deck.
                    m_Objects(K) = m_Deck

                ElseIf tp = GetType(cStayCablePatternSet) Then

                    cable = cable + 1

                    If cable = 1 Then
                        m_Objects(K) = m_CableSetPier1
                    Else
                        m_Objects(K) = m_CableSetPier2
                    End If

                ElseIf tp = GetType(cPileGroup) Then
                    Dim ftng As cPileGroup = DirectCast(m_Objects(K), cPileGroup)
                    ' Every cPileGroup entry gets FoundationDepth as its pile length, so a depth
                    ' edit reaches existing caps without rebuilding them.
                    ftng.PileLength = m_FoundationDepth
                ElseIf tp = GetType(cPierRectSolid) OrElse
                        tp = GetType(cPierRectHollow) OrElse
                        tp = GetType(cPierCircularSolid) OrElse
                        tp = GetType(cPierCircularHollow) Then

                End If
            End If
        Next K

    End Sub


    ''' <summary>
    ''' Exposes one property-grid tab that wraps this model; a new wrapper is created on each read.
    ''' </summary>
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            Return (
                New List(Of cSubProperyObject) From {
                New cTabProperties(Me, "Properties")})
        End Get
        Set(value As List(Of cSubProperyObject))
        End Set
    End Property

    ''' <summary>
    ''' Type converter for the outer class. Its sort order is empty, so ordering is left to
    ''' cPropertyNameSorterBase.
    ''' </summary>
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase

        Public Sub New()
            MyBase.New()
            SortOrder = New String() {}
        End Sub
    End Class

#Region "Nested cTabProperties class"
    ''' <summary>
    ''' Property-grid front end for the bridge. Each property here is Browsable and forwards get and
    ''' set straight to Parent, while the bridge's own properties are hidden with Browsable(False).
    ''' Setting a value only stores it; geometry changes happen when UpdateMainObject or
    ''' UpdateAfterEdit runs.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

        Protected Const CategoryGeneral As String = "General\1"
        ''' <summary>
        ''' The wrapped bridge. Every property reads and writes through it, so it must be set before
        ''' any property is used, as the constructor does.
        ''' </summary>
        Private _Parent As cCableStayedBridgeTwoTowrs
        <Browsable(False)>
        Public Property Parent As cCableStayedBridgeTwoTowrs
            Get
                Return (_Parent)
            End Get
            Set(value As cCableStayedBridgeTwoTowrs)
                _Parent = value
            End Set
        End Property

        Public Sub New(ByVal inObj As cCableStayedBridgeTwoTowrs, ByVal inCap As String)
            Parent = inObj
            Caption = inCap

            'Updates Browsable attributes.
            Me.UpdateBrowsableProperties()
        End Sub

        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("Name"),
        cModelNamed.cDescription("Name to identify the component in the sub model.")>
        Public Overrides Property Name() As String
            Get
                Return (Parent.Name)
            End Get
            Set(value As String)
                Parent.Name = value
            End Set
        End Property
        ''' <summary>
        ''' A ShouldSerialize method returning False follows the PropertyGrid convention for a value
        ''' not changed from its default, so the value is drawn in normal weight and designer
        ''' serialization skips it. Every forwarded property below uses the same pattern.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Numeric properties use cCalculatorEditor as their drop-down editor and cGlobalConverter
        ''' for conversion to and from text.
        ''' </summary>
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("SpanL1"),
        cModelNamed.cDescription("SpanL1."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property SpanL1() As Double
            Get
                Return (Parent.SpanL1)
            End Get
            Set(value As Double)
                ' Like every setter here, this only writes the parent field. Pylons reach the new
                ' station through UpdatePylons in UpdateAfterEdit, or through GenDefaultPylons
                ' when UpdateMainObject runs with UpdateObjectSpans.
                Parent.SpanL1 = value
            End Set
        End Property
        Private Function ShouldSerializeSpanL1() As Boolean
            Return (False)
        End Function

        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("SpanLC"),
        cModelNamed.cDescription("SpanLC."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property SpanLC() As Double
            Get
                Return (Parent.SpanLC)
            End Get
            Set(value As Double)
                Parent.SpanLC = value
            End Set
        End Property
        Private Function ShouldSerializeSpanLC() As Boolean
            Return (False)
        End Function

        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("SpanL2"),
        cModelNamed.cDescription("SpanL2."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property SpanL2() As Double
            Get
                Return (Parent.SpanL2)
            End Get
            Set(value As Double)
                Parent.SpanL2 = value
            End Set
        End Property
        Private Function ShouldSerializeSpanL2() As Boolean
            Return (False)
        End Function



        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("StartH1"),
        cModelNamed.cDescription("StartH1."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property StartH1() As Double
            Get
                Return (Parent.StartH1)
            End Get
            Set(value As Double)
                ' A new elevation moves nothing by itself. The piers and deck follow on
                ' UpdateAfterEdit, or on UpdateMainObject with UpdateObjectHeights set.
                Parent.StartH1 = value
            End Set
        End Property
        Private Function ShouldSerializeStartH1() As Boolean
            Return (False)
        End Function


        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("MidHc"),
        cModelNamed.cDescription("MidHc."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property MidHc() As Double
            Get
                Return (Parent.MidHc)
            End Get
            Set(value As Double)
                Parent.MidHc = value
            End Set
        End Property
        Private Function ShouldSerializeMidHc() As Boolean
            Return (False)
        End Function

        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("EndH2"),
        cModelNamed.cDescription("EndH2."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property EndH2() As Double
            Get
                Return (Parent.EndH2)
            End Get
            Set(value As Double)
                Parent.EndH2 = value
            End Set
        End Property
        Private Function ShouldSerializeEndH2() As Boolean
            Return (False)
        End Function

        '--------------------------------m_DeckW--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("DeckW"),
        cModelNamed.cDescription("DeckW."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property DeckW() As Double
            Get
                Return (Parent.DeckW)
            End Get
            Set(value As Double)
                Parent.DeckW = value
            End Set
        End Property
        Private Function ShouldSerializeDeckW() As Boolean
            Return (False)
        End Function

        '--------------------------------m_DeckH--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("DeckH"),
        cModelNamed.cDescription("DeckH."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property DeckH() As Double
            Get
                Return (Parent.DeckH)
            End Get
            Set(value As Double)
                Parent.DeckH = value
            End Set
        End Property
        Private Function ShouldSerializeDeckH() As Boolean
            Return (False)
        End Function


        '--------------------------------m_DeckXSType--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("DeckXSType"),
        cModelNamed.cDescription("DeckXSType."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property DeckXSType() As BridgeDeckXSTypes
            Get
                Return (Parent.DeckXSType)
            End Get
            Set(value As BridgeDeckXSTypes)
                ' A new deck type takes effect only when UpdateMainObject runs with both
                ' UpdateObjectDeck and UpdateObjectDeckType set, which calls GenDefaultDeck.
                Parent.DeckXSType = value
            End Set
        End Property
        Private Function ShouldSerializeDeckXSType() As Boolean
            Return (False)
        End Function

        '--------------------------------m_Nlanes--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("Nlanes"),
        cModelNamed.cDescription("Nlanes."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property Nlanes() As Integer
            Get
                Return (Parent.Nlanes)
            End Get
            Set(value As Integer)
                Parent.Nlanes = value
            End Set
        End Property
        Private Function ShouldSerializeNlanes() As Boolean
            Return (False)
        End Function
        '--------------------------------m_LaneWidth--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("LaneWidth"),
        cModelNamed.cDescription("LaneWidth."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property LaneWidth() As Double
            Get
                Return (Parent.LaneWidth)
            End Get
            Set(value As Double)
                Parent.LaneWidth = value
            End Set
        End Property
        Private Function ShouldSerializeLaneWidth() As Boolean
            Return (False)
        End Function
        '--------------------------------m_EndNPlanes--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("EndNPlanes"),
        cModelNamed.cDescription("EndNPlanes."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property EndNPlanes() As StayCablePlanes
            Get
                Return (Parent.EndNPlanes)
            End Get
            Set(value As StayCablePlanes)
                ' A change of planes takes effect only when the stays are regenerated.
                ' Regenerating an H-frame pylon resets both plane settings to DoublePlane.
                Parent.EndNPlanes = value
            End Set
        End Property
        Private Function ShouldSerializeEndNPlanes() As Boolean
            Return (False)
        End Function
        '--------------------------------m_MainNPlanes--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("MainNPlanes"),
        cModelNamed.cDescription("MainNPlanes."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property MainNPlanes() As StayCablePlanes
            Get
                Return (Parent.MainNPlanes)
            End Get
            Set(value As StayCablePlanes)
                Parent.MainNPlanes = value
            End Set
        End Property
        Private Function ShouldSerializeMainNPlanes() As Boolean
            Return (False)
        End Function
        '--------------------------------m_CablePattern--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("CablePattern"),
        cModelNamed.cDescription("CablePattern."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property CablePattern() As StayCablePatternTypes
            Get
                Return (Parent.CablePattern)
            End Get
            Set(value As StayCablePatternTypes)
                ' A pattern change reaches the anchor ranges only through GenDefaultStays, which
                ' UpdateMainObject calls when UpdateObjectCablePattern and
                ' UpdateObjectCablePatternType are both set. Otherwise UpdateStays copies the new
                ' pattern onto the sets without recomputing their ranges.
                Parent.CablePattern = value
            End Set
        End Property
        Private Function ShouldSerializeCablePattern() As Boolean
            Return (False)
        End Function
        '--------------------------------m_PylonHeight--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("PylonHeight"),
        cModelNamed.cDescription("PylonHeight."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property PylonHeight() As Double
            Get
                Return (Parent.PylonHeight)
            End Get
            Set(value As Double)
                Parent.PylonHeight = value
            End Set
        End Property
        Private Function ShouldSerializePylonHeight() As Boolean
            Return (False)
        End Function

        '--------------------------------m_PylonType--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("PylonType"),
        cModelNamed.cDescription("PylonType."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property PylonType() As BridgePylonTypes
            Get
                Return (Parent.PylonType)
            End Get
            Set(value As BridgePylonTypes)
                ' A new type replaces the pylons only through GenDefaultPylons. Until then the old
                ' pylon objects remain, while the casts keyed on m_PylonType in UpdateStays and in
                ' the foundation routines target the new class.
                Parent.PylonType = value
            End Set
        End Property
        Private Function ShouldSerializePylonType() As Boolean
            Return (False)
        End Function

        '--------------------------------m_FoundationDepth--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("FoundationDepth"),
        cModelNamed.cDescription("FoundationDepth."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property FoundationDepth() As Double
            Get
                Return (Parent.FoundationDepth)
            End Get
            Set(value As Double)
                ' Pile lengths pick up this value in UpdateMainObject's final pass; the Z grid
                ' reads it directly.
                Parent.FoundationDepth = value
            End Set
        End Property
        Private Function ShouldSerializeFoundationDepth() As Boolean
            Return (False)
        End Function

        '--------------------------------m_FoundationType--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("FoundationType"),
        cModelNamed.cDescription("FoundationType."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property FoundationType() As FoundationTypes
            Get
                Return (Parent.FoundationType)
            End Get
            Set(value As FoundationTypes)
                Parent.FoundationType = value
            End Set
        End Property
        Private Function ShouldSerializeFoundationType() As Boolean
            Return (False)
        End Function

        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("NPiersLeft"),
        cModelNamed.cDescription("NPiersLeft."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property NPiersLeft() As Integer
            Get
                Return (Parent.NPiersLeft)
            End Get
            Set(value As Integer)
                ' A pier-count change needs GenDefaultPiersStart, which UpdateMainObject runs when
                ' UpdateObjectPierStart or UpdateObjectPier is set.
                Parent.NPiersLeft = value
            End Set
        End Property
        Private Function ShouldSerializeNPiersLeft() As Boolean
            Return (False)
        End Function

        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("NPiersRight"),
        cModelNamed.cDescription("NPiersRight."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property NPiersRight() As Integer
            Get
                Return (Parent.NPiersRight)
            End Get
            Set(value As Integer)
                Parent.NPiersRight = value
            End Set
        End Property
        Private Function ShouldSerializeNPiersRight() As Boolean
            Return (False)
        End Function
        '--------------------------------m_Deck--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("Deck"),
        cModelNamed.cDescription("Deck."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property Deck() As cBridgeDeck
            Get
                ' Returns the parent's deck instance itself, so editing its sub-properties in the
                ' grid changes the model's deck directly.
                Return (Parent.Deck)
            End Get
            Set(value As cBridgeDeck)
                Parent.Deck = value
            End Set
        End Property
        Private Function ShouldSerializeDeck() As Boolean
            Return (False)
        End Function


        '--------------------------------m_CableSetPier1--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("CableSetPier1"),
        cModelNamed.cDescription("CableSetPier1."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property CableSetPier1() As cStayCablePatternSet
            Get
                Return (Parent.CableSetPier1)
            End Get
            Set(value As cStayCablePatternSet)
                Parent.CableSetPier1 = value
            End Set
        End Property
        Private Function ShouldSerializeCableSetPier1() As Boolean
            Return (False)
        End Function

        '------------------------------m_Pylon1----------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("Pylon1"),
        cModelNamed.cDescription("Pylon1.")>
        Public Property Pylon1() As cPylon
            Get
                Return (Parent.Pylon1)
            End Get
            Set(value As cPylon)
                Parent.Pylon1 = value
            End Set
        End Property
        Private Function ShouldSerializePylon1() As Boolean
            Return (False)
        End Function


        '--------------------------------m_PylonFtngs1--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("PylonFtngs1"),
        cModelNamed.cDescription("PylonFtngs1."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property PylonFtngs1() As cBridgeComponents
            Get
                Return (Parent.PylonFtngs1)
            End Get
            Set(value As cBridgeComponents)
                Parent.PylonFtngs1 = value
            End Set
        End Property
        Private Function ShouldSerializePylonFtngs1() As Boolean
            Return (False)
        End Function


        '--------------------------------m_PiersStart--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("PiersStart"),
        cModelNamed.cDescription("PiersStart."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property PiersStart() As cBridgeComponents
            Get
                Return (Parent.PiersStart)
            End Get
            Set(value As cBridgeComponents)
                Parent.PiersStart = value
            End Set
        End Property
        Private Function ShouldSerializePiersStart() As Boolean
            Return (False)
        End Function

        '--------------------------------m_PierFtngsStart--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("PierFtngsStart"),
        cModelNamed.cDescription("PierFtngsStart."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property PierFtngsStart() As cBridgeComponents
            Get
                Return (Parent.PierFtngsStart)
            End Get
            Set(value As cBridgeComponents)
                Parent.PierFtngsStart = value
            End Set
        End Property
        Private Function ShouldSerializePierFtngsStart() As Boolean
            Return (False)
        End Function

        '--------------------------------m_CableSetPier2--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("CableSetPier2"),
        cModelNamed.cDescription("CableSetPier2."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property CableSetPier2() As cStayCablePatternSet
            Get
                Return (Parent.CableSetPier2)
            End Get
            Set(value As cStayCablePatternSet)
                Parent.CableSetPier2 = value
            End Set
        End Property
        Private Function ShouldSerializeCableSetPier2() As Boolean
            Return (False)
        End Function

        '------------------------------m_Pylon2----------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("Pylon2"),
        cModelNamed.cDescription("Pylon2.")>
        Public Property Pylon2() As cPylon
            Get
                Return (Parent.Pylon2)
            End Get
            Set(value As cPylon)
                Parent.Pylon2 = value
            End Set
        End Property
        Private Function ShouldSerializePylon2() As Boolean
            Return (False)
        End Function

        '--------------------------------m_PylonFtngs2--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("PylonFtngs2"),
        cModelNamed.cDescription("PylonFtngs2."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property PylonFtngs2() As cBridgeComponents
            Get
                Return (Parent.PylonFtngs2)
            End Get
            Set(value As cBridgeComponents)
                Parent.PylonFtngs2 = value
            End Set
        End Property
        Private Function ShouldSerializePylonFtngs2() As Boolean
            Return (False)
        End Function

        '--------------------------------m_PiersEnd--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("PiersEnd"),
        cModelNamed.cDescription("PiersEnd."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property PiersEnd() As cBridgeComponents
            Get
                Return (Parent.PiersEnd)
            End Get
            Set(value As cBridgeComponents)
                Parent.PiersEnd = value
            End Set
        End Property
        Private Function ShouldSerializePiersEnd() As Boolean
            Return (False)
        End Function

        '--------------------------------m_PierFtngsEnd--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("PierFtngsEnd"),
        cModelNamed.cDescription("PierFtngsEnd."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property PierFtngsEnd() As cBridgeComponents
            Get
                Return (Parent.PierFtngsEnd)
            End Get
            Set(value As cBridgeComponents)
                Parent.PierFtngsEnd = value
            End Set
        End Property
        Private Function ShouldSerializePierFtngsEnd() As Boolean
            Return (False)
        End Function

        '--------------------------------m_Objects--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("Objects"),
        cModelNamed.cDescription("Objects."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property Objects() As cBridgeComponents
            Get
                Return (Parent.Objects)
            End Get
            Set(value As cBridgeComponents)
                Parent.Objects = value
            End Set
        End Property
        Private Function ShouldSerializeObjects() As Boolean
            Return (False)
        End Function

        '--------------------------------m_Materials--------------------------------
        <[ReadOnly](False),
        Browsable(True),
        cModelNamed.cCategory(CategoryGeneral),
        cDisplayName("Materials"),
        cModelNamed.cDescription("Materials."),
         Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property Materials() As Double
            Get
                Return (Parent.Materials)
            End Get
            Set(value As Double)
                Parent.Materials = value
            End Set
        End Property
        Private Function ShouldSerializeMaterials() As Boolean
            Return (False)
        End Function


        ''' <summary>
        ''' Adds nothing to the base's handling of Browsable attributes.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()

        End Sub
        '''<summary>
        '''Returns the display name for a property.
        '''</summary>
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase

            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            ''' <summary>
            ''' Inside cTabProperties, the attribute name cDisplayName binds to this nested class,
            ''' and its MyType reports cTabProperties as the owning type.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        '''<summary>
        '''Sorts properties in the order defined by SortOrder string array, 
        '''and then alphabetically or by brws string “Name”_dbNameOrderNdx.
        '''</summary>
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase

            ''' <summary>
            ''' Lists the wrapper's properties in grid order: spans and elevations first, then deck,
            ''' lanes, cables, pylon, foundation and pier counts, and then the component objects.
            ''' GetPropertyName takes lambdas, so a renamed property breaks the build instead of
            ''' silently dropping out of the order.
            ''' </summary>
            Public Sub New()
                MyBase.New()
                SortOrder = New String() {
                GetPropertyName(Function(obj As cTabProperties) obj.SpanL1),
                GetPropertyName(Function(obj As cTabProperties) obj.SpanLC),
                GetPropertyName(Function(obj As cTabProperties) obj.SpanL2),
                GetPropertyName(Function(obj As cTabProperties) obj.StartH1),
                GetPropertyName(Function(obj As cTabProperties) obj.MidHc),
                GetPropertyName(Function(obj As cTabProperties) obj.EndH2),
                GetPropertyName(Function(obj As cTabProperties) obj.DeckW),
                GetPropertyName(Function(obj As cTabProperties) obj.DeckH),
                GetPropertyName(Function(obj As cTabProperties) obj.DeckXSType),
                GetPropertyName(Function(obj As cTabProperties) obj.Nlanes),
                GetPropertyName(Function(obj As cTabProperties) obj.LaneWidth),
                GetPropertyName(Function(obj As cTabProperties) obj.EndNPlanes),
                GetPropertyName(Function(obj As cTabProperties) obj.MainNPlanes),
                GetPropertyName(Function(obj As cTabProperties) obj.CablePattern),
                GetPropertyName(Function(obj As cTabProperties) obj.PylonHeight),
                GetPropertyName(Function(obj As cTabProperties) obj.PylonType),
                GetPropertyName(Function(obj As cTabProperties) obj.FoundationDepth),
                GetPropertyName(Function(obj As cTabProperties) obj.FoundationType),
                GetPropertyName(Function(obj As cTabProperties) obj.NPiersLeft),
                GetPropertyName(Function(obj As cTabProperties) obj.NPiersRight),
                GetPropertyName(Function(obj As cTabProperties) obj.Deck),
                GetPropertyName(Function(obj As cTabProperties) obj.CableSetPier1),
                GetPropertyName(Function(obj As cTabProperties) obj.Pylon1),
                GetPropertyName(Function(obj As cTabProperties) obj.PylonFtngs1),
                GetPropertyName(Function(obj As cTabProperties) obj.PiersStart),
                GetPropertyName(Function(obj As cTabProperties) obj.PierFtngsStart),
                GetPropertyName(Function(obj As cTabProperties) obj.CableSetPier2),
                GetPropertyName(Function(obj As cTabProperties) obj.Pylon2),
                GetPropertyName(Function(obj As cTabProperties) obj.PylonFtngs2),
                GetPropertyName(Function(obj As cTabProperties) obj.PiersEnd),
                GetPropertyName(Function(obj As cTabProperties) obj.PierFtngsEnd),
                GetPropertyName(Function(obj As cTabProperties) obj.Objects),
                GetPropertyName(Function(obj As cTabProperties) obj.Materials)}
            End Sub
        End Class

    End Class
#End Region

#Region "cCableStayedBridgeComponent - cModelAttributeBase supporting classes"
    ''' <summary>
    ''' The attribute classes below are scoped to the bridge type; each MyType tells its base class
    ''' which type the attribute text belongs to.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cCableStayedBridgeTwoTowrs)
            End Get
        End Property
    End Class

    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase

        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cCableStayedBridgeTwoTowrs)
            End Get
        End Property

        ' Localized content of the Category
        Public ReadOnly Property Description() As String
            Get
                ' Looks up the category text through cI18N.GT, with the owning type's full name as
                ' context.
                Return (cI18N.GT(Category, MyType.FullName))
            End Get
        End Property
    End Class

    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase

        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cCableStayedBridgeTwoTowrs)
            End Get
        End Property
    End Class

    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase

        ''' <summary>
        ''' Passes the default field name, the visibility flag and the repeat-at-table-breaks flag
        ''' to the base, scoped to the bridge type.
        ''' </summary>
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cCableStayedBridgeTwoTowrs)
            End Get
        End Property
    End Class
#End Region
End Class
