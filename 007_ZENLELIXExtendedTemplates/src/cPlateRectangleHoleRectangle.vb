' Models a rectangular plate of some thickness with a rectangular hole, holding its outer and hole
' sizes and its mesh settings, and builds a mesh from them through
' MeshRectangleWithRectHoleInCenter. An instance starts either from scaled default sizes or as a
' copy of another instance, and Clone goes through the copy constructor. The class's own dimension
' properties are hidden from browsing. The user edits them through a nested cTabProperties object
' returned by SubPropertyObjects, which forwards every get and set to the parent, so the parent's
' size checks still decide what is stored. WriteSelf and ReadSelf persist the same seven fields in
' one fixed order behind a class version number.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.ExtendedTemplates.xMeshing
Imports ZENLELIX.ExtendedTemplates.eComponentPlatesRectangular
<TypeConverter(GetType(cPlateRectangleHoleRectangle.PropertyNameSorter)), cClassID("b402a9d2-e5e7-4728-a2cf-94dabfdaf2e1")>
Public Class cPlateRectangleHoleRectangle : Inherits cTemplateComponent
    ''' <summary>
    ''' ReadSelf rejects any stored version below 1 or above this value, and it reads this class's
    ''' fields only when the stored version is 2 or higher.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2
    ''' <summary>
    ''' Outer plate width, which the Width setter keeps strictly greater than m_HoleWidth.
    ''' InitializeMeFrom and ReadSelf assign it directly, without that check.
    ''' </summary>
    Private m_Width As Double
    Private m_Height As Double
    ''' <summary>
    ''' Hole width, which the HoleWidth setter keeps strictly less than m_Width.
    ''' </summary>
    Private m_HoleWidth As Double
    Private m_HoleHeight As Double

    Private m_Thickness As Double

    ''' <summary>
    ''' These are the largest element sizes along the width and the height. GetLocalMesh turns each
    ''' one into a division count with GetLinearMeshNumber.
    ''' </summary>
    Private m_MaxMeshSizeW As Double
    Private m_MaxMeshSizeH As Double

#Region " Constructor(s) "
    Public Sub New()
        MyClass.New(True)
    End Sub
    ''' <summary>
    ''' The base constructor always gets False here, and initialization runs only when DoInitialize
    ''' is True, so a caller can skip the default setup.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New((False))
        If DoInitialize Then MyBase.Initialize()
    End Sub
    Public Sub New(ByVal value As cPlateRectangleHoleRectangle)
        MyBase.New((False))
        MyClass.InitializeMeFrom(value)
    End Sub
    ' Initialization ----------------------------------------------------------------------
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
        ' Base state is copied first, so the default block below can still overwrite Name and the
        ' other shared fields when the source is not of this type.
        MyBase.InitializeMeFrom(inValue)
        Dim setDefaultData As Boolean = True
        ' A source of any other model type, or Nothing, yields Nothing here and falls through to
        ' the default block.
        Dim value As cPlateRectangleHoleRectangle = TryCast(inValue, cPlateRectangleHoleRectangle)
        If (value IsNot Nothing) Then
            setDefaultData = False

            ' These fields are copied directly, bypassing the setter checks, so the source's plate
            ' and hole relationship is kept exactly as it was.
            m_Width = value.m_Width
            m_Height = value.m_Height
            m_HoleWidth = value.m_HoleWidth
            m_HoleHeight = value.m_HoleHeight
            m_Thickness = value.m_Thickness

            m_MaxMeshSizeW = value.m_MaxMeshSizeW
            m_MaxMeshSizeH = value.m_MaxMeshSizeH
        End If
        If setDefaultData Then
            Me.Name = PlateRectangleHoleRectangle.ToString
            m_Image = PlateRectangleHoleRectangle.ToString
            ' Defaults are scaled by xApp.ApproxLFactor. With a factor of 1 the plate is 24 by 16
            ' with a 12 by 8 hole and a thickness of 1, and for any positive factor this keeps
            ' width above hole width and height above hole height, as the setters require.
            m_Width = 24 * xApp.ApproxLFactor
            m_Height = 16 * xApp.ApproxLFactor
            m_HoleWidth = 12 * xApp.ApproxLFactor
            m_HoleHeight = 8 * xApp.ApproxLFactor
            m_Thickness = 1 * xApp.ApproxLFactor

            ' Both mesh sizes are derived from the height. With a factor of 1 each is 16 * 0.1 =
            ' 1.6, so the width and the height start with the same element size.
            MaxMeshSizeW = m_Height * 0.1
            MaxMeshSizeH = m_Height * 0.1
            ' This default radial count is passed unchanged to the mesher by GetLocalMesh.
            m_NumMeshRadial = 2

            m_MeshSizeLong = m_Height * 0.1
            m_Category = eComponentCategories.PlatesRect
        End If
    End Sub
    ''' <summary>
    ''' Goes through the copy constructor, so every field that InitializeMeFrom copies is carried
    ''' over.
    ''' </summary>
    Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
        Return New cPlateRectangleHoleRectangle(Me)
    End Function

#End Region

#Region " Public Properties "

    <Browsable(False)>
    Public Property Width() As Double
        Get
            Return m_Width
        End Get
        Set(ByVal value As Double)
            ' A new width is accepted only if it is strictly greater than the hole width;
            ' otherwise it is dropped without an error. From the defaults (24 wide, hole 12),
            ' setting 10 is ignored. To get a 10 wide plate with a 5 wide hole, set HoleWidth to 5
            ' first and then Width to 10.
            If (value > m_HoleWidth) Then m_Width = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Height() As Double
        Get
            Return m_Height
        End Get
        Set(ByVal value As Double)
            ' Same rule as Width: a height that is not above the current hole height is silently
            ' dropped.
            If (value > m_HoleHeight) Then m_Height = value
        End Set
    End Property

    <Browsable(False)>
    Public Property HoleWidth() As Double
        Get
            Return m_HoleWidth
        End Get
        Set(ByVal value As Double)
            ' Accepted only if strictly less than the plate width. With Width 24, any value of 24
            ' or more is ignored, so widen the plate before widening the hole.
            If (value < m_Width) Then m_HoleWidth = value
        End Set
    End Property
    <Browsable(False)>
    Public Property HoleHeight() As Double
        Get
            Return m_HoleHeight
        End Get
        Set(ByVal value As Double)
            ' Mirrors the HoleWidth rule, checked against Height.
            If (value < m_Height) Then m_HoleHeight = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Thickness() As Double
        Get
            Return m_Thickness
        End Get
        Set(ByVal value As Double)
            ' There is no range check, so any value is stored and passed on to the mesher.
            m_Thickness = value
        End Set
    End Property

    <Browsable(False)>
    Public Property MaxMeshSizeW() As Double
        Get
            Return m_MaxMeshSizeW
        End Get
        Set(ByVal value As Double)
            ' Stored without checks. GetLocalMesh relies on GetLinearMeshNumber to turn it into a
            ' division count.
            m_MaxMeshSizeW = value
        End Set
    End Property

    <Browsable(False)>
    Public Property MaxMeshSizeH() As Double
        Get
            Return m_MaxMeshSizeH
        End Get
        Set(ByVal value As Double)
            m_MaxMeshSizeH = value
        End Set
    End Property

#End Region

#Region " IO "
    Protected Overrides Sub ReadSelf(stream As IStreamRead)
        ' A null stream is reported before any read happens.
        If stream Is Nothing Then Throw New cException(cException.eType.NullArgument)
        With stream
            .ReadStart()
            Dim classVersionRead As Integer
            ' The version is read right after the start element, matching WriteSelf. A value
            ' outside 1 to s_ClassVersion aborts the read on the next line.
            .Read("s_ClassVersion", classVersionRead)
            If classVersionRead <= 0 OrElse classVersionRead > s_ClassVersion Then Throw New cException(cException.eType.SerializeReadVersionWrong)

            If classVersionRead <= s_ClassVersion Then
                ' The read order must match WriteSelf exactly: start, version, base data, fields, end.
                MyBase.ReadSelf(stream)
                ' A version 1 stream carries only the base data, so the seven fields keep whatever
                ' values the object already held.
                If classVersionRead >= 2 Then
                    ' Field names and their order match WriteSelf exactly.
                    .Read("Width", m_Width) : .Read("Height", m_Height) : .Read("HoleWidth", m_HoleWidth) : .Read("HoleHeight", m_HoleHeight)
                    .Read("Thickness", m_Thickness) : .Read("MaxMeshSizeW", m_MaxMeshSizeW) : .Read("MaxMeshSizeH", m_MaxMeshSizeH)
                End If
            Else
                Throw New cException(cException.eType.SerializeReadVersionWrong)
            End If

            ' Consumes the end marker that WriteSelf writes with WriteEnd.
            .ReadEnd()
        End With
    End Sub
    Protected Overrides Sub WriteSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamWrite)
        If stream Is Nothing Then Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.NullArgument)

        ' The type name is written as the start tag, then the version, base data and fields.
        ' ReadSelf expects this same order.
        stream.WriteStart(Me.GetType.ToString)
        ' The version follows the start tag at once, because ReadSelf checks it before reading
        ' anything else.
        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream
            MyBase.WriteSelf(stream)
            .Write("Width", m_Width) : .Write("Height", m_Height) : .Write("HoleWidth", m_HoleWidth) : .Write("HoleHeight", m_HoleHeight)
            .Write("Thickness", m_Thickness) : .Write("MaxMeshSizeW", m_MaxMeshSizeW) : .Write("MaxMeshSizeH", m_MaxMeshSizeH)

            ' Closes the element opened by WriteStart.
            .WriteEnd()
        End With
    End Sub
#End Region

#Region " Overriden Methods "
    Protected Overrides Function GetLocalMesh() As ZENLELIX.NAUtil.Gr3D.cGMEntities
        ' Each division count comes from a plate length and its maximum mesh size, with the fixed
        ' values 4 and 100000 also passed to GetLinearMeshNumber.
        Dim nWidth As Integer = GetLinearMeshNumber(m_Width, m_MaxMeshSizeW, 4, 100000)
        Dim nHeight As Integer = GetLinearMeshNumber(m_Height, m_MaxMeshSizeH, 4, 100000)
        Dim nRadial As Integer = m_NumMeshRadial
        ' The hole sizes, the counts, the thickness and m_CloseHole all feed one call that builds
        ' the whole mesh. Nothing is cached, so each call reflects the current values.
        Return MeshRectangleWithRectHoleInCenter(m_Width, m_Height, m_HoleWidth, m_HoleHeight, nWidth, nHeight, nRadial, m_Thickness, m_CloseHole)
    End Function
#End Region

#Region " Sub Property Objects "
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects() As System.Collections.Generic.List(Of cSubProperyObject)
        Get
            ' Every get builds a new list with a single cTabProperties wrapping this instance, so
            ' edits made through it go straight to this object's fields.
            Dim rValue As New List(Of cSubProperyObject)
            rValue.Add(New cTabProperties(Me, "Properties"))
            Return rValue
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of cSubProperyObject))
            ' blank do nothing
        End Set
    End Property
#End Region

#Region " Attributes "
    Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
        Public Sub New()
            ' The sort order is empty for the outer class, whose own properties here are all
            ' marked Browsable(False).
            Me.SortOrder = New String() {}
        End Sub
    End Class

    ''' <summary>
    ''' This and the attribute classes below override MyType to return cPlateRectangleHoleRectangle,
    ''' tying their text to this type.
    ''' </summary>
    Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPlateRectangleHoleRectangle)
            End Get
        End Property
    End Class

    Public Class cCategoryAttribute : Inherits cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPlateRectangleHoleRectangle)
            End Get
        End Property
        Public ReadOnly Property Description() As String
            Get
                ' Passes the stored category and this type's full name to cI18N.GT.
                Return cI18N.GT(MyBase.Category, MyType.FullName)
            End Get
        End Property
    End Class

    Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPlateRectangleHoleRectangle)
            End Get
        End Property
    End Class

    Public Class cUserTableAttribute : Inherits cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cPlateRectangleHoleRectangle)
            End Get
        End Property
    End Class
#End Region

#Region "cTabProperies -------------------------------------------------------------------------------"
    ''' <summary>
    ''' This is the editable view of the component. Each property forwards to Parent, so the
    ''' parent's plate and hole checks decide whether an edit is kept.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties : Inherits cSubProperyObjectPiping
        <Browsable(False)>
        Public Property Parent() As cPlateRectangleHoleRectangle
        Public Sub New(ByVal inObj As cPlateRectangleHoleRectangle, ByVal inCap As String)
            Parent = inObj
            Me.Caption = inCap
            ' Runs only after Parent and Caption are set, so the base update sees a complete
            ' object.
            UpdateBrowsableProperties()
        End Sub
        ''' <summary>
        ''' Inside this class, cDisplayName resolves to the nested cDisplayNameAttribute keyed to
        ''' cTabProperties, while cCategory and cDescription resolve to the outer class's
        ''' attributes.
        ''' </summary>
        <Browsable(True), [ReadOnly](False), cCategory("General\4"), cDisplayName("Name"),
        cDescription("Name to identify the component in the sub model.")>
        Public Overrides Property Name() As String
            Get
                Return Parent.Name
            End Get
            Set(ByVal value As String)
                Parent.Name = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False from a ShouldSerialize method tells the property grid that the value is
        ''' not to be persisted or shown as changed. Every property in this class follows the same
        ''' pattern.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function
        <Browsable(True), [ReadOnly](False), cCategory("General\4"), cDisplayName("Close Hole"),
        cDescription("Close the hole with mesh."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cYesNoTypeConverter)), cUnitAttribute(cDisplayUnit.eType.String)>
        Public Property CloseHole() As Boolean
            Get
                Return Parent.m_CloseHole
            End Get
            Set(ByVal value As Boolean)
                ' Writes the parent's field directly. GetLocalMesh passes it to the mesher to
                ' choose whether the hole is meshed.
                Parent.m_CloseHole = value
            End Set
        End Property

        Private Function ShouldSerializeCloseHole() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategory("Dimensions\2"), cDisplayName("Width, W"),
        cDescription("Width of the plate. Limited by the hole width."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property Width() As Double
            Get
                Return Parent.Width
            End Get
            Set(ByVal value As Double)
                ' An edit that breaks the width rule is ignored by the parent setter, and reading
                ' the property back returns the unchanged width.
                Parent.Width = value
            End Set
        End Property
        Private Function ShouldSerializeWidth() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategory("Dimensions\2"), cDisplayName("Height, H"),
        cDescription("Height of the plate. Limited by the hole height."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property Height() As Double
            Get
                Return Parent.Height
            End Get
            Set(ByVal value As Double)
                ' A height at or below the hole height is dropped by the parent setter.
                Parent.Height = value
            End Set
        End Property
        Private Function ShouldSerializeHeight() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategory("Dimensions\2"), cDisplayName("Hole Width, W1"),
        cDescription("Width of the hole in plate. Limited by the width."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property HoleWidth() As Double
            Get
                Return Parent.HoleWidth
            End Get
            Set(ByVal value As Double)
                ' A hole width at or above the plate width is dropped by the parent setter, so
                ' shrink the hole before shrinking the plate.
                Parent.HoleWidth = value
            End Set
        End Property
        Private Function ShouldSerializeHoleWidth() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategory("Dimensions\2"), cDisplayName("Hole Height, H1"),
        cDescription("Height of the hole in plate. Limited by the height."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property HoleHeight() As Double
            Get
                Return Parent.HoleHeight
            End Get
            Set(ByVal value As Double)
                ' A hole height at or above the plate height is dropped by the parent setter.
                Parent.HoleHeight = value
            End Set
        End Property
        Private Function ShouldSerializeHoleHeight() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategory("Dimensions\2"), cDisplayName("Plate Thickness"),
        cDescription("Thickness of the plate."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property Thickness() As Double
            Get
                Return Parent.Thickness
            End Get
            Set(ByVal value As Double)
                ' Passed through with no check, just as the parent stores it.
                Parent.Thickness = value
            End Set
        End Property
        Private Function ShouldSerializeThickness() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategory("Meshing Options\1"), cDisplayName("Mesh Size Along Width"),
         cDescription("Mesh size along width. Default is 10% of plate width, W."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property MaxMeshSizeW() As Double
            Get
                Return Parent.MaxMeshSizeW
            End Get
            Set(ByVal value As Double)
                ' Stored on the parent unchanged. GetLocalMesh later divides the plate width into
                ' elements no larger than this.
                Parent.MaxMeshSizeW = value
            End Set
        End Property
        Private Function ShouldSerializeMaxMeshSizeW() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategory("Meshing Options\1"), cDisplayName("Mesh Size Along Height"),
         cDescription("Mesh size along height. Default is 10% of plate height, H."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property MaxMeshSizeH() As Double
            Get
                Return Parent.MaxMeshSizeH
            End Get
            Set(ByVal value As Double)
                ' Stored on the parent unchanged and used for the height division count in
                ' GetLocalMesh.
                Parent.MaxMeshSizeH = value
            End Set
        End Property
        Private Function ShouldSerializeMaxMeshSizeH() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), cCategory("Meshing Options\1"), cDisplayName("Meshes Outside Hole"),
        cDescription("Number of mesh outside the hole."),
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
         TypeConverter(GetType(cGlobalConverter))>
        Public Property NumMeshRadial() As Integer
            Get
                Return Parent.NumMeshRadial
            End Get
            Set(ByVal value As Integer)
                ' Forwards to the parent's NumMeshRadial, with no range check at this level.
                Parent.NumMeshRadial = value
            End Set
        End Property
        Private Function ShouldSerializeNumMeshRadial() As Boolean
            Return False
        End Function

        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub

        Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
            Public Sub New()
                ' Sets the display order in the grid: name and hole closing first, then the four
                ' dimensions and thickness, then the radial count ahead of the two mesh sizes. The
                ' names come from lambdas rather than string literals.
                Me.SortOrder = New String() {
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.Name),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.CloseHole),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.Width),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.Height),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.HoleWidth),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.HoleHeight),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.Thickness),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.NumMeshRadial),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.MaxMeshSizeW),
                    GetPropertyName(Of cTabProperties)(Function(obj As cTabProperties) obj.MaxMeshSizeH)
                }
            End Sub
        End Class
    End Class
#End Region
End Class
