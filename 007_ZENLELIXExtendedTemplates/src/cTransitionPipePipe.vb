Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia

<System.ComponentModel.TypeConverter(GetType(cTransitionPipePipe.PropertyNameSorter))>
<cClassID("d58ac587-7aa3-4145-ba59-d43da2feac95")>
Public Class cTransitionPipePipe
    Inherits cTemplateComponent

#Region "Class Implementation"

#Region "New and Initialization Code"


    ''' <summary>
    ''' Create a new cTransitionPipePipe component.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Me.New(True)
    End Sub
    ''' <summary>
    ''' With DoInitialize False, all six dimensions stay at the Double default 0. In that state the
    ''' diameter setters accept any positive value, and Thickness accepts no value until a
    ''' diameter is set.
    ''' </summary>
    Public Sub New(DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Me.Initialize()
    End Sub

    ''' <summary>
    ''' Copy Constructor. Creates a new object which is a copy of the value cTransitionPipePipe object.
    ''' </summary>
    ''' <param name="value">The cTransitionPipePipe object that is the source for this object.</param>
    ''' <remarks>Since the input argument has been instantiated (value is not NULL),
    ''' the base class initialization is performed with DoInitialize set to False, then 
    ''' this class is initialized with the source objects values.</remarks>
    Public Sub New(value As cTransitionPipePipe)
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Virtual function to initialize the current object from another object. This allows
    ''' the function to be called without deriving a new class from an existing class.
    ''' </summary>
    ''' <param name="inValue">The value, cast to its base class and then copied to this object.</param>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
        'The base class Assign method must be called FIRST before initializing this object!
        Call MyBase.InitializeMeFrom(inValue)
        ' Only a cTransitionPipePipe source clears this flag. Nothing, or any other cModelBase
        ' subclass, gets the base-class copy first and then the defaults below, so its Name and
        ' image key are overwritten.
        Dim DoInitialize As Boolean = True 'Set to true to call the Initialize code after assignment.
        If inValue IsNot Nothing Then
            Dim numValue = TryCast(inValue, cTransitionPipePipe)
            If numValue IsNot Nothing Then
                DoInitialize = False
                ' Fields are copied directly rather than through the setters, so no range check is
                ' reapplied and the result does not depend on the order of these lines.
                With numValue

                    'Add any new properties to be copied from the input object.
                    Me.m_Pipe1Dia = .m_Pipe1Dia
                    Me.m_Pipe2Dia = .m_Pipe2Dia
                    Me.m_Pipe1Len = .m_Pipe1Len
                    Me.m_JointLen = .m_JointLen
                    Me.m_Pipe2Len = .m_Pipe2Len
                    Me.m_Thickness = .m_Thickness

                End With
            End If
        End If

        'If anything fails above, or inValue is NULL, this will initialize the properties to defaults. 
        If DoInitialize Then

            ' The enum member name serves as both the Name and the image key, so renaming that
            ' member changes both strings.
            Me.Name = eComponentTransitions.TransitionPipePipe.ToString
            'Files.cComponentReference is the OLD class used this as its Index. 
            Me.m_Image = eComponentTransitions.TransitionPipePipe.ToString

            ' Defaults are also written to the fields, not the properties, for the same reason.
            ' They satisfy the setter rules, since 12 and 8 both exceed 2 x 0.4, and all are
            ' scaled by the same xApp.ApproxLFactor.
            Me.m_Pipe1Dia = 12 * xApp.ApproxLFactor
            Me.m_Pipe2Dia = 8 * xApp.ApproxLFactor
            Me.m_Pipe1Len = 12 * xApp.ApproxLFactor
            Me.m_JointLen = 6 * xApp.ApproxLFactor
            Me.m_Pipe2Len = 18 * xApp.ApproxLFactor
            Me.m_Thickness = 0.4 * xApp.ApproxLFactor

            'Set any other vars that need initialization, if any. 
            Me.m_EndThickness = 2 * Me.m_Thickness
            ' Like the end thickness above, this line and the mesh size below are derived from
            ' m_Thickness and m_JointLen, so they must stay after those assignments. With a factor
            ' of 1, end thickness and thickened length are 0.8 and the long mesh size is 6 x 0.2 =
            ' 1.2.
            Me.m_ThickenedLength = 2 * Me.m_Thickness
            Me.m_MeshSizeLong = m_JointLen * 0.2

            'The category documentation is located here (using GT):
            '"xApp.Catalog.Components.ExtendedTemplates.Transitions" 
            'The key used is the namespace "ZENLELIX.ExtendedTemplates".Transitions
            'Use this to quickly navigate to the category documentation.
            Me.m_Category = eComponentCategories.Transitions

        End If

    End Sub

    ''' <summary>
    ''' Return new cTransitionPipePipe object, as cModelBase. This function must be overriden in the 
    ''' derived class to return the correct type cModelBase. 
    ''' </summary>
    ''' <returns>Return new object, cloned from the original</returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As cModelBase
        Dim mdl As cModelBase

        ' The copy constructor carries the six dimensions over. The result is typed as cModelBase,
        ' so callers must cast back to reach these fields.
        mdl = New cTransitionPipePipe(Me)

        Return mdl
    End Function

#End Region

#Region "Public Properties Not in cPolyBase"

    '''Note: Properties can throw exceptions if the specified value is
    '''out of range. This is insure the sket is updated and remains consistent 
    '''with ALL properties.
    <Browsable(False)>
    Public Property Pipe1Dia As Double
        Get
            Return Me.m_Pipe1Dia
        End Get
        Set(value As Double)
            ' A diameter must be strictly greater than twice the current thickness, or the call is
            ' ignored silently. With thickness 0.4, 0.8 is dropped and 0.81 kept. Each setter
            ' checks the other's current value, so order matters: shrinking D1 to 0.5 while
            ' thickness is 0.4 only works if thickness is lowered first.
            If value > m_Thickness * 2 Then m_Pipe1Dia = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Pipe2Dia As Double
        Get
            Return Me.m_Pipe2Dia
        End Get
        Set(value As Double)
            If value > m_Thickness * 2 Then
                m_Pipe2Dia = value
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property Pipe1Len As Double
        Get
            Return Me.m_Pipe1Len
        End Get
        Set(value As Double)
            m_Pipe1Len = value
        End Set
    End Property

    <Browsable(False)>
    Public Property JointLen As Double
        Get
            Return Me.m_JointLen
        End Get
        Set(value As Double)
            m_JointLen = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Pipe2Len As Double
        Get
            Return Me.m_Pipe2Len
        End Get
        Set(value As Double)
            m_Pipe2Len = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Thickness As Double
        Get
            Return Me.m_Thickness
        End Get
        Set(value As Double)
            ' The limit uses the diameters as they stand now, so when both change, set the
            ' diameters before the thickness.
            Dim Minimandia = Math.Min(m_Pipe1Dia, m_Pipe2Dia)
            ' Thickness above zero and below half the smaller diameter is kept; any other value is
            ' dropped without an exception. With D1 = 12 and D2 = 8 the limit is 4, so 3.99 is
            ' accepted and 4 leaves the old value in place.
            If value > 0 AndAlso value < Minimandia / 2 Then Me.m_Thickness = value
        End Set
    End Property


#Region "Private Variables"

    Private m_Pipe1Dia As Double
    Private m_Pipe1Len As Double
    Private m_Pipe2Dia As Double
    Private m_Pipe2Len As Double
    Private m_JointLen As Double
    Private m_Thickness As Double

#End Region

#End Region

#Region "Streaming Overloads and Support"

    'New in V1.0.1
    Private Shadows Const s_ClassVersion As Integer = 2

    'This is new in V1.0.2! (Complete new style)
    'Replace inherited ReadSelf/WriteSelf in your class to stream DATA from your class
    'Save and Restore the base class first, if required, then save/restore your data.

    Protected Overrides Sub ReadSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamRead)
        'Make sure Stream is instantiated
        If stream Is Nothing Then Throw New cException(cException.eType.StreamNotInstantiated)
        With stream
            .ReadStart()
            Dim MyClassVersion As Integer
            ' The version is read straight after ReadStart and before the base data, mirroring
            ' WriteSelf. Changing the order on either side breaks reading of existing streams.
            .Read("s_ClassVersion", MyClassVersion)
            ' A version of 0, a negative version or one above s_ClassVersion (currently 2) is
            ' rejected, so a stream written by a newer class version is refused rather than partly
            ' read.
            If MyClassVersion <= 0 OrElse MyClassVersion > s_ClassVersion Then Throw New cException(cException.eType.VersionNotSupported)
            If MyClassVersion <= 2 Then
                MyBase.ReadSelf(stream) 'The inherited base class must be read first!      
                If MyClassVersion >= 2 Then
                    .Read("Pipe1Dia", m_Pipe1Dia) : .Read("Pipe1Len", m_Pipe1Len) : .Read("Pipe2Dia", m_Pipe2Dia) : .Read("Pipe2Len", m_Pipe2Len)
                    .Read("JointLen", m_JointLen) : .Read("Thickness", m_Thickness)
                End If
            Else
                Throw New cException(cException.eType.VersionNotSupported)
            End If
            .ReadEnd()
        End With
    End Sub

    Protected Overrides Sub WriteSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamWrite)
        'Make sure Stream is instantiated
        If stream Is Nothing Then Throw New cException(cException.eType.StreamNotInstantiated)
        ' The block opened here must be closed by WriteEnd after the version, base data and fields,
        ' matching the ReadStart and ReadEnd pair in ReadSelf.
        stream.WriteStart(Me.GetType.ToString)
        'We always write the latest version (currently 2).
        stream.Write("s_ClassVersion", s_ClassVersion)
        'The inherited base class must be written first, so the base
        'class (Base) properties are known when this new class's properties are set.
        'This allows validation or reading the current state. 
        With stream
            MyBase.WriteSelf(stream)
            .Write("Pipe1Dia", m_Pipe1Dia) : .Write("Pipe1Len", m_Pipe1Len) : .Write("Pipe2Dia", m_Pipe2Dia) : .Write("Pipe2Len", m_Pipe2Len)
            .Write("JointLen", m_JointLen) : .Write("Thickness", m_Thickness)
            .WriteEnd()
        End With
    End Sub

    Protected Overrides Function GetLocalMesh() As NAUtil.Gr3D.cGMEntities
        ' The mesh routine takes radii, so the defaults give R1 = 6 and R2 = 4 times the length
        ' factor.
        Dim R1 = m_Pipe1Dia / 2
        Dim R2 = m_Pipe2Dia / 2
        ' The circumferential division count comes from the pipe 1 diameter only, and that single
        ' count is passed for both pipes and the joint.
        Dim numA = xMeshing.GetAngularMeshNumber(m_Pipe1Dia, Me.m_NumMeshRadial)
        Return xMeshing.MeshPipeToPipeJoint(R1, R2, m_Pipe1Len, m_JointLen, m_Pipe2Len, m_MeshSizeLong, numA, m_Thickness, m_CloseEnds)
    End Function

#End Region


#Region "The Class Property Grid"

    ''' <summary>
    ''' The sub properties displayed when the top level property of this class
    ''' is selected. Sub properties are defined by the cTransitionPipePipe.cTabProperties class
    ''' defined in this class, below. Multiple sub objects can be defined, which are displayed
    ''' on tabs in the lower portion of the Properties Grid.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' A new list and a new tab are built on every read, so edits to the returned list are
            ' not kept, and the setter discards its value. The tab writes through Parent to this
            ' component.
            Dim lst As New List(Of cSubProperyObject)
            'Add any number of sub property objects to display in their own tabs.
            Dim tab As New cTabProperties(Me, "Properties")
            lst.Add(tab)
            Return lst
        End Get
        Set(value As List(Of cSubProperyObject))
            'donothing
        End Set
    End Property
    Public Class PropertyNameSorter
        Inherits ZenvoTia.cPropertyNameSorterBase
        Public Sub New()
            'Providing an array of names is optional, 
            Me.SortOrder = New String() {}
        End Sub
    End Class


    ''' <summary>
    ''' Add exception handling to all descriptions.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cTransitionPipePipe)
            End Get
        End Property
    End Class


    Public Class cCategoryAttribute
        Inherits cCategoryAttributeBase
        Public Sub New(ByVal CategoryData As String)
            MyBase.New(CategoryData)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cTransitionPipePipe)
            End Get
        End Property
        Public ReadOnly Property Description As String
            Get
                ' The category string is translated through cI18N.GT, with the owning type's full
                ' name as the second argument.
                Return ZenvoTia.cI18N.GT(MyBase.Category, MyType.FullName)
            End Get
        End Property
    End Class

#Region " Choose Attribute NOT Required if overloads present in class definition "

    ''' <summary>
    ''' Add exception handling to all descriptions.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class cDisplayNameAttribute
        Inherits cDisplayNameAttributeBase

        Public Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cTransitionPipePipe)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Add exception handling to all UserTable defintions.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class cUserTableAttribute
        Inherits cUserTableAttributeBase
        Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
            MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(cTransitionPipePipe)
            End Get
        End Property
    End Class

#End Region

    ''' <summary>
    ''' The class defining the property grid display and setting of the properties.
    ''' Select attributes for each overridden sub property.
    ''' </summary>
    ''' <remarks></remarks>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObjectPiping

        <Browsable(False)>
        Public Property Parent As cTransitionPipePipe

        ''' <summary>
        ''' The sub-object constructor. Note the existence of the Parent property UNCHECKED!
        ''' </summary>
        ''' <param name="inObj"></param>
        ''' <param name="inCap"></param>
        ''' <remarks></remarks>
        Public Sub New(inObj As cTransitionPipePipe, inCap As String)
            ' Parent must be set before UpdateBrowsableProperties, which reads HaveEndThickining
            ' through it. A Nothing inObj fails at that call.
            Me.Parent = inObj
            Me.Caption = inCap
            Me.UpdateBrowsableProperties()
        End Sub

        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategoryAttribute("General\4")>
        <cDisplayNameAttribute("Name")>
        <cDescriptionAttribute("Name to identify the component in the sub model.")>
        Public Overrides Property Name As String
            Get
                Return Parent.Name
            End Get
            Set(value As String)
                Parent.Name = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False means the grid never shows the value as changed from a default, and
        ''' designer serialization skips it. The same holds for every ShouldSerialize function
        ''' below.
        ''' </summary>
        Private Function ShouldSerializeName() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Pipe1 Diameter, D1")>
        <cDescriptionAttribute("Diameter of pipe 1. Limited by the thickness.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property Pipe1Dia As Double
            Get
                Return Parent.Pipe1Dia
            End Get
            Set(value As Double)
                Parent.Pipe1Dia = value
            End Set
        End Property
        Private Function ShouldSerializePipe1Dia() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Pipe2 Diameter, D2")>
        <cDescriptionAttribute("Diameter of pipe 2. Limited by the thickness.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property Pipe2Dia As Double
            Get
                Return Parent.Pipe2Dia
            End Get
            Set(value As Double)
                Parent.Pipe2Dia = value
            End Set
        End Property
        Private Function ShouldSerializePipe2Dia() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Pipe1 Length, L1")>
        <cDescriptionAttribute("Length of pipe 1.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property Pipe1Len As Double
            Get
                Return Parent.Pipe1Len
            End Get
            Set(value As Double)
                Parent.Pipe1Len = value
            End Set
        End Property
        Private Function ShouldSerializePipe1Len() As Boolean
            Return False
        End Function


        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Joint Length, L2")>
        <cDescriptionAttribute("Length of the joint.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property JointLen As Double
            Get
                Return Parent.JointLen
            End Get
            Set(value As Double)
                Parent.JointLen = value
            End Set
        End Property
        Private Function ShouldSerializeJointLen() As Boolean
            Return False
        End Function


        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Pipe2 Length, L3")>
        <cDescriptionAttribute("Length of pipe 2.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property Pipe2Len As Double
            Get
                Return Parent.Pipe2Len
            End Get
            Set(value As Double)
                Parent.Pipe2Len = value
            End Set
        End Property
        Private Function ShouldSerializePipe2Len() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategoryAttribute("Dimensions\2")>
        <cDisplayNameAttribute("Thickness")>
        <cDescriptionAttribute("Thickness of the pipe. Limited by the diameter of pipe 1 and pipe 2.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property Thickness As Double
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

        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategoryAttribute("Meshing Options\1")>
        <cDisplayNameAttribute("Number of Radial Meshes")>
        <cDescriptionAttribute("Number of radial meshes. Must be at least 4 but not more than 64.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property NumMeshRadial As Integer
            Get
                Return Parent.NumMeshRadial
            End Get
            Set(value As Integer)
                Parent.NumMeshRadial = value
            End Set
        End Property
        Private Function ShouldSerializeNumMeshRadial() As Boolean
            Return False
        End Function

        <Browsable(True)>
        <[ReadOnly](False)>
        <cCategoryAttribute("Meshing Options\1")>
        <cDisplayNameAttribute("Mesh Size Along Length")>
        <cDescriptionAttribute("Mesh size along length. Default is 10 % of length L2.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property MeshSizeLong As Double
            Get
                Return Parent.MeshSizeLong
            End Get
            Set(value As Double)
                Parent.MeshSizeLong = value
            End Set
        End Property
        Private Function ShouldSerializeMeshSizeLong() As Boolean
            Return False
        End Function


        <Browsable(False)>
        <[ReadOnly](False)>
        <cCategoryAttribute("Meshing Options\1")>
        <cDisplayNameAttribute("Has End Thickening")>
        <cDescriptionAttribute("Has end thickening.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cYesNoTypeConverter))>
        <cUnit(cDisplayUnit.eType.NoFormatSpecified)>
        Public Property HaveEndThickining As Boolean
            Get
                Return Parent.HaveEndThickining
            End Get
            Set(value As Boolean)
                Parent.HaveEndThickining = value
            End Set
        End Property
        Private Function ShouldSerializeHaveEndThickining() As Boolean
            Return False
        End Function

        <Browsable(False)>
        <[ReadOnly](False)>
        <cCategoryAttribute("Meshing Options\1")>
        <cDisplayNameAttribute("End Thickness")>
        <cDescriptionAttribute("End thickness.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property EndThickness As Double
            Get
                Return Parent.EndThickness
            End Get
            Set(value As Double)
                Parent.EndThickness = value
            End Set
        End Property
        Private Function ShouldSerializeEndThickness() As Boolean
            Return False
        End Function

        <Browsable(False)>
        <[ReadOnly](False)>
        <cCategoryAttribute("Meshing Options\1")>
        <cDisplayNameAttribute("Thickened Length")>
        <cDescriptionAttribute("Thickened length.")>
        <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <TypeConverter(GetType(ZenvoTia.cGlobalConverter))>
        Public Property ThickenedLength As Double
            Get
                Return Parent.ThickenedLength
            End Get
            Set(value As Double)
                Parent.ThickenedLength = value
            End Set
        End Property
        Private Function ShouldSerializeThickenedLength() As Boolean
            Return False
        End Function


        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()

            ' EndThickness and ThickenedLength are declared non-browsable and are shown only while
            ' HaveEndThickining is True.
            If Me.HaveEndThickining Then
                Me.SetBrowsable("EndThickness", True)
                Me.SetBrowsable("ThickenedLength", True)
            Else
                Me.SetBrowsable("EndThickness", False)
                Me.SetBrowsable("ThickenedLength", False)
            End If


        End Sub

        ''' <summary>
        ''' Inside cTabProperties this nested class hides the outer cDisplayNameAttribute, so
        ''' display names on the tab properties resolve with cTabProperties as their type.
        ''' </summary>
        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        'Note: This must be public (not just Friend) for the GetPropertName function.
        Public Class PropertyNameSorter
            Inherits ZenvoTia.cPropertyNameSorterBase
            Public Sub New()
                ' This array sets the grid order, so Pipe2Len (L3) appears before JointLen (L2).
                ' The names come from lambdas, so renaming a property keeps this list in step at
                ' compile time.
                Me.SortOrder = New String() {
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Pipe1Dia),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Pipe2Dia),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Pipe1Len),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Pipe2Len),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.JointLen),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Thickness),
                    GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NumMeshRadial),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MeshSizeLong),
                    GetPropertyName(Of cTabProperties, Boolean)(Function(obj) obj.HaveEndThickining),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.EndThickness),
                    GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.ThickenedLength)
                }
            End Sub
        End Class

    End Class

#End Region

#End Region

End Class
