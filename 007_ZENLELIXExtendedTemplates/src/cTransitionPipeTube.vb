''' <summary>
''' Models a transition piece between a tube with sides A and B and a round pipe of diameter D,
''' given as three lengths and one wall thickness shared by tube and pipe. Constructors and Clone
''' all go through InitializeMeFrom, which either copies another instance's seven dimensions or
''' fills in defaults scaled by xApp.ApproxLFactor. The property setters accept a new size only if
''' it still holds the wall thickness, so what a setter accepts depends on the values already set.
''' ReadSelf and WriteSelf store the fields under a class version, and the property grid edits this
''' object only through the nested cTabProperties wrapper, which forwards every value to its parent.
''' </summary>
<System.ComponentModel.TypeConverterAttribute(GetType(cTransitionPipeTube.PropertyNameSorter)),
 ZENLELIX.ZenvoTia.cClassIDAttribute("4cd490b8-cd86-4f87-adc2-127264703417")>
Public Class cTransitionPipeTube
    Inherits cTemplateComponent

    ''' <summary>
    ''' Stream format version. WriteSelf always writes it, and ReadSelf accepts 1 through this
    ''' value; version 1 streams carry no dimension fields.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2

    ''' <summary>
    ''' Tube sides A and B. When set through the properties, each must exceed twice m_Thickness.
    ''' </summary>
    Private m_TubeA As Double
    Private m_TubeB As Double
    ''' <summary>
    ''' Pipe diameter D, kept by its setter above twice m_Thickness like the tube sides.
    ''' </summary>
    Private m_PipeDia As Double
    ''' <summary>
    ''' The three lengths have no setter checks, so zero or negative values are stored as given.
    ''' </summary>
    Private m_TubeLen As Double
    Private m_JointLen As Double
    Private m_PipeLen As Double
    ''' <summary>
    ''' Wall thickness shared by tube and pipe. Its setter keeps it positive and below half of the
    ''' smallest of m_TubeA, m_TubeB and m_PipeDia.
    ''' </summary>
    Private m_Thickness As Double

    ''' <summary>
    ''' Runs the flag constructor with True, so a plain New always gets the default dimensions.
    ''' </summary>
    Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' The base is built with False, and Initialize runs only when DoInitialize is True. With
    ''' False, the fields here stay at zero until something else sets them.
    ''' </summary>
    Sub New(ByVal DoInitialize As Boolean)
        MyBase.new(False)
        If DoInitialize Then
            Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Copy constructor used by Clone. It builds the base without initializing and then copies
    ''' everything through InitializeMeFrom.
    ''' </summary>
    Public Sub New(ByVal value As cTransitionPipeTube)
        MyBase.new(False)
        InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' The base class copies or initializes its own state first, then this class does its own
    ''' fields. Passing Nothing, or a cModelBase of a different type, takes the default branch
    ''' instead of copying.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
        MyBase.InitializeMeFrom(inValue)

        ' Stays True unless inValue turns out to be a cTransitionPipeTube, so every path that
        ' isn't a copy ends in the defaults below.
        Dim doInit As Boolean = True
        If inValue IsNot Nothing Then
            ' TryCast returns Nothing, not an exception, when inValue is some other model type.
            Dim tmpValue As cTransitionPipeTube = TryCast(inValue, cTransitionPipeTube)
            If tmpValue IsNot Nothing Then
                doInit = False
                ' Private fields are copied directly and skip the property constraints, so the
                ' copy matches the source exactly, even if the source was filled by ReadSelf.
                m_TubeA = tmpValue.m_TubeA
                m_TubeB = tmpValue.m_TubeB
                m_PipeDia = tmpValue.m_PipeDia
                m_TubeLen = tmpValue.m_TubeLen
                m_JointLen = tmpValue.m_JointLen
                m_PipeLen = tmpValue.m_PipeLen
                m_Thickness = tmpValue.m_Thickness
            End If
        End If

        If doInit Then
            ' Defaults are whole multiples of ApproxLFactor. With a factor of 1 the values are
            ' A=12, B=16, D=8 and thickness 0.4. The smallest side is 8, so thickness must stay
            ' below 4, and each side clears 2 × 0.4 = 0.8, so the defaults already meet every
            ' setter rule.
            m_TubeA = 12 * xApp.ApproxLFactor
            m_TubeB = 16 * xApp.ApproxLFactor
            m_PipeDia = 8 * xApp.ApproxLFactor
            m_TubeLen = 24 * xApp.ApproxLFactor
            m_JointLen = 12 * xApp.ApproxLFactor
            m_PipeLen = 16 * xApp.ApproxLFactor
            m_Thickness = 0.4 * xApp.ApproxLFactor
            ' These three inherited values are set only on the default path; the copy path in this
            ' class leaves them alone. With a factor of 1, end thickness and thickened length are
            ' both 0.8 and MeshSizeLong is 12 × 0.1 = 1.2. MeshSizeLong is not recalculated when
            ' JointLen changes later.
            m_EndThickness = 2 * m_Thickness
            m_ThickenedLength = 2 * m_Thickness
            m_MeshSizeLong = m_JointLen * 0.1

            ' The category is assigned only when defaults are applied.
            m_Category = ZENLELIX.ExtendedTemplates.eComponentCategories.Transitions
        End If
    End Sub

    ''' <summary>
    ''' Goes through the copy constructor, so the clone has the base state plus all seven dimensions
    ''' of this instance.
    ''' </summary>
    Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
        Return New cTransitionPipeTube(Me)
    End Function

    ''' <summary>
    ''' Hidden from browsing here; users edit it through cTabProperties. A value that fails the
    ''' check is dropped without an error and the old value stays. For example, with thickness 0.4,
    ''' setting 0.5 fails because 0.5 &gt; 0.8 is false.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property TubeA As Double
        Get
            Return m_TubeA
        End Get
        Set(value As Double)
            'constraint
            If value > m_Thickness * 2 Then
                m_TubeA = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same rule as TubeA: an assignment takes effect only if it is strictly greater than twice the
    ''' current thickness.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property TubeB As Double
        Get
            Return m_TubeB
        End Get
        Set(value As Double)
            'constraint
            If value > m_Thickness * 2 Then
                m_TubeB = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same rule as the tube sides, so the pipe bore stays wider than two walls. The check uses the
    ''' current thickness, so the order of edits matters.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property PipeDia As Double
        Get
            Return m_PipeDia
        End Get
        Set(value As Double)
            'constraint
            If value > m_Thickness * 2 Then
                m_PipeDia = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored without any check.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property TubeLen As Double
        Get
            Return m_TubeLen
        End Get
        Set(value As Double)
            m_TubeLen = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property JointLen As Double
        Get
            Return m_JointLen
        End Get
        Set(value As Double)
            m_JointLen = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property PipeLen As Double
        Get
            Return m_PipeLen
        End Get
        Set(value As Double)
            m_PipeLen = value
        End Set
    End Property

    ''' <summary>
    ''' The accepted range depends on the current sides, so the order of edits matters. From A=12,
    ''' B=16, D=8, setting thickness to 5 first fails, since theta is 8 and 5 &lt; 4 is false.
    ''' Setting D to 20 first makes theta min(12, 16, 20) = 12, and then 5 &lt; 6 passes. Values of
    ''' zero or below, or at or above theta/2, are ignored.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property Thickness As Double
        Get
            Return m_Thickness
        End Get
        Set(value As Double)
            'constraint
            Dim theta As Double = Math.Min(m_TubeA, m_TubeB)
            theta = Math.Min(theta, m_PipeDia)
            If value > 0 AndAlso value < theta / 2 Then
                m_Thickness = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds this object from a stream written by WriteSelf, reading in exactly the same order.
    ''' A missing stream throws an Argument-type cException before anything is read.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamRead)
        If stream Is Nothing Then Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.Argument)

        With stream

            .ReadStart()

            Dim InVersion As Integer

            ' The key and position must match WriteSelf: start, then version, then base data and
            ' fields, then end.
            .Read("s_ClassVersion", InVersion)

            ' Versions of zero or below, and any version newer than s_ClassVersion, are rejected
            ' before any base or field data is consumed.
            If InVersion <= 0 OrElse InVersion > s_ClassVersion Then
                Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.Version) '-------------------------------->> Exception, Improper version.
            ElseIf InVersion <= 2 Then
                ' Base data is read for both supported versions, and always before this class's
                ' own fields, matching the order in WriteSelf.
                MyBase.ReadSelf(stream)
                ' Version 1 streams have no dimension fields. The seven fields then keep whatever
                ' values they held before ReadSelf, for example the defaults if the object was
                ' built with New().
                If InVersion >= 2 Then
                    ' Reads go straight into the fields and skip the setter constraints, so stored
                    ' values are restored as written, whatever order they would have needed to be
                    ' set in.
                    .Read("TubeA", m_TubeA) : .Read("TubeB", m_TubeB) : .Read("PipeDia", m_PipeDia) : .Read("TubeLen", m_TubeLen)
                    .Read("JointLen", m_JointLen) : .Read("PipeLen", m_PipeLen) : .Read("Thickness", m_Thickness)
                End If
            Else
                Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.Version) '-------------------------------->> Exception, Improper version.
            End If

            ' Closes the block opened by ReadStart. It must balance the WriteStart/WriteEnd pair,
            ' or later readers in the same stream will be misaligned.
            .ReadEnd()

        End With

    End Sub

    ''' <summary>
    ''' Writes a block holding the version, the base class data and the seven dimensions in a fixed
    ''' order. Adding a field means raising s_ClassVersion and reading the new field in ReadSelf
    ''' only when InVersion is at least that version.
    ''' </summary>
    Protected Overrides Sub WriteSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamWrite)

        If stream Is Nothing Then Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.Argument)

        ' The block is labelled with the runtime type's full name, and the version goes first so
        ' ReadSelf can check it before reading anything else.
        stream.WriteStart(Me.GetType.ToString)
        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream

            ' Base data comes after the version and before this class's own fields. ReadSelf
            ' relies on exactly this order.
            MyBase.WriteSelf(stream)
            .Write("TubeA", m_TubeA) : .Write("TubeB", m_TubeB) : .Write("PipeDia", m_PipeDia) : .Write("TubeLen", m_TubeLen)
            .Write("JointLen", m_JointLen) : .Write("PipeLen", m_PipeLen) : .Write("Thickness", m_Thickness)

            .WriteEnd()

        End With
    End Sub

    ''' <summary>
    ''' Each Get builds a new list holding one cTabProperties wrapped around this object and
    ''' captioned "Properties". The setter throws assignments away. The wrapper keeps no values of
    ''' its own, so edits in the grid land directly on this instance.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            Dim tmpList As New List(Of cSubProperyObject)
            tmpList.Add(New cTabProperties(Me, "Properties"))
            Return tmpList
        End Get
        Set(value As List(Of cSubProperyObject))
        End Set
    End Property

#Region "Property Sorters"
    ''' <summary>
    ''' The class-level TypeConverterAttribute points here. The empty SortOrder gives no explicit
    ''' order at this level, since the editable properties live on cTabProperties.
    ''' </summary>
    Class PropertyNameSorter : Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase
        Public Sub New()
            SortOrder = New String() {}
        End Sub
    End Class
#End Region

#Region "Attributes"

#Region "Description Attribute"
    ''' <summary>
    ''' Description attribute whose MyType is reported as cTransitionPipeTube.
    ''' </summary>
    Class cDescriptionAttribute : Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cTransitionPipeTube)
            End Get
        End Property

    End Class
#End Region

#Region "Category Attribute"
    ''' <summary>
    ''' Category attribute whose MyType is reported as cTransitionPipeTube.
    ''' </summary>
    Class cCategoryAttribute : Inherits ZENLELIX.ZenvoTia.cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cTransitionPipeTube)
            End Get
        End Property

        Public ReadOnly Property Description As String
            Get
                ' Passes the category text and the full name of MyType to cI18N.GT and returns the
                ' result.
                Return ZENLELIX.ZenvoTia.cI18N.GT(Category, MyType.FullName)
            End Get
        End Property

    End Class
#End Region

#Region "DisplayName Attribute"
    ''' <summary>
    ''' Display-name attribute at class level. Inside cTabProperties it is hidden by that class's
    ''' own cDisplayNameAttribute.
    ''' </summary>
    Class cDisplayNameAttribute : Inherits ZENLELIX.ZenvoTia.cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cTransitionPipeTube)
            End Get
        End Property

    End Class
#End Region

#Region "UserTable Attribute"
    Class cUserTableAttribute : Inherits ZENLELIX.ZenvoTia.cUserTableAttributeBase

        ''' <summary>
        ''' RepeatFieldAtTableBreaks is optional and defaults to False. All three arguments go to
        ''' the base unchanged.
        ''' </summary>
        Public Sub New(ByVal DefaultUserFieldName As String, _
                       ByVal ShowField As Boolean, _
                       Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cTransitionPipeTube)
            End Get
        End Property

    End Class
#End Region

#End Region


#Region "Tab Properties Object"
    ''' <summary>
    ''' Property-grid wrapper. Every property reads and writes through Parent, so the parent's
    ''' setter constraints apply to grid edits, and a rejected entry simply shows the old value
    ''' again.
    ''' </summary>
    <System.ComponentModel.TypeConverterAttribute(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties : Inherits cSubProperyObjectPiping

        ''' <summary>
        ''' Hidden from the grid itself. Every accessor dereferences it, so it must be set before
        ''' any property is read.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public Property Parent As cTransitionPipeTube

        Public Sub New(ByVal inObj As cTransitionPipeTube, ByVal inCap As String)
            MyBase.new()
            ' Parent has to be assigned before UpdateBrowsableProperties runs, because that method
            ' reads HaveEndThickining through Parent.
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub

        '******************************************************************************
        '*****Name
        <System.ComponentModel.Browsable(True), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("General\4"), _
       cDisplayNameAttribute("Name"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Name to identify the component in the sub model.")> _
       Overrides Property Name() As String
            Get
                Return Parent.Name
            End Get
            Set(ByVal value As String)
                Parent.Name = value
            End Set
        End Property
        ''' <summary>
        ''' Under the System.ComponentModel ShouldSerialize naming pattern, returning False reports
        ''' the value as not needing to be persisted. Each ShouldSerialize function below does the
        ''' same for its property.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function
        '******************************************************************************

        '******************************************************************************
        '*****TubeA
        <System.ComponentModel.Browsable(True), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
       cDisplayNameAttribute("Tube Width, A"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Width of the tube."), _
       System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
       Public Property TubeA As Double
            Get
                Return Parent.TubeA
            End Get
            Set(ByVal value As Double)
                ' Goes through the parent's constraint, so a width not greater than twice the
                ' thickness is silently ignored.
                Parent.TubeA = value
            End Set
        End Property
        Private Function ShouldSerializeTubeA() As Boolean
            Return False
        End Function
        '******************************************************************************

        '******************************************************************************
        '*****TubeB
        <System.ComponentModel.Browsable(True), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
       cDisplayNameAttribute("Tube Height, B"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Height of the tube."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
       Public Property TubeB As Double
            Get
                Return Parent.TubeB
            End Get
            Set(ByVal value As Double)
                ' Subject to the same rule as TubeA, enforced in the parent.
                Parent.TubeB = value
            End Set
        End Property
        Private Function ShouldSerializeTubeB() As Boolean
            Return False
        End Function
        '******************************************************************************

        '******************************************************************************
        '*****Pipe Dia
        <System.ComponentModel.Browsable(True), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
       cDisplayNameAttribute("Pipe Diameter, D"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Diameter of the pipe. Limited by the pipe thickness."), _
       System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
       Public Property PipeDia As Double
            Get
                Return Parent.PipeDia
            End Get
            Set(ByVal value As Double)
                ' The "limited by the pipe thickness" wording matches the parent's check that D
                ' must exceed twice the thickness.
                Parent.PipeDia = value
            End Set
        End Property
        Private Function ShouldSerializePipeDia() As Boolean
            Return False
        End Function
        '******************************************************************************

        '******************************************************************************
        '*****Tub Len
        <System.ComponentModel.Browsable(True), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
       cDisplayNameAttribute("Tube Length, L1"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Length of the tube."), _
       System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
       Public Property TubeLen As Double
            Get
                Return Parent.TubeLen
            End Get
            Set(ByVal value As Double)
                ' The parent stores lengths with no check, so this passes any value through.
                Parent.TubeLen = value
            End Set
        End Property
        Private Function ShouldSerializeTubeLen() As Boolean
            Return False
        End Function
        '******************************************************************************

        '******************************************************************************
        '*****Joint Len
        <System.ComponentModel.Browsable(True), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
       cDisplayNameAttribute("Joint Length, L2"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Length of the joint."), _
       System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
       Public Property JointLen As Double
            Get
                Return Parent.JointLen
            End Get
            Set(ByVal value As Double)
                Parent.JointLen = value
            End Set
        End Property
        Private Function ShouldSerializeJointLen() As Boolean
            Return False
        End Function
        '******************************************************************************

        '******************************************************************************
        '*****Pipe Len
        <System.ComponentModel.Browsable(True), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
       cDisplayNameAttribute("Pipe Length, L3"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Length of pipe."), _
       System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
       Public Property PipeLen As Double
            Get
                Return Parent.PipeLen
            End Get
            Set(ByVal value As Double)
                Parent.PipeLen = value
            End Set
        End Property
        Private Function ShouldSerializePipeLen() As Boolean
            Return False
        End Function
        '******************************************************************************

        '******************************************************************************
        '*****Thickness
        <System.ComponentModel.Browsable(True), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
       cDisplayNameAttribute("Thickness"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Thickness of the tube and the pipe."), _
       System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
       Public Property Thickness As Double
            Get
                Return Parent.Thickness
            End Get
            Set(ByVal value As Double)
                ' The parent accepts only values between zero and half of the smallest of A, B and
                ' D, both ends excluded. With the defaults that means 0 < t < 4 × ApproxLFactor.
                Parent.Thickness = value
            End Set
        End Property
        Private Function ShouldSerializeThickness() As Boolean
            Return False
        End Function
        '******************************************************************************

        '******************************************************************************
        '*****Number Of Radial Mesh
        <System.ComponentModel.Browsable(True), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), _
       cDisplayNameAttribute("Number of Radial Meshes"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Number of radial meshes. Must be at least 4 but not more than 64."), _
       System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
       Public Property NumMeshRadial As Integer
            Get
                Return Parent.NumMeshRadial
            End Get
            Set(ByVal value As Integer)
                ' Forwarded as is. This wrapper does not check the range given in the description;
                ' any check belongs to the parent's inherited property.
                Parent.NumMeshRadial = value
            End Set
        End Property
        Private Function ShouldSerializeNumMeshRadial() As Boolean
            Return False
        End Function
        '******************************************************************************

        '******************************************************************************
        '*****Mesh Size Long
        <System.ComponentModel.Browsable(True), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), _
       cDisplayNameAttribute("Mesh Size Along Length"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Mesh size along length."), _
        System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
       Public Property MeshSizeLong As Double
            Get
                Return Parent.MeshSizeLong
            End Get
            Set(ByVal value As Double)
                ' Forwarded to the parent. The default was set once as a tenth of JointLen.
                Parent.MeshSizeLong = value
            End Set
        End Property
        Private Function ShouldSerializeMeshSizeLong() As Boolean
            Return False
        End Function
        '******************************************************************************

        '******************************************************************************
        '*****Have End Thickining
        <System.ComponentModel.Browsable(False), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), _
       cDisplayNameAttribute("Has End Thickening"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Has end thickening."), _
       System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cYesNoTypeConverter)), _
      ZENLELIX.ZenvoTia.cUnitAttribute(ZENLELIX.ZenvoTia.cDisplayUnit.eType.YesNo)> _
       Public Property HaveEndThickining As Boolean
            Get
                ' Along with EndThickness and ThickenedLength, this starts out hidden.
                ' UpdateBrowsableProperties is what shows the two dependent properties.
                Return Parent.HaveEndThickining
            End Get
            Set(ByVal value As Boolean)
                Parent.HaveEndThickining = value
            End Set
        End Property
        Private Function ShouldSerializeHaveEndThickining() As Boolean
            Return False
        End Function
        '******************************************************************************

        '******************************************************************************
        '*****End Thickness
        <System.ComponentModel.Browsable(False), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), _
       cDisplayNameAttribute("End Thickness"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("End thickness."), _
       System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
       Public Property EndThickness As Double
            Get
                ' Inherited value on the parent, defaulting to twice the wall thickness.
                Return Parent.EndThickness
            End Get
            Set(ByVal value As Double)
                Parent.EndThickness = value
            End Set
        End Property
        Private Function ShouldSerializeEndThickness() As Boolean
            Return False
        End Function
        '******************************************************************************

        '******************************************************************************
        '*****Length Of Thickened End
        <System.ComponentModel.Browsable(False), _
       System.ComponentModel.ReadOnly(False), _
       ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), _
       cDisplayNameAttribute("Thickened Length"), _
       ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Thickened length."), _
       System.ComponentModel.Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       System.ComponentModel.TypeConverter(GetType(ZENLELIX.ZenvoTia.cGlobalConverter))> _
       Public Property ThickenedLength As Double
            Get
                ' Inherited value on the parent, defaulting to twice the wall thickness.
                Return Parent.ThickenedLength
            End Get
            Set(ByVal value As Double)
                Parent.ThickenedLength = value
            End Set
        End Property
        Private Function ShouldSerializeThickenedLength() As Boolean
            Return False
        End Function
        '******************************************************************************

        Friend Overrides Sub UpdateBrowsableProperties()
            ' The base class updates its own visibility first, then this class sets the two
            ' thickening entries from the parent's flag.
            MyBase.UpdateBrowsableProperties()

            ' Both dependent properties are shown or hidden together, so the grid never shows one
            ' without the other.
            If HaveEndThickining Then
                SetBrowsable("EndThickness", True)
                SetBrowsable("ThickenedLength", True)
            Else
                SetBrowsable("EndThickness", False)
                SetBrowsable("ThickenedLength", False)
            End If
        End Sub

#Region "Attributes"
        ''' <summary>
        ''' Nested here so that the display-name attributes on this wrapper's properties resolve to
        ''' this class and report cTabProperties as MyType, not the outer class.
        ''' </summary>
        Class cDisplayNameAttribute : Inherits ZENLELIX.ZenvoTia.cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            Protected Overrides ReadOnly Property MyType As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

#End Region

#Region "Property Sorters"

        Class PropertyNameSorter : Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase
            Public Sub New()
                ' Sets the grid order for this wrapper. The names come from lambdas, not string
                ' literals, so renaming a property breaks compilation instead of silently changing
                ' the order. PipeLen is listed before JointLen, and Name is not in the list.
                SortOrder = New String() {GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TubeA),
                                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TubeB),
                                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PipeDia),
                                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TubeLen),
                                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PipeLen),
                                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.JointLen),
                                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Thickness),
                                     GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NumMeshRadial),
                                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MeshSizeLong),
                                     GetPropertyName(Of cTabProperties, Boolean)(Function(obj) obj.HaveEndThickining),
                                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.EndThickness),
                                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.ThickenedLength)}
            End Sub
        End Class
#End Region
    End Class
#End Region

End Class
