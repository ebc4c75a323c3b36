' Builds two preset test setups for a two-tower cable-stayed bridge model and exposes the model's
' main inputs to a property grid. UpdateTestModel8 writes cable counts, cable start and end
' distances, pier heights and A-frame pylon sizes onto components that already exist, and scales
' each constant by a factor chosen from the database length unit. InitModel9 sets dimension fields
' and type choices, then swaps every component container for a new empty one. UpdateTestModel9
' writes fixed, unscaled cable and pier values and expects four piers on each side to be present.
' The nested attribute classes report the outer bridge class as their type, and cTabProperties
' forwards every shown property to a parent model.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.StructuralComponent

Partial Public Class cCableStayedBridgeTwoTowrs
    Inherits cObjectsModel


#Region "Private Members"

#End Region

#Region "UpToDate Functions"

    ''' <summary>
    ''' Requires both cable pattern sets, at least three cPierRectSolid items in m_PiersStart and
    ''' m_PiersEnd, and cPylonAFrame instances behind Pylon1 and Pylon2. DirectCast throws
    ''' InvalidCastException on any other concrete type. The four NCables assignments run before the
    ''' unit check, so they apply for every unit.
    ''' </summary>
    Private Sub UpdateTestModel8()

        m_CableSetPier1.MainSpanSet.NCables = 15
        m_CableSetPier1.BackSpanSet.NCables = 15
        m_CableSetPier2.MainSpanSet.NCables = 15
        m_CableSetPier2.BackSpanSet.NCables = 15
        ' ApproxLFactor is only a fallback. Both Case branches overwrite it, and there is no Case
        ' Else, so for any other unit only the cable counts above change.
        Dim LFact As Double = xApp.ApproxLFactor

        ' The imperial constants are inches, so inches keep a factor of 1 and feet divide by 12.
        ' They roughly match the metric branch: 12000 in is 304.8 m against 300 m, and 4008 in is
        ' 101.8 m against 100 m.
        Select Case xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.eFT, eLengthUnitType.eIN
                If xApp.WorkUnits.DBLengthUnit = eLengthUnitType.eFT Then
                    ' The VB "/" operator always returns Double, so 1 / 12 is about 0.0833 and not
                    ' an integer zero. In feet, 12000 * LFact gives 1000.
                    LFact = 1 / 12
                Else
                    LFact = 1
                End If
                ' Both towers get the same pattern. The back-span cables end at half the main-span
                ' distance (12000 vs 24000), and both sets start at 2004. In feet that is 167 to
                ' 1000 and 167 to 2000.
                m_CableSetPier1.BackSpanSet.EndDistX = 12000 * LFact
                m_CableSetPier1.BackSpanSet.StartDistX = 2004 * LFact
                m_CableSetPier1.MainSpanSet.EndDistX = 24000 * LFact
                m_CableSetPier1.MainSpanSet.StartDistX = 2004 * LFact
                m_CableSetPier2.BackSpanSet.EndDistX = 12000 * LFact
                m_CableSetPier2.BackSpanSet.StartDistX = 2004 * LFact
                m_CableSetPier2.MainSpanSet.EndDistX = 24000 * LFact
                m_CableSetPier2.MainSpanSet.StartDistX = 2004 * LFact

                ' Only indexes 0 to 2 are written on each side, so a fourth pier would keep its
                ' old height. In feet, 4008 / 12 gives 334.
                DirectCast(m_PiersStart.Item(0), cPierRectSolid).TotalHeight = 4008 * LFact
                DirectCast(m_PiersStart.Item(1), cPierRectSolid).TotalHeight = 4008 * LFact
                DirectCast(m_PiersStart.Item(2), cPierRectSolid).TotalHeight = 4008 * LFact
                DirectCast(m_PiersEnd.Item(2), cPierRectSolid).TotalHeight = 4008 * LFact
                DirectCast(m_PiersEnd.Item(1), cPierRectSolid).TotalHeight = 4008 * LFact
                DirectCast(m_PiersEnd.Item(0), cPierRectSolid).TotalHeight = 4008 * LFact
                ' The cast result refers to the pylon object that the property returns, so the
                ' assignments below change that pylon in place.
                Dim pyln As cPylonAFrame = DirectCast(Me.Pylon1, cPylonAFrame)

                pyln = DirectCast(Me.Pylon1, cPylonAFrame)
                ' The lower beam is square in plan (804 by 804) and 3204 tall. The top
                ' cross-section is 288 by 288, and the base width is 6000. In feet these are 67,
                ' 267, 24 and 500.
                pyln.BeamBotWidth = 804 * LFact
                pyln.BeamBotHeight = 3204 * LFact
                pyln.BeamBotDepth = 804 * LFact
                pyln.XSDepthTopUpper = 288 * LFact
                pyln.XSWidthTopUpper = 288 * LFact
                pyln.WidthBot = 6000 * LFact

                ' The second tower gets the same dimensions as the first, so the bridge stays
                ' symmetric.
                pyln = DirectCast(Me.Pylon2, cPylonAFrame)
                pyln.BeamBotWidth = 804 * LFact
                pyln.BeamBotHeight = 3204 * LFact
                pyln.BeamBotDepth = 804 * LFact
                pyln.XSDepthTopUpper = 288 * LFact
                pyln.XSWidthTopUpper = 288 * LFact
                pyln.WidthBot = 6000 * LFact
            ' The metric constants are metres, so centimetres multiply by 100 and any remaining
            ' case in this branch, millimetres, multiplies by 1000. For example, a back-span end
            ' of 300 m becomes 30000 cm or 300000 mm.
            Case eLengthUnitType.eM, eLengthUnitType.eMM, eLengthUnitType.eCM
                If xApp.WorkUnits.DBLengthUnit = eLengthUnitType.eM Then
                    LFact = 1
                ElseIf xApp.WorkUnits.DBLengthUnit = eLengthUnitType.eCM Then
                    LFact = 100
                Else
                    LFact = 1000
                End If
                ' The main-span cable sets reach twice as far as the back-span ones (600 vs 300),
                ' and all of them start at 50.
                m_CableSetPier1.BackSpanSet.EndDistX = 300 * LFact
                m_CableSetPier1.BackSpanSet.StartDistX = 50 * LFact
                m_CableSetPier1.MainSpanSet.EndDistX = 600 * LFact
                m_CableSetPier1.MainSpanSet.StartDistX = 50 * LFact
                m_CableSetPier2.BackSpanSet.EndDistX = 300 * LFact
                m_CableSetPier2.BackSpanSet.StartDistX = 50 * LFact
                m_CableSetPier2.MainSpanSet.EndDistX = 600 * LFact
                m_CableSetPier2.MainSpanSet.StartDistX = 50 * LFact
                ' Six pier heights are set, three per side, all 100 m scaled by the unit factor.
                DirectCast(m_PiersStart.Item(0), cPierRectSolid).TotalHeight = 100 * LFact
                DirectCast(m_PiersStart.Item(1), cPierRectSolid).TotalHeight = 100 * LFact
                DirectCast(m_PiersStart.Item(2), cPierRectSolid).TotalHeight = 100 * LFact
                DirectCast(m_PiersEnd.Item(2), cPierRectSolid).TotalHeight = 100 * LFact
                DirectCast(m_PiersEnd.Item(1), cPierRectSolid).TotalHeight = 100 * LFact
                DirectCast(m_PiersEnd.Item(0), cPierRectSolid).TotalHeight = 100 * LFact
                Dim pyln As cPylonAFrame = DirectCast(Me.Pylon1, cPylonAFrame)

                pyln = DirectCast(Me.Pylon1, cPylonAFrame)
                ' Metric pylon sizes: a 20 by 20 lower beam, 80 tall, a 7 by 7 top cross-section
                ' and a 150 base width, each times LFact.
                pyln.BeamBotWidth = 20 * LFact
                pyln.BeamBotHeight = 80 * LFact
                pyln.BeamBotDepth = 20 * LFact
                pyln.XSDepthTopUpper = 7 * LFact
                pyln.XSWidthTopUpper = 7 * LFact
                pyln.WidthBot = 150 * LFact

                ' Same values for the second tower as for the first.
                pyln = DirectCast(Me.Pylon2, cPylonAFrame)
                pyln.BeamBotWidth = 20 * LFact
                pyln.BeamBotHeight = 80 * LFact
                pyln.BeamBotDepth = 20 * LFact
                pyln.XSDepthTopUpper = 7 * LFact
                pyln.XSWidthTopUpper = 7 * LFact
                pyln.WidthBot = 150 * LFact
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Sets the model-9 geometry and type choices, then replaces every component container with a
    ''' new empty instance. Any deck, pylons, piers, footings or cable sets held before are dropped.
    ''' Code that indexes components afterwards, such as UpdateTestModel9, needs them filled again
    ''' first.
    ''' </summary>
    Public Sub InitModel9()

        ' For units outside both Case lists, the dimension fields are left unchanged, but the type
        ' choices and the container reset below still run.
        Dim LFact As Double = xApp.ApproxLFactor
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.eFT, eLengthUnitType.eIN
                If xApp.WorkUnits.DBLengthUnit = eLengthUnitType.eFT Then
                    LFact = 1 / 12
                Else
                    LFact = 1
                End If
                ' Imperial values are inches; feet divide by 12. For example, m_DeckZ becomes 600
                ' in or 50 ft, and each span is 16000 in or about 1333.3 ft.
                m_DeckZ = 600 * LFact
                ' The three spans are equal, so the side spans match the centre span in length.
                m_SpanL1 = 16 * 1000 * LFact
                m_SpanLC = 16 * 1000 * LFact
                m_SpanL2 = 16 * 1000 * LFact
                m_StartH1 = 1 * 1000 * LFact
                m_MidHc = 2 * 1000 * LFact
                ' The end heights differ: the start is 1000 and the end is 800, while the middle
                ' is 2000.
                m_EndH2 = 0.8 * 1000 * LFact
                m_DeckW = 1.2 * 1000 * LFact
                m_DeckH = 120 * LFact
                m_LaneWidth = 120 * LFact
                ' Pylon height 10000 in is about 254 m, close to the 230 m in the metric branch.
                m_PylonHeight = 10 * 1000 * LFact
                m_PileDepth = 1.6 * 1000 * LFact
            Case eLengthUnitType.eM, eLengthUnitType.eMM, eLengthUnitType.eCM
                If xApp.WorkUnits.DBLengthUnit = eLengthUnitType.eM Then
                    LFact = 1
                ElseIf xApp.WorkUnits.DBLengthUnit = eLengthUnitType.eCM Then
                    LFact = 100
                Else
                    LFact = 1000
                End If
                ' Metric values are metres written as fractions times 1000. For example, 0.4 *
                ' 1000 gives 400 m per span, or 40000 cm.
                m_DeckZ = 15 * LFact
                m_SpanL1 = 0.4 * 1000 * LFact
                m_SpanLC = 0.4 * 1000 * LFact
                m_SpanL2 = 0.4 * 1000 * LFact
                m_StartH1 = 0.025 * 1000 * LFact
                m_MidHc = 0.05 * 1000 * LFact
                m_EndH2 = 0.02 * 1000 * LFact
                ' The deck is 30 m wide and 3 m deep, with 3.2 m lanes. Six lanes of 3.2 m take
                ' 19.2 m of that width.
                m_DeckW = 0.03 * 1000 * LFact
                m_DeckH = 0.003 * 1000 * LFact
                m_LaneWidth = 0.0032 * 1000 * LFact
                m_PylonHeight = 0.23 * 1000 * LFact
                ' Pile depth is 40 m in metric and 1600 in (about 40.6 m) in imperial.
                m_PileDepth = 0.04 * 1000 * LFact
        End Select

        ' These choices do not depend on the unit: a beam-slab deck, six lanes, double cable
        ' planes at both ends, a harp pattern, diamond-frame pylons on pile groups, and
        ' rectangular solid piers on footings.
        m_DeckXSType = BridgeDeckXSTypes.BeamSlab
        m_Nlanes = 6
        m_EndNPlanes = StayCablePlanes.DoublePlane
        m_MainNPlanes = StayCablePlanes.DoublePlane
        m_CablePattern = StayCablePatternTypes.Harp
        m_PylonType = BridgePylonTypes.DiamondFrame
        m_PylonFootingType = ePylonFoundationTypes.PileGroup
        m_PierType = BridgePierType.eRectSolid
        m_PierFootingType = ePierFoundationTypes.Footing
        ' Four piers per side, which matches the indexes 0 to 3 that UpdateTestModel9 writes.
        m_NPiersLeft = 4
        m_NPiersRight = 4

        'Bridge Deck and Girder
        m_Deck = New cBridgeDeck()
        ' Each New discards the previous container together with its contents. The cable sets are
        ' recreated too, so their MainSpanSet and BackSpanSet settings from earlier updates are
        ' lost.
        m_CableSetPier1 = New cStayCablePatternSet()

        'LEFT
        m_Pylon1 = New cPylon()
        ' Left side: the pylon, its footings, the piers from the start and their footings each get
        ' their own container.
        m_PylonFtngs1 = New cBridgeComponents()
        m_PiersStart = New cBridgeComponents()
        m_PierFtngsStart = New cBridgeComponents()

        'RIGHT
        m_CableSetPier2 = New cStayCablePatternSet()
        ' Right side: the same layout as the left, with the piers from the end.
        m_Pylon2 = New cPylon()
        m_PylonFtngs2 = New cBridgeComponents()
        m_PiersEnd = New cBridgeComponents()
        m_PierFtngsEnd = New cBridgeComponents()

        'Used for special loading to Components
        m_Objects = New cBridgeComponents()
        m_Materials = 0

    End Sub

#Region "UpToDate Functions"
    ''' <summary>
    ''' Unlike UpdateTestModel8, these numbers are not scaled by the length unit. The same 200, 50,
    ''' 190 and 50 apply in metres, centimetres or inches. Four cPierRectSolid items must exist in
    ''' each pier container; a cast of any other type throws InvalidCastException.
    ''' </summary>
    Private Sub UpdateTestModel9()
        m_CableSetPier1.MainSpanSet.NCables = 15
        m_CableSetPier1.BackSpanSet.NCables = 15
        m_CableSetPier2.MainSpanSet.NCables = 15
        m_CableSetPier2.BackSpanSet.NCables = 15
        ' The back-span cables reach 200 and the main-span cables 190, both starting at 50, so the
        ' main set ends before the back set. In model 8 the main set reached twice as far as the
        ' back set.
        m_CableSetPier1.BackSpanSet.EndDistX = 200
        m_CableSetPier1.BackSpanSet.StartDistX = 50
        m_CableSetPier1.MainSpanSet.EndDistX = 190
        m_CableSetPier1.MainSpanSet.StartDistX = 50
        m_CableSetPier2.BackSpanSet.EndDistX = 200
        m_CableSetPier2.BackSpanSet.StartDistX = 50
        m_CableSetPier2.MainSpanSet.EndDistX = 190
        m_CableSetPier2.MainSpanSet.StartDistX = 50

        ' All eight piers, indexes 0 to 3 per side, get height 50. In metres that is half of the
        ' 100 used by model 8.
        DirectCast(m_PiersStart.Item(0), cPierRectSolid).TotalHeight = 50
        DirectCast(m_PiersStart.Item(1), cPierRectSolid).TotalHeight = 50
        DirectCast(m_PiersStart.Item(2), cPierRectSolid).TotalHeight = 50
        DirectCast(m_PiersStart.Item(3), cPierRectSolid).TotalHeight = 50
        DirectCast(m_PiersEnd.Item(3), cPierRectSolid).TotalHeight = 50
        DirectCast(m_PiersEnd.Item(2), cPierRectSolid).TotalHeight = 50
        DirectCast(m_PiersEnd.Item(1), cPierRectSolid).TotalHeight = 50
        DirectCast(m_PiersEnd.Item(0), cPierRectSolid).TotalHeight = 50

    End Sub
#End Region

#Region "PropertyNameSorter"
    ''' <summary>
    ''' Supplies the base sorter with an empty SortOrder array, so no property names are given an
    ''' explicit position.
    ''' </summary>
    Public Class PropertyNameSorter
        Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase

        Public Sub New()
            SortOrder = New String() {}
        End Sub
    End Class
#End Region

#Region "cDescriptionAttribute"
    ''' <summary>
    ''' Passes the description text to the base class and reports the outer bridge class through
    ''' MyType, so the base resolves the text against that class.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        ''' <summary>
        ''' Every nested attribute class in this file returns the same outer type. Copying one into
        ''' another class without changing this line would tie its text to the wrong type.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cCableStayedBridgeTwoTowrs)
            End Get
        End Property
    End Class
#End Region

#Region "cCategoryAttribute"
    ''' <summary>
    ''' Carries the category string used on cTabProperties, such as "General\1", and reports the
    ''' outer bridge class as its type.
    ''' </summary>
    Public Class cCategoryAttribute
        Inherits ZENLELIX.ZenvoTia.cCategoryAttributeBase

        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cCableStayedBridgeTwoTowrs)
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                ' Looks up the Category value through cI18N.GT, using the outer class's full type
                ' name as the second argument. The same category string can therefore map to
                ' different text per class.
                Return cI18N.GT(Me.Category, MyType.FullName)
            End Get
        End Property

    End Class
#End Region

#Region "cDisplayNameAttribute"
    ''' <summary>
    ''' Carries the display name shown for a property and reports the outer bridge class through
    ''' MyType.
    ''' </summary>
    Public Class cDisplayNameAttribute
        Inherits ZENLELIX.ZenvoTia.cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cCableStayedBridgeTwoTowrs)
            End Get
        End Property
    End Class
#End Region

#Region "cUserTableAttribute"
    Public Class cUserTableAttribute
        Inherits ZENLELIX.ZenvoTia.cUserTableAttributeBase
        ''' <summary>
        ''' RepeatFieldAtTableBreaks defaults to False when it is omitted. All three values go to
        ''' the base class unchanged.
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

#Region " cTabProperties "
    <System.ComponentModel.TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
    Partial Private Class cTabProperties
        Inherits cSubProperyObject

        ''' <summary>
        ''' Every property in this class uses this single category, so they all appear together in
        ''' one group of the grid.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\1"
        ''' <summary>
        ''' Starts as Nothing until the constructor or the Parent setter assigns it. Each forwarding
        ''' property dereferences Parent, so any get or set with no parent throws
        ''' NullReferenceException.
        ''' </summary>
        Private _Parent As cCableStayedBridgeTwoTowrs = Nothing

        ''' <summary>
        ''' Browsable(False) keeps the back-reference to the model out of the property grid.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public Property Parent() As cCableStayedBridgeTwoTowrs
            Get
                Return Me._Parent
            End Get
            Set(ByVal Value As cCableStayedBridgeTwoTowrs)
                Me._Parent = Value
            End Set
        End Property

        ''' <summary>
        ''' Binds the wrapper to its model before setting Caption and calling the inherited
        ''' UpdateBrowsableProperties, so the model is attached by the time that update runs.
        ''' </summary>
        Public Sub New(ByVal inObj As cCableStayedBridgeTwoTowrs, ByVal inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap
            Me.UpdateBrowsableProperties()
        End Sub

        ''' <summary>
        ''' Overrides the inherited Name so the grid edits the parent model's name directly; this
        ''' wrapper holds no name of its own.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("Name"), _
        cDescriptionAttribute("Name to identify the component in the sub model.")> _
        Public Overrides Property Name() As String
            Get
                ' Uses the VB function-name assignment as the return value: whatever the parent
                ' reports is returned.
                Name = Me.Parent.Name
            End Get
            Set(ByVal Value As String)
                Me.Parent.Name = Value
            End Set
        End Property

        ''' <summary>
        ''' By the ComponentModel ShouldSerialize naming convention, returning False means the value
        ''' is never treated as changed from a default. Every property below pairs with a function
        ''' like this that returns False.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The numeric geometry properties share this attribute set: the calculator editor and
        ''' cGlobalConverter for editing, and the General category. Values pass straight to the
        ''' parent with no range check or unit conversion in this class.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("SpanL1"), _
        cDescriptionAttribute("SpanL1."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property SpanL1() As Double
            Get
                ' Reads live from the parent on each access, so the value shown always matches the
                ' model after InitModel9 or other updates.
                SpanL1 = Me.Parent.SpanL1
            End Get
            Set(ByVal Value As Double)
                ' Writes straight to the parent. Whatever validation or rebuild the parent setter
                ' does applies here too.
                Me.Parent.SpanL1 = Value
            End Set
        End Property

        Private Function ShouldSerializeSpanL1() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("SpanLC"), _
        cDescriptionAttribute("SpanLC."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property SpanLC() As Double
            Get
                SpanLC = Me.Parent.SpanLC
            End Get
            Set(ByVal Value As Double)
                ' Centre-span setter, forwarded unchanged like the side spans.
                Me.Parent.SpanLC = Value
            End Set
        End Property

        Private Function ShouldSerializeSpanLC() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("SpanL2"), _
        cDescriptionAttribute("SpanL2."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property SpanL2() As Double
            Get
                SpanL2 = Me.Parent.SpanL2
            End Get
            Set(ByVal Value As Double)
                Me.Parent.SpanL2 = Value
            End Set
        End Property

        Private Function ShouldSerializeSpanL2() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("StartH1"), _
        cDescriptionAttribute("StartH1."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property StartH1() As Double
            Get
                StartH1 = Me.Parent.StartH1
            End Get
            Set(ByVal Value As Double)
                ' The three heights StartH1, MidHc and EndH2 forward to separate parent
                ' properties. InitModel9 sets their fields to 1000, 2000 and 800 in inches.
                Me.Parent.StartH1 = Value
            End Set
        End Property

        Private Function ShouldSerializeStartH1() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("MidHc"), _
        cDescriptionAttribute("MidHc."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property MidHc() As Double
            Get
                MidHc = Me.Parent.MidHc
            End Get
            Set(ByVal Value As Double)
                Me.Parent.MidHc = Value
            End Set
        End Property

        Private Function ShouldSerializeMidHc() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("EndH2"), _
        cDescriptionAttribute("EndH2."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property EndH2() As Double
            Get
                EndH2 = Me.Parent.EndH2
            End Get
            Set(ByVal Value As Double)
                Me.Parent.EndH2 = Value
            End Set
        End Property

        Private Function ShouldSerializeEndH2() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("DeckW"), _
        cDescriptionAttribute("DeckW."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property DeckW() As Double
            Get
                ' Deck width read from the parent. In model 9 it is 30 m, against a lane total of
                ' six times 3.2 m.
                DeckW = Me.Parent.DeckW
            End Get
            Set(ByVal Value As Double)
                Me.Parent.DeckW = Value
            End Set
        End Property

        Private Function ShouldSerializeDeckW() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
         cDisplayNameAttribute("DeckH"), _
        cDescriptionAttribute("DeckH."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property DeckH() As Double
            Get
                DeckH = Me.Parent.DeckH
            End Get
            Set(ByVal Value As Double)
                Me.Parent.DeckH = Value
            End Set
        End Property

        Private Function ShouldSerializeDeckH() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("DeckZ"), _
        cDescriptionAttribute("DeckZ."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property DeckZ() As Double
            Get
                ' DeckZ is forwarded like the other geometry values. The model 9 preset sets its
                ' field to 15 m or 600 in.
                DeckZ = Me.Parent.DeckZ
            End Get
            Set(ByVal Value As Double)
                Me.Parent.DeckZ = Value
            End Set
        End Property

        Private Function ShouldSerializeDeckZ() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Enum-typed properties carry the same editor and converter attributes as the numeric
        ''' ones, and their values are forwarded unchanged.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("DeckXSType"), _
        cDescriptionAttribute("DeckXSType."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property DeckXSType() As BridgeDeckXSTypes
            Get
                ' Returns the parent's deck cross-section choice, which InitModel9 sets to
                ' BeamSlab.
                DeckXSType = Me.Parent.DeckXSType
            End Get
            Set(ByVal Value As BridgeDeckXSTypes)
                Me.Parent.DeckXSType = Value
            End Set
        End Property

        Private Function ShouldSerializeDeckXSType() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("Nlanes"), _
        cDescriptionAttribute("Nlanes."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property Nlanes() As Integer
            Get
                ' The lane count is an Integer forwarded as is. The parent receives zero or
                ' negative values without any check here.
                Nlanes = Me.Parent.Nlanes
            End Get
            Set(ByVal Value As Integer)
                Me.Parent.Nlanes = Value
            End Set
        End Property

        Private Function ShouldSerializeNlanes() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
    cDisplayNameAttribute("LaneWidth"), _
        cDescriptionAttribute("LaneWidth."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property LaneWidth() As Double
            Get
                LaneWidth = Me.Parent.LaneWidth
            End Get
            Set(ByVal Value As Double)
                Me.Parent.LaneWidth = Value
            End Set
        End Property

        Private Function ShouldSerializeLaneWidth() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("EndNPlanes"), _
        cDescriptionAttribute("EndNPlanes."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property EndNPlanes() As StayCablePlanes
            Get
                ' The end and main cable-plane settings are independent properties on the parent,
                ' even though both presets set them to DoublePlane.
                EndNPlanes = Me.Parent.EndNPlanes
            End Get
            Set(ByVal Value As StayCablePlanes)
                Me.Parent.EndNPlanes = Value
            End Set
        End Property

        Private Function ShouldSerializeEndNPlanes() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("MainNPlanes"), _
        cDescriptionAttribute("MainNPlanes."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property MainNPlanes() As StayCablePlanes
            Get
                MainNPlanes = Me.Parent.MainNPlanes
            End Get
            Set(ByVal Value As StayCablePlanes)
                Me.Parent.MainNPlanes = Value
            End Set
        End Property

        Private Function ShouldSerializeMainNPlanes() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("CablePattern"), _
        cDescriptionAttribute("CablePattern."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property CablePattern() As StayCablePatternTypes
            Get
                ' Returns the parent's cable arrangement, which the model 9 preset sets to Harp.
                CablePattern = Me.Parent.CablePattern
            End Get
            Set(ByVal Value As StayCablePatternTypes)
                Me.Parent.CablePattern = Value
            End Set
        End Property

        Private Function ShouldSerializeCablePattern() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("PylonHeight"), _
        cDescriptionAttribute("PylonHeight."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property PylonHeight() As Double
            Get
                PylonHeight = Me.Parent.PylonHeight
            End Get
            Set(ByVal Value As Double)
                ' Pylon height goes directly to the parent. The model 9 preset sets its field to
                ' 230 m or 10000 in.
                Me.Parent.PylonHeight = Value
            End Set
        End Property

        Private Function ShouldSerializePylonHeight() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("PylonType"), _
        cDescriptionAttribute("PylonType."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property PylonType() As BridgePylonTypes
            Get
                ' Returns the parent's pylon type. UpdateTestModel8 casts Pylon1 and Pylon2 to
                ' cPylonAFrame, so it relies on the pylon objects being that concrete class.
                PylonType = Me.Parent.PylonType
            End Get
            Set(ByVal Value As BridgePylonTypes)
                Me.Parent.PylonType = Value
            End Set
        End Property

        Private Function ShouldSerializePylonType() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("FoundationDepth"), _
        cDescriptionAttribute("FoundationDepth."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property FoundationDepth() As Double
            Get
                ' Reads the parent's FoundationDepth property; this wrapper adds no computation of
                ' its own.
                FoundationDepth = Me.Parent.FoundationDepth
            End Get
            Set(ByVal Value As Double)
                Me.Parent.FoundationDepth = Value
            End Set
        End Property

        Private Function ShouldSerializeFoundationDepth() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("NPiersLeft"), _
        cDescriptionAttribute("NPiersLeft."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property NPiersLeft() As Integer
            Get
                ' Pier counts per side come from the parent. UpdateTestModel8 writes indexes 0 to
                ' 2 and UpdateTestModel9 writes 0 to 3, so lower counts leave those indexes out of
                ' range.
                NPiersLeft = Me.Parent.NPiersLeft
            End Get
            Set(ByVal Value As Integer)
                ' A new pier count is passed on unchanged. Any resizing of the pier containers is
                ' up to the parent setter.
                Me.Parent.NPiersLeft = Value
            End Set
        End Property

        Private Function ShouldSerializeNPiersLeft() As Boolean
            Return False
        End Function

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        cCategoryAttribute(CategoryGeneral), _
        cDisplayNameAttribute("NPiersRight"), _
        cDescriptionAttribute("NPiersRight."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
        Public Property NPiersRight() As Integer
            Get
                NPiersRight = Me.Parent.NPiersRight
            End Get
            Set(ByVal Value As Integer)
                ' The right-side pier count is forwarded the same way as the left.
                Me.Parent.NPiersRight = Value
            End Set
        End Property

        ''' <summary>
        ''' Same False result as the other ShouldSerialize functions, so the right-side pier count
        ''' is never treated as changed from a default either.
        ''' </summary>
        Private Function ShouldSerializeNPiersRight() As Boolean
            Return False
        End Function

    End Class
#End Region

End Class
