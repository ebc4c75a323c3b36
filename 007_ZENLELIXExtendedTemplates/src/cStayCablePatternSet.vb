' Stores the stay-cable layout of a bridge component: a pattern type, a material, a default cable
' diameter and three cable patterns, one default plus one each for the back span and the main
' span. Copies made through Clone or the copy constructor get their own clones of the patterns,
' while the property setters and the multi-argument constructors keep the pattern objects they are
' given. ReadSelf and WriteSelf must handle the class version, the base data and the fields in the
' same order. Geometry, frames and cables come from the two span patterns only, back span first.
' The nested cTabProperties class exposes the fields to the property dialog and writes edits
' straight back to the owning object.
Imports ZENLELIX.ZenvoTia
Imports System.ComponentModel
Imports ZENLELIX.NAUtil.Gr3D

<TypeConverter(GetType(cStayCablePatternSet.PropertyNameSorter)), ZenvoTia.cClassID("c6e29741-4435-4114-aae9-6f4e40edac1a")>
Public Class cStayCablePatternSet
  Inherits cBridgeComponent

  Private Const s_ClassVersion As Integer = 2
  Private m_PatternType As StayCablePatternTypes
  Private m_Material As String
  Private m_DefDiameter As Double
  Private m_DefSet As cStayCablePattern
  Private m_BackSpanSet As cStayCablePattern
  Private m_MainSpanSet As cStayCablePattern
#Region "Constructor & InitializeMeFrom"
  Public Sub New()
    ' Passes True, so a plain construction runs the base Initialize.
    Me.New(True)
  End Sub
  Public Sub New(DoInitialize As Boolean)
    ' Calls the base with False here, so initialization happens either through the base Initialize
    ' below or not at all.
    MyBase.New(False)
    If DoInitialize Then
      MyBase.Initialize()
    End If
  End Sub
  Public Sub New(value As cStayCablePatternSet)
    MyBase.New(False)
    ' The fields are filled from value by InitializeMeFrom. If value is Nothing, the fields get
    ' the defaults there.
    InitializeMeFrom(value)
  End Sub
  Public Sub New(inMaterail As String, inDefDiameter As Double, inDefSet As cStayCablePattern)
    ' m_PatternType is not assigned here, so it keeps the enum's default value.
    m_Material = inMaterail
    m_DefDiameter = inDefDiameter
    m_DefSet = inDefSet
    ' Each span gets its own clone of inDefSet, so editing one span does not change the other or
    ' the default. m_DefSet itself keeps the caller's object. A Nothing inDefSet throws here.
    m_BackSpanSet = inDefSet.Clone
    m_MainSpanSet = inDefSet.Clone
  End Sub
  Public Sub New(inMaterail As String, inDefDiameter As Double, inDefSet As cStayCablePattern, inBackSpanSet As cStayCablePattern, inMainSpanSet As cStayCablePattern)
    ' All three patterns are stored as given. If the caller passes the same object twice, the two
    ' fields share that object.
    m_Material = inMaterail
    m_DefDiameter = inDefDiameter
    m_DefSet = inDefSet
    m_BackSpanSet = inBackSpanSet
    m_MainSpanSet = inMainSpanSet
  End Sub

  Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)

    ' The base state is copied first, and then this class's own fields.
    MyBase.InitializeMeFrom(inValue)

    Dim DoInit As Boolean = True
    If (inValue IsNot Nothing) Then
      ' TryCast yields Nothing for any other cModelBase subtype. That case, like a Nothing
      ' inValue, falls through to the defaults below.
      Dim tVal As cStayCablePatternSet = TryCast(inValue, cStayCablePatternSet)
      If (tVal IsNot Nothing) Then
        DoInit = False
        Me.m_PatternType = tVal.m_PatternType
        Me.m_Material = tVal.m_Material
        Me.m_DefDiameter = tVal.m_DefDiameter
        ' The three patterns are cloned, so a copy made through Clone and its source do not
        ' share pattern objects.
        Me.m_DefSet = If(tVal.m_DefSet Is Nothing, Nothing, tVal.m_DefSet.Clone)
        Me.m_BackSpanSet = If(tVal.m_BackSpanSet Is Nothing, Nothing, tVal.m_BackSpanSet.Clone)
        Me.m_MainSpanSet = If(tVal.m_MainSpanSet Is Nothing, Nothing, tVal.m_MainSpanSet.Clone)
      End If
    End If
    ' These are the defaults: a harp pattern, "Steel", diameter 0.1, three empty patterns and the
    ' matching image.
    If (DoInit) Then
      m_PatternType = StayCablePatternTypes.Harp
      m_Material = "Steel"
      m_DefDiameter = 0.1
      m_DefSet = New cStayCablePattern()
      m_BackSpanSet = New cStayCablePattern()
      m_MainSpanSet = New cStayCablePattern()
      ImageName = "Cables_Harp"
    End If

  End Sub

  Public Overrides Function Clone() As cModelBase
    ' Cloning goes through the copy constructor, so the clone gets its own pattern objects.
    Return New cStayCablePatternSet(Me)
  End Function

#End Region '.. Constructor & InitializeMeFrom

  ''' <summary>
  ''' Hidden from the property grid. The same value is shown through cTabProperties instead.
  ''' </summary>
  <Browsable(False)>
  Public Property PatternType() As StayCablePatternTypes
    Get
      Return Me.m_PatternType
    End Get
    Set(Value As StayCablePatternTypes)
      Me.m_PatternType = Value
    End Set
  End Property

  <Browsable(False)>
  Public Property Material() As String
    Get
      Return Me.m_Material
    End Get
    Set(Value As String)
      Me.m_Material = Value
    End Set
  End Property

  <Browsable(False)>
  Public Property DefDiameter() As Double
    Get
      Return Me.m_DefDiameter
    End Get
    Set(Value As Double)
      Me.m_DefDiameter = Value
    End Set
  End Property

  <Browsable(False)>
  Public Property DefSet() As cStayCablePattern
    Get
      Return Me.m_DefSet
    End Get
    Set(Value As cStayCablePattern)
      ' The setters store the reference with no clone and no validation. The two span patterns are
      ' not rebuilt from the new default.
      Me.m_DefSet = Value
    End Set
  End Property

  <Browsable(False)>
  Public Property BackSpanSet() As cStayCablePattern
    Get
      Return Me.m_BackSpanSet
    End Get
    Set(Value As cStayCablePattern)
      Me.m_BackSpanSet = Value
    End Set
  End Property

  <Browsable(False)>
  Public Property MainSpanSet() As cStayCablePattern
    Get
      Return Me.m_MainSpanSet
    End Get
    Set(Value As cStayCablePattern)
      Me.m_MainSpanSet = Value
    End Set
  End Property


  ''' <summary>
  ''' Reading must mirror WriteSelf exactly: start, class version, base data, own fields (from
  ''' version 2), end.
  ''' </summary>
  Protected Overrides Sub ReadSelf(stream As IStreamRead)

    ' A null stream throws before anything is read.
    If stream Is Nothing Then Throw New cException(cException.eType.NullArg)

    With stream
      .ReadStart()
      Dim ClassVersion As Integer
      .Read("s_ClassVersion", ClassVersion)

      ' Versions below 1, or newer than this class writes, throw before any data is read. For
      ' example, a stored version of 3 fails here while s_ClassVersion is 2.
      If (ClassVersion <= 0) OrElse (ClassVersion > s_ClassVersion) Then Throw New cException(cException.eType.UnknownVersionRead)

      Select Case ClassVersion
        ' Version 1 data holds only the base part. The six fields keep whatever values they had
        ' before the read, usually the defaults set at construction.
        Case 1
          MyBase.ReadSelf(stream)
        Case 2
          ' This is the most recent version
          MyBase.ReadSelf(stream)
          ' The reads follow the exact order of the writes in WriteSelf. Reordering either side
          ' would put values into the wrong fields.
          .Read("PatternType", m_PatternType) : .Read("Material", m_Material) : .Read("DefDiameter", m_DefDiameter)
          .Read("DefSet", m_DefSet) : .Read("BackSpanSet", m_BackSpanSet) : .Read("MainSpanSet", m_MainSpanSet)
        Case Else
          Throw New cException(cException.eType.UnknownVersionRead)
      End Select

      .ReadEnd()
    End With

  End Sub

  ''' <summary>
  ''' The class version, the base data, then the pattern type, material, default diameter and the
  ''' three patterns are written.
  ''' </summary>
  Protected Overrides Sub WriteSelf(stream As IStreamWrite)

    If stream Is Nothing Then Throw New cException(cException.eType.NullArg)

    ' The start marker carries the runtime type name, and the current class version is always
    ' written. That makes every new write a version-2 record.
    stream.WriteStart(Me.GetType.ToString)
    stream.Write("s_ClassVersion", s_ClassVersion)

    With stream
      ' The base data goes between the version and the fields, which matches where ReadSelf reads
      ' it.
      MyBase.WriteSelf(stream)
      .Write("PatternType", m_PatternType) : .Write("Material", m_Material) : .Write("DefDiameter", m_DefDiameter)
      .Write("DefSet", m_DefSet) : .Write("BackSpanSet", m_BackSpanSet) : .Write("MainSpanSet", m_MainSpanSet)
      .WriteEnd()
    End With

  End Sub

#Region "Geometric Representation"

  ''' <summary>
  ''' The mesh holds the back-span entities and then the main-span entities. DefSet adds nothing to
  ''' the mesh. A Nothing span pattern throws here.
  ''' </summary>
  Public Overrides Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities
    Dim towerMesh As New cGMEntities(0)
    towerMesh.Add(m_BackSpanSet.GetGeometicMesh(inDS))
    towerMesh.Add(m_MainSpanSet.GetGeometicMesh(inDS))
    Return towerMesh
  End Function

  Public Overrides Function GetFrameObjects() As List(Of cSAPFrame)
    Dim frmList As New List(Of cSAPFrame)
    ' Back-span frames come first, followed by main-span frames. The same order is used for the
    ' cables below.
    frmList.AddRange(m_BackSpanSet.GetFrameObjects)
    frmList.AddRange(m_MainSpanSet.GetFrameObjects)
    Return frmList
  End Function

  Public Overrides Function GetCableObjects() As List(Of cSAPCable)
    Dim cblList As New List(Of cSAPCable)
    cblList.AddRange(m_BackSpanSet.GetCableObjects)
    cblList.AddRange(m_MainSpanSet.GetCableObjects)
    Return cblList
  End Function

#End Region '.. Geometric Representation

#Region "Property dialog functionality"
  ''' <summary>
  ''' Used for property dialog RH
  ''' </summary>
  <Browsable(False)>
  Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
    Get
      ' A new wrapper around this object is built on every get, so the dialog always edits live
      ' data through Parent.
      Return New List(Of cSubProperyObject) From {New cTabProperties(Me)}
    End Get
    Set(value As List(Of cSubProperyObject))
      ' no - settable property at this level
    End Set
  End Property

#Region "Need to have class specific RH attributes"

  Public Class PropertyNameSorter
    Inherits cPropertyNameSorterBase
    ' list all properties and methods that should show up at this level
    Public Sub New()

      ' The empty order here leaves the sorting to the cTabProperties level.
      SortOrder = {}

    End Sub
  End Class
  Public Class cDescriptionAttribute
    Inherits cDescriptionAttributeBase

    Public Sub New(Description As String)
      MyBase.New(Description)
    End Sub

    Protected Overrides ReadOnly Property MyType As Type
      Get
        ' MyType ties these attribute classes to cStayCablePatternSet, so the base attribute
        ' classes work on this type.
        Return GetType(cStayCablePatternSet)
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
        Return GetType(cStayCablePatternSet)
      End Get
    End Property

    Public ReadOnly Property Description As String
      Get
        ' The text comes from cI18N.GT, given the Category and this class's full type name.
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
        Return GetType(cStayCablePatternSet)
      End Get
    End Property
  End Class

  Public Class cUserTableAttribute
    Inherits cUserTableAttributeBase

    Public Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
      MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
    End Sub
    Protected Overrides ReadOnly Property MyType As Type
      Get
        Return GetType(cStayCablePatternSet)
      End Get
    End Property
  End Class

#End Region 'Need to have class specific RH attributes


  <Browsable(False)>
  <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
  Private Class cTabProperties
    Inherits cSubProperyObject

    Protected Const CategoryGeneral = "General\4"
    Protected Const CategoryDefaultCablesPattern = "Default Cables Pattern\3"
    Protected Const CategoryBackSpanCablesPattern = "Back Span Cables Pattern\2"
    Protected Const CategoryMainSpanCablesPattern = "Main Span Cables Pattern\1"

    <Browsable(False)>
    Public Property Parent As cStayCablePatternSet
    Public Sub New(inObj As cStayCablePatternSet, Optional inCap As String = "Properties")
      ' Parent must be set before UpdateBrowsableProperties runs.
      Parent = inObj
      Caption = inCap
      UpdateBrowsableProperties()
    End Sub

    <Browsable(True)>
    <[ReadOnly](False)>
    <cDisplayNameAttribute("Pattern Type")>
    <ZenvoTia.cModelNamed.cDescription("Pattern Type.")>
    <TypeConverter(GetType(cEnumTypeConverter))>
    Property PatternType() As StayCablePatternTypes
      Get
        Return Parent.PatternType
      End Get
      Set(Value As StayCablePatternTypes)
        Parent.PatternType = Value
      End Set
    End Property
    ''' <summary>
    ''' By the System.ComponentModel ShouldSerialize convention, returning False reports the value
    ''' as unchanged from its default. The grid therefore never shows it in bold. All six
    ''' ShouldSerialize functions below follow this pattern.
    ''' </summary>
    Private Function ShouldSerializePatternType() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cCategory(CategoryGeneral)>
    <cDisplayNameAttribute("Material Type")>
    <cDescription("Material Type to be used for this Pier.")>
    Property Material() As String
      Get
        Return Parent.Material
      End Get
      Set(Value As String)
        Parent.Material = Value
      End Set
    End Property
    Private Function ShouldSerializeMaterial() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cCategory(CategoryGeneral)>
    <cDisplayNameAttribute("Default Cable Diameter")>
    <cDescription("Used to initialize all cable diameters.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Property DefDiameter() As Double
      Get
        Return Parent.DefDiameter
      End Get
      Set(Value As Double)
        Parent.DefDiameter = Value
      End Set
    End Property
    Private Function ShouldSerializeDefDiameter() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cCategory(CategoryDefaultCablesPattern)>
    <cDisplayNameAttribute("Default Cable Pattern")>
    <cDescription("Used to define and initialize cable pattern for both sides of the pylon.")>
    Property DefSet() As cStayCablePattern
      Get
        Return Parent.DefSet
      End Get
      Set(Value As cStayCablePattern)
        ' The pattern is replaced by reference, and BackSpanSet and MainSpanSet are not touched.
        Parent.DefSet = Value
      End Set
    End Property
    Private Function ShouldSerializeDefSet() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cCategory(CategoryBackSpanCablesPattern)>
    <cDisplayNameAttribute("Back Span Cables Pattern")>
    <cDescription("Used to edit the cable pattern on back span side.")>
    Property BackSpanSet() As cStayCablePattern
      Get
        Return Parent.BackSpanSet
      End Get
      Set(Value As cStayCablePattern)
        Parent.BackSpanSet = Value
      End Set
    End Property
    Private Function ShouldSerializeBackSpanSet() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cCategory(CategoryMainSpanCablesPattern)>
    <cDisplayNameAttribute("Main Span Cables Pattern")>
    <cDescription("Used to edit the cable pattern on main span side.")>
    Property MainSpanSet() As cStayCablePattern
      Get
        Return Parent.MainSpanSet
      End Get
      Set(Value As cStayCablePattern)
        Parent.MainSpanSet = Value
      End Set
    End Property
    Private Function ShouldSerializeMainSpanSet() As Boolean
      Return False
    End Function

    Friend Overrides Sub UpdateBrowsableProperties()
      ' Only the base behaviour runs, because no properties here change visibility.
      MyBase.UpdateBrowsableProperties()

      ' no additional browsable properties here

    End Sub


    ''' <summary>
    ''' Inside cTabProperties, this nested attribute shadows the outer one. The display names above
    ''' therefore resolve against cTabProperties, not cStayCablePatternSet.
    ''' </summary>
    Public Class cDisplayNameAttribute
      Inherits cDisplayNameAttributeBase

      Public Sub New(DisplayText As String)
        MyBase.New(DisplayText)
      End Sub

      Protected Overrides ReadOnly Property MyType As Type
        Get
          Return GetType(cTabProperties)
        End Get
      End Property
    End Class

    Public Class PropertyNameSorter ' property sorting exercised at this level
      Inherits cPropertyNameSorterBase
      ' must list all properties that need to be exercised at this level
      Public Sub New()

        ' Lists the six properties in the order the sorter uses. A property that is added to
        ' cTabProperties also needs an entry here.
        SortOrder = {
          GetPropertyName(Function(obj As cTabProperties) obj.PatternType),
          GetPropertyName(Function(obj As cTabProperties) obj.Material),
          GetPropertyName(Function(obj As cTabProperties) obj.DefDiameter),
          GetPropertyName(Function(obj As cTabProperties) obj.DefSet),
          GetPropertyName(Function(obj As cTabProperties) obj.BackSpanSet),
          GetPropertyName(Function(obj As cTabProperties) obj.MainSpanSet)
        }

      End Sub
    End Class

  End Class

#End Region 'Property dialog functionality


End Class
