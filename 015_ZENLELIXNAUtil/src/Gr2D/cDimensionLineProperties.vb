Namespace Gr2D
''' <summary>
''' Holds the two arrow-end types and the line and text drawing properties for dimension lines, and
''' reads and writes them in its own versioned block.
''' </summary>
<cDimensionLineProperties.cClassTypeTextAttribute("Dimension Line Properties", GetType(Common.cBaseObject), 0, True)>
<System.ComponentModel.TypeConverter(GetType(cDimensionLineProperties.PropertyNameSorter))>
Public Class cDimensionLineProperties
  Inherits ZENLELIX.NAUtil.Common.cBaseObject
#Region "Constructor"
  Public Sub New()
    Me.New(True)
  End Sub
  ''' <summary>
  ''' Passing False skips Initialize so that a copy can fill the fields itself.
  ''' </summary>
  Public Sub New(ByVal DoInitialize As Boolean)
    MyBase.New()
    If DoInitialize Then Me.Initialize()
  End Sub
  ''' <summary>
  ''' Copy constructor that makes a copy of the input for Me (not a clone, it copies in all values for Me)
  ''' </summary>
  ''' <param name="value">The object to duplicate</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal value As cDimensionLineProperties)
    ' The values are copied in before SetContainers and CommonToUpdate run, so those see the
    ' copied state.
    MyBase.New(False)
    Me.InitializeMeFrom(value) 'call the initialize me from
    Me.SetContainers()
    Me.CommonToUpdate()
  End Sub

  ''' <summary>
  ''' Arrow1 and Arrow2 keep their enum default of 0 here.
  ''' </summary>
  Public Sub New(ByVal inLineColor As System.Drawing.Color, ByVal inLineWidth As Double, ByVal inTextColor As System.Drawing.Color, ByVal inTextName As String, ByVal inTextSize As Double)
    m_DrawProps = New cShapeDrawProperties(inLineColor, inLineWidth)
    m_TextProps = New cTextProperties(inTextColor, inTextName, inTextSize)
  End Sub

  ''' <summary>
  ''' Stores clones rather than the caller's own instances, so both inputs must not be Nothing.
  ''' </summary>
  Public Sub New(ByVal inDrawProps As cShapeDrawProperties, ByVal inTextProps As cTextProperties)
    m_DrawProps = DirectCast(inDrawProps.Clone(), cShapeDrawProperties)
    m_TextProps = DirectCast(inTextProps.Clone(), cTextProperties)
  End Sub
#End Region
#Region "Public Shared Arrays and constants"
#End Region
#Region "Data Members"
  Private m_Arrow1 As Common.eArrowHeadTypes
  Private m_Arrow2 As Common.eArrowHeadTypes
  Private m_DrawProps As cShapeDrawProperties
  Private m_TextProps As cTextProperties
#End Region
#Region "Declarations needed for all classes"
  ''' <summary>
  ''' ReadSelf rejects any stored version above this and any version other than 1, so raising this
  ''' needs a matching read branch.
  ''' </summary>
  Private Const s_ClassVersion As Integer = 1 'to ensure each version of this model can be supported in the read/write as the model changes
  Private m_InitializeModelDependentItems As Boolean 'so that validation on load does not occur
  Private Const CategoryParameters As String = "Parameters\4"

#Region "Class"
  ''' <summary>
  ''' Initialize the class (this is not a New that is not shared)
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
    ' Anything that is not a cDimensionLineProperties, including Nothing, gets default arrows and
    ' new property objects.
    Dim RunDefaultIni As Boolean = True
    MyBase.InitializeMeFrom(inValue)
    m_InitializeModelDependentItems = True
    If inValue IsNot Nothing Then
      Dim IsMe As cDimensionLineProperties = TryCast(inValue, cDimensionLineProperties)
      If IsMe IsNot Nothing Then
        RunDefaultIni = False
        ' The flag is first forced True, then overwritten by the source's value when copying.
        m_InitializeModelDependentItems = IsMe.m_InitializeModelDependentItems
        'initializeme items
        m_Arrow1 = IsMe.m_Arrow1
        m_Arrow2 = IsMe.m_Arrow2
        ' The source's DrawProps and TextProps are cloned without a check, so they must not be
        ' Nothing.
        m_DrawProps = CType(IsMe.m_DrawProps.Clone, cShapeDrawProperties)
        m_TextProps = CType(IsMe.m_TextProps.Clone, cTextProperties)
      End If
    End If
    If RunDefaultIni = True Then
      ' Assigning Nothing to an enum gives its zero value.
      m_Arrow1 = Nothing
      m_Arrow2 = Nothing
      m_DrawProps = New cShapeDrawProperties
      m_TextProps = New cTextProperties
    End If
  End Sub
  ''' <summary>
  ''' Initialize items that are dependent on the model (or analysis or record to list)
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub InitializeModelDependentItems()
    MyBase.InitializeModelDependentItems()
  End Sub
  ''' <summary>
  ''' Verify all data is correct (no N/A or invalid values in fields that should contain values), but does not check child objects
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides Sub CheckSelf()
    MyBase.CheckSelf()
  End Sub
  ''' <summary>
  ''' Implement the ICloneable interface
  ''' </summary>
  Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
    Return New cDimensionLineProperties(Me) 'call the copy constructor
  End Function
#End Region

#Region "Init"
  '''<summary>Arrow end type</summary>
  <System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False)>
  <cDescriptionAttribute("Arrow1")>
  <cDisplayNameAttribute("Arrow1")>
  <cCategory(CategoryParameters)>
  Public Property Arrow1() As Common.eArrowHeadTypes
    Get
      Return m_Arrow1
    End Get
    Set(ByVal value As Common.eArrowHeadTypes)
      m_Arrow1 = value
    End Set
  End Property
  ''' <summary>
  ''' The property grid and designer find this method by its name, ShouldSerialize plus the property
  ''' name, so renaming the property needs this renamed too. WriteSelf does not consult it and still
  ''' writes the arrows.
  ''' </summary>
  Private Function ShouldSerializeArrow1() As Boolean
    Return False 'Should not save this value, so it cannot be read or written, because the reader may crash
  End Function
  '''<summary>Arrow end type</summary>
  <System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False)>
  <cDescriptionAttribute("Arrow2")>
  <cDisplayNameAttribute("Arrow2")>
  <cCategory(CategoryParameters)>
  Public Property Arrow2() As Common.eArrowHeadTypes
    Get
      Return m_Arrow2
    End Get
    Set(ByVal value As Common.eArrowHeadTypes)
      m_Arrow2 = value
    End Set
  End Property
  Private Function ShouldSerializeArrow2() As Boolean
    Return False 'Should not save this value, so it cannot be read or written, because the reader may crash
  End Function
  '''<summary>Default drawing properties to use</summary>
  <System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False)>
  <cDescriptionAttribute("Draw Props")>
  <cDisplayNameAttribute("Draw Props")>
  <cCategory(CategoryParameters)>
  Public Property DrawProps() As cShapeDrawProperties
    Get
      Return m_DrawProps
    End Get
    Set(ByVal value As cShapeDrawProperties)
      m_DrawProps = value
    End Set
  End Property
  Private Function ShouldSerializeDrawProps() As Boolean
    Return False 'Should not save this value, so it cannot be read or written, because the reader may crash
  End Function
  '''<summary>Default text drawing properties to use</summary>
  <System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False)>
  <cDescriptionAttribute("Text Props")>
  <cDisplayNameAttribute("Text Props")>
  <cCategory(CategoryParameters)>
  Public Property TextProps() As cTextProperties
    Get
      Return m_TextProps
    End Get
    Set(ByVal value As cTextProperties)
      m_TextProps = value
    End Set
  End Property
  Private Function ShouldSerializeTextProps() As Boolean
    Return False 'Should not save this value, so it cannot be read or written, because the reader may crash
  End Function
#End Region
#Region "Read/Write to disk"
  ''' <summary>
  ''' Read data from stream
  ''' </summary>
  ''' <param name="stream">Stream to read from</param>
  ''' <remarks></remarks>
  Protected Overrides Sub ReadSelf(stream As ZENLELIX.ZenvoTia.IStreamRead)
    Dim myClassVersion As Integer
    Dim myArrow As Integer

    ' Fields must be read in the same order WriteSelf writes them: version, base data, Arrow1,
    ' Arrow2, DrawProps, TextProps.
    If stream Is Nothing Then Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.BadArgument)
    With stream
      .ReadStart()
      .Read("s_ClassVersion", myClassVersion)
      If myClassVersion > s_ClassVersion Then Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.BadFormat)
      If myClassVersion = 1 Then
        MyBase.ReadSelf(stream)
        ' Seeded with the current value and passed through Integer, because the stream reads and
        ' writes the enum as an Integer.
        myArrow = CInt(m_Arrow1)
        .Read("m_Arrow1", myArrow)
        m_Arrow1 = CType(myArrow, Common.eArrowHeadTypes)
        myArrow = CInt(m_Arrow2)
        .Read("m_Arrow2", myArrow)
        m_Arrow2 = CType(myArrow, Common.eArrowHeadTypes)
        ' Reads into the existing objects, so DrawProps and TextProps must already be created
        ' before ReadSelf runs.
        CType(m_DrawProps, ZENLELIX.ZenvoTia.cModelBase).Read(stream)
        CType(m_TextProps, ZENLELIX.ZenvoTia.cModelBase).Read(stream)
      Else
        'old class version, not supported
        Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.BadFormat)
      End If
      .ReadEnd()
    End With
  End Sub
  ''' <summary>
  ''' Write data from stream
  ''' </summary>
  ''' <param name="stream">Stream to write to</param>
  ''' <remarks></remarks>
  Protected Overrides Sub WriteSelf(stream As ZENLELIX.ZenvoTia.IStreamWrite)
    If stream Is Nothing Then Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.BadArgument)
    stream.WriteStart(Me.GetType.ToString)
    ' The version is written before the base data because ReadSelf checks it before reading
    ' anything else.
    stream.Write("s_ClassVersion", s_ClassVersion)
    With stream
      MyBase.WriteSelf(stream)
      .Write("m_Arrow1", CInt(m_Arrow1))
      .Write("m_Arrow2", CInt(m_Arrow2))
      CType(m_DrawProps, ZENLELIX.ZenvoTia.cModelBase).Write(stream)
      CType(m_TextProps, ZENLELIX.ZenvoTia.cModelBase).Write(stream)
      .WriteEnd()
    End With
  End Sub
#End Region
#End Region
#Region "User Level Commands"

#Region "Property Sorter"
  Public Class PropertyNameSorter
    Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase
    Public Sub New()
      'build from very most base to last derived here
      ReDim SortOrder(-1)
    End Sub
  End Class
#End Region
  ''' <summary>
  ''' Nested attribute classes are found before outer types of the same name, so the attributes on
  ''' this class's properties bind to these. Each MyType points them at this class.
  ''' </summary>
  Public Class cDescriptionAttribute : Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase
    Public Sub New(ByVal Description As String)
      MyBase.New(Description)
    End Sub
    Protected Overrides ReadOnly Property MyType() As System.Type
      Get
        Return GetType(cDimensionLineProperties)
      End Get
    End Property
  End Class
  Public Class cCategoryAttribute : Inherits ZENLELIX.ZenvoTia.cCategoryAttributeBase
    Public Sub New(ByVal CategoryData As String)
      MyBase.New(CategoryData)
    End Sub
    Protected Overrides ReadOnly Property MyType() As System.Type
      Get
        Return GetType(cDimensionLineProperties)
      End Get
    End Property
    Public ReadOnly Property Description() As String
      Get
        Return ZenvoTia.cI18N.GT(Category, MyType.FullName)
      End Get
    End Property
  End Class
  Public Class cDisplayNameAttribute : Inherits ZENLELIX.ZenvoTia.cDisplayNameAttributeBase
    Public Sub New(ByVal DisplayText As String)
      MyBase.New(DisplayText)
    End Sub
    Protected Overrides ReadOnly Property MyType() As System.Type
      Get
        Return GetType(cDimensionLineProperties)
      End Get
    End Property
  End Class
  Public Class cUserTableAttribute : Inherits ZENLELIX.ZenvoTia.cUserTableAttributeBase
    Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
      MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
    End Sub
    Protected Overrides ReadOnly Property MyType() As System.Type
      Get
        Return GetType(cDimensionLineProperties)
      End Get
    End Property
  End Class
  Public Class cClassTypeTextAttribute : Inherits ZENLELIX.ZenvoTia.cClassTypeTextAttributeBase
    Public Sub New(ByVal typeText As String, Optional ByVal baseType As System.Type = Nothing,
                   Optional ByVal sortOrder As Integer = 0, Optional isDefaultType As Boolean = False)
      MyBase.New(typeText, baseType, sortOrder, isDefaultType)
    End Sub
    Protected Overrides ReadOnly Property MyType() As System.Type
      Get
        Return GetType(cDimensionLineProperties)
      End Get
    End Property
  End Class

#End Region
#Region "Other Related Key (routines) Routines and items pertaining to this class"

#End Region
End Class
End Namespace
