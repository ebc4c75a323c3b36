' Holds the restraint settings for one support degree of freedom: a quick-setup choice, friction,
' gap, stiffness type and value, and damping. Every constructor passes False to the base
' constructor, so Initialize runs at most once and only when this class asks for it. The copy
' constructor and Clone both go through InitializeMeFrom, which copies every field from another
' cGenSupportDOF or falls back to fixed defaults. The quick-type constructor initializes first and
' then overwrites only the fields that its preset cares about. The nested attribute classes feed
' the property grid text tied to this type, and GetRestraintValue reduces the quick choice to one
' number.
Imports ZENLELIX.ZenvoTia.All
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports ZENLELIX.GRCommon.Helper
<TypeConverter(GetType(cGenSupportDOF.PropertyNameSorter)), cClassID("2df1d414-bf11-46d2-a047-53b084692b04")> Public Class cGenSupportDOF
    Inherits ZENLELIX.NAUtil.Common.cBaseObject
    Private myQuickData As ePipeSuppDOFQuickTypes 'Fixed, Free, Partial Restraint
    Private myFrictionCoeff As Double 'enter 1.0 if fully connected, enter 0 if free
    Private myGap As Double 'gap in 1 dof
    Private myKType As ePipeSuppStiffnessTypes 'Linear, Nonlinear
    ''' <summary>
    ''' This is the value GetRestraintValue returns for PartialRestaint; the Fixed and
    ''' PartialRestaint presets set it to xApp.RigidSpringK.
    ''' </summary>
    Private myK As Double
    Private myDamping As Double
    ''' <summary>
    ''' InitializeMeFrom copies this from a source object, but its defaults branch does not set it,
    ''' and no property here exposes it.
    ''' </summary>
    Private myRadSlide As Double
    Private Const s_ClassVersion As Integer = 1
#Region "Interface Plumbing"
    ''' <summary>
    ''' InitializeMeFrom sets this, and InitializeModelDependentItems clears it once it has run.
    ''' </summary>
    Private m_InitializeModelDependentItems As Boolean 'this must be set true in copy constructors     
#End Region
    Private Const CategorySupport As String = "Support\2"
#Region "Constructors"
    Public Sub New()
        'default base class constructor below will call Initialize()
        'call this constructor from derived classes that have their own factory method to ensure Initialize() is just called once
        Me.New(True)
    End Sub
    ''' <summary>
    ''' Passing False keeps the base class from initializing, so this constructor alone decides
    ''' whether Initialize is called.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub
    ''' <summary>
    ''' Skips Initialize and takes all state from value; if value is Nothing, InitializeMeFrom
    ''' applies the defaults instead.
    ''' </summary>
    Public Sub New(ByVal value As cGenSupportDOF)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub
    ''' <summary>
    ''' New(True) runs first, so any field a preset leaves alone keeps whatever initialization gave
    ''' it: Free does not set myKType, Fixed does not set myDamping, and no preset sets
    ''' myFrictionCoeff.
    ''' </summary>
    Public Sub New(ByVal inQuick As ePipeSuppDOFQuickTypes)
        Me.New(True)
        myQuickData = inQuick
        Select Case inQuick
            Case ePipeSuppDOFQuickTypes.Fixed
                myKType = ePipeSuppStiffnessTypes.LinearSpring
                myGap = 0
                myK = ZENLELIX.NAUtil.Common.xApp.RigidSpringK

            Case ePipeSuppDOFQuickTypes.Free
                myGap = 10000
                myK = 0
                myDamping = 0

            Case ePipeSuppDOFQuickTypes.PartialRestaint
                myGap = 1.5
                myKType = ePipeSuppStiffnessTypes.LinearSpring
                myK = ZENLELIX.NAUtil.Common.xApp.RigidSpringK
                myDamping = 0

        End Select

    End Sub
#End Region
#Region "Interface Plumbing"
    ''' <summary>
    ''' The base state is copied first. Only a cGenSupportDOF source supplies these fields; for
    ''' Nothing or any other cModelBase type, doDef stays True and the defaults below apply.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim doDef As Boolean = True
        m_InitializeModelDependentItems = True
        If inValue IsNot Nothing Then
            Dim SRV As cGenSupportDOF = TryCast(inValue, cGenSupportDOF)
            If SRV IsNot Nothing Then
                doDef = False
                ' This overwrites the True set just above, so a copy inherits the source's pending
                ' state instead of always asking for model-dependent setup.
                m_InitializeModelDependentItems = SRV.m_InitializeModelDependentItems
                myQuickData = SRV.myQuickData
                myFrictionCoeff = SRV.myFrictionCoeff
                myGap = SRV.myGap
                myKType = SRV.myKType
                myK = SRV.myK
                myDamping = SRV.myDamping
                myRadSlide = SRV.myRadSlide
            End If
        End If
        ' The defaults match the Fixed quick type in name, but they use a literal 1.0E+10 and a
        ' gap of 1.5 rather than the RigidSpringK and zero gap that the Fixed preset constructor
        ' uses.
        If doDef Then
            myQuickData = ePipeSuppDOFQuickTypes.Fixed
            myFrictionCoeff = 0
            myGap = 1.5
            myKType = ePipeSuppStiffnessTypes.LinearSpring
            myK = 1.0E+10
            myDamping = 0
        End If
    End Sub
    Protected Overrides Sub InitializeModelDependentItems()
        MyBase.InitializeModelDependentItems()
        ' The flag is only cleared here; clearing it means a later call does not see the item as
        ' pending unless ForceInitializeModelDependentItems is set.
        If m_InitializeModelDependentItems OrElse ForceInitializeModelDependentItems Then
            m_InitializeModelDependentItems = False
        End If
    End Sub
    Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
        ' Cloning goes through the copy constructor, so it copies exactly the fields that
        ' InitializeMeFrom copies.
        Return New cGenSupportDOF(Me)
    End Function
#End Region
#Region "Properties and Methods"
    ''' <summary>
    ''' Maps the quick choice to one number: Fixed gives -1, Free gives 0, and PartialRestaint gives
    ''' the current stiffness. For example, an object built with the PartialRestaint preset returns
    ''' xApp.RigidSpringK until Stiffness is changed. Any other enum value leaves the result at 0.0.
    ''' </summary>
    Public Function GetRestraintValue() As Double
        Dim res As Double = 0.0
        Select Case myQuickData
            Case ePipeSuppDOFQuickTypes.Fixed
                res = -1
            Case ePipeSuppDOFQuickTypes.Free
                res = 0
            Case ePipeSuppDOFQuickTypes.PartialRestaint
                res = myK
        End Select
        Return res
    End Function

    ''' <summary>
    ''' These attributes place the property in the grid under CategorySupport, using the nested
    ''' attribute classes for its text and an enum converter for the drop-down. Setting the value
    ''' does not re-apply the preset fields that the constructor sets.
    ''' </summary>
    <System.ComponentModel.Browsable(True),
     System.ComponentModel.[ReadOnly](False),
     cGenSupportDOF.cCategory(CategorySupport),
     cGenSupportDOF.cDisplayName("Quick Setup For Support Data"),
     cGenSupportDOF.cDescription("Appropriate default values for various support elements can be set quickly by using the options in this list."),
     System.ComponentModel.TypeConverter(GetType(cEnumTypeConverter))>
    Public Property QuickData() As ePipeSuppDOFQuickTypes
        Get
            Return myQuickData
        End Get
        Set(ByVal value As ePipeSuppDOFQuickTypes)
            myQuickData = value
        End Set
    End Property
    ''' <summary>
    ''' Under the component-model naming convention, returning False tells designers and the
    ''' property grid that the value does not need to be persisted, so it never shows as changed.
    ''' The other ShouldSerialize functions follow the same pattern.
    ''' </summary>
    Private Function ShouldSerializeQuickData() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The setter stores the value as given, with no range check against the 0 to 1.0 meaning that
    ''' the description suggests.
    ''' </summary>
    <System.ComponentModel.Browsable(True),
     System.ComponentModel.[ReadOnly](False),
     cGenSupportDOF.cCategory(CategorySupport),
     cGenSupportDOF.cDisplayName("Friction Coefficient"),
     cGenSupportDOF.cDescription("Coefficient of friction. Use ‘1.0’ if fully connected."),
     System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
     System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))>
    Public Property FrictionCoeff() As Double
        Get
            Return myFrictionCoeff
        End Get
        Set(ByVal value As Double)
            myFrictionCoeff = value
        End Set
    End Property
    Private Function ShouldSerializeMu() As Boolean
        Return False
    End Function
    Private Function ShouldSerializeFrictionCoeff() As Boolean
        Return False
    End Function

    <System.ComponentModel.Browsable(True),
     System.ComponentModel.[ReadOnly](False),
     cGenSupportDOF.cCategory(CategorySupport),
     cGenSupportDOF.cDisplayName("Gap"),
     cGenSupportDOF.cDescription("Gap around pipe for accommodating movement. Use '0' if fully connected."),
     System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
     System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter)),
     ZENLELIX.ZenvoTia.cUnit(CType(12, ZENLELIX.ZenvoTia.cDisplayUnit.eType))>
    Public Property Gap() As Double
        Get
            Return myGap
        End Get
        Set(ByVal value As Double)
            myGap = value
        End Set
    End Property
    Private Function ShouldSerializeGap() As Boolean
        Return False
    End Function

    <System.ComponentModel.Browsable(True),
     System.ComponentModel.[ReadOnly](False),
     cGenSupportDOF.cCategory(CategorySupport),
     cGenSupportDOF.cDisplayName("Stiffness Type"),
     cGenSupportDOF.cDescription("Select the type of stiffness value to be specified. "),
     System.ComponentModel.TypeConverter(GetType(cEnumTypeConverter))>
    Public Property StiffnessType() As ePipeSuppStiffnessTypes
        Get
            Return myKType
        End Get
        Set(ByVal value As ePipeSuppStiffnessTypes)
            myKType = value
        End Set
    End Property
    Private Function ShouldSerializeStiffnessType() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Whatever is set here becomes the result of GetRestraintValue whenever QuickData is
    ''' PartialRestaint.
    ''' </summary>
    <System.ComponentModel.Browsable(True),
     System.ComponentModel.[ReadOnly](False),
     cGenSupportDOF.cCategory(CategorySupport),
     cGenSupportDOF.cDisplayName("Stiffness Value"),
     cGenSupportDOF.cDescription("Stiffness value for linear analysis."),
     System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
     System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))>
    Public Property Stiffness() As Double
        Get
            Return myK
        End Get
        Set(ByVal value As Double)
            myK = value
        End Set
    End Property
    Private Function ShouldSerializeStiffness() As Boolean
        Return False
    End Function

    <System.ComponentModel.Browsable(True),
     System.ComponentModel.[ReadOnly](False),
     cGenSupportDOF.cCategory(CategorySupport),
     cGenSupportDOF.cDisplayName("Effective Damping"),
     cGenSupportDOF.cDescription("Effective translational damping value used for dynamic analysis.  This is in addition to the global modal damping specified for the overall system."),
     System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
     System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))>
    Public Property Damping() As Double
        Get
            Return myDamping
        End Get
        Set(ByVal value As Double)
            myDamping = value
        End Set
    End Property
    Private Function ShouldSerializeDamping() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Each nested attribute class overrides MyType to return cGenSupportDOF, which ties its text
    ''' to this class rather than to the shared base attribute type.
    ''' </summary>
    Public Class cDescriptionAttribute : Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cGenSupportDOF)
            End Get
        End Property
    End Class
    Public Class cCategoryAttribute : Inherits ZENLELIX.ZenvoTia.cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cGenSupportDOF)
            End Get
        End Property
        ''' <summary>
        ''' Passes the stored category text, together with this type's full name, to cI18N.GT.
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
                Return ZENLELIX.ZenvoTia.cI18N.GT(MyBase.Category, MyType.FullName)
            End Get
        End Property
    End Class
    Public Class cDisplayNameAttribute : Inherits ZENLELIX.ZenvoTia.cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cGenSupportDOF)
            End Get
        End Property
    End Class
    Public Class cUserTableAttribute : Inherits ZENLELIX.ZenvoTia.cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cGenSupportDOF)
            End Get
        End Property
    End Class
#Region "cPropertyNameSorter"

    ''' <summary>
    ''' The class-level TypeConverter attribute points here; the empty SortOrder array supplies no
    ''' explicit property order.
    ''' </summary>
    Public Class PropertyNameSorter : Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase
        Public Sub New()
            'Empty constructor still needs to exist
            SortOrder = New String() {}
        End Sub
    End Class

#End Region
#End Region

End Class
