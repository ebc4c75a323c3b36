' Defines a piping connection template: a main pipe with an opening, joined by a branch tube whose
' cross-section is given by a width and a height. The dimensions live in private fields whose
' setters check them against one another. An instance is filled from defaults or copied in
' InitializeMeFrom, saved and restored through the paired WriteSelf and ReadSelf, and turned into
' mesh entities by GetLocalMesh. The component's own dimension properties are hidden from the
' property grid. Instead, SubPropertyObjects hands out a nested cTabProperties wrapper that
' forwards every get and set to the parent, so user edits pass through the parent's checks.
Option Strict On
Option Explicit On

Imports ZENLELIX.ZenvoTia

Imports System.Linq
Imports System.ComponentModel
Imports System.Linq.Enumerable
Imports System.Diagnostics.Debug
Imports System.Globalization.CultureInfo

Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil

''' <summary>
''' The TypeConverter points to the outer PropertyNameSorter, which supplies an empty sort order.
''' Every dimension property of this class is Browsable(False), so grid editing and ordering are
''' handled by cTabProperties.
''' </summary>
<TypeConverter(GetType(cConnectionPipeTube2.PropertyNameSorter)), cClassID("1179f08d-dc23-49ff-a7c2-2d89d5b9240c")>
Public Class cConnectionPipeTube2

    Inherits cTemplateComponent

#Region "Properties shared by all templates via inheritance"

    Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
        Public Sub New()
            Me.SortOrder = New String() {}
        End Sub
    End Class

    ''' <summary>
    ''' Each nested attribute class overrides MyType to return cConnectionPipeTube2, so the shared
    ''' base attribute logic resolves its text against this component type. A copy of this file made
    ''' for another template must change every one of these returns.
    ''' </summary>
    Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cConnectionPipeTube2)
            End Get
        End Property
    End Class

    Public Class cCategoryAttribute : Inherits cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cConnectionPipeTube2)
            End Get
        End Property

        ''' <summary>
        ''' Description passes both the stored category and this type's full name to cI18N.GT, so
        ''' the lookup is keyed by both values rather than by the category string alone.
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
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
                Return GetType(cConnectionPipeTube2)
            End Get
        End Property
    End Class

    Public Class cUserTableAttribute : Inherits cUserTableAttributeBase
        ''' <summary>
        ''' The default field name, the ShowField flag and the optional repeat flag (False when
        ''' omitted) go to the base unchanged; only MyType is specific to this class.
        ''' </summary>
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(cConnectionPipeTube2)
            End Get
        End Property
    End Class

#End Region

#Region "Class properties, fields, constructors"

    ''' <summary>
    ''' This is the version number that WriteSelf stores, and it is also the highest version that
    ''' ReadSelf accepts. Data carrying a larger number is rejected.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 2
    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>
    ''' Always passes False to the base constructor and leaves the choice to DoInitialize. When it
    ''' is False, Initialize is skipped and the twelve dimension fields stay at the Double default
    ''' of zero until something fills them, such as ReadSelf.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    ''' <summary>
    ''' This is the copy constructor used by Clone; all of the copying happens in InitializeMeFrom.
    ''' </summary>
    Public Sub New(ByVal value As cConnectionPipeTube2)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        ' Base data is copied first, then this class's twelve dimension fields.
        MyBase.InitializeMeFrom(inValue)

        Dim bDoDefaults As Boolean = True

        If inValue IsNot Nothing Then
            ' TryCast yields Nothing for a source of any other type. Such a source, like a Nothing
            ' source, falls through to the defaults below instead of raising an error.
            Dim aTyped As cConnectionPipeTube2 = TryCast(inValue, cConnectionPipeTube2)
            If aTyped IsNot Nothing Then
                bDoDefaults = False ' got the correct type, so do the copy over here

                ' Fields are assigned directly rather than through the properties, so the setters'
                ' checks cannot reject values that are only valid together. For example, a smaller
                ' MainDia arriving while the current BranchB is still 8 would be refused by the
                ' MainDia setter.
                m_MainDia = aTyped.m_MainDia
                m_MainLen1 = aTyped.m_MainLen1
                m_MainLen2 = aTyped.m_MainLen2
                m_MainThickness = aTyped.m_MainThickness
                m_BranchA = aTyped.m_BranchA
                m_BranchB = aTyped.m_BranchB
                m_BranchThickness = aTyped.m_BranchThickness
                m_Branch1Len = aTyped.m_Branch1Len
                m_Branch2Len = aTyped.m_Branch2Len
                m_Angle = aTyped.m_Angle
                m_Angle1 = aTyped.m_Angle1
                m_Angle2 = aTyped.m_Angle2

            End If
        End If
        If bDoDefaults Then
            '
            ' if the source isn't the same type, then just set the default values
            m_MainDia = 12 * xApp.ApproxLFactor
            m_MainLen1 = 24 * xApp.ApproxLFactor
            m_MainLen2 = 24 * xApp.ApproxLFactor
            m_MainThickness = 0.4 * xApp.ApproxLFactor
            m_BranchA = 6 * xApp.ApproxLFactor
            m_BranchB = 8 * xApp.ApproxLFactor
            m_BranchThickness = 0.4 * xApp.ApproxLFactor
            m_Branch1Len = 16 * xApp.ApproxLFactor
            m_Branch2Len = 16 * xApp.ApproxLFactor
            ' Angle and Angle1 are not among the cTabProperties entries. They change only through
            ' the parent's own properties, a copy, or a stream read.
            m_Angle = 90
            m_Angle1 = 0
            m_Angle2 = 120

            ' other settings at top of model
            m_EndThickness = 2 * m_MainThickness
            m_ThickenedLength = 2 * m_MainThickness
            m_MeshSizeLong = m_Branch1Len * 0.1
            m_Category = eComponentCategories.Connections
        End If
    End Sub

    Public Overrides Function Clone() As cModelBase
        ' The clone goes through the copy constructor, so it receives the base data and all twelve
        ' dimension fields of this instance.
        Return New cConnectionPipeTube2(Me)
    End Function


#End Region

    ''' <summary>
    ''' MainDia, MainThickness, BranchA, BranchB and BranchThickness are checked against one another
    ''' by their setters. The remaining seven fields accept any value.
    ''' </summary>
    Private m_MainDia As Double
    Private m_MainLen1 As Double
    Private m_MainLen2 As Double
    Private m_MainThickness As Double
    Private m_BranchA As Double
    Private m_BranchB As Double
    Private m_BranchThickness As Double
    Private m_Branch1Len As Double
    Private m_Branch2Len As Double
    Private m_Angle As Double
    Private m_Angle1 As Double
    Private m_Angle2 As Double


    ''' <summary>
    ''' Because MainDia and the branch sizes are checked against each other, the order of edits
    ''' matters. To shrink the pipe, shrink the branches first; to widen a branch beyond the
    ''' diameter, enlarge MainDia first. Otherwise the setter drops the value.
    ''' </summary>
    <Browsable(False)>
    Public Property MainDia As Double
        Get
            Return m_MainDia
        End Get
        Set(value As Double)
            ' A failed check silently keeps the old value. MainDia must be at least both branch
            ' sizes and more than twice the wall. With branches 6 and 8 and wall 0.4, a value of 7
            ' is dropped (it is below 8) and 10 is kept.
            If (value >= m_BranchA AndAlso value >= m_BranchB) And value > m_MainThickness * 2 Then m_MainDia = value
        End Set
    End Property
    <Browsable(False)>
    Public Property MainLen1 As Double
        Get
            Return m_MainLen1
        End Get
        Set(value As Double)
            ' MainLen1 has no range check. GetLocalMesh passes it to the main pipe mesher and also
            ' uses it as the distance of the move that positions the main pipe.
            m_MainLen1 = value
        End Set
    End Property
    <Browsable(False)>
    Public Property MainLen2 As Double
        Get
            Return m_MainLen2
        End Get
        Set(value As Double)
            m_MainLen2 = value
        End Set
    End Property
    <Browsable(False)>
    Public Property MainThickness As Double
        Get
            Return m_MainThickness
        End Get
        Set(value As Double)
            ' The wall must be less than half the diameter. With MainDia 12, a value of 5.9 is
            ' kept and 6 is dropped.
            If value * 2 < m_MainDia Then m_MainThickness = value
        End Set
    End Property
    <Browsable(False)>
    Public Property BranchA As Double
        Get
            Return m_BranchA
        End Get
        Set(value As Double)
            ' A branch side must exceed twice the branch wall and must not exceed MainDia. With
            ' wall 0.4 and MainDia 12, a value of 0.8 is dropped and 12 is kept.
            If value > m_BranchThickness * 2 AndAlso value <= m_MainDia Then m_BranchA = value
        End Set
    End Property
    <Browsable(False)>
    Public Property BranchB As Double
        Get
            Return m_BranchB
        End Get
        Set(value As Double)
            ' The same rule as for BranchA, checked without reference to BranchA's value.
            If value > m_BranchThickness * 2 AndAlso value <= m_MainDia Then m_BranchB = value
        End Set
    End Property
    <Browsable(False)>
    Public Property BranchThickness As Double
        Get
            Return m_BranchThickness
        End Get
        Set(value As Double)
            ' The branch wall is checked against the smaller branch side. With sides 6 and 8 the
            ' limit is 6, so 3 is dropped (3 × 2 is not below 6) and 2.9 is kept.
            Dim aMinBranch As Double = Math.Min(m_BranchA, m_BranchB)
            If value * 2 < aMinBranch Then m_BranchThickness = value
        End Set
    End Property
    <Browsable(False)>
    Public Property Branch1Len As Double
        Get
            Return m_Branch1Len
        End Get
        Set(value As Double)
            ' Branch1Len has no range check. GetLocalMesh subtracts the height where the branch
            ' meets the pipe surface from it, and leaves out the branch tube when nothing remains.
            m_Branch1Len = value
        End Set
    End Property
    <Browsable(False)>
    Public Property Branch2Len As Double
        Get
            Return m_Branch2Len
        End Get
        Set(value As Double)
            m_Branch2Len = value
        End Set
    End Property
    <Browsable(False)>
    Public Property Angle As Double
        Get
            Return m_Angle
        End Get
        Set(value As Double)
            m_Angle = value
        End Set
    End Property
    <Browsable(False)>
    Public Property Angle1 As Double
        Get
            Return m_Angle1
        End Get
        Set(value As Double)
            m_Angle1 = value
        End Set
    End Property
    <Browsable(False)>
    Public Property Angle2 As Double
        Get
            Return m_Angle2
        End Get
        Set(value As Double)
            m_Angle2 = value
        End Set
    End Property


#Region "Persistence (IStreamPreRead, IStreamPreWrite implementation)"
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        If stream Is Nothing Then Throw New cException(cException.eType.ArgumentNull)
        With stream
            ' The read order mirrors WriteSelf: start, version, base data, then the twelve fields
            ' by name.
            .ReadStart()
            Dim aClassVersion As Integer
            .Read("s_ClassVersion", aClassVersion)
            ' Zero, negative and newer versions are refused before any base data is read.
            If aClassVersion <= 0 OrElse aClassVersion > s_ClassVersion Then
                Throw New cException(cException.eType.UnsupportedFileVersion)
            End If


            Select Case aClassVersion
                Case 1, 2
                    MyBase.ReadSelf(stream)
                    ' Version 1 data holds only the base part. After a version 1 read, the
                    ' dimension fields keep whatever values the instance already had.
                    If aClassVersion >= 2 Then
                        .Read("MainDia", m_MainDia) : .Read("MainLen1", m_MainLen1) : .Read("MainLen2", m_MainLen2) : .Read("MainThickness", m_MainThickness)
                        .Read("BranchA", m_BranchA) : .Read("BranchB", m_BranchB) : .Read("BranchThickness", m_BranchThickness) : .Read("Branch1Len", m_Branch1Len)
                        .Read("Branch2Len", m_Branch2Len) : .Read("Angle", m_Angle) : .Read("Angle1", m_Angle1) : .Read("Angle2", m_Angle2)
                    End If
                Case Else
                    Throw New cException(cException.eType.UnsupportedFileVersion)
            End Select
            .ReadEnd()
        End With
    End Sub

    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cException.eType.ArgumentNull)
        ' The write order must mirror ReadSelf: start, version, base data, own fields, end.
        stream.WriteStart(Me.GetType.ToString)
        ' The current version constant is written every time, so reading this data back takes the
        ' version 2 branch of ReadSelf.
        stream.Write("s_ClassVersion", s_ClassVersion)
        With stream
            MyBase.WriteSelf(stream)
            ' The keys and their order here must match the Read calls in ReadSelf, field by field.
            .Write("MainDia", m_MainDia) : .Write("MainLen1", m_MainLen1) : .Write("MainLen2", m_MainLen2) : .Write("MainThickness", m_MainThickness)
            .Write("BranchA", m_BranchA) : .Write("BranchB", m_BranchB) : .Write("BranchThickness", m_BranchThickness) : .Write("Branch1Len", m_Branch1Len)
            .Write("Branch2Len", m_Branch2Len) : .Write("Angle", m_Angle) : .Write("Angle1", m_Angle1) : .Write("Angle2", m_Angle2)
            .WriteEnd()
        End With
    End Sub
#End Region

#Region "Geometry and Mesh"
    ''' <summary>
    ''' Builds the mesh in local coordinates from up to two pieces: the main pipe with an opening,
    ''' and the branch tube. Each piece is placed by rotations and a move and then added to one
    ''' cGMEntities.
    ''' </summary>
    Protected Overrides Function GetLocalMesh() As cGMEntities
        Dim aGM As New cGMEntities
        Dim a0 As Double = m_BranchA
        Dim a1 As Double = m_BranchB
        Dim aGMMain As cGMEntities
        Dim aMainLen As Double = m_MainLen1
        Dim aMainLen2 As Double = m_MainLen2
        Dim aMainRad As Double = m_MainDia / 2
        ' MeshSizeLong is the only size control used here; it goes to the main pipe mesher and to
        ' every division count for the branch.
        Dim aMeshSize As Double = m_MeshSizeLong
        Dim aWidth As Double = m_BranchA
        Dim aHeight As Double = m_BranchB
        '
        ' main line
        aGMMain = xMeshing.MeshPipeWithRectHole(aMainRad, a1, a0, aMainLen, aMainLen2, aMeshSize, m_MainThickness, m_CloseHole, m_CloseEnds)
        ' The three transforms run in sequence. The move acts on the already rotated pipe, and the
        ' final rotation about axis 3 turns the moved pipe, so reordering them places the pipe
        ' differently.
        aGMMain.Rotate(eAxisDirections.Axis1, 0, -1) ' rotate so that 0 pipe angle is ascending from main line
        aGMMain.Move(-m_MainLen1, 0, 0) ' move into place
        aGMMain.Rotate(eAxisDirections.Axis3, 0, 1) ' at end, rotate the main pipe back so that 0 pipe angle is upstream from main line
        aGM.Add(aGMMain) ' add it to the list

        ' b is the height above the pipe axis of the points on a circle of radius R that lie A/2
        ' off centre, √(R² − (A/2)²). With R = 6 and A = 6, b = √27 ≈ 5.196.
        Dim b As Double = Math.Sqrt(Math.Pow(aMainRad, 2) - Math.Pow(0.5 * a0, 2)) 'H for integration
        ' c is the part of Branch1Len left beyond that height. With Branch1Len 16, c ≈ 16 − 5.196
        ' = 10.804. If A/2 exceeded R, Math.Sqrt would return NaN, making c NaN and the test below
        ' false. The BranchA setter keeps A within MainDia.
        Dim c As Double = m_Branch1Len - b ' L3 for integration ' little modification position of branch in the Group
        Dim num_len As Integer
        Dim num_wid As Integer
        Dim num_hgt As Integer

        ' cut from branch 1
        If c > 0 Then
            ' Each division count is computed from the branch dimension it divides and the same
            ' mesh size, so length, width and height are all divided toward one target size.
            num_len = mPipingMeshing.CalculateDivLForMeshSize(c, aMeshSize, 4, 1)
            num_wid = mPipingMeshing.CalculateDivLForMeshSize(aWidth, aMeshSize, 2, 1)
            num_hgt = mPipingMeshing.CalculateDivLForMeshSize(aHeight, aMeshSize, 2, 1)
            aGMMain = xMeshing.MeshTubeCutByCylinder(aMainRad, aWidth, aHeight, c, num_wid, num_hgt, num_len, m_BranchThickness)
            aGMMain.Rotate(eAxisDirections.Axis1, 0, 1)
            aGMMain.Rotate(eAxisDirections.Axis2, -1, 0)
            ' After the two rotations the tube is moved by c + b, which equals Branch1Len (10.804
            ' + 5.196 = 16 in the example).
            aGMMain.Move(c + b, 0, 0)
            aGM.Add(aGMMain)
        End If

        Return aGM
    End Function
#End Region


    <Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' Every read builds a new cTabProperties over this instance, so no wrapper state
            ' survives between reads, and the empty setter ignores assignments.
            Return New List(Of cSubProperyObject) From {
                New cTabProperties(Me, "Properties")
            }
        End Get
        Set
        End Set
    End Property

    ''' <summary>
    ''' This is the property-grid facade. It holds no dimension data of its own, only the Parent
    ''' reference, and each property reads and writes through Parent, so the parent's checks and
    ''' persistence stay the single source.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties : Inherits cSubProperyObjectPiping
        <Browsable(False)>
        Public Property Parent As cConnectionPipeTube2

        Sub New(ByVal inObj As cConnectionPipeTube2, inCap As String)
            ' Parent must be set before UpdateBrowsableProperties runs, because that call reads
            ' HaveEndThickining through Parent.
            Parent = inObj
            Me.Caption = inCap
            UpdateBrowsableProperties() ' Override this to enable Browsable(false) to work

        End Sub

#Region "Custom Property Description and DisplayText Attributes"

        'cDescriptionAttribute is used by the help system to locate
        'help topics
        'Description attribute gets help topic from reference
        'DisplayText sets the display name of any property, event, or group
        '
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

#End Region
#Region "Properties"

#Region "Special Definition for Name Property"
        ' Name Property example of parent-child binding
        ' There is only one definition of the name - so child name must be bound to the root name.
        ' This requires three small pieces of code.
        ' 1. A new browsable property, whose name MUST match the root property name.
        ' 2. The Set property sub passes the value on to the parent property
        ' 3. The ShouldSerialize function tells the editor (vb) not to save this item
        '
        ' The following attributes are required to identify the category and order
        ' Note - this is a wierd calculation. The number is added to the Name base string which is translated
        ' Then the \ is stripped out of the result, and the result is sorted alphabetically
        ' Just take the default or use small numbers for the sort order

        <[ReadOnly](False), Browsable(True), cCategory("General\4")>
        <cDisplayName("Name")>
        <cDescription("Name to identify the component in the sub model.")>
        Public Overrides Property Name() As String
            Get
                Return Parent.Name
            End Get
            Set(ByVal Value As String)
                Parent.Name = Value
            End Set
        End Property
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function
#End Region

        ' ***************************************************************************************************************
        ' **** Dimensions
        <[ReadOnly](False), Browsable(True), cCategory("Dimensions\2")>
        <cDisplayName("Main Diameter, D1")>
        <cDescription("Diameter of the main pipe.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property MainDia() As Double
            Get
                Return Parent.MainDia
            End Get
            Set(ByVal Value As Double)
                ' A value the parent's setter drops raises no error, so after an edit the grid
                ' simply shows the previous value. The same holds for the other checked dimensions
                ' below.
                Parent.MainDia = Value
            End Set
        End Property
        Private Function ShouldSerializeMainDia() As Boolean
            Return False
        End Function
        <[ReadOnly](False), Browsable(True), cCategory("Dimensions\2")>
        <cDisplayName("Main Length1, L1")>
        <cDescription("Length from the starting end of the main pipe to the connection point.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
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
        <[ReadOnly](False), Browsable(True), cCategory("Dimensions\2")>
        <cDisplayName("Main Length2, L2")>
        <cDescription("Length from the connection point to the end of the main line.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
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

        <[ReadOnly](False), Browsable(True), cCategory("Dimensions\2")>
        <cDisplayName("Main Thickness")>
        <cDescription("Thickness of the main pipe.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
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

        <[ReadOnly](False), Browsable(True), cCategory("Dimensions\2")>
        <cDisplayName("Branch Width, A")>
        <cDescription("Width of the branch.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property BranchA() As Double
            Get
                Return Parent.BranchA
            End Get
            Set(ByVal Value As Double)
                Parent.BranchA = Value
            End Set
        End Property
        Private Function ShouldSerializeBranchA() As Boolean
            Return False
        End Function
        <[ReadOnly](False), Browsable(True), cCategory("Dimensions\2")>
        <cDisplayName("Branch Height, B")>
        <cDescription("Height of the branch.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property BranchB() As Double
            Get
                Return Parent.BranchB
            End Get
            Set(ByVal Value As Double)
                Parent.BranchB = Value
            End Set
        End Property
        Private Function ShouldSerializeBranchB() As Boolean
            Return False
        End Function
        <[ReadOnly](False), Browsable(True), cCategory("Dimensions\2")>
        <cDisplayName("Branch Thickness")>
        <cDescription("Thickness of the branch.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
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
        <[ReadOnly](False), Browsable(True), cCategory("Dimensions\2")>
        <cDisplayName("Branch1 Length, L3")>
        <cDescription("Length of the first branch.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property Branch1Len() As Double
            Get
                Return Parent.Branch1Len
            End Get
            Set(ByVal Value As Double)
                Parent.Branch1Len = Value
            End Set
        End Property
        Private Function ShouldSerializeBranch1Len() As Boolean
            Return False
        End Function
        <[ReadOnly](False), Browsable(True), cCategory("Dimensions\2")>
        <cDisplayName("Branch2 Length, L4")>
        <cDescription("Length of the second branch.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property Branch2Len() As Double
            Get
                Return Parent.Branch2Len
            End Get
            Set(ByVal Value As Double)
                Parent.Branch2Len = Value
            End Set
        End Property
        Private Function ShouldSerializeBranch2Len() As Boolean
            Return False
        End Function
        ''' <summary>
        ''' Angle2 is the only angle offered in the grid; Angle and Angle1 are reachable only
        ''' through the parent's own properties.
        ''' </summary>
        <[ReadOnly](False), Browsable(True), cCategory("Dimensions\2")>
        <cDisplayName("Angle, T")>
        <cDescription("Angle of branch 2 in relation to axis 1.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> <cUnit(cDisplayUnit.eType.Degrees)>
        Public Property Angle2() As Double
            Get
                Return Parent.Angle2
            End Get
            Set(ByVal Value As Double)
                Parent.Angle2 = Value
            End Set
        End Property
        Private Function ShouldSerializeAngle2() As Boolean
            Return False
        End Function

        ' ***************************************************************************************************************
        ' **** Meshing Options
        <[ReadOnly](False), Browsable(True), cCategory("Meshing Options\1")>
        <cDisplayName("Number of Radial Meshes")>
        <cDescription("Number of radial meshes. Must be at least 4 but not more than 64.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property NumMeshRadial() As Integer
            Get
                Return Parent.NumMeshRadial
            End Get
            Set(ByVal Value As Integer)
                ' The value is passed on unchanged; this wrapper does no checking of its own.
                Parent.NumMeshRadial = Value
            End Set
        End Property
        Private Function ShouldSerializeNumMeshRadial() As Boolean
            Return False
        End Function
        <[ReadOnly](False), Browsable(True), cCategory("Meshing Options\1")>
        <cDisplayName("Mesh Size Along Length")>
        <cDescription("Mesh size along length.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property MeshSizeLong() As Double
            Get
                Return Parent.MeshSizeLong
            End Get
            Set(ByVal Value As Double)
                ' The value set here is the one GetLocalMesh uses for the main pipe and for every
                ' branch division count.
                Parent.MeshSizeLong = Value
            End Set
        End Property
        Private Function ShouldSerializeMeshSizeLong() As Boolean
            Return False
        End Function
        <[ReadOnly](False), Browsable(False), cCategory("Meshing Options\1")>
        <cDisplayName("Has End Thickening")>
        <cDescription("Has end thickening.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cYesNoTypeConverter))> <cUnit(cDisplayUnit.eType.bYesNo)>
        Public Property HaveEndThickining() As Boolean
            Get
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
        ''' This property starts hidden. UpdateBrowsableProperties shows it together with
        ''' ThickenedLength when HaveEndThickining is True.
        ''' </summary>
        <[ReadOnly](False), Browsable(False), cCategory("Meshing Options\1")>
        <cDisplayName("End Thickness")>
        <cDescription("End thickness.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
        Public Property EndThickness() As Double
            Get
                Return Parent.EndThickness
            End Get
            Set(ByVal Value As Double)
                Parent.EndThickness = Value
            End Set
        End Property
        Private Function ShouldSerializeEndThickness() As Boolean
            Return False
        End Function
        <[ReadOnly](False), Browsable(False), cCategory("Meshing Options\1")>
        <cDisplayName("Thickened Length")>
        <cDescription("Thickened length.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))>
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

        ' override this to manage browsable properties for the property grid handling of EndThickness AndAlso ThickenedLength
        Friend Overrides Sub UpdateBrowsableProperties()
            ' The base update runs first, so the two settings made below are the last ones applied
            ' to these two properties.
            MyBase.UpdateBrowsableProperties()
            ' The flag is read through the wrapper, and so from Parent. Both thickening properties
            ' are shown or hidden together.
            If HaveEndThickining() Then
                SetBrowsable(NameOf(EndThickness), True)
                SetBrowsable(NameOf(ThickenedLength), True)
            Else
                SetBrowsable(NameOf(EndThickness), False)
                SetBrowsable(NameOf(ThickenedLength), False)
            End If
        End Sub

        ''' <summary>
        ''' The grid order is built from GetPropertyName lambdas rather than string literals, so the
        ''' compiler checks each listed name. Adding a grid property means adding it here to give it
        ''' a position.
        ''' </summary>
        Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
            Sub New()
                Me.SortOrder = New String() {
                            GetPropertyName(Function(obj As cTabProperties) obj.MainDia),
                            GetPropertyName(Function(obj As cTabProperties) obj.MainLen1),
                            GetPropertyName(Function(obj As cTabProperties) obj.MainLen2),
                            GetPropertyName(Function(obj As cTabProperties) obj.MainThickness),
                            GetPropertyName(Function(obj As cTabProperties) obj.BranchA),
                            GetPropertyName(Function(obj As cTabProperties) obj.BranchB),
                            GetPropertyName(Function(obj As cTabProperties) obj.BranchThickness),
                            GetPropertyName(Function(obj As cTabProperties) obj.Branch1Len),
                            GetPropertyName(Function(obj As cTabProperties) obj.Branch2Len),
                            GetPropertyName(Function(obj As cTabProperties) obj.Angle2),
                            GetPropertyName(Function(obj As cTabProperties) obj.NumMeshRadial),
                            GetPropertyName(Function(obj As cTabProperties) obj.MeshSizeLong),
                            GetPropertyName(Function(obj As cTabProperties) obj.HaveEndThickining),
                            GetPropertyName(Function(obj As cTabProperties) obj.EndThickness),
                            GetPropertyName(Function(obj As cTabProperties) obj.ThickenedLength)
                        }
            End Sub
        End Class
#End Region

    End Class

End Class
