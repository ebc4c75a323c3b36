' Holds twelve transformation values (nine Doubles in S, R and D groups, plus three mirror flags)
' and exposes them for property-grid editing through a proxy sub-object. The outer properties are
' plain accessors hidden from browsing. SubPropertyObjects hands out a cTabProperties proxy whose
' attributed properties read and write the same fields on its parent, so edits made in the editor
' land directly on this instance. An instance starts either from fixed defaults or from a
' field-by-field copy of another instance, and Clone uses that copy path. The nested attribute
' classes give their bases this type through MyType.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil
Imports System.Drawing.Design
Imports System.ComponentModel

''' <summary>
''' Type descriptors for this class come from the PropertyNameSorter declared below, a
''' cPropertyNameSorterBase subclass.
''' </summary>
<TypeConverter(GetType(cObjectTransformation.PropertyNameSorter))>
<cClassID("511882f9-f721-4f50-8f0b-f206b4989905")>
Public Class cObjectTransformation


    Private Const s_ClassVersion As Integer = 1

    ''' <summary>
    ''' Backing fields for the Double values. When there is no source to copy, InitializeMeFrom sets
    ''' the S fields to 1 and the R and D fields to 0.
    ''' </summary>
    Private m_Sx As Double
    Private m_Sy As Double
    Private m_Sz As Double
    Private m_Rx As Double
    Private m_Ry As Double
    Private m_Rz As Double

    Private m_Dx As Double
    Private m_Dy As Double
    Private m_Dz As Double

    ''' <summary>
    ''' The mirror flags are False by default. This class only stores them and never combines them
    ''' with the Double fields.
    ''' </summary>
    Private m_MirrorXY As Boolean
    Private m_MirrorXZ As Boolean
    Private m_MirrorYZ As Boolean

    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' DoInitialize is not consulted. This constructor, and the parameterless one that forwards
    ''' here with True, always end with the default values.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        InitializeMeFrom(Nothing)
    End Sub

    Public Sub New(ByVal value As cObjectTransformation)
        InitializeMeFrom(value)
    End Sub
    ''' <summary>
    ''' Initiliaze this class from inValue if inValue is not Nothing.
    ''' </summary>
    Protected Sub InitializeMeFrom(ByVal inValue As cObjectTransformation)
        Dim bInit As Boolean = True

        ' With a non-null source, every field of the other instance is copied (its private fields
        ' are reachable because it is the same class) and the defaults are skipped. With Nothing,
        ' the default block runs instead, so every field is assigned on either path.
        If inValue IsNot Nothing Then
            Dim m As cObjectTransformation = inValue
            If m IsNot Nothing Then
                bInit = False ' since we are copying from another transformation we don't need to init

                Me.m_Sx = m.m_Sx
                Me.m_Sy = m.m_Sy
                Me.m_Sz = m.m_Sz
                Me.m_Rx = m.m_Rx
                Me.m_Ry = m.m_Ry
                Me.m_Rz = m.m_Rz

                Me.m_Dx = m.m_Dx
                Me.m_Dy = m.m_Dy
                Me.m_Dz = m.m_Dz

                Me.m_MirrorXY = m.m_MirrorXY
                Me.m_MirrorXZ = m.m_MirrorXZ
                Me.m_MirrorYZ = m.m_MirrorYZ
            End If
        End If

        ' For example, a fresh instance reads Sx = Sy = Sz = 1, all R and D values 0, and all
        ' mirror flags False.
        If bInit Then ' Initialize not done by copying so we need to setup default values

            Me.m_Sx = 1
            Me.m_Sy = 1
            Me.m_Sz = 1
            Me.m_Rx = 0
            Me.m_Ry = 0
            Me.m_Rz = 0

            Me.m_Dx = 0
            Me.m_Dy = 0
            Me.m_Dz = 0

            Me.m_MirrorXY = False
            Me.m_MirrorXZ = False
            Me.m_MirrorYZ = False
        End If


    End Sub

    ''' <summary>
    ''' Every field is a Double or a Boolean, so the clone shares no state with this instance and
    ''' later changes to either one leave the other untouched.
    ''' </summary>
    Public Function Clone() As cObjectTransformation
        Return New cObjectTransformation(Me)
    End Function


    ''' <summary>
    ''' Hidden from browsing by the component model; the editable, attributed versions live on
    ''' cTabProperties, which forwards back to these accessors. No setter here validates its input,
    ''' so any Double, including NaN or infinity, is stored as given.
    ''' </summary>
    <Browsable(False)>
    Public Property Sx As Double
        Get
            Return m_Sx
        End Get
        Set(value As Double)
            m_Sx = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Sy As Double
        Get
            Return m_Sy
        End Get
        Set(value As Double)
            m_Sy = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Sz As Double
        Get
            Return m_Sz
        End Get
        Set(value As Double)
            m_Sz = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Rx As Double
        Get
            Return m_Rx
        End Get
        Set(value As Double)
            m_Rx = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Ry As Double
        Get
            Return m_Ry
        End Get
        Set(value As Double)
            m_Ry = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Rz As Double
        Get
            Return m_Rz
        End Get
        Set(value As Double)
            m_Rz = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Dx As Double
        Get
            Return m_Dx
        End Get
        Set(value As Double)
            m_Dx = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Dy As Double
        Get
            Return m_Dy
        End Get
        Set(value As Double)
            m_Dy = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Dz As Double
        Get
            Return m_Dz
        End Get
        Set(value As Double)
            m_Dz = value
        End Set
    End Property

    <Browsable(False)>
    Public Property MirrorXY As Boolean
        Get
            Return m_MirrorXY
        End Get
        Set(value As Boolean)
            m_MirrorXY = value
        End Set
    End Property

    <Browsable(False)>
    Public Property MirrorXZ As Boolean
        Get
            Return m_MirrorXZ
        End Get
        Set(value As Boolean)
            m_MirrorXZ = value
        End Set
    End Property

    <Browsable(False)>
    Public Property MirrorYZ As Boolean
        Get
            Return m_MirrorYZ
        End Get
        Set(value As Boolean)
            m_MirrorYZ = value
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new list holding one cTabProperties that wraps this instance under the
    ''' caption "Properties". Callers get a fresh proxy every time, but all proxies edit the same
    ''' fields. Assigning to this property leaves the instance unchanged.
    ''' </summary>
    <Browsable(False)>
    Public Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            Dim returnValue As New List(Of cSubProperyObject)
            returnValue.Add(New cTabProperties(Me, "Properties"))
            Return returnValue
        End Get
        Set(value As List(Of cSubProperyObject))

        End Set
    End Property

    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase

        Public Sub New()
            ' SortOrder is set to an empty array here, whereas the nested cTabProperties sorter
            ' names all twelve of its properties.
            SortOrder = New String() {}
        End Sub
    End Class

#Region "Attributes"

    ''' <summary>
    ''' Each attribute class in this region passes its text to the base constructor and overrides
    ''' MyType to return cObjectTransformation, which is the only way the base learns its owning
    ''' type.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cObjectTransformation)
            End Get
        End Property
    End Class

    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase

        Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cObjectTransformation)
            End Get
        End Property

        ''' <summary>
        ''' Computed on every read by passing the stored category and this type's full name to
        ''' cI18N.GT and returning its result.
        ''' </summary>
        Public ReadOnly Property Description As String
            Get
                Return cI18N.GT(MyBase.Category, MyType.FullName)
            End Get
        End Property
    End Class

    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase

        Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cObjectTransformation)
            End Get
        End Property
    End Class

    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase

        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(cObjectTransformation)
            End Get
        End Property
    End Class

#End Region

    ''' <summary>
    ''' Proxy shown as the "Properties" tab. It holds no values of its own: every property reads or
    ''' writes the matching property on Parent. Parent must be non-null before any property is used,
    ''' otherwise the access throws a NullReferenceException.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

        ''' <summary>
        ''' All twelve properties share this one category text, so they appear grouped together.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\1"

        Private _Parent As cObjectTransformation

        <Browsable(False)>
        Public Property Parent As cObjectTransformation
            Get
                Return _Parent
            End Get
            Set(value As cObjectTransformation)
                _Parent = value
            End Set
        End Property

        ''' <summary>
        ''' Parent and Caption are assigned before UpdateBrowsableProperties runs, so the proxy is
        ''' already wired to its target when the base refresh happens.
        ''' </summary>
        Sub New(ByVal inObj As cObjectTransformation, inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap
            UpdateBrowsableProperties()
        End Sub
        

        ''' <summary>
        ''' The unqualified cDisplayName resolves to the nearest enclosing declaration,
        ''' cTabProperties.cDisplayNameAttribute, so display texts are tied to cTabProperties.
        ''' Category and description use the explicitly qualified ZenvoTia.cModelNamed attributes.
        ''' The calculator editor and global converter are attached only to the nine Double
        ''' properties.
        ''' </summary>
        <Browsable(True), [ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Sx")>
        <ZenvoTia.cModelNamed.cDescription("Sx.")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Property Sx As Double
            Get
                Return Me.Parent.Sx
            End Get
            Set(ByVal Value As Double)
                Me.Parent.Sx = Value
            End Set
        End Property
        ''' <summary>
        ''' Under the component model's ShouldSerialize naming convention, returning False means
        ''' designers and the property grid never treat the value as changed from its default. It is
        ''' therefore not shown in bold and not persisted by designer serialization. Every property
        ''' in this class follows the same pattern.
        ''' </summary>
        Private Function ShouldSerializeSx() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Sy")>
        <ZenvoTia.cModelNamed.cDescription("Sy.")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Property Sy As Double
            Get
                Return Me.Parent.Sy
            End Get
            Set(ByVal Value As Double)
                Me.Parent.Sy = Value
            End Set
        End Property
        Private Function ShouldSerializeSy() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Sz")>
        <ZenvoTia.cModelNamed.cDescription("Sz.")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Property Sz As Double
            Get
                Return Me.Parent.Sz
            End Get
            Set(ByVal Value As Double)
                Me.Parent.Sz = Value
            End Set
        End Property
        Private Function ShouldSerializeSz() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The display text calls this value an angle about X. The code applies no unit conversion
        ''' or range limit, so whatever is entered is stored on the parent as is.
        ''' </summary>
        <Browsable(True), [ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Angle X")>
        <ZenvoTia.cModelNamed.cDescription("Rotation angle about X axis.")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Property Rx As Double
            Get
                Return Me.Parent.Rx
            End Get
            Set(ByVal Value As Double)
                Me.Parent.Rx = Value
            End Set
        End Property
        Private Function ShouldSerializeRx() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Angle Y")>
        <ZenvoTia.cModelNamed.cDescription("Rotation angle about Y axis.")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Property Ry As Double
            Get
                Return Me.Parent.Ry
            End Get
            Set(ByVal Value As Double)
                Me.Parent.Ry = Value
            End Set
        End Property
        Private Function ShouldSerializeRy() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Angle Z")>
        <ZenvoTia.cModelNamed.cDescription("Rotation angle about Z axis.")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Property Rz As Double
            Get
                Return Me.Parent.Rz
            End Get
            Set(ByVal Value As Double)
                Me.Parent.Rz = Value
            End Set
        End Property
        Private Function ShouldSerializeRz() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Dx")>
        <ZenvoTia.cModelNamed.cDescription("Dx.")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Property Dx As Double
            Get
                Return Me.Parent.Dx
            End Get
            Set(ByVal Value As Double)
                Me.Parent.Dx = Value
            End Set
        End Property
        Private Function ShouldSerializeDx() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Dy")>
        <ZenvoTia.cModelNamed.cDescription("Dy.")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Property Dy As Double
            Get
                Return Me.Parent.Dy
            End Get
            Set(ByVal Value As Double)
                Me.Parent.Dy = Value
            End Set
        End Property
        Private Function ShouldSerializeDy() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("Dz")>
        <ZenvoTia.cModelNamed.cDescription("Dz.")>
        <Editor(GetType(ZenvoTia.cCalculatorEditor), GetType(UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Property Dz As Double
            Get
                Return Me.Parent.Dz
            End Get
            Set(ByVal Value As Double)
                Me.Parent.Dz = Value
            End Set
        End Property
        Private Function ShouldSerializeDz() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The three mirror flags carry no Editor or TypeConverter attribute, so the grid edits
        ''' them with its default Boolean handling.
        ''' </summary>
        <Browsable(True), [ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("MirrorXY")>
        <ZenvoTia.cModelNamed.cDescription("MirrorXY.")>
        Property MirrorXY As Boolean
            Get
                Return Me.Parent.MirrorXY
            End Get
            Set(ByVal Value As Boolean)
                Me.Parent.MirrorXY = Value
            End Set
        End Property
        Private Function ShouldSerializeMirrorXY() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("MirrorXZ")>
        <ZenvoTia.cModelNamed.cDescription("MirrorXZ.")>
        Property MirrorXZ As Boolean
            Get
                Return Me.Parent.MirrorXZ
            End Get
            Set(ByVal Value As Boolean)
                Me.Parent.MirrorXZ = Value
            End Set
        End Property
        Private Function ShouldSerializeMirrorXZ() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False)>
        <ZenvoTia.cModelNamed.cCategory(CategoryGeneral)>
        <cDisplayName("MirrorYZ")>
        <ZenvoTia.cModelNamed.cDescription("MirrorYZ.")>
        Property MirrorYZ As Boolean
            Get
                Return Me.Parent.MirrorYZ
            End Get
            Set(ByVal Value As Boolean)
                Me.Parent.MirrorYZ = Value
            End Set
        End Property
        Private Function ShouldSerializeMirrorYZ() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Adds no rules of its own, so property visibility is whatever the base implementation
        ''' decides.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()

        End Sub

        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase

            Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            ''' <summary>
            ''' Returning cTabProperties here, rather than cObjectTransformation, is what
            ''' distinguishes this attribute from the outer cDisplayNameAttribute of the same name.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase

            Public Sub New()
                ' Fixes the display order as the S, R and D values followed by the mirror flags.
                ' The names come from lambdas rather than string literals, so renaming a property
                ' breaks compilation here instead of silently dropping it from the order.
                SortOrder = New String() {
                    GetPropertyName(Function(obj As cTabProperties) obj.Sx),
                    GetPropertyName(Function(obj As cTabProperties) obj.Sy),
                    GetPropertyName(Function(obj As cTabProperties) obj.Sz),
                    GetPropertyName(Function(obj As cTabProperties) obj.Rx),
                    GetPropertyName(Function(obj As cTabProperties) obj.Ry),
                    GetPropertyName(Function(obj As cTabProperties) obj.Rz),
                    GetPropertyName(Function(obj As cTabProperties) obj.Dx),
                    GetPropertyName(Function(obj As cTabProperties) obj.Dy),
                    GetPropertyName(Function(obj As cTabProperties) obj.Dz),
                    GetPropertyName(Function(obj As cTabProperties) obj.MirrorXY),
                    GetPropertyName(Function(obj As cTabProperties) obj.MirrorXZ),
                    GetPropertyName(Function(obj As cTabProperties) obj.MirrorYZ)
                }
            End Sub
        End Class

    End Class

End Class
