' Holds the parameters of a pipe connection template: a main pipe with a diameter, two lengths and
' a wall thickness, a branch with a diameter, wall and length, and an angle. Construction, copying
' and cloning all pass through InitializeMeFrom, which either copies another instance or fills
' defaults scaled by xApp.ApproxLFactor. The public setters silently drop values that break the
' diameter, wall and angle limits. ReadSelf and WriteSelf store the same fields in a versioned
' stream. A private nested tab object forwards its properties to this class and decides the order
' and visibility of the property-grid entries.
Imports ZENLELIX.ZenvoTia
Imports System.ComponentModel
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Gr3D

''' <summary>
''' The outer PropertyNameSorter below has an empty list; the ordered list belongs to
''' cTabProperties, which is the object SubPropertyObjects hands out.
''' </summary>
<TypeConverter(GetType(cConnectionPipePipe1.PropertyNameSorter))> _
<cClassID("9ff337ca-e9bb-4417-bf83-2c1467b0a87d")> _
Public Class cConnectionPipePipe1
    Inherits cTemplateComponent

    ''' <summary>
    ''' WriteSelf always writes this number, and ReadSelf refuses any stream whose version is above
    ''' it or is not positive.
    ''' </summary>
    Const s_ClassVersion = 2

#Region " Main Members "
    ''' <summary>
    ''' Lengths, diameters and walls get defaults that are multiples of xApp.ApproxLFactor; m_Angle
    ''' is not scaled and its setter keeps its magnitude between 20 and 160.
    ''' </summary>
    Private m_MainDia As Double
    Private m_MainLen1 As Double
    Private m_MainLen2 As Double
    Private m_MainThickness As Double
    Private m_BranchDia As Double
    Private m_BranchThickness As Double
    Private m_BranchLen As Double
    Private m_Angle As Double

#End Region

#Region " Constructors "
    Public Sub New()
        Me.New(True)

    End Sub

    Public Sub New(ByVal DoInitialize As Boolean)
        ' The base is always built with False; whether Initialize runs is decided here only by
        ' DoInitialize.
        MyBase.New(False)

        If DoInitialize Then Initialize()
    End Sub

    Public Sub New(ByVal value As cConnectionPipePipe1)
        MyBase.New(False)
        ' Copies the base data and all eight geometry fields from value; a Nothing value falls
        ' through to the defaults in InitializeMeFrom.
        InitializeMeFrom(value)
    End Sub

    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        ' Base data is copied first, so the defaults below can overwrite inherited fields such as
        ' m_MeshSizeLong and m_Category.
        MyBase.InitializeMeFrom(inValue)
        Dim DefaultInit As Boolean = True

        If inValue IsNot Nothing Then
            ' Any other cModelBase subtype is treated like Nothing and gets the defaults, although
            ' its base data was already copied above.
            Dim baseObj As cConnectionPipePipe1 = TryCast(inValue, cConnectionPipePipe1)
            If baseObj IsNot Nothing Then
                DefaultInit = False
                ' Fields are copied directly, not through the setters, so the source's values are
                ' taken even if a setter would refuse them.
                Me.m_MainDia = baseObj.m_MainDia
                Me.m_MainLen1 = baseObj.m_MainLen1
                Me.m_MainLen2 = baseObj.m_MainLen2
                Me.m_MainThickness = baseObj.m_MainThickness
                Me.m_BranchDia = baseObj.m_BranchDia
                Me.m_BranchThickness = baseObj.m_BranchThickness
                Me.m_BranchLen = baseObj.m_BranchLen
                Me.m_Angle = baseObj.m_Angle

            End If
        End If


        If DefaultInit Then
            ' With factor f the defaults are D1 12f, L1 and L2 24f, walls 0.4f, D2 8f and L3 16f.
            ' They satisfy the setter rules: 12f * 0.75 = 9f >= 8f, and 0.4f * 2 = 0.8f is below
            ' both diameters.
            m_MainDia = 12.0 * xApp.ApproxLFactor
            m_MainLen1 = 24.0 * xApp.ApproxLFactor
            m_MainLen2 = 24.0 * xApp.ApproxLFactor
            m_MainThickness = 0.4 * xApp.ApproxLFactor
            m_BranchDia = 8.0 * xApp.ApproxLFactor
            m_BranchThickness = 0.4 * xApp.ApproxLFactor
            m_BranchLen = 16.0 * xApp.ApproxLFactor
            m_Angle = 90.0
            ' The mesh size along the length defaults to a tenth of the branch length, e.g. 16f *
            ' 0.1 = 1.6f.
            m_MeshSizeLong = m_BranchLen * 0.1
            m_Category = eComponentCategories.Connections
        End If
    End Sub

    Public Overrides Function Clone() As cModelBase
        ' Cloning goes through the copy constructor, so the clone gets exactly the fields
        ' InitializeMeFrom copies.
        Return New cConnectionPipePipe1(Me)
    End Function
#End Region

#Region "Template Properties"

    ''' <summary>
    ''' Hidden from the grid; users edit it through cTabProperties.MainDia, which calls this setter.
    ''' </summary>
    <Browsable(False)> _
    Public Property MainDia() As Double
        Get
            Return m_MainDia
        End Get
        Set(ByVal value As Double)
            ' Accepted only if the main diameter is more than twice its wall thickness and at
            ' least BranchDia / 0.75. With D2 8 and wall 0.4, D1 must be >= about 10.67 and > 0.8. The
            ' first test is already implied by the third whenever BranchDia is not negative.
            If value >= Me.m_BranchDia AndAlso value > Me.m_MainThickness * 2.0 AndAlso value * 0.75 >= Me.m_BranchDia Then
                ' Because D1 and D2 limit each other, growing both needs D1 first. Going from 12/8
                ' to 40/30, BranchDia 30 fails while D1 is 12, but MainDia 40 passes (30 >= 8) and
                ' BranchDia 30 then passes (30 <= 30). A refused value is dropped without an
                ' exception.
                m_MainDia = value
            End If

        End Set
    End Property

    <Browsable(False)> _
    Public Property MainLen1() As Double
        Get
            Return m_MainLen1
        End Get
        Set(ByVal value As Double)
            ' Stored without any check, so zero or negative lengths are kept.
            m_MainLen1 = value

        End Set
    End Property

    <Browsable(False)> _
    Public Property MainLen2() As Double
        Get
            Return m_MainLen2
        End Get
        Set(ByVal value As Double)
            ' No check, the same as MainLen1.
            m_MainLen2 = value

        End Set
    End Property

    <Browsable(False)> _
    Public Property MainThickness() As Double
        Get
            Return m_MainThickness
        End Get
        Set(ByVal value As Double)
            ' The wall must be under half the main diameter: with D1 12, a value of 5.9 is kept
            ' and 6 is dropped. It is not compared with the branch.
            If value * 2.0 < m_MainDia Then m_MainThickness = value

        End Set
    End Property

    <Browsable(False)> _
    Public Property BranchDia() As Double
        Get
            Return m_BranchDia
        End Get
        Set(ByVal value As Double)
            ' Mirrors MainDia: D2 must exceed twice the branch wall and be at most 0.75 * D1,
            ' which already gives D2 <= D1 when D1 is not negative. Shrinking from 12/8 to 6/4
            ' needs this set first: BranchDia 4 passes (9 >= 4), then MainDia 6 passes (4.5 >= 4).
            ' MainDia 6 set first would fail (4.5 < 8).
            If value <= m_MainDia AndAlso value > m_BranchThickness * 2.0 AndAlso m_MainDia * 0.75 >= value Then m_BranchDia = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property BranchThickness() As Double
        Get
            Return m_BranchThickness
        End Get
        Set(ByVal value As Double)
            ' The wall must be under half the branch diameter; with D2 8 the limit is just below
            ' 4.
            If value * 2.0 < Me.m_BranchDia Then
                m_BranchThickness = value
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public Property BranchLen() As Double
        Get
            Return m_BranchLen
        End Get
        Set(ByVal value As Double)
            ' Stored unchecked. InitializeMeFrom derives the default mesh size from this value,
            ' but a later change here leaves m_MeshSizeLong as it was.
            m_BranchLen = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Angle() As Double
        Get
            Return m_Angle
        End Get
        Set(ByVal value As Double)
            ' Only the magnitude is tested, so -90 is kept with its sign, while 10 or 170 is
            ' ignored and the old angle stays.
            If Math.Abs(value) >= 20.0 AndAlso Math.Abs(value) <= 160.0 Then m_Angle = value
        End Set
    End Property

    Private Function MinAngle2ForDia2() As Double
        ' Takes the arcsine of D2/D1, doubles it and adds 5 percent before passing it to
        ' xApp.RadToDeg. With D2 8 and D1 12, asin(0.667) is about 0.730 and times 2.1 is about
        ' 1.532. A ratio above 1 or NaN, such as one from D1 of zero, makes Math.Asin return NaN.
        Dim angInRad As Double = Math.Asin(Me.m_BranchDia / Me.m_MainDia)
        angInRad = xApp.RadToDeg(angInRad * 2 * 1.05)
        Return angInRad
    End Function

    Private Function MaxAngle2ForDia2() As Double
        ' Same value as MinAngle2ForDia2, returned as 360 minus the converted value.
        Dim angInRad As Double = Math.Asin(Me.m_BranchDia / Me.m_MainDia)
        angInRad = xApp.RadToDeg(angInRad * 2 * 1.05)
        Return 360.0 - angInRad
    End Function

#End Region


#Region " Serialization "
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        ' A null stream raises a Null-type cException before anything is read.
        If stream Is Nothing Then Throw New cException(cException.eType.Null)

        With stream
            .ReadStart()

            Dim ObjectVersion As Integer
            .Read("s_ClassVersion", ObjectVersion)

            ' Version zero, a negative version, or one above s_ClassVersion throws WrongVersion;
            ' for example, a stream marked 3 is refused.
            If ObjectVersion <= 0 OrElse ObjectVersion > s_ClassVersion Then Throw New cException(cException.eType.WrongVersion)

            ' Version 1 holds only base class data after the version; version 2 adds the
            ' geometry fields after it. A later version needs its own branch here.
            If ObjectVersion <= 2 Then
                ' Base data is read before the geometry, the order WriteSelf uses. For version 1
                ' the geometry fields keep whatever values they held before the read.
                MyBase.ReadSelf(stream)
                If ObjectVersion >= 2 Then
                    ' Values go straight into the fields without the setter checks, so a stream
                    ' can load combinations the setters would refuse.
                    .Read("MainDia", m_MainDia) : .Read("MainLen1", m_MainLen1) : .Read("MainLen2", m_MainLen2)
                    .Read("MainThickness", m_MainThickness) : .Read("BranchDia", m_BranchDia)
                    .Read("BranchThickness", m_BranchThickness) : .Read("BranchLen", m_BranchLen) : .Read("Angle", m_Angle)
                End If
            Else
                Throw New cException(cException.eType.WrongVersion)
            End If

            .ReadEnd()
        End With

    End Sub

    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cException.eType.Null)

        ' The block is tagged with the runtime type name, so a subclass writes its own name rather
        ' than this class's.
        stream.WriteStart(Me.GetType.ToString)

        ' Always the current version, never an older one, so every stream written here contains
        ' the geometry fields.
        stream.Write("s_ClassVersion", s_ClassVersion)

        With stream
            ' Base data comes after the version number, then the geometry fields. ReadSelf
            ' reads them in that same order.
            MyBase.WriteSelf(stream)
            .Write("MainDia", m_MainDia) : .Write("MainLen1", m_MainLen1) : .Write("MainLen2", m_MainLen2)
            .Write("MainThickness", m_MainThickness) : .Write("BranchDia", m_BranchDia)
            .Write("BranchThickness", m_BranchThickness) : .Write("BranchLen", m_BranchLen) : .Write("Angle", m_Angle)
            .WriteEnd()
        End With
    End Sub
#End Region

#Region " GetLocalMesh "
    Protected Overrides Function GetLocalMesh() As cGMEntities
        ' Returns a new, empty entity collection; this method builds no entities from the geometry
        ' fields.
        Dim gme As New cGMEntities

        Return gme
    End Function
#End Region

#Region " SubPropertyObjects "
    <Browsable(False)> _
    Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
        Get
            ' A new cTabProperties is built on every read, so each caller gets a fresh wrapper
            ' whose browsable flags match the current HaveEndThickining. Lists assigned through
            ' the setter are ignored.
            Return New List(Of cSubProperyObject) From {New cTabProperties(Me, "Properties")}
        End Get
        Set(ByVal value As List(Of cSubProperyObject))
        End Set
    End Property
#End Region

#Region " MetaData "
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase

        Public Sub New()
            ' The list is empty, so no order is set for this class's own properties.
            MyBase.SortOrder = New String() {
                                            }
        End Sub
    End Class

    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        ''' <summary>
        ''' Reports this class as the owner type to the base attribute, the same pattern the
        ''' category, display name and user table attributes below use.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cConnectionPipePipe1)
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
                Return GetType(cConnectionPipePipe1)
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                ' The category text is passed to cI18N.GT together with this class's full type
                ' name, so the lookup is keyed on both.
                Return cI18N.GT(MyBase.Category, Me.MyType.FullName)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Gets the Display Name of the property. Use this to make dimensioning more friendly
    ''' </summary>
    ''' <remarks></remarks>
    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase
        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        ''' <summary>
        ''' Inside cTabProperties this attribute is shadowed by the nested class of the same name,
        ''' so only code outside that tab uses this one.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cConnectionPipePipe1)
            End Get
        End Property

    End Class

    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            ' All arguments pass unchanged to the base; RepeatFieldAtTableBreaks defaults to
            ' False.
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cConnectionPipePipe1)
            End Get
        End Property

    End Class

#End Region

#Region " SubProperyObject "
    ''' <summary>
    ''' Grid view of the parent: each property forwards to the matching parent member, so the
    ''' parent's setter checks apply. A refused value simply shows again unchanged when the grid
    ''' reads it back.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties
        Inherits cSubProperyObjectPiping

        ''' <summary>
        ''' Category strings shared by the main and branch properties; the General and Meshing
        ''' Options categories are written inline.
        ''' </summary>
        Protected Const CategoryMain As String = "Main Pipe\3"
        Protected Const CategoryBranch As String = "Branch Pipes\2"

        ''' <summary>
        ''' Hidden so the grid does not list the owner object itself; the constructor sets it.
        ''' </summary>
        <Browsable(False)>
        Public Property Parent() As cConnectionPipePipe1

        Public Sub New(ByVal inObj As cConnectionPipePipe1, ByVal inCap As String)
            Parent = inObj
            Caption = inCap
            ' Runs after Parent is set because it reads Parent.HaveEndThickining through this
            ' tab's HaveEndThickining.
            Me.UpdateBrowsableProperties()
        End Sub

#Region " General Stuff "

        ''' <summary>
        ''' Name to identify the component in the sub model
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory("General\4")> _
        <cDisplayName("Name")> _
        <cDescription("Name to identify the component in the sub model.")> _
        Public Overrides Property Name() As String
            Get
                ' The name is held by the parent; the tab stores no value of its own.
                Return Parent.Name
            End Get
            Set(ByVal Value As String)
                Parent.Name = Value
            End Set
        End Property

        ''' <summary>
        ''' Returning False tells PropertyGrid, which finds ShouldSerialize methods by name through
        ''' reflection, to treat the value as unchanged from its default. It is therefore never
        ''' shown in bold. Every property below follows the same pattern.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function

#End Region

#Region " Main Pipe "

        ''' <summary>
        ''' Diameter of the main pipe. Limited by the main pipe thickness.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryMain)> _
        <cDisplayName("Main Diameter, D1")> _
        <cDescription("Diameter of the main pipe. Limited by the main pipe thickness.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property MainDia() As Double
            Get
                Return Parent.MainDia
            End Get
            Set(ByVal Value As Double)
                ' Goes through the parent's checked setter, so an out-of-range diameter is dropped
                ' without an error.
                Parent.MainDia = Value
            End Set
        End Property
        Private Function ShouldSerializeMainDia() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Length from the starting end of the main pipe to the connection point.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryMain)> _
        <cDisplayName("Length1, L1")> _
        <cDescription("Length from the starting end of the main pipe to the connection point.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property MainLen1() As Double
            Get
                Return Parent.MainLen1
            End Get
            Set(ByVal Value As Double)
                Parent.MainLen1 = Value
            End Set
        End Property
        Private Function ShouldSerializeMainLen1() As Boolean
            Return False
        End Function


        ''' <summary>
        ''' Length from the connection point to the end of the main line.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryMain)> _
        <cDisplayName("Length2, L2")> _
        <cDescription("Length from the connection point to the end of the main line.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property MainLen2() As Double
            Get
                Return Parent.MainLen2
            End Get
            Set(ByVal Value As Double)
                Parent.MainLen2 = Value
            End Set
        End Property
        Private Function ShouldSerializeMainLen2() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Thickness of the main pipe. Limited by the pipe diameter.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryMain)> _
        <cDisplayName("Pipe Thickness")> _
        <cDescription("Thickness of the main pipe. Limited by the main pipe diameter.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property MainThickness() As Double
            Get
                Return Parent.MainThickness
            End Get
            Set(ByVal Value As Double)
                Parent.MainThickness = Value
            End Set
        End Property
        Private Function ShouldSerializeMainThickness() As Boolean
            Return False
        End Function
#End Region

#Region " Branch Pipes "

        ''' <summary>
        ''' Diameter of the branch pipes. Should not be more than 75% of the main pipe diameter, and limited by the angle T2.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryBranch)> _
        <cDisplayName("Pipe Diameter, D2")> _
        <cDescription("Diameter of the branch pipes. Should not be more than 75% of the main pipe diameter, and limited by the angle T2.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property BranchDia() As Double
            Get
                Return Parent.BranchDia
            End Get
            Set(ByVal Value As Double)
                ' On this path only the parent's diameter and wall rules are applied.
                Parent.BranchDia = Value
            End Set
        End Property
        Private Function ShouldSerializeBranchDia() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Thickness of the branch pipes. Limited by the pipe diameter.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryBranch)> _
        <cDisplayName("Pipe Thickness")> _
        <cDescription("Thickness of the branch pipes. Limited by the pipe diameter.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property BranchThickness() As Double
            Get
                Return Parent.BranchThickness
            End Get
            Set(ByVal Value As Double)
                Parent.BranchThickness = Value
            End Set
        End Property
        Private Function ShouldSerializeBranchThickness() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Length of the branch.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory(CategoryBranch)> _
        <cDisplayName("Length, L3")> _
        <cDescription("Length of the branch.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property BranchLen() As Double
            Get
                Return Parent.BranchLen
            End Get
            Set(ByVal Value As Double)
                Parent.BranchLen = Value
            End Set
        End Property
        Private Function ShouldSerializeBranchLen() As Boolean
            Return False
        End Function



#End Region


#Region " Meshing Options "

        ''' <summary>
        ''' Number of radial meshes. Must be at least 4 but not more than 64.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory("Meshing Options\1")> _
        <cDisplayName("Number of Radial Meshes")> _
        <cDescription("Number of radial meshes. Must be at least 4 but not more than 64.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property NumMeshRadial() As Integer
            Get
                ' The value lives in the inherited parent member; this tab adds no range check of
                ' its own.
                Return Parent.NumMeshRadial
            End Get
            Set(ByVal Value As Integer)
                Parent.NumMeshRadial = Value
            End Set
        End Property
        Private Function ShouldSerializeNumMeshRadial() As Boolean
            Return False
        End Function


        ''' <summary>
        ''' Mesh size along length
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <[ReadOnly](False)> _
        <cCategory("Meshing Options\1")> _
        <cDisplayName("Mesh Size Along Length")> _
        <cDescription("Mesh size along length.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property MeshSizeLong() As Double
            Get
                Return Parent.MeshSizeLong
            End Get
            Set(ByVal Value As Double)
                Parent.MeshSizeLong = Value
            End Set
        End Property
        Private Function ShouldSerializeMeshSizeLong() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Has end thickening.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(False)> _
        <[ReadOnly](False)> _
        <cCategory("Meshing Options\1")> _
        <cDisplayName("Has End Thickening")> _
        <cDescription("Has end thickening.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cYesNoTypeConverter))> <cUnit(cDisplayUnit.eType.None)> _
        Public Property HaveEndThickining() As Boolean
            Get
                ' Hidden by its Browsable(False) attribute; this tab's UpdateBrowsableProperties
                ' switches only the two dependent entries below, not this one.
                Return Parent.HaveEndThickining
            End Get
            Set(ByVal Value As Boolean)
                Parent.HaveEndThickining = Value
            End Set
        End Property
        Private Function ShouldSerializeHaveEndThickining() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' End thickness.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(False)> _
        <[ReadOnly](False)> _
        <cCategory("Meshing Options\1")> _
        <cDisplayName("End Thickness")> _
        <cDescription("End thickness.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property EndThickness() As Double
            Get
                Return Parent.EndThickness
            End Get
            Set(ByVal Value As Double)
                ' Starts hidden and is shown only if HaveEndThickining was True when
                ' UpdateBrowsableProperties ran.
                Parent.EndThickness = Value
            End Set
        End Property
        Private Function ShouldSerializeEndThickness() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Thickened length
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <Browsable(False)> _
        <[ReadOnly](False)> _
        <cCategory("Meshing Options\1")> _
        <cDisplayName("Thickened Length")> _
        <cDescription("Thickened length.")> _
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <TypeConverter(GetType(cGlobalConverter))> _
        Public Property ThickenedLength() As Double
            Get
                Return Parent.ThickenedLength
            End Get
            Set(ByVal Value As Double)
                Parent.ThickenedLength = Value
            End Set
        End Property
        Private Function ShouldSerializeThickenedLength() As Boolean
            Return False
        End Function

#End Region

        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
            ' Runs after the base, so these two flags are set last. Here it runs only from the
            ' constructor. Because SubPropertyObjects builds a new tab on each read, a change to
            ' HaveEndThickining shows on the next tab built.
            If Me.HaveEndThickining Then
                SetBrowsable("EndThickness", True)
                SetBrowsable("ThickenedLength", True)
            Else
                SetBrowsable("EndThickness", False)
                SetBrowsable("ThickenedLength", False)
            End If

        End Sub

        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    ' Binds display names inside this tab to cTabProperties. Within this class,
                    ' cDisplayName resolves to this nested attribute, while cCategory and
                    ' cDescription resolve to the outer class's attributes.
                    Return GetType(cTabProperties)
                End Get
            End Property

        End Class

        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase

            Public Sub New()
                ' GetPropertyName takes each name from a lambda, so a property rename is checked
                ' when the code compiles. The list runs main pipe, branch, then meshing options,
                ' and Name is not listed.
                MyBase.SortOrder = New String() {
                                                GetPropertyName(Of cTabProperties, Double)(Function(Obj) Obj.MainDia),
                                                GetPropertyName(Of cTabProperties, Double)(Function(Obj) Obj.MainLen1),
                                                GetPropertyName(Of cTabProperties, Double)(Function(Obj) Obj.MainLen2),
                                                GetPropertyName(Of cTabProperties, Double)(Function(Obj) Obj.MainThickness),
                                                GetPropertyName(Of cTabProperties, Double)(Function(Obj) Obj.BranchDia),
                                                GetPropertyName(Of cTabProperties, Double)(Function(Obj) Obj.BranchThickness),
                                                GetPropertyName(Of cTabProperties, Double)(Function(Obj) Obj.BranchLen),
                                                 GetPropertyName(Of cTabProperties, Integer)(Function(Obj) Obj.NumMeshRadial),
                                                 GetPropertyName(Of cTabProperties, Double)(Function(Obj) Obj.MeshSizeLong),
                                                 GetPropertyName(Of cTabProperties, Boolean)(Function(Obj) Obj.HaveEndThickining),
                                                 GetPropertyName(Of cTabProperties, Double)(Function(Obj) Obj.EndThickness),
                                                 GetPropertyName(Of cTabProperties, Double)(Function(Obj) Obj.ThickenedLength)
                                                }
            End Sub

        End Class

    End Class
#End Region

End Class
