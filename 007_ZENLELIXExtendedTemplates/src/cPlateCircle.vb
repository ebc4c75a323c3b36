' Models a flat circular plate as a template component with a radius and a thickness. Its defaults
' are scaled by xApp.ApproxLFactor, version 2 of its serialized form stores both values, and a
' quad mesh of the circle is built from them. Radius and Thickness are hidden from direct
' browsing. Instead, SubPropertyObjects hands the property grid a cTabProperties wrapper whose
' properties read and write straight through to the parent plate. InitializeMeFrom either copies
' the two fields from another plate or, for any other input, applies the defaults.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports SharpDX.Direct3D11

<TypeConverter(GetType(cPlateCircle.PropertyNameSorter))>
<cClassIDAttribute("ae4b4da0-b88b-4545-84f8-63544b94182a")>
Public Class cPlateCircle
    Inherits cTemplateComponent

#Region "Constructors"
    Private Const s_ClassVersion As Integer = 2
    ''' <summary>
    ''' Plate radius. It is the basis of the default mesh size and the main input to GetLocalMesh.
    ''' </summary>
    Private m_Radius As Double
    ''' <summary>
    ''' Plate thickness. The default end thickness and thickened length are derived from it.
    ''' </summary>
    Private m_Thickness As Double
    Public Sub New()
        Me.New(True)
    End Sub
    Public Sub New(DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then
            Initialize()
        End If
    End Sub

    Sub New(value As cPlateCircle)
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub
#End Region
    ''' <summary>
    ''' Runs after the base has copied its own part. It copies radius and thickness when inValue is
    ''' a cPlateCircle; for Nothing or any other type it resets name, image, dimensions, mesh size
    ''' and category to the plate defaults.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim doInit As Boolean = True
        If Not inValue Is Nothing Then
            Dim myValue As cPlateCircle = TryCast(inValue, cPlateCircle)
            If Not myValue Is Nothing Then
                doInit = False
                m_Radius = myValue.m_Radius
                m_Thickness = myValue.m_Thickness
            End If
        End If
        If doInit Then
            Me.Name = eComponentPlatesCircular.PlateCircle.ToString
            m_Image = eComponentPlatesCircular.PlateCircle.ToString
            ' With an ApproxLFactor of 1 the defaults are: radius 12, thickness 1.6, end thickness
            ' and thickened length 3.2 each, and max mesh size 12*2*0.1 = 2.4, which is 20% of the
            ' radius.
            m_Radius = 12 * xApp.ApproxLFactor
            m_Thickness = 1.6 * xApp.ApproxLFactor
            ' These lines must follow the thickness assignment so that they double the new default
            ' rather than an older value.
            m_EndThickness = 2 * m_Thickness
            m_ThickenedLength = 2 * m_Thickness
            ' The mesh size is fixed here from the default radius. Setting Radius later does not
            ' rescale it.
            m_MaxMeshSizeAve = m_Radius * 2 * 0.1
            m_Category = eComponentCategories.PlatesCircular
        End If
    End Sub
    Public Overrides Function Clone() As cModelBase
        Return New cPlateCircle(Me)
    End Function

    ''' <summary>
    ''' Hidden from the grid because the tab wrapper shows this value with its own display
    ''' attributes. The setter stores any value as given.
    ''' </summary>
    <Browsable(False)>
    Public Overloads Property Radius() As Double
        Get
            Return m_Radius
        End Get
        Set(value As Double)
            m_Radius = value
        End Set
    End Property
    <Browsable(False)>
    Public Overloads Property Thickness() As Double
        Get
            Return m_Thickness
        End Get
        Set(value As Double)
            m_Thickness = value
        End Set
    End Property

    Protected Overrides Sub ReadSelf(stream As IStreamRead)
        If stream Is Nothing Then Throw New cException(cException.eType.NothingObject)
        With stream
            .ReadStart()
            Dim ClassVersion As Integer
            .Read("s_ClassVersion", ClassVersion)
            ' Only versions 1 and 2 are accepted. Zero, negative or newer versions throw BadFileFormat
            ' before any base data is read.
            If ClassVersion <= 0 OrElse ClassVersion > s_ClassVersion Then
                Throw New cException(cException.eType.BadFileFormat)
            End If
            If ClassVersion <= 2 Then
                MyBase.ReadSelf(stream)
                ' Version 1 streams hold only base data, so reading one leaves Radius and
                ' Thickness at the values the object already had. Version 2 appends both after the
                ' base block.
                If ClassVersion >= 2 Then
                    .Read("Radius", m_Radius) : .Read("Thickness", m_Thickness)
                End If
            Else 'Invalid class type
                Throw New cException(cException.eType.BadFileFormat)
            End If
            .ReadEnd()
        End With
    End Sub
    ''' <summary>
    ''' Write order must mirror ReadSelf: a type-named start marker, then the class version,
    ''' then the base data, then the radius and thickness.
    ''' </summary>
    Protected Overrides Sub WriteSelf(stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cException.eType.NothingObject)
        stream.WriteStart(Me.GetType.ToString)
        stream.Write("s_ClassVersion", s_ClassVersion)
        With stream
            MyBase.WriteSelf(stream)
            .Write("Radius", m_Radius) : .Write("Thickness", m_Thickness)
        End With
        stream.WriteEnd()
    End Sub

    ''' <summary>
    ''' Derives the number of divisions around the full 0-to-360 span from the radius and the target
    ''' mesh size. It then meshes the circle in quads at the plate thickness, so a change to Radius
    ''' or MaxMeshSizeAve alters the division count on the next call.
    ''' </summary>
    Protected Overrides Function GetLocalMesh() As cGMEntities
        Dim NumPtsT As Integer = xMeshing.CalculateDivTForMeshSize(m_Radius, 0, 360, m_MaxMeshSizeAve, 8, 4)
        Return xMeshing.MeshCircleInQuads(m_Radius, NumPtsT, m_Thickness)
    End Function

#Region "Property Subclasses and Sorters"
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' Each read builds a new list holding one cTabProperties, bound to this plate and
            ' captioned Properties.
            Dim props As New List(Of cSubProperyObject)
            props.Add(New cTabProperties(Me, "Properties"))
            Return props
        End Get
        Set(value As List(Of cSubProperyObject))

        End Set
    End Property
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase
        Sub New()
            ' An empty SortOrder means the outer plate type gives no explicit property order;
            ' ordering is left to the tab wrapper's sorter.
            ReDim SortOrder(-1)
        End Sub
    End Class
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Sub New(Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                ' Binds the nested attribute to cPlateCircle, so it is distinct from the
                ' same-named classes of other components.
                Return GetType(cPlateCircle)
            End Get
        End Property
    End Class
    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase
        Sub New(CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPlateCircle)
            End Get
        End Property
        Public Overloads ReadOnly Property Description As String
            Get
                ' Passes the category text and the plate type's full name to cI18N.GT.
                Return cI18N.GT(Category, MyType.FullName)
            End Get
        End Property
    End Class
    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase
        Sub New(DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPlateCircle)
            End Get
        End Property
    End Class
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPlateCircle)
            End Get
        End Property
    End Class
#End Region
    ''' <summary>
    ''' Property-grid view of one plate. Every browsable property forwards to Parent, so an edit
    ''' lands directly on the plate, and the nested sorter sets the display order.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObjectPiping
        Private _Parent As cPlateCircle
        <Browsable(False)>
        Public Property Parent() As cPlateCircle
            Get
                Return _Parent
            End Get
            Set(value As cPlateCircle)
                _Parent = value
            End Set
        End Property
        ''' <summary>
        ''' Parent is assigned first because every forwarding property dereferences it. A wrapper
        ''' built with Nothing would throw on the first property read.
        ''' </summary>
        Sub New(inObj As cPlateCircle, inCap As String)
            Parent = inObj
            Caption = inCap
            UpdateBrowsableProperties()
        End Sub

        <Browsable(True), [ReadOnly](False), cModelNamed.cCategoryAttribute("General\4"), cDisplayNameAttribute("Name"), cModelNamed.cDescription("Name to identify the component in the sub model.")>
        Overrides Property Name As String
            Get
                Return Parent.Name
            End Get
            Set(value As String)
                Parent.Name = value
            End Set

        End Property
        ''' <summary>
        ''' Returning False tells the property grid and designers not to serialize the value, so it
        ''' is never shown as changed from a default.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cModelNamed.cCategoryAttribute("Dimensions\2"), cDisplayNameAttribute("Radius, R"), cModelNamed.cDescription("Radius of the plate."), Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Property Radius As Double
            Get
                Return Parent.Radius
            End Get
            Set(value As Double)
                Parent.Radius = value
            End Set
        End Property
        Private Function ShouldSerializeRadius() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cModelNamed.cCategoryAttribute("Dimensions\2"), cDisplayNameAttribute("Plate Thickness"), cModelNamed.cDescription("Thickness of the plate."), Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Property Thickness As Double
            Get
                Return Parent.Thickness
            End Get
            Set(value As Double)
                Parent.Thickness = value
            End Set
        End Property
        Private Function ShouldSerializeThickness() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' The 20% in the description matches the default of radius*2*0.1 set in InitializeMeFrom.
        ''' The value is not recomputed when Radius changes.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), cModelNamed.cCategoryAttribute("Meshing Options\1"), cDisplayNameAttribute("Max Mesh Size"), cModelNamed.cDescription("Mesh Size on the circumference. Default is 20% of the plate radius, R."), Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Property MaxMeshSizeAve As Double
            Get
                Return Parent.MaxMeshSizeAve
            End Get
            Set(value As Double)
                Parent.MaxMeshSizeAve = value
            End Set
        End Property
        Private Function ShouldSerializeMaxMeshSizeAve() As Boolean
            Return False
        End Function

        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub


#Region "Member Classes and sorters"
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Sub New(DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    ' Unlike the outer cDisplayNameAttribute, this one binds to cTabProperties
                    ' rather than to cPlateCircle.
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase
            Sub New()
                ' Orders Radius, Thickness and MaxMeshSizeAve in that sequence. The names come
                ' from lambdas, so renaming one of these properties without updating this list
                ' will not compile. Name is not listed here.
                SortOrder = New String() {
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Radius),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Thickness),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MaxMeshSizeAve)
                }
            End Sub
        End Class

#End Region
    End Class
End Class
