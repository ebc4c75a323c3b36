Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D

<TypeConverter(GetType(cPlateRectangle.PropertyNameSorter)),
cClassID("18d14efc-3d99-4748-bda2-75590f57c718")>
Public Class cPlateRectangle
  Inherits cTemplateComponent

#Region "Constructors"
  ''' <summary>
  ''' Creates an instance and fills properties with their default values.
  ''' </summary>
  Public Sub New()
    Me.New(True)
  End Sub
  ''' <summary>
  ''' Creates an instance of the object.
  ''' </summary>
  ''' <param name="DoInitialize">When True, the properites are initialized.</param>
  Public Sub New(DoInitialize As Boolean)
    ' The base is told not to initialize. Initialize runs only when DoInitialize is True.
    MyBase.New(False) 'do not initialize
    If DoInitialize Then Initialize()
  End Sub
  ''' <summary>
  ''' Creates a copy of the passed object.
  ''' </summary>
  ''' <param name="value">The value to copy from.</param>
  Public Sub New(value As cPlateRectangle)
    ' The base is not initialized here because InitializeMeFrom copies the base properties
    ' first.
    MyBase.New(False) 'do not initialize
    Me.InitializeMeFrom(value)
  End Sub
#End Region 'Constructors

#Region "Initialize Me From..."
  ''' <summary>
  ''' Sets the propeties of Me the properties of inValue.
  ''' </summary>
  ''' <param name="inValue">The object to copy properties from.</param>
  Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
    MyBase.InitializeMeFrom(inValue) 'copy the basic props inherited
    Dim SetDefaultProps As Boolean = True
    If inValue IsNot Nothing Then
      Dim ivIsMe As cPlateRectangle = TryCast(inValue, cPlateRectangle)
      If ivIsMe IsNot Nothing Then
        SetDefaultProps = False 'dont set default props
        With ivIsMe
          Me.m_Width = .m_Width
          Me.m_Height = .m_Height
          Me.m_Thickness = .m_Thickness
          ' Mesh sizes are copied as stored. They are not recomputed from the copied width or
          ' height.
          Me.m_MaxMeshSizeW = .m_MaxMeshSizeW
          Me.m_MaxMeshSizeH = .m_MaxMeshSizeH
        End With 'ivIsMe
      End If
    End If
    ' Defaults are applied when inValue is Nothing or is not a cPlateRectangle. Base properties
    ' were already copied above in either case.
    If SetDefaultProps Then
      'copy properties from the default creator
      Me.Name = eComponentPlatesRectangular.PlateRectangle.ToString
      Me.m_Image = eComponentPlatesRectangular.PlateRectangle.ToString
      ' Defaults scale with xApp.ApproxLFactor, so they follow the length unit. With a factor of
      ' 1 the plate is 24 by 16 with thickness 1.
      Me.m_Width = 24 * xApp.ApproxLFactor
      Me.m_Height = 16 * xApp.ApproxLFactor
      Me.m_Thickness = 1 * xApp.ApproxLFactor
      ' This must come after the width and height are set. With W = 24 and H = 16 the mesh sizes
      ' become 2.4 and 1.6.
      Me.MaxMeshSizeW = Me.m_Width * 0.1
      Me.MaxMeshSizeH = Me.m_Height * 0.1
      Me.m_Category = eComponentCategories.PlatesRect
    End If
  End Sub
  ''' <summary>
  ''' Returns a copy of me as an object.
  ''' </summary>
  Public Overrides Function Clone() As cModelBase
    ' The copy constructor passes a cPlateRectangle, so fields are copied and no defaults are
    ' applied.
    Return New cPlateRectangle(Me)
  End Function
#End Region 'Initialize Me From...

#Region "Properties"
  ''' <summary>
  ''' Property backer for {Width}.
  ''' </summary>
  Private m_Width As Double
  ''' <summary>
  ''' Width of the plate.
  ''' </summary>
  <Browsable(False)>
  Public Property Width() As Double
    Get
      Return Me.m_Width
    End Get
    Set(value As Double)
      Me.m_Width = value
    End Set
  End Property
  ''' <summary>
  '''  Property backer for {Height}.
  ''' </summary>
  Private m_Height As Double
  ''' <summary>
  ''' Height of the plate.
  ''' </summary>
  <Browsable(False)>
  Public Property Height() As Double
    Get
      Return Me.m_Height
    End Get
    Set(value As Double)
      Me.m_Height = value
    End Set
  End Property
  ''' <summary>
  '''  Property backer for {Thickness}.
  ''' </summary>
  Private m_Thickness As Double
  ''' <summary>
  ''' Thickness of the plate.
  ''' </summary>
  <Browsable(False)>
  Public Property Thickness() As Double
    Get
      Return Me.m_Thickness
    End Get
    Set(value As Double)
      Me.m_Thickness = value
    End Set
  End Property

  ''' <summary>
  '''  Property backer for {Maximum Mesh Size W}.
  ''' </summary>
  Private m_MaxMeshSizeW As Double
  ''' <summary>
  ''' Mesh size along width. Default is 10% of plate width, W.
  ''' </summary>
  <Browsable(False)>
  Public Property MaxMeshSizeW() As Double
    Get
      Return Me.m_MaxMeshSizeW
    End Get
    Set(value As Double)
      Me.m_MaxMeshSizeW = value
    End Set
  End Property
  ''' <summary>
  '''  Property backer for {Maximum Mesh Size H}.
  ''' </summary>
  Private m_MaxMeshSizeH As Double
  ''' <summary>
  ''' Mesh size along height. Default is 10% of plate height, H.
  ''' </summary>
  <Browsable(False)>
  Public Property MaxMeshSizeH() As Double
    Get
      Return Me.m_MaxMeshSizeH
    End Get
    Set(value As Double)
      Me.m_MaxMeshSizeH = value
    End Set
  End Property
#End Region 'Properties

#Region "Read/Write Data"
  ''' <summary>
  ''' V1: Initial version
  ''' </summary>
  Private Const s_ClassVersion As Integer = 2
  ''' <summary>
  ''' Reads Me from a stream file.
  ''' </summary>
  ''' <param name="stream">The stream to read from.</param>
  Protected Overrides Sub ReadSelf(stream As IStreamRead)
    ' A missing stream throws before anything is read.
    If stream Is Nothing Then Throw New cException(cException.eType.StreamInvalid)
    With stream
      .ReadStart()
      Dim ivClassVersion As Integer
      .Read(NameOf(s_ClassVersion), ivClassVersion)
      ' Only versions 1 up to s_ClassVersion are accepted, so a stream written by a newer class
      ' version fails here instead of being misread.
      If ivClassVersion <= 0 OrElse ivClassVersion > cPlateRectangle.s_ClassVersion Then Throw New cException(cException.eType.StreamReadVersionFail)
      ' Every version carries the base class data after the version number; version 2 adds the
      ' plate's own fields after it.
      Select Case ivClassVersion
        Case Is <= 2
          MyBase.ReadSelf(stream)
          If ivClassVersion >= 2 Then
            .Read("Width", m_Width) : .Read("Height", m_Height) : .Read("Thickness", m_Thickness) : .Read("MaxMeshSizeW", m_MaxMeshSizeW)
            .Read("MaxMeshSizeH", m_MaxMeshSizeH)
          End If
        Case Else
          Throw New cException(cException.eType.StreamReadVersionFail)
      End Select
      .ReadEnd()
    End With 'stream
  End Sub
  ''' <summary>
  ''' Writes Me to a stream file.
  ''' </summary>
  ''' <param name="stream">The stream to write to.</param>
  Protected Overrides Sub WriteSelf(stream As IStreamWrite)
    ' A missing stream throws before anything is written.
    If stream Is Nothing Then Throw New cException(cException.eType.StreamInvalid)
    ' The write order is start, version, base data, fields, end. ReadSelf reads in the same order, so
    ' any new field must be added to both at the same point and s_ClassVersion raised.
    stream.WriteStart(Me.GetType.ToString)
    stream.Write(NameOf(s_ClassVersion), cPlateRectangle.s_ClassVersion)
    With stream
      MyBase.WriteSelf(stream)
      .Write("Width", m_Width) : .Write("Height", m_Height) : .Write("Thickness", m_Thickness) : .Write("MaxMeshSizeW", m_MaxMeshSizeW)
      .Write("MaxMeshSizeH", m_MaxMeshSizeH)
      .WriteEnd()
    End With 'stream
  End Sub
#End Region 'Read/Write Data

#Region "Locally Generate Mesh"

  ''' <summary>
  ''' Generates the layout edge points of the component.
  ''' </summary>
  ''' <returns>The local components as entities.</returns>
  Protected Overrides Function GetLocalMesh() As cGMEntities
    'Getting number of mesh subdivisions along the components width and height.
    Dim ivNuLengthTop As Integer = xMeshing.GetLinearMeshNumber(Me.m_Width, Me.m_MaxMeshSizeW, 2, 100000)
    Dim ivNuHeight As Integer = xMeshing.GetLinearMeshNumber(Me.m_Height, Me.m_MaxMeshSizeH, 2, 100000)

    'setting the mesh size
    Dim ivUDB1() As Double = xMeshing.GenerateRegularInterval(0.0, 1.0, ivNuLengthTop)
    Dim ivUDB2() As Double = xMeshing.GenerateRegularInterval(0.0, 1.0, ivNuHeight)

    ' Defining edge geometry. 
    ' Defining the top edge of the rectangle with centrre line along the X-axis
    Dim ivTopL As New cGMLine(-Me.m_Width / 2.0, -Me.m_Height / 2.0, 0.0, Me.m_Width / 2.0, -Me.m_Height / 2.0, 0.0, "") '  start and end nodes of the line on top side
    Dim ivPTB() As sPoint3D
    ivPTB = mPipingMeshing.PathFromLineUsingUnitInterval(ivTopL, ivUDB1)

    ' This edge is parallel to ivTopL at y = +H/2, from (-12, 8, 0) to (12, 8, 0) in the same
    ' example. It runs in the same -x to +x direction so its points line up with ivPTB.
    Dim ivRightL As New cGMLine(-Me.m_Width / 2.0, +Me.m_Height / 2.0, 0.0, Me.m_Width / 2.0, +Me.m_Height / 2.0, 0.0, "")  ' start and end nodes of the line on the opposite side
    Dim ivPT As sPoint3D() = mPipingMeshing.PathFromLineUsingUnitInterval(ivRightL, ivUDB1)

    ' Defining the left edge of the rectangle with centrre line along the Y-axis
    Dim ivLeftL As New cGMLine(-Me.m_Width / 2.0, -Me.m_Height / 2.0, 0.0, -Me.m_Width / 2.0, +Me.m_Height / 2.0, 0.0, "") '  start and end nodes of the line on left side
    Dim ivPL() As sPoint3D = mPipingMeshing.PathFromLineUsingUnitInterval(ivLeftL, ivUDB2)
    ' This edge lies at x = +W/2 and runs in the same -y to +y direction as ivLeftL, from (12,
    ' -8, 0) to (12, 8, 0).
    Dim ivRightLI As New cGMLine(+Me.m_Width / 2.0, -Me.m_Height / 2.0, 0.0, +Me.m_Width / 2.0, +Me.m_Height / 2.0, 0.0, "") ' start and end nodes of the line on right side
    Dim ivPLI() As sPoint3D = mPipingMeshing.PathFromLineUsingUnitInterval(ivRightLI, ivUDB2)
    ' The arguments go in pairs: the two width edges, then the two height edges, then the
    ' intervals matching each pair.
    Dim ivMyPoints As sPoint3D(,) = mPipingMeshing.GenPointsInRegionFromBoundary(ivPTB, ivPT, ivPL, ivPLI, ivUDB1, ivUDB2)
    ' Thickness is handed to the area mesh here. It does not change the in-plane point layout.
    Return xMeshing.GenerateAreaMeshFromPointArray(ivMyPoints, Me.m_Thickness)

  End Function

#End Region 'Locally Generate Mesh

#Region "Property Objects"
  ''' <summary>
  ''' Sets and Gets the object's UserProperties 
  ''' </summary>
  <Browsable(False)>
  Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
    Get
      ' Each read builds a new tab around Me, so grid edits write straight into this plate. The
      ' setter ignores assigned lists.
      Return New List(Of cSubProperyObject) From {New cTabProperties(Me, "Properties")}
    End Get
    Set(value As List(Of cSubProperyObject))
      ' do nothing.
    End Set
  End Property
#End Region 'Property Objects

#Region "Sub class"
  <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
  Private Class cTabProperties : Inherits cSubProperyObjectPiping
    <Browsable(False)>
    Public Property Parent As cPlateRectangle

    Public Sub New(inObj As cPlateRectangle, inCap As String)
      Me.Parent = inObj
      Me.Caption = inCap
      Me.UpdateBrowsableProperties()
    End Sub

    ''' <summary>
    ''' Inside cTabProperties, cDisplayName resolves to the nested
    ''' cTabProperties.cDisplayNameAttribute. Category and description are qualified explicitly
    ''' through cModelNamed.
    ''' </summary>
    <Browsable(True), [ReadOnly](False),
       cModelNamed.cCategoryAttribute("General\4"),
       cDisplayName("Name"),
       cModelNamed.cDescription("Name to identify the component in the sub model.")>
    Public Overrides Property Name() As String
      Get
        Return Me.Parent.Name
      End Get
      Set(value As String)
        Me.Parent.Name = value
      End Set
    End Property
    ''' <summary>
    ''' Returning False makes the property grid treat the value as not changed from default. The
    ''' same rule applies to the other ShouldSerialize functions below.
    ''' </summary>
    Private Function ShouldSerializeName() As Boolean
      Return False
    End Function
    ''' <summary>
    ''' Width of the plate.
    ''' </summary>
    <Browsable(True), [ReadOnly](False),
      cModelNamed.cCategoryAttribute("Dimensions\2"),
      cDisplayName("Width, W"),
      cModelNamed.cDescription("Width of the plate."),
      Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
      TypeConverter(GetType(cGlobalConverter))>
    Public Property Width As Double
      Get
        Return Me.Parent.Width
      End Get
      Set(value As Double)
        Me.Parent.Width = value
      End Set
    End Property

    Private Function ShouldSerializeWidth() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Height of the plate.
    ''' </summary>
    <Browsable(True), [ReadOnly](False),
      cModelNamed.cCategoryAttribute("Dimensions\2"),
      cDisplayName("Height, H"),
      cModelNamed.cDescription("Height of the plate."),
      Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
      TypeConverter(GetType(cGlobalConverter))>
    Public Property Height As Double
      Get
        Return Me.Parent.Height
      End Get
      Set(value As Double)
        Me.Parent.Height = value
      End Set
    End Property
    Private Function ShouldSerializeHeight() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Thickness of the plate.
    ''' </summary>
    <Browsable(True), [ReadOnly](False),
      cModelNamed.cCategoryAttribute("Dimensions\2"),
      cDisplayName("Plate Thickness"),
      cModelNamed.cDescription("Thickness of the plate."),
      Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
      TypeConverter(GetType(cGlobalConverter))>
    Public Property Thickness() As Double
      Get
        Return Me.Parent.Thickness
      End Get
      Set(value As Double)
        Me.Parent.Thickness = value
      End Set
    End Property
    Private Function ShouldSerializeThickness() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Mesh size along width. Default is 10% of plate width, W.
    ''' </summary>
    <Browsable(True), [ReadOnly](False),
      cModelNamed.cCategoryAttribute("Meshing Options\1"),
      cDisplayName("Mesh Size Along Width"),
      cModelNamed.cDescription("Mesh size along width. Default is 10% of plate width, W."),
      Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
      TypeConverter(GetType(cGlobalConverter))>
    Public Property MaxMeshSizeW() As Double
      Get
        Return Me.Parent.MaxMeshSizeW
      End Get
      Set(value As Double)
        Me.Parent.MaxMeshSizeW = value
      End Set
    End Property
    Private Function ShouldSerializeMaxMeshSizeW() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Mesh size along height. Default is 10% of plate height, H.
    ''' </summary>
    <Browsable(True), [ReadOnly](False),
      cModelNamed.cCategoryAttribute("Meshing Options\1"),
      cDisplayName("Mesh Size Along Height"),
      cModelNamed.cDescription("Mesh size along height. Default is 10% of plate height, H."),
      Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
      TypeConverter(GetType(cGlobalConverter))>
    Public Property MaxMeshSizeH() As Double
      Get
        Return Me.Parent.MaxMeshSizeH
      End Get
      Set(value As Double)
        Me.Parent.MaxMeshSizeH = value
      End Set
    End Property
    Private Function ShouldSerializeMaxMeshSizeH() As Boolean
      Return False
    End Function


    ''' <summary>
    ''' Updates the browsable attributes of the exposed properties.
    ''' </summary>
    Friend Overrides Sub UpdateBrowsableProperties()
      MyBase.UpdateBrowsableProperties() 'always call the base class
    End Sub 'UpdateBrowsableProperties

    ''' <summary>
    ''' Display names on the tab properties are keyed to cTabProperties rather than
    ''' cPlateRectangle.
    ''' </summary>
    Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase
      Public Sub New(ByVal DisplayText As String)
        MyBase.New(DisplayText)
      End Sub 'New
      Protected Overrides ReadOnly Property MyType() As Type
        Get
          Return GetType(cTabProperties)
        End Get
      End Property
    End Class 'cDisplayNameAttribute

    ''' <summary>
    ''' Sorts the category dropdowns in a specific order.
    ''' </summary>
    Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
      Public Sub New() 'define the sort order of the items
        MyBase.New()
        With Me 'specifiy the sort order by property name
          ' This sets the grid order to width, height, thickness, then the two mesh sizes. A
          ' renamed property is picked up through the lambdas.
          .SortOrder = New String() {.GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.Width),
                                     .GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.Height),
                                     .GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.Thickness),
                                     .GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.MaxMeshSizeW),
                                     .GetPropertyName(Of cTabProperties, Double)(Function(obj As cTabProperties) obj.MaxMeshSizeH)}
        End With 'me
      End Sub 'new
    End Class 'PropertyNameSorter

  End Class 'cTabProperties 

  ''' <summary>
  ''' Sorts the category dropdowns in a specific order.
  ''' </summary>
  Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
    Public Sub New() 'define the sort order of the items
      MyBase.New()
      ' The outer class sets no order of its own. Its editable properties are non-browsable and
      ' shown through cTabProperties.
      Me.SortOrder = New String() {}
    End Sub 'new
  End Class 'PropertyNameSorter

  Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase
    Public Sub New(ByVal Description As String)
      MyBase.New(Description)
    End Sub 'New
    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cPlateRectangle)
      End Get
    End Property
  End Class 'cDescriptionAttribute
  ''' <summary>
  ''' Adds the properties of this class to the category textual grid.
  ''' </summary>
  Public Class cCategoryAttribute : Inherits cCategoryAttributeBase
    ''' <summary>
    ''' Creates an instance of the class.
    ''' </summary>
    ''' <param name="CategoryData">The name of the property.</param>
    Public Sub New(CategoryData As String)
      MyBase.New(CategoryData)
    End Sub
    ''' <summary>
    ''' Must be overriden to return the type of the class.
    ''' </summary>
    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cPlateRectangle)
      End Get
    End Property
    ''' <summary>
    ''' The description as seen in the Category textual grid.
    ''' </summary>
    Public ReadOnly Property Description() As String
      Get
        Return cI18N.GT(MyBase.Category, Me.MyType.FullName)
      End Get
    End Property
  End Class 'cCategoryAttribute

  Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase
    Public Sub New(ByVal DisplayText As String)
      MyBase.New(DisplayText)
    End Sub 'New
    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cPlateRectangle)
      End Get
    End Property
  End Class 'cDisplayNameAttribute

  Public Class cUserTableAttribute : Inherits cUserTableAttributeBase
    Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
      MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
    End Sub 'New
    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cPlateRectangle)
      End Get
    End Property
  End Class 'cUserTableAttribute
#End Region 'Sub class

End Class 'cPlateRectangle
