' Builds a two-pylon cable-stayed bridge model from scalar parameters: three span lengths, pier
' and pylon heights, deck size and type, pylon and pier types, and cable plane settings.
' InitializeDefaultTemplate generates the parts in a fixed order: ground, deck, piers, pylons,
' stays, then foundations. That order matters because pier heights read the built deck and the
' stay heights read the built pylons. It then links the deck to both stay sets and collects every
' part into one flat m_Objects list. The copy constructor clones each part and rebuilds that list.
' Streaming stores only a version number and the base class state.
Option Strict On
Option Explicit On
Option Infer Off


Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.ZENLELIXBridge
Imports ZENLELIX.ZENLELIXBridge.API
Imports System.Windows.Forms
Imports System.ComponentModel

<TypeConverter(GetType(cCableStayedBridgeTwoTowrs.PropertyNameSorter)), cClassIDAttribute("d7bfdc7d-16f8-4c0d-8b30-864db8bfbe05")>
Partial Public Class cCableStayedBridgeTwoTowrs
    Inherits cObjectsModel
    ''' <summary>
    ''' Highest stream version ReadSelf accepts and the version WriteSelf stamps. With the value 1,
    ''' only version 1 streams can be read.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 1


    ''' <summary>
    ''' Spans run along X. L1 ends at the first pylon, LC lies between the pylons and L2 follows the
    ''' second pylon. Ground size, deck points, pier spacing, pylon placement and stay span lengths
    ''' are all derived from these.
    ''' </summary>
    Private m_SpanL1 As Double          ' Left span, The backspan
    Private m_SpanLC As Double          ' Main span, between pylons
    Private m_SpanL2 As Double          ' Right span, The backspan

    ''' <summary>
    ''' StartH1 is passed as the height of the start-side piers and EndH2 as the height of the
    ''' end-side piers. MidHc is added to PylonHeight for pylon sizing and subtracted from DeckZ for
    ''' pylon placement.
    ''' </summary>
    Private m_StartH1 As Double         ' Heights of the bridge deck at the piers
    Private m_MidHc As Double           ' Default heights
    Private m_EndH2 As Double

    ''' <summary>
    ''' Deck width also drives pier width (DeckW / 3), pier transom length (0.8 * DeckW), pylon leg
    ''' spacing and the deck's added mass.
    ''' </summary>
    Private m_DeckW As Double           ' Deck width
    Private m_DeckH As Double           ' Deck height
    ''' <summary>
    ''' Shared elevation: the deck control points, every pier's Z0 and the pylon vertical offset
    ''' (DeckZ - MidHc) all use it.
    ''' </summary>
    Private m_DeckZ As Double           ' Deck Start Z (bottom)

    ''' <summary>
    ''' Chooses the deck class in GenDefaultDeck and decides, in GenDefaultPier, which deck depth is
    ''' subtracted from pier height.
    ''' </summary>
    Private m_DeckXSType As BridgeDeckXSTypes
    Private m_Nlanes As Integer
    Private m_LaneWidth As Double

    ''' <summary>
    ''' Rebuilt by GenGround from the span total each time the template is generated.
    ''' </summary>
    Private m_Ground As cGround

    ''' <summary>
    ''' Can be overwritten by GenDefaultPylons: the HFrame pylon forces both plane settings to
    ''' DoublePlane and stores them back into these fields.
    ''' </summary>
    Private m_EndNPlanes As StayCablePlanes   ' How many sets of stay cables for end spans
    Private m_MainNPlanes As StayCablePlanes  ' How many sets of stay cables for main span
    Private m_CablePattern As StayCablePatternTypes
    Private m_PylonHeight As Double
    Private m_PylonType As BridgePylonTypes

    Private m_PylonFootingType As ePylonFoundationTypes
    ''' <summary>
    ''' Exposed through the FoundationDepth property, not under its own name.
    ''' </summary>
    Private m_PileDepth As Double

    Private m_PierType As BridgePierType
    Private m_PierFootingType As ePierFoundationTypes
    ''' <summary>
    ''' Pier counts per side. Zero makes GenDefaultPier's loop run no times, so that side gets an
    ''' empty pier list.
    ''' </summary>
    Private m_NPiersLeft As Integer
    Private m_NPiersRight As Integer

    ''' <summary>
    ''' The deck keeps references to both stay sets through StartStays and EndStays, so the deck and
    ''' these fields must point at the same set instances.
    ''' </summary>
    Private m_Deck As cBridgeDeck

    ''' <summary>
    ''' Parts on the first pylon's side, at X = SpanL1. The matching group below belongs to the
    ''' second pylon at SpanL1 + SpanLC.
    ''' </summary>
    Private m_CableSetPier1 As cStayCablePatternSet
    Private m_Pylon1 As cPylon
    Private m_PylonFtngs1 As cBridgeComponents
    Private m_PiersStart As cBridgeComponents
    Private m_PierFtngsStart As cBridgeComponents

    Private m_CableSetPier2 As cStayCablePatternSet
    Private m_Pylon2 As cPylon
    Private m_PylonFtngs2 As cBridgeComponents
    Private m_PiersEnd As cBridgeComponents
    Private m_PierFtngsEnd As cBridgeComponents

    ''' <summary>
    ''' Flat list holding the same instances as the individual part fields. It is rebuilt from those
    ''' fields, never cloned, so the two views stay in step.
    ''' </summary>
    Private m_Objects As cBridgeComponents
    Private m_Materials As Double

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
    Public ActiveModel As eTestModels = eTestModels.DefaultModel
    '=====================================================================================================================
    ' Default constructor.
    '=====================================================================================================================
    Public Sub New()
        ' Delegates with DoInitialize True, so a parameterless instance runs Initialize.
        Me.New(True)
    End Sub

    Public Sub New(ByVal DoInitialize As Boolean)
        ' The base constructor gets False, and Initialize runs only when requested. Passing False
        ' leaves every field at its default, with no parts built.
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub


    ''' <summary>
    ''' Copy constructor. All copying happens in InitializeMeFrom, which Clone relies on.
    ''' </summary>
    Public Sub New(ByVal value As cCableStayedBridgeTwoTowrs)
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub
    '=====================================================================================================================
    ' InitializeMeFrom()
    '=====================================================================================================================
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)

        ' Base state is copied first, and the fields of this class are copied after it.
        MyBase.InitializeMeFrom(inValue)

        ' DoInit stays True when inValue is Nothing or is not a cCableStayedBridgeTwoTowrs. In
        ' that case the object falls back to a default name and InitializeModel instead of
        ' copying.
        Dim DoInit As Boolean = True
        If inValue IsNot Nothing Then
            Dim iObject As cCableStayedBridgeTwoTowrs = TryCast(inValue, cCableStayedBridgeTwoTowrs)
            If iObject IsNot Nothing Then
                DoInit = False

                ' Scalar and enum parameters are copied by value.
                m_SpanL1 = iObject.m_SpanL1
                m_SpanLC = iObject.m_SpanLC
                m_SpanL2 = iObject.m_SpanL2

                m_StartH1 = iObject.m_StartH1
                m_MidHc = iObject.m_MidHc
                m_EndH2 = iObject.m_EndH2

                m_DeckW = iObject.m_DeckW
                m_DeckH = iObject.m_DeckH
                m_DeckZ = iObject.m_DeckZ

                m_DeckXSType = iObject.m_DeckXSType
                m_Nlanes = iObject.m_Nlanes
                m_LaneWidth = iObject.m_LaneWidth

                m_EndNPlanes = iObject.m_EndNPlanes
                m_MainNPlanes = iObject.m_MainNPlanes
                m_CablePattern = iObject.m_CablePattern
                m_PylonHeight = iObject.m_PylonHeight

                m_PylonType = iObject.m_PylonType
                m_PylonFootingType = iObject.m_PylonFootingType
                m_PileDepth = iObject.m_PileDepth

                m_PierType = iObject.m_PierType
                m_PierFootingType = iObject.m_PierFootingType
                m_NPiersLeft = iObject.m_NPiersLeft
                m_NPiersRight = iObject.m_NPiersRight

                ' Each part field takes the result of Clone rather than the source's reference.
                ' Every part field of the source must be non-Nothing here, or the Clone call
                ' throws NullReferenceException.
                m_Deck = DirectCast(iObject.m_Deck.Clone, cBridgeDeck)
                m_CableSetPier1 = DirectCast(iObject.m_CableSetPier1.Clone, cStayCablePatternSet)
                m_Pylon1 = DirectCast(iObject.m_Pylon1.Clone, cPylon)
                m_PylonFtngs1 = iObject.m_PylonFtngs1.Clone
                m_PiersStart = iObject.m_PiersStart.Clone
                m_PierFtngsStart = iObject.m_PierFtngsStart.Clone

                m_CableSetPier2 = DirectCast(iObject.m_CableSetPier2.Clone, cStayCablePatternSet)
                m_Pylon2 = DirectCast(iObject.m_Pylon2.Clone, cPylon)
                m_PylonFtngs2 = iObject.m_PylonFtngs2.Clone
                m_PiersEnd = iObject.m_PiersEnd.Clone
                m_PierFtngsEnd = iObject.m_PierFtngsEnd.Clone
                m_Ground = DirectCast(iObject.m_Ground.Clone, cGround)
                ' The cloned deck is repointed to this object's cloned stay sets. This must run
                ' after the sets are cloned so the deck does not keep referring to the source's
                ' sets.
                m_Deck.StartStays = Me.m_CableSetPier1
                m_Deck.EndStays = Me.m_CableSetPier2

                ' The list is rebuilt from the cloned fields in the same order
                ' InitializeDefaultTemplate uses: pylons, pylon footings, start piers, end piers,
                ' pier footings, ground, deck, then both stay sets.
                m_Objects = New cBridgeComponents
                m_Objects.Add(m_Pylon1)
                m_Objects.Add(m_Pylon2)

                For i As Integer = 0 To m_PylonFtngs1.Count - 1
                    m_Objects.Add(m_PylonFtngs1(i))
                Next
                For i As Integer = 0 To m_PylonFtngs2.Count - 1
                    m_Objects.Add(m_PylonFtngs2(i))
                Next

                For i As Integer = 0 To (m_PiersStart.Count - 1)
                    m_Objects.Add(m_PiersStart.Item(i))
                Next i
                For i As Integer = 0 To (m_PiersEnd.Count - 1)
                    m_Objects.Add(m_PiersEnd.Item(i))
                Next i
                For i As Integer = 0 To (m_PierFtngsStart.Count - 1)
                    m_Objects.Add(m_PierFtngsStart.Item(i))
                Next i
                For i As Integer = 0 To (m_PierFtngsEnd.Count - 1)
                    m_Objects.Add(m_PierFtngsEnd.Item(i))
                Next i
                m_Objects.Add(m_Ground)
                m_Objects.Add(m_Deck)
                m_Objects.Add(m_CableSetPier1)
                m_Objects.Add(m_CableSetPier2)
                ' Materials is a plain number, so it is copied directly with no Clone.
                m_Materials = iObject.m_Materials
            End If
        End If

        ' Reached only when nothing was copied from inValue.
        If DoInit Then
            Name = "Cable Stayed Bridge"
            InitializeModel()
        End If
    End Sub
    ''' <summary>
    ''' Returns an independent object built through the copy constructor, typed as the base class.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cCableStayedBridgeTwoTowrs(Me)

    End Function

    ''' <summary>
    ''' Exposes the base class's m_Groups list directly. The getter returns the same list and the
    ''' setter replaces it, with no copy either way.
    ''' </summary>
    <Browsable(False)>
    Public Property StageGroups() As List(Of cStageGroup)
        Get
            Return m_Groups
        End Get
        Set(ByVal Value As List(Of cStageGroup))
            m_Groups = Value
        End Set
    End Property

    ''' <summary>
    ''' Like the other parameter properties below, the setter only stores the value. Parts that are
    ''' already built keep their geometry until InitializeDefaultTemplate runs again.
    ''' </summary>
    <Browsable(False)>
    Public Property SpanL1() As Double
        Get
            Return m_SpanL1
        End Get
        Set(ByVal value As Double)
            m_SpanL1 = value
        End Set
    End Property

    <Browsable(False)>
    Public Property SpanLC() As Double
        Get
            Return m_SpanLC
        End Get
        Set(ByVal value As Double)
            m_SpanLC = value
        End Set
    End Property

    <Browsable(False)>
    Public Property SpanL2() As Double
        Get
            Return m_SpanL2
        End Get
        Set(ByVal value As Double)
            m_SpanL2 = value
        End Set
    End Property

    <Browsable(False)>
    Public Property StartH1() As Double
        Get
            Return m_StartH1
        End Get
        Set(ByVal value As Double)
            m_StartH1 = value
        End Set
    End Property

    <Browsable(False)>
    Public Property MidHc() As Double
        Get
            Return m_MidHc
        End Get
        Set(ByVal value As Double)
            m_MidHc = value
        End Set
    End Property

    <Browsable(False)>
    Public Property EndH2() As Double
        Get
            Return m_EndH2
        End Get
        Set(ByVal value As Double)
            m_EndH2 = value
        End Set
    End Property

    <Browsable(False)>
    Public Property DeckW() As Double
        Get
            Return m_DeckW
        End Get
        Set(ByVal value As Double)
            m_DeckW = value
        End Set
    End Property

    <Browsable(False)>
    Public Property DeckH() As Double
        Get
            Return m_DeckH
        End Get
        Set(ByVal value As Double)
            m_DeckH = value
        End Set
    End Property

    <Browsable(False)>
    Public Property DeckZ() As Double
        Get
            Return m_DeckZ
        End Get
        Set(ByVal value As Double)
            m_DeckZ = value
        End Set
    End Property

    <Browsable(False)>
    Public Property DeckXSType() As BridgeDeckXSTypes
        Get
            Return m_DeckXSType
        End Get
        Set(ByVal value As BridgeDeckXSTypes)
            m_DeckXSType = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Nlanes() As Integer
        Get
            Return m_Nlanes
        End Get
        Set(ByVal value As Integer)
            m_Nlanes = value
        End Set
    End Property

    <Browsable(False)>
    Public Property LaneWidth() As Double
        Get
            Return m_LaneWidth
        End Get
        Set(ByVal value As Double)
            m_LaneWidth = value
        End Set
    End Property


    <Browsable(False)>
    Public Property EndNPlanes() As StayCablePlanes
        Get
            Return m_EndNPlanes
        End Get
        Set(ByVal value As StayCablePlanes)
            m_EndNPlanes = value
        End Set
    End Property

    <Browsable(False)>
    Public Property MainNPlanes() As StayCablePlanes
        Get
            Return m_MainNPlanes
        End Get
        Set(ByVal value As StayCablePlanes)
            m_MainNPlanes = value
        End Set
    End Property

    <Browsable(False)>
    Public Property CablePattern() As StayCablePatternTypes
        Get
            Return m_CablePattern
        End Get
        Set(ByVal value As StayCablePatternTypes)
            m_CablePattern = value
        End Set
    End Property

    <Browsable(False)>
    Public Property PylonHeight() As Double
        Get
            Return m_PylonHeight
        End Get
        Set(ByVal value As Double)
            m_PylonHeight = value
        End Set
    End Property

    <Browsable(False)>
    Public Property PylonType() As BridgePylonTypes
        Get
            Return m_PylonType
        End Get
        Set(ByVal value As BridgePylonTypes)
            m_PylonType = value
        End Set
    End Property

    <Browsable(False)>
    Public Property PylonFootingType() As ePylonFoundationTypes
        Get
            Return m_PylonFootingType
        End Get
        Set(ByVal value As ePylonFoundationTypes)
            m_PylonFootingType = value
        End Set
    End Property

    ''' <summary>
    ''' The name differs from its backing field m_PileDepth. Both refer to the same value.
    ''' </summary>
    <Browsable(False)>
    Public Property FoundationDepth() As Double
        Get
            Return m_PileDepth
        End Get
        Set(ByVal value As Double)
            m_PileDepth = value
        End Set
    End Property


    <Browsable(False)>
    Public Property PierType() As BridgePierType
        Get
            Return m_PierType
        End Get
        Set(ByVal value As BridgePierType)
            m_PierType = value
        End Set
    End Property


    <Browsable(False)>
    Public Property PierFootingType() As ePierFoundationTypes
        Get
            Return m_PierFootingType
        End Get
        Set(ByVal value As ePierFoundationTypes)
            m_PierFootingType = value
        End Set
    End Property


    <Browsable(False)>
    Public Property NPiersLeft() As Integer
        Get
            Return m_NPiersLeft
        End Get
        Set(ByVal value As Integer)
            m_NPiersLeft = value
        End Set
    End Property

    <Browsable(False)>
    Public Property NPiersRight() As Integer
        Get
            Return m_NPiersRight
        End Get
        Set(ByVal value As Integer)
            m_NPiersRight = value
        End Set
    End Property

    ''' <summary>
    ''' Replacing the deck here neither updates m_Objects nor sets the new deck's StartStays and
    ''' EndStays.
    ''' </summary>
    <Browsable(False)>
    Public Property Deck() As cBridgeDeck
        Get
            Return m_Deck
        End Get
        Set(ByVal value As cBridgeDeck)
            m_Deck = value
        End Set
    End Property

    <Browsable(False)>
    Public Property CableSetPier1() As cStayCablePatternSet
        Get
            Return m_CableSetPier1
        End Get
        Set(ByVal value As cStayCablePatternSet)
            m_CableSetPier1 = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Pylon1() As cPylon
        Get
            Return m_Pylon1
        End Get
        Set(ByVal value As cPylon)
            m_Pylon1 = value
        End Set
    End Property


    <Browsable(False)>
    Public Property PylonFtngs1() As cBridgeComponents
        Get
            Return m_PylonFtngs1
        End Get
        Set(ByVal value As cBridgeComponents)
            m_PylonFtngs1 = value
        End Set
    End Property


    <Browsable(False)>
    Public Property PiersStart() As cBridgeComponents
        Get
            Return m_PiersStart
        End Get
        Set(ByVal value As cBridgeComponents)
            m_PiersStart = value
        End Set
    End Property


    <Browsable(False)>
    Public Property PierFtngsStart() As cBridgeComponents
        Get
            Return m_PierFtngsStart
        End Get
        Set(ByVal value As cBridgeComponents)
            m_PierFtngsStart = value
        End Set
    End Property


    <Browsable(False)>
    Public Property CableSetPier2() As cStayCablePatternSet
        Get
            Return m_CableSetPier2
        End Get
        Set(ByVal value As cStayCablePatternSet)
            m_CableSetPier2 = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Pylon2() As cPylon
        Get
            Return m_Pylon2
        End Get
        Set(ByVal value As cPylon)
            m_Pylon2 = value
        End Set
    End Property


    <Browsable(False)>
    Public Property PylonFtngs2() As cBridgeComponents
        Get
            Return m_PylonFtngs2
        End Get
        Set(ByVal value As cBridgeComponents)
            m_PylonFtngs2 = value
        End Set
    End Property

    <Browsable(False)>
    Public Property PiersEnd() As cBridgeComponents
        Get
            Return m_PiersEnd
        End Get
        Set(ByVal value As cBridgeComponents)
            m_PiersEnd = value
        End Set
    End Property


    <Browsable(False)>
    Public Property PierFtngsEnd() As cBridgeComponents
        Get
            Return m_PierFtngsEnd
        End Get
        Set(ByVal value As cBridgeComponents)
            m_PierFtngsEnd = value
        End Set
    End Property


    ''' <summary>
    ''' Replacing this list does not change the individual part fields, and changing those fields
    ''' does not change this list.
    ''' </summary>
    <Browsable(False)>
    Public Property Objects() As cBridgeComponents
        Get
            Return m_Objects
        End Get
        Set(ByVal value As cBridgeComponents)
            m_Objects = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Materials() As Double
        Get
            Return m_Materials
        End Get
        Set(ByVal Value As Double)
            m_Materials = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads only the base class state. Span, height and type parameters and the generated parts
    ''' are not read from the stream. A Nothing stream throws before anything is read.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        If stream Is Nothing Then Throw New cException(cError.mNoStreamReader)

        With stream
            'Read start tag
            .ReadStart()
            'Version control
            Dim ClassVersion As Integer = 0
            ' The version must be read before the base state because WriteSelf writes it first.
            ' For example, a stored version of 0 or 2 fails the range check and throws.
            .Read("s_ClassVersion", ClassVersion)
            If ClassVersion <= 0 OrElse ClassVersion > s_ClassVersion Then
                Throw New cException(cError.mInvalidClassVersion)
            Else
                ' After the range check only version 1 can arrive here, so this branch always
                ' reads the base state.
                If ClassVersion <= 1 Then
                    MyBase.ReadSelf(stream)
                Else
                    Throw New cException(cError.mInvalidClassVersion)
                End If
            End If

            'Read end tag
            .ReadEnd()
        End With
    End Sub

    ''' <summary>
    ''' Writes the start tag with the runtime type name, then the version, then the base state, then
    ''' the end tag. ReadSelf relies on exactly this order.
    ''' </summary>
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cError.mNoStreamWriter)

        'Write the start tag
        stream.WriteStart(Me.GetType.ToString)
        'Write version
        stream.Write("s_ClassVersion", s_ClassVersion)
        With stream
            MyBase.WriteSelf(stream)
            'write end tag
            .WriteEnd()
        End With
    End Sub

    ''' <summary>
    ''' Regenerates the whole model from the current parameters. m_PiersStart and m_PiersEnd are not
    ''' created here, so they must already exist because GenDefaultPier calls Clear on them. The
    ''' deck must be built before the piers, since BeamSlab pier height reads the deck's
    ''' TopThickness. The pylons must be built before the stays, since stay heights come from Pylon
    ''' HeightAboveDeck.
    ''' </summary>
    Public Function InitializeDefaultTemplate() As Boolean

        m_Objects = New cBridgeComponents
        GenGround()
        GenDefaultDeck()
        GenDefaultPiersStart()
        GenDefaultPiersEnd()
        GenDefaultPylons()

        ' Only the pylons are added at this point. Their footings and the stay sets are added
        ' further down, once they have been generated.
        m_Objects.Add(m_Pylon1)
        m_Objects.Add(m_Pylon2)

        GenDefaultStays()
        GenDefaultPylonFoundations()
        GenDefaultPierFoundations()
        ' Links the deck to the freshly created stay sets. This must follow GenDefaultStays, which
        ' replaces both set objects.
        m_Deck.StartStays = Me.m_CableSetPier1
        m_Deck.EndStays = Me.m_CableSetPier2

        ' Each collection is copied into the flat list item by item, so m_Objects holds the parts
        ' themselves rather than the collection objects.
        For i As Integer = 0 To m_PylonFtngs1.Count - 1
            m_Objects.Add(m_PylonFtngs1(i))
        Next
        For i As Integer = 0 To m_PylonFtngs2.Count - 1
            m_Objects.Add(m_PylonFtngs2(i))
        Next
        For i As Integer = 0 To (m_PiersStart.Count - 1)
            m_Objects.Add(m_PiersStart.Item(i))
        Next i
        For i As Integer = 0 To (m_PiersEnd.Count - 1)
            m_Objects.Add(m_PiersEnd.Item(i))
        Next i
        For i As Integer = 0 To (m_PierFtngsStart.Count - 1)
            m_Objects.Add(m_PierFtngsStart.Item(i))
        Next i
        For i As Integer = 0 To (m_PierFtngsEnd.Count - 1)
            m_Objects.Add(m_PierFtngsEnd.Item(i))
        Next i
        m_Objects.Add(m_Ground)
        m_Objects.Add(m_Deck)
        m_Objects.Add(m_CableSetPier1)
        m_Objects.Add(m_CableSetPier2)

        ' Always returns True, because no step above reports failure through the return value.
        Return True
    End Function

    ''' <summary>
    ''' Turns a default size given in metres into the current database length unit. Metric units
    ''' multiply by 1, 100 or 1000: 0.25 in CM gives 25. Feet units use a fixed table for five
    ''' inputs, multiplied by 1 for Ft or 1/12 for uft: 0.25 gives 12 in Ft and 1 in uft. Any other
    ''' feet input is multiplied by 40: 1 gives 40 in Ft. Units not listed return the input
    ''' unchanged.
    ''' </summary>
    Private Function GetConvertedValue(ByVal inValue As Double) As Double
        Dim dCurrValue As Double = inValue
        Dim dDefaultScale As Double = 1
        Select Case (Common.xApp.WorkUnits.DBLengthUnit)
            Case Common.eLengthUnitType.Ft, Common.eLengthUnitType.uft
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.uft Then
                    dDefaultScale = 1 / 12
                Else
                    dDefaultScale = 1
                End If
                ' The match is exact Double equality, so only inputs of exactly 0.2, 0.25, 0.4,
                ' 0.5 or 0.75 hit the table. Every other value takes the times-40 rule.
                Select Case inValue
                    Case 0.2
                        dCurrValue = 9 * dDefaultScale
                    Case 0.25
                        dCurrValue = 12 * dDefaultScale
                    Case 0.4
                        dCurrValue = 16 * dDefaultScale
                    Case 0.5
                        dCurrValue = 24 * dDefaultScale
                    Case 0.75
                        dCurrValue = 30 * dDefaultScale
                    Case Else
                        dCurrValue = inValue * 40 * dDefaultScale
                End Select
            Case Common.eLengthUnitType.M, Common.eLengthUnitType.CM, Common.eLengthUnitType.MM
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.M Then
                    dDefaultScale = 1
                ElseIf Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.CM Then
                    dDefaultScale = 100
                Else
                    dDefaultScale = 1000
                End If
                dCurrValue = inValue * dDefaultScale
        End Select
        Return dCurrValue

    End Function

    ''' <summary>
    ''' Ground size is derived from the sum of the spans. For spans 100 + 200 + 100 = 400, the
    ''' constructor receives 500, 200, 0.1, 200, 0 and 0.
    ''' </summary>
    Private Sub GenGround()
        Dim dGroundWidth As Double = m_SpanL1 + m_SpanL2 + m_SpanLC
        m_Ground = New cGround("Ground", dGroundWidth * 1.25, dGroundWidth / 2, 0.1, dGroundWidth / 2, 0, 0)
    End Sub
    ''' <summary>
    ''' Places five deck control points at Y 0 and Z DeckZ. They sit at the start, the first pylon
    ''' (SpanL1), mid main span (SpanL1 + SpanLC / 2), the second pylon (TotalLength - SpanL2) and
    ''' TotalLength.
    ''' </summary>
    Private Sub GenDefaultDeck()

        Dim dCurved As Double() = New Double(0) {}
        Dim iDeckPts As New sPoints3D(5)
        iDeckPts(1) = New sPoint3D(0, 0, m_DeckZ)
        iDeckPts(2) = New sPoint3D(m_SpanL1, 0, m_DeckZ)
        iDeckPts(3) = New sPoint3D((m_SpanL1 + (m_SpanLC) / 2), 0, m_DeckZ)
        iDeckPts(4) = New sPoint3D(Me.TotalLength - (m_SpanL2), 0, m_DeckZ)
        iDeckPts(5) = New sPoint3D(TotalLength(), 0, DeckZ)
        ' Added mass is one tenth of the deck width; a 20-wide deck gets 2.
        Dim dAddedMass As Double = (m_DeckW) * 0.1

        ' Any other deck type leaves m_Deck as it was, so it must already exist or the Elevation
        ' assignment below throws.
        Select Case m_DeckXSType
            Case BridgeDeckXSTypes.BeamSlab
                ' Cross-section sizes scale with DeckW and DeckH, for example web spacing DeckW /
                ' 30. Fixed thicknesses go through GetConvertedValue so they match the database
                ' unit.
                m_Deck = New cGirderSlabDeck("Deck", eStandardMatUsage.DeckSlab,
                                               m_DeckW, m_DeckH, dAddedMass, GetConvertedValue(0.25), m_DeckH / 4, m_DeckW / 30, m_DeckW / 15, False, iDeckPts)
            Case BridgeDeckXSTypes.BoxGirderRC
                m_Deck = New cSingleCellBoxDeck("Deck", eStandardMatUsage.DeckGirder, m_DeckW, m_DeckH, dAddedMass, GetConvertedValue(1),
                                                GetConvertedValue(0.25), GetConvertedValue(0.4), m_DeckH / 4, GetConvertedValue(0.2), iDeckPts)
        End Select

        m_Deck.Elevation = m_DeckZ
    End Sub


    ''' <summary>
    ''' Clears inPier and builds inCount piers, each DeckW / 3 wide with a transom inPierH / 10
    ''' deep. Start piers sit at X = i * inSpanL / inCount: L1 100 with 2 piers gives 0 and 50. End
    ''' piers sit at TotalLength - i * SpanL2 / NPiersRight: total 400, L2 100 and 2 piers give 400
    ''' and 350. Both sides use the "PierL" name prefix.
    ''' </summary>
    Private Sub GenDefaultPier(inPier As cBridgeComponents, ByVal inPierH As Double, ByVal inSpanL As Double, ByVal inCount As Integer,
                               ByVal inStart As Boolean)
        inPier.Clear()
        Dim dTotalLength As Double = TotalLength()
        Dim dTransomH As Double
        For iPier As Integer = 0 To inCount - 1
            dTransomH = inPierH / 10
            Dim dPierW As Double
            Dim dPierX As Double
            dPierW = DeckW / 3
            If inStart Then
                dPierX = iPier * inSpanL / inCount
            Else
                dPierX = TotalLength() - iPier * m_SpanL2 / Me.m_NPiersRight
            End If
            Dim iPier1 As cBridgePier = Nothing
            ' Pier height stops below the deck. BeamSlab subtracts the slab's TopThickness and
            ' BoxGirderRC subtracts DeckH; other deck types keep the DeckH default.
            Dim dPierH As Double = inPierH - m_DeckH
            Select Case m_DeckXSType
                Case BridgeDeckXSTypes.BeamSlab
                    ' This cast needs m_Deck to be a cGirderSlabDeck, so the deck must have been
                    ' regenerated after any change to DeckXSType.
                    dPierH = inPierH - CType(m_Deck, cGirderSlabDeck).TopThickness
                Case BridgeDeckXSTypes.BoxGirderRC
                    dPierH = inPierH - m_DeckH
            End Select

            Select Case Me.PierType
                Case BridgePierType.eCircularHollow
                    iPier1 = New cPierCircularHollow("PierL" + (iPier + 1).ToString, dPierH, dPierW / 3, dPierW / 3, dPierW / 12, dPierW / 12)
                    iPier1.SetTransom(DeckW() * 0.8, dTransomH, dTransomH * 2)
                Case BridgePierType.eCircularSolid
                    iPier1 = New cPierCircularSolid("PierL" + (iPier + 1).ToString, dPierH, dPierW / 3, dPierW / 3)
                    iPier1.SetTransom(DeckW() * 0.8, dTransomH, dTransomH * 2)
                Case BridgePierType.eRectHollow
                    iPier1 = New cPierRectHollow("PierL" + (iPier + 1).ToString, dPierH, dTransomH, dPierW, dTransomH, dPierW)
                    iPier1.SetTransom(DeckW() * 0.8, dTransomH, dTransomH * 2)
                Case BridgePierType.eRectSolid
                    iPier1 = New cPierRectSolid("PierL" + (iPier + 1).ToString, dPierH, dTransomH, dPierW, dTransomH, dPierW)
                    iPier1.SetTransom(DeckW() * 0.8, dTransomH, dTransomH * 2)
            End Select
            ' An unrecognised pier type creates nothing, so no pier is added for that slot.
            If iPier1 IsNot Nothing Then
                iPier1.X0 = dPierX
                iPier1.Z0 = m_DeckZ
                inPier.Add(iPier1)
            End If
        Next iPier

    End Sub

    ''' <summary>
    ''' Start side: height StartH1, spacing over SpanL1, count NPiersLeft.
    ''' </summary>
    Private Sub GenDefaultPiersStart()
        GenDefaultPier(m_PiersStart, m_StartH1, m_SpanL1, m_NPiersLeft, True)
    End Sub

    ''' <summary>
    ''' End side: height EndH2 and count NPiersRight. X placement reads m_SpanL2 and m_NPiersRight
    ''' directly.
    ''' </summary>
    Private Sub GenDefaultPiersEnd()
        GenDefaultPier(m_PiersEnd, m_EndH2, m_SpanL2, m_NPiersRight, False)
    End Sub

    ''' <summary>
    ''' Default pylon sizes are fractions of the full pylon height PylonHeight + MidHc. For 80 + 40
    ''' = 120 they are leg width 4, leg depth 2.4, transom width 4.8 and transom depth about 3.43.
    ''' The tower width is DeckW + 1.5 * leg width, so a 20 deck gives 26. An unlisted pylon type
    ''' leaves m_Pylon1 unchanged, and it must then already exist for the Clone below.
    ''' </summary>
    Private Sub GenDefaultPylons()
        Dim dPylonHeightX0 As Double = m_PylonHeight + m_MidHc
        ' Vertical shift that puts the pylon base MidHc below the deck elevation; DeckZ 40 and
        ' MidHc 40 give 0.
        Dim dHt As Double = m_DeckZ - m_MidHc
        Dim dTowerLegW As Double = dPylonHeightX0 / 30
        Dim dTowerLegH As Double = dPylonHeightX0 / 50
        Dim dTransomW As Double = dPylonHeightX0 / 25
        Dim dTransomH As Double = dPylonHeightX0 / 35
        Dim dTowerWBot As Double = Me.DeckW + 1.5 * dTowerLegW
        Dim dTowerWTop As Double = Me.DeckW + 1.5 * dTowerLegW
        Dim dTransomTW As Double = dTowerWBot / 8
        Dim dTransomTH As Double = dTowerWBot / 15
        Dim dTopTW As Double = dTowerWBot / 10
        Dim dTopTH As Double = dTowerWBot / 15
        ' Shared cross-member level: MidHc minus deck depth minus half the transom depth.
        Dim dTopTZ As Double = m_MidHc - DeckH - dTransomTH / 2

        Select Case m_PylonType
            Case BridgePylonTypes.SingleLeg
                'Single Column Pylon
                m_Pylon1 = New cPylonSingle("Pylon1", m_PylonHeight, m_MidHc, dTowerLegW, dTransomW, dTowerLegH, dTransomH, dTowerLegH, dTransomH)
            Case BridgePylonTypes.HFrame
                m_EndNPlanes = StayCablePlanes.DoublePlane
                m_MainNPlanes = StayCablePlanes.DoublePlane
                'H_Frame Pylon
                Dim dTransomL As Double = 0.8 * dPylonHeightX0
                m_Pylon1 = New cPylonHFrame("Pylon1", m_PylonHeight, m_MidHc, dTowerWBot, dTowerWTop,
                           dTowerLegW, dTransomW, dTowerLegH, dTransomH, dTopTZ,
                           dTransomTH, dTransomTW, dTransomL,
                           dTopTH, dTopTW)

            ' The A-frame uses heavier legs (height / 20) and wider spacing (DeckW + 6 * leg
            ' width) than the defaults above.
            Case BridgePylonTypes.AFrame
                'A-Frame Pylon
                dTowerLegW = dPylonHeightX0 / 20
                dTransomW = dPylonHeightX0 / 30
                dTowerLegH = dPylonHeightX0 / 20
                dTransomH = dPylonHeightX0 / 35
                dTowerWBot = Me.DeckW + 6 * dTowerLegW
                dTowerWTop = Me.DeckW + 6 * dTowerLegW
                m_Pylon1 = New cPylonAFrame("Pylon1", Me.m_PylonHeight, Me.m_MidHc, dPylonHeightX0 * 0.6, dTowerWBot,
                           dTowerLegW, dTransomW, dTowerLegW, dTransomW, dTowerLegH, dTransomH, dTowerLegH, dTransomH,
                           dTopTZ, dTransomTH, dTransomTH)

            ' The diamond frame narrows to 0.4 of its base width at the top. Its widest point sits
            ' three quarters of PylonHeight above MidHc.
            Case BridgePylonTypes.DiamondFrame
                'Diamond_Frame  Pylon
                dTowerLegW = dPylonHeightX0 / 40
                dTowerLegH = dPylonHeightX0 / 20
                dTransomW = dPylonHeightX0 / 30
                dTransomH = dPylonHeightX0 / 30
                dTowerWBot = Me.DeckW + 3 * dTowerLegW
                dTowerWTop = 0.4 * dTowerWBot
                Dim dTowerOffset As Double = m_MidHc - Me.DeckH
                Dim dTowerWT As Double = m_MidHc + m_PylonHeight * 0.75

                m_Pylon1 = New cPylonDiamondFrame("Pylon1", m_PylonHeight, m_MidHc, dTowerOffset, dTowerWT,
                                                     dTowerWTop, dTowerWBot,
                                                     dTowerLegH, dTransomH,
                                                     dTowerLegW, dTransomW,
                                                     dTowerLegW, dTransomW,
                                                     dTowerLegW, dTransomW,
                                                     dTransomH, dTransomH,
                                                     dTowerLegW, dTransomW,
                                                     dTopTZ, dTransomTW, dTransomTH)
        End Select

        ' The second pylon is cloned from the first before either is moved, so each Move places
        ' its own pylon from the same starting geometry. The clone's foundation list and cable
        ' links are reset, so it starts with no foundations or cables of its own.
        m_Pylon2 = DirectCast(m_Pylon1.Clone, cPylon)
        m_Pylon2.Foundation = New List(Of cFoundation)
        m_Pylon2.MainCable = Nothing
        m_Pylon2.BackCable = Nothing
        m_Pylon2.Name = "Pylon2"
        ' Pylons sit at the two ends of the main span, X = SpanL1 and X = SpanL1 + SpanLC.
        m_Pylon1.Move(m_SpanL1, 0, dHt)
        m_Pylon2.Move(m_SpanL1 + m_SpanLC, 0, dHt)

    End Sub
    '==============================================================================================================
    'Stay Cables
    '==============================================================================================================
    Private Sub GenDefaultStays()

        m_CableSetPier1 = New cStayCablePatternSet
        m_CableSetPier2 = New cStayCablePatternSet

        m_CableSetPier1.BackSpanSet.Location = eLeftRight.Left ' StayCable1(backspan)
        m_CableSetPier1.MainSpanSet.Location = eLeftRight.Right ' StayCable2(mainspan)
        m_CableSetPier2.MainSpanSet.Location = eLeftRight.Left ' StayCable1(mainspan)
        m_CableSetPier2.BackSpanSet.Location = eLeftRight.Right ' StayCable2(backspan)

        m_CableSetPier1.BackSpanSet.SpanLength = m_SpanL1
        m_CableSetPier1.MainSpanSet.SpanLength = m_SpanLC
        m_CableSetPier2.MainSpanSet.SpanLength = m_SpanLC
        m_CableSetPier2.BackSpanSet.SpanLength = m_SpanL2

        m_CableSetPier1.BackSpanSet.HeightAboveDeck = Pylon1.HeightAboveDeck
        m_CableSetPier1.MainSpanSet.HeightAboveDeck = Pylon1.HeightAboveDeck
        m_CableSetPier2.BackSpanSet.HeightAboveDeck = Pylon2.HeightAboveDeck
        m_CableSetPier2.MainSpanSet.HeightAboveDeck = Pylon2.HeightAboveDeck

        ' Each pylon's main-span group covers half the main span (LC 200 gives 100 each), while
        ' the back-span groups below cover the full L1 and L2.
        GenDefaultStays(m_CableSetPier1.MainSpanSet, m_CableSetPier2.MainSpanSet, m_SpanLC / 2.0, m_SpanLC / 2, m_MainNPlanes, True)

        'End spans (backspan) of pier1 and pier2, left and right
        GenDefaultStays(m_CableSetPier1.BackSpanSet, m_CableSetPier2.BackSpanSet, m_SpanL1, m_SpanL2, m_EndNPlanes, False)

    End Sub

End Class
