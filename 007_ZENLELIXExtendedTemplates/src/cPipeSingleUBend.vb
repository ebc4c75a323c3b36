' Models a U-shaped pipe component made of a straight leg, a 180-degree bend and a second straight
' leg. Its five dimensions are kept in private fields, which receive scaled defaults whenever
' InitializeMeFrom is given no cPipeSingleUBend to copy. WriteSelf and ReadSelf store and reload
' these fields in a versioned block, and GetLocalMesh turns them into a surface mesh plus two end
' planes. The property grid reaches the component through the nested cTabProperties wrapper, which
' forwards every value to the parent, so the parent's setter checks also apply to grid edits. The
' nested attribute classes tie their metadata to this type.
Option Strict On

Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.ZenvoTia.SpecialTypesFromZenleLixBridgeModel
''' <summary>
''' The outer PropertyNameSorter has an empty SortOrder, so ordering for the editable values comes
''' from the sorter on cTabProperties, the object returned by SubPropertyObjects.
''' </summary>
<TypeConverter(GetType(cPipeSingleUBend.PropertyNameSorter))>
<cClassID("f6d8cb8a-7e60-4101-a687-85e10c19b60e")>
Public Class cPipeSingleUBend
    Inherits cTemplateComponent

    '= CONSTRUCTORS/DESTRUCTOR =============================================

    Public Sub New()
        ' Delegates to the flag constructor so a new component is always fully initialized.
        Me.New(DoInitialize:=True)
    End Sub

    ''' <summary>
    ''' The base is built with False and Initialize runs only on request, so a caller can construct
    ''' without the initialization step.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize = True Then
            MyBase.Initialize()
        End If
    End Sub

    ''' <summary>
    ''' Copy constructor: InitializeMeFrom copies the base state first and then the five pipe
    ''' dimensions. In that method a Nothing source takes the default branch instead.
    ''' </summary>
    Public Sub New(ByVal value As cPipeSingleUBend)
        MyBase.New(False)
        InitializeMeFrom(CType(value, cModelBase))
    End Sub
    '= PERSISTENCE =========================================================

    Private Const s_ClassVersion As Integer = 2

    '= PROPERTIES ==========================================================

    Private m_Diameter As Double
    ''' <summary>
    ''' Straight leg lengths; Length1 belongs to the leg meshed first and Length2 to the leg placed
    ''' after the bend.
    ''' </summary>
    Private m_Length1 As Double
    Private m_Length2 As Double
    Private m_Thickness As Double
    ''' <summary>
    ''' Centreline radius of the bend. GetLocalMesh also uses it as the offset of both legs and of
    ''' the end-plane centres.
    ''' </summary>
    Private m_Radius As Double

    '= OVERRIDES ===========================================================

    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        ' Base state is copied before the pipe fields, so Name and the mesh settings come from the
        ' source as well.
        MyBase.InitializeMeFrom(inValue)

        ' Stays True unless the source is a cPipeSingleUBend, in which case its values replace the
        ' defaults.
        Dim doDefault As Boolean = True
        If inValue IsNot Nothing Then
            Dim value As cPipeSingleUBend = TryCast(inValue, cPipeSingleUBend)
            If value IsNot Nothing Then
                doDefault = False
                m_Diameter = value.m_Diameter
                m_Length1 = value.m_Length1
                m_Length2 = value.m_Length2
                m_Thickness = value.m_Thickness
                m_Radius = value.m_Radius
            End If
        End If

        ' Defaults apply when there is no source or the source is another model type. They set the
        ' name, image, category and all dimensions.
        If doDefault = True Then
            Me.Name = eComponentPipes.PipeSingleUBend.ToString
            Me.m_Image = eComponentPipes.PipeSingleUBend.ToString
            ' Defaults in units of ApproxLFactor are D 12, L1 36, L2 48, t 0.4 and R 24. They pass
            ' every setter check: 0.4 < 6 (t < D/2), 0.8 < 12 < 48 (2t < D < 2R) and 24 > 6 (R >
            ' D/2).
            m_Diameter = 12 * xApp.ApproxLFactor
            m_Length1 = 36 * xApp.ApproxLFactor
            m_Length2 = 48 * xApp.ApproxLFactor
            m_Thickness = 0.4 * xApp.ApproxLFactor
            m_Radius = 24 * xApp.ApproxLFactor
            ' End thickness and thickened length both default to 2t, which is 0.8 × ApproxLFactor
            ' with the default thickness.
            m_EndThickness = 2 * m_Thickness
            m_ThickenedLength = 2 * m_Thickness
            m_Category = eComponentCategories.Pipes

            ' Default mesh size is 10% of the shorter leg. With L1 = 36 and L2 = 48 it is 3.6 ×
            ' ApproxLFactor. Equal legs take the Else branch and give the same result.
            If m_Length1 < m_Length2 Then
                MeshSizeLong = 0.1 * m_Length1
            Else
                MeshSizeLong = 0.1 * m_Length2
            End If
        End If
    End Sub

    ''' <summary>
    ''' Produces an independent component through the copy constructor.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return New cPipeSingleUBend(Me)
    End Function

    <Browsable(False)>
    Public Property Diameter() As Double
        Get
            Return m_Diameter
        End Get
        Set(ByVal value As Double)
            ' A diameter is kept only when it is strictly between 2t and 2R; any other value is
            ' ignored without an error. With t = 0.4 and R = 24 the accepted range is 0.8 < D <
            ' 48.
            If value > Me.m_Thickness * 2 AndAlso value < 2 * Me.m_Radius Then
                m_Diameter = value
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property Length1() As Double
        Get
            Return m_Length1
        End Get
        Set(ByVal value As Double)
            ' Stored as given. This setter applies no range check, and Length2 behaves the same
            ' way.
            m_Length1 = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Length2() As Double
        Get
            Return m_Length2
        End Get
        Set(ByVal value As Double)
            m_Length2 = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Thickness() As Double
        Get
            Return m_Thickness
        End Get
        Set(ByVal value As Double)
            ' Only values strictly between zero and D/2 are kept. The check uses the current
            ' diameter, so the order in which D, t and R are
            ' set decides which values get through.
            If value > 0 AndAlso value < m_Diameter / 2 Then
                m_Thickness = value
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property Radius() As Double
        Get
            Return m_Radius
        End Get
        Set(ByVal value As Double)
            ' A radius is kept only when it exceeds D/2, so the bend centreline lies outside the
            ' pipe's own radius. Because the Diameter setter checks against the current R,
            ' shrinking R first may leave a larger D rejected.
            If value > m_Diameter / 2 Then
                m_Radius = value
            End If
        End Set
    End Property

    '= OVERRIDES Persistence

    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        ' Fails at once on a missing stream, before any read position changes.
        If stream Is Nothing Then Throw New cException(cException.eType.ArgumentNullException)
        With stream
            Dim version As Integer
            ' Reads must follow the exact order WriteSelf writes: start, version, base data, fields, end.
            .ReadStart()
            .Read("s_ClassVersion", version)
            ' Only versions 1 and 2 are accepted; zero, negative or newer versions throw
            ' UnexpectedVersion. Raising s_ClassVersion needs a matching branch here.
            If version <= 0 OrElse version > s_ClassVersion Then
                Throw New cException(cException.eType.UnexpectedVersion)
            ElseIf version <= 2 Then
                ' Base data is read before the pipe fields, matching the order of WriteSelf.
                MyBase.ReadSelf(stream)
                ' Version 1 data has no pipe fields, so the five dimensions keep whatever values
                ' they held before the read.
                If version >= 2 Then
                    ' Field names and order must match WriteSelf exactly.
                    .Read("Diameter", m_Diameter) : .Read("Length1", m_Length1) : .Read("Length2", m_Length2) : .Read("Thickness", m_Thickness)
                    .Read("Radius", m_Radius)
                End If

            Else
                Throw New cException(cException.eType.UnexpectedVersion)
            End If
            ' Closes the block opened by ReadStart so the stream is positioned after this
            ' component.
            .ReadEnd()
        End With
    End Sub

    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cException.eType.ArgumentNullException)
        With stream
            ' The block is tagged with the runtime type's full name.
            .WriteStart(Me.GetType.ToString())
            ' Always writes the current version, so data written here is read back through the
            ' version 2 branch.
            .Write("s_ClassVersion", s_ClassVersion)
            ' The version, the base-class data and the pipe's own fields are written here, and
            ' ReadSelf reads back the same sequence.
            MyBase.WriteSelf(stream)
            ' These five writes pair one-to-one with the reads in ReadSelf; adding a field needs a
            ' matching read and a version bump.
            .Write("Diameter", m_Diameter) : .Write("Length1", m_Length1) : .Write("Length2", m_Length2) : .Write("Thickness", m_Thickness)
            .Write("Radius", m_Radius)
            .WriteEnd()
        End With
    End Sub

    '= OVERRIDES model support

    Protected Overrides Function GetLocalMesh() As cGMEntities
        ' Collects three pieces, leg 1, the bend and leg 2, into one surface and also rebuilds the
        ' end-plane list as a side effect.
        Dim metasurface As New cGMEntities
        Dim radLong As Double
        Dim numPipe, numLong As Integer
        Dim moveX, moveY As Double
        Dim GMPipe As cGMEntities

        Dim angle As Double = 180

        ' numLong is reused and recomputed for each piece: linear counts for the two legs and an
        ' arc-based count for the bend.
        numLong = GetLinearMeshNumber(Me.m_Length1, m_MeshSizeLong, 1, 100000)
        ' The same circumferential count goes to all three pieces, so their rings have the same
        ' number of divisions where they meet.
        numPipe = GetAngularMeshNumber(m_Diameter, m_NumMeshRadial)
        ' conPI180 is 180/π, so this turns the 180 degree bend angle into radians (π
        ' here). The sine and cosine below are taken of this value.
        radLong = angle / xMeshing.conPI180
        'Pipe Leg1
        moveX = -m_Length1
        ' Leg 1 is shifted by -Length1 in x and -R in y. With the defaults and a factor of 1, the
        ' shift is (-36, -24, 0).
        moveY = -m_Radius
        Dim EndPlane As cComponentEndPlane
        ' The full 0 to 360 degree sweep meshes a closed tube.
        GMPipe = MeshCircularPipe(m_Diameter / 2, m_Length1, numPipe, numLong, m_Thickness, 0, 360, False)
        GMPipe.Move(moveX, moveY, 0)
        metasurface.Add(GMPipe)
        'Pipe Bend
        numLong = CInt(m_Radius * radLong / m_MeshSizeLong)
        ' Short arcs still get at least four elements. For example, R = 1 with mesh size 3.6 gives
        ' 0.87, which rounds to 1 and is then raised to 4.
        If numLong < 4 Then numLong = 4
        ' The arc runs from -90 to +90 degrees (angle - 90), so it covers the full 180-degree
        ' turn.
        GMPipe = MeshCircularPipeInArc(m_Diameter / 2, numPipe, m_Radius, -90, angle - 90, numLong, m_Thickness, 0, 360, 0)
        metasurface.Add(GMPipe)
        'PipeLeg2
        numLong = GetLinearMeshNumber(Me.m_Length2, m_MeshSizeLong, 1, 100000)
        ' With radLong = π, Sin gives about 1.2e-16 and Cos gives -1, so leg 2 moves by roughly
        ' (0, +R, 0). With the defaults that is (≈0, 24, 0).
        moveX = m_Radius * Math.Sin(radLong)
        moveY = -m_Radius * Math.Cos(radLong)
        GMPipe = MeshCircularPipe(m_Diameter / 2, m_Length2, numPipe, numLong, m_Thickness, 0, 360, False)
        ' A half turn about Y, using cos(-π) = -1 and sin(-π) ≈ 0, reverses the leg's direction.
        ' It is applied before Move so the rotation is about the origin and not about the shifted
        ' position.
        GMPipe.Rotate(eAxisDirections.eY, Math.Cos(-radLong), Math.Sin(-radLong))
        GMPipe.Move(moveX, moveY, 0)
        metasurface.Add(GMPipe)

        'EndPlanes.
        m_EndPlanes.Clear()
        EndPlane = New cComponentEndPlane
        ' End plane 1 centre is (-R, -L1, 0), which is (-24, -36, 0) with the defaults. Both
        ' planes are built from the same three points and differ only in centre.
        EndPlane.Center = New sPoint3D(-m_Radius, -m_Length1, 0)
        EndPlane.Plane = New sPlane(New sPoint3D(0, 0, 0), New sPoint3D(1, 0, 0), New sPoint3D(0, 0, 1))
        m_EndPlanes.Add(EndPlane)

        EndPlane = New cComponentEndPlane
        ' End plane 2 centre is (R, -L2, 0), which is (24, -48, 0) with the defaults.
        EndPlane.Center = New sPoint3D(m_Radius, -m_Length2, 0)
        EndPlane.Plane = New sPlane(New sPoint3D(0, 0, 0), New sPoint3D(1, 0, 0), New sPoint3D(0, 0, 1))
        m_EndPlanes.Add(EndPlane)

        Return metasurface
    End Function

    <Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' Each read builds a new list holding a new wrapper around this component. The setter
            ' discards any assigned list.
            Return New List(Of cSubProperyObject) From {New cTabProperties(Me, "Properties")}
        End Get
        Set(value As List(Of cSubProperyObject))

        End Set
    End Property
    '= PROPERTY SORTING ====================================================

    ''' <summary>
    ''' Sort the property names in the grid using this sorter. Defines the order and first class properties
    ''' </summary>
    Public Class PropertyNameSorter
        Inherits cPropertyNameSorterBase

        Public Sub New()
            ' No names are listed, so this sorter fixes no order of its own.
            SortOrder = New String() {}
        End Sub
    End Class

    '= MODEL OBJECT CUSTOMIZATION ==========================================

    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        ''' <summary>
        ''' Supplies cPipeSingleUBend to the base attribute as the type this description belongs to.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPipeSingleUBend)
            End Get
        End Property
    End Class

    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase

        Public Sub New(CategoryData As String)
            MyBase.New(CategoryData)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPipeSingleUBend)
            End Get
        End Property

        ReadOnly Property Description As String
            Get
                ' Passes the category text to cI18N.GT together with the component's full type
                ' name.
                Return cI18N.GT(Category, MyType.FullName)
            End Get
        End Property
    End Class

    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase

        Public Sub New(DisplayText As String)
            MyBase.New(DisplayText)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPipeSingleUBend)
            End Get
        End Property
    End Class

    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        ''' <summary>
        ''' RepeatFieldAtTableBreaks is False unless a caller passes True.
        ''' </summary>
        Public Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cPipeSingleUBend)
            End Get
        End Property
    End Class


#Region "Tab Properties"
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObjectPiping

        ''' <summary>
        ''' Parent must be assigned before UpdateBrowsableProperties, because that call reads
        ''' HaveEndThickining through Parent.
        ''' </summary>
        Public Sub New(inObj As cPipeSingleUBend, inCap As String)
            MyBase.New()
            Me.Parent = inObj
            Me.Caption = inCap
            UpdateBrowsableProperties()
        End Sub

        <Browsable(False)>
        Public Property Parent As cPipeSingleUBend

        '= Overridables
        <[ReadOnly](False)>
        <Browsable(True)>
        <cModelNamed.cCategoryAttribute("General\4")>
        <cTabProperties.cDisplayNameAttribute("Name")>
        <cModelNamed.cDescriptionAttribute("Name to identify the component in the sub model.")>
        Overrides Property Name As String
            Get
                ' Every wrapper property reads and writes straight through Parent, so the wrapper
                ' holds no values of its own.
                Return Parent.Name
            End Get
            Set(value As String)
                Parent.Name = value
            End Set
        End Property

        ''' <summary>
        ''' Under the ComponentModel ShouldSerialize convention, returning False tells the grid and
        ''' serializers that the value is not to be treated as changed from a default. Each
        ''' ShouldSerialize function below does the same.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function

        <[ReadOnly](False)>
        <Browsable(True)>
        <cModelNamed.cCategoryAttribute("Dimensions\2")>
        <cTabProperties.cDisplayNameAttribute("Diameter, D")>
        <cModelNamed.cDescriptionAttribute("Diameter of the pipe. Limited by the pipe thickness.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property Diameter() As Double
            Get
                Return Parent.Diameter
            End Get
            Set(ByVal value As Double)
                ' Goes through the parent's range check; a rejected value leaves the old diameter,
                ' which the grid then shows again.
                Parent.Diameter = value
            End Set
        End Property

        Private Function ShouldSerializeDiameter() As Boolean
            Return False
        End Function

        <[ReadOnly](False)>
        <Browsable(True)>
        <cModelNamed.cCategoryAttribute("Dimensions\2")>
        <cTabProperties.cDisplayNameAttribute("Length, L1")>
        <cModelNamed.cDescriptionAttribute("Length of the first segment.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property Length1() As Double
            Get
                Return Parent.Length1
            End Get
            Set(ByVal value As Double)
                Parent.Length1 = value
            End Set
        End Property

        Private Function ShouldSerializeLength1() As Boolean
            Return False
        End Function

        <[ReadOnly](False)>
        <Browsable(True)>
        <cModelNamed.cCategoryAttribute("Dimensions\2")>
        <cTabProperties.cDisplayNameAttribute("Length, L2")>
        <cModelNamed.cDescriptionAttribute("Length of the second segment.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property Length2() As Double
            Get
                Return Parent.Length2
            End Get
            Set(ByVal value As Double)
                Parent.Length2 = value
            End Set
        End Property

        Private Function ShouldSerializeLength2() As Boolean
            Return False
        End Function

        <[ReadOnly](False)>
        <Browsable(True)>
        <cModelNamed.cCategoryAttribute("Dimensions\2")>
        <cTabProperties.cDisplayNameAttribute("Pipe Thickness")>
        <cModelNamed.cDescriptionAttribute("Thickness of the pipe. Limited by the diameter.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property Thickness() As Double
            Get
                Return Parent.Thickness
            End Get
            Set(ByVal value As Double)
                ' Subject to the parent's 0 < t < D/2 rule. For example, with D = 12, a value of 6
                ' or more is ignored.
                Parent.Thickness = value
            End Set
        End Property

        Private Function ShouldSerializeThickness() As Boolean
            Return False
        End Function

        <[ReadOnly](False)>
        <Browsable(True)>
        <cModelNamed.cCategoryAttribute("Dimensions\2")>
        <cTabProperties.cDisplayNameAttribute("Radius, R")>
        <cModelNamed.cDescriptionAttribute("Radius of the bend. Limited by pipe diameter.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property Radius() As Double
            Get
                Return Parent.Radius
            End Get
            Set(ByVal value As Double)
                ' Subject to the parent's R > D/2 rule.
                Parent.Radius = value
            End Set
        End Property

        Private Function ShouldSerializeRadius() As Boolean
            Return False
        End Function

        <[ReadOnly](False)>
        <Browsable(True)>
        <cModelNamed.cCategoryAttribute("Meshing Options\1")>
        <cTabProperties.cDisplayNameAttribute("Number of Radial Meshes")>
        <cModelNamed.cDescriptionAttribute("Number of radial meshes. Must be at least 4 but not more than 64.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property NumMeshRadial() As Integer
            Get
                Return Parent.NumMeshRadial
            End Get
            Set(ByVal value As Integer)
                ' The 4 to 64 limit in the description is not checked in this wrapper; the value
                ' goes to the parent unchanged.
                Parent.NumMeshRadial = value
            End Set
        End Property

        Private Function ShouldSerializeNumMeshRadial() As Boolean
            Return False
        End Function

        <[ReadOnly](False)>
        <Browsable(True)>
        <cModelNamed.cCategoryAttribute("Meshing Options\1")>
        <cTabProperties.cDisplayNameAttribute("Mesh Size Along Length")>
        <cModelNamed.cDescriptionAttribute("Mesh size along length. Default is 10% of length L1 or L2, whichever is less.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property MeshSizeLong() As Double
            Get
                Return Parent.MeshSizeLong
            End Get
            Set(ByVal value As Double)
                ' Sets the mesh size that GetLocalMesh uses for both legs and for the bend count.
                Parent.MeshSizeLong = value
            End Set
        End Property

        Private Function ShouldSerializeMeshSizeLong() As Boolean
            Return False
        End Function

        <[ReadOnly](False)>
        <Browsable(False)>
        <cModelNamed.cCategoryAttribute("Meshing Options\1")>
        <cTabProperties.cDisplayNameAttribute("Has End Thickening")>
        <cModelNamed.cDescriptionAttribute("Has end thickening.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cYesNoTypeConverter))>
        <cUnitAttribute(cDisplayUnit.eType.YesNo)>
        Public Property HaveEndThickining As Boolean
            Get
                ' Hidden from the grid, but its value decides whether the two thickening
                ' properties below are shown.
                Return Parent.HaveEndThickining
            End Get
            Set(ByVal value As Boolean)
                Parent.HaveEndThickining = value
            End Set
        End Property

        Private Function ShouldSerializeHaveEndThickining() As Boolean
            Return False
        End Function

        <[ReadOnly](False)>
        <Browsable(False)>
        <cModelNamed.cCategoryAttribute("Meshing Options\1")>
        <cTabProperties.cDisplayNameAttribute("End Thickness")>
        <cModelNamed.cDescriptionAttribute("End thickness.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property EndThickness As Double
            Get
                Return Parent.EndThickness
            End Get
            Set(ByVal value As Double)
                ' Starts hidden; only UpdateBrowsableProperties can make it visible, together with
                ' ThickenedLength.
                Parent.EndThickness = value
            End Set
        End Property

        Private Function ShouldSerializeEndThickness() As Boolean
            Return False
        End Function

        <[ReadOnly](False)>
        <Browsable(False)>
        <cModelNamed.cCategoryAttribute("Meshing Options\1")>
        <cTabProperties.cDisplayNameAttribute("Thickened Length")>
        <cModelNamed.cDescriptionAttribute("Thickened length.")>
        <Editor(GetType(cCalculatorEditor), GetType(Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(cGlobalConverter))>
        Public Property ThickenedLength As Double
            Get
                Return Parent.ThickenedLength
            End Get
            Set(ByVal value As Double)
                Parent.ThickenedLength = value
            End Set
        End Property

        Private Function ShouldSerializeThickenedLength() As Boolean
            Return False
        End Function

        '= Implementation
        Friend Overrides Sub UpdateBrowsableProperties()
            ' Base visibility rules run first, and then both thickening properties are shown or
            ' hidden together according to HaveEndThickining.
            MyBase.UpdateBrowsableProperties()
            If Me.HaveEndThickining Then
                Me.SetBrowsable("EndThickness", True)
                Me.SetBrowsable("ThickenedLength", True)
            Else
                Me.SetBrowsable("EndThickness", False)
                Me.SetBrowsable("ThickenedLength", False)
            End If
        End Sub

        '= PROPERTY SORTING ====================================================

        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase

            Public Sub New(DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            Protected Overrides ReadOnly Property MyType As Type
                Get
                    ' Returns the wrapper type rather than the component, so display names for
                    ' these properties are tied to cTabProperties, while categories and
                    ' descriptions use the cModelNamed attributes.
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Sort the property names in the grid using this sorter. Defines the order and first class properties
        ''' </summary>
        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase

            Public Sub New()
                ' Names come from lambdas, so renaming a property keeps this list in step.
                ' Dimensions come first, then meshing options, then thickening; Name is not in the
                ' list.
                SortOrder = New String() {GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Diameter),
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Length1),
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Length2),
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Thickness),
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Radius),
                                          GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NumMeshRadial),
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MeshSizeLong),
                                          GetPropertyName(Of cTabProperties, Boolean)(Function(obj) obj.HaveEndThickining),
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.EndThickness),
                                          GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.ThickenedLength)}
            End Sub
        End Class
    End Class
#End Region '= Tab Properties ==========================================================

End Class
