' Holds a bridge component's stay-cable layout: a pattern type, a material name, a default cable
' diameter, and three cable patterns (a default one, one for the back span and one for the main
' span). An instance either gets default values, with the diameter scaled to the database length
' unit, or copies another set through InitializeMeFrom, which Clone also uses. Serialization
' writes a class version, then the six fields in a fixed order, then the base data, and ReadSelf
' must read them back in that same order. Mesh, frame and cable output join the back span results
' and then the main span results. The nested tab class sends property-grid edits straight to this
' object's fields.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D

<TypeConverter(GetType(cStayCablePatternSet.PropertyNameSorter)), _
cClassIDAttribute("c6e29741-4435-4114-aae9-6f4e40edac1a")> _
Public Class cStayCablePatternSet
  Inherits cBridgeComponent

  ''' <summary>
  ''' WriteSelf writes this number and ReadSelf rejects any stream version at or below zero or above
  ''' it, so raise it whenever the serialized field list changes.
  ''' </summary>
  Const s_ClassVersion As Integer = 2

#Region " Dependent on Version"

  ''' <summary>
  ''' The field order in ReadSelf and WriteSelf must match each other, since values are read back by
  ''' sequence as well as by name.
  ''' </summary>
  Private m_PatternType As StayCablePatternTypes

  Private m_Material As String

  Private m_DefDiameter As Double
  ''' <summary>
  ''' The three-argument constructor uses this as a template that is cloned into both span patterns,
  ''' but no mesh, frame or cable output reads it.
  ''' </summary>
  Private m_DefSet As cStayCablePattern
  Private m_BackSpanSet As cStayCablePattern
  Private m_MainSpanSet As cStayCablePattern

#End Region '' Dependent on Version

#Region " Constructor"

  ''' <summary>
  ''' Passes True, so the new instance goes through Initialize instead of keeping bare field
  ''' defaults.
  ''' </summary>
  Public Sub New()
    Me.New(True)
  End Sub

  ''' <summary>
  ''' The base is built with False. When DoInitialize is False, every field keeps its language
  ''' default, so all pattern references are Nothing until they are assigned or read from a stream.
  ''' </summary>
  Public Sub New(ByVal DoInitialize As Boolean)
    MyBase.New(False)
    If DoInitialize Then Initialize()

  End Sub

  ''' <summary>
  ''' Copy constructor: the base is built without initializing, and InitializeMeFrom then copies the
  ''' input's state, cloning its patterns.
  ''' </summary>
  Public Sub New(ByVal value As cStayCablePatternSet)
    MyBase.New(False)
    InitializeMeFrom(value)
  End Sub

  ''' <summary>
  ''' MyBase.New is not called explicitly here, so the base's parameterless constructor runs
  ''' implicitly, and m_PatternType keeps the enum's default. Each span gets its own clone of
  ''' inDefSet, but m_DefSet holds the caller's object itself, so later changes to that object show
  ''' through DefSet.
  ''' </summary>
  Public Sub New(ByVal inMaterail As String, ByVal inDefDiameter As Double, ByVal inDefSet As cStayCablePattern)
    m_Material = inMaterail
    m_DefDiameter = inDefDiameter
    m_DefSet = inDefSet
    m_BackSpanSet = CType(inDefSet.Clone, cStayCablePattern)
    m_MainSpanSet = CType(inDefSet.Clone, cStayCablePattern)

  End Sub

  ''' <summary>
  ''' All three patterns are stored by reference without cloning, so this set shares them with the
  ''' caller.
  ''' </summary>
  Public Sub New(ByVal inMaterail As String, ByVal inDefDiameter As Double, ByVal inDefSet As cStayCablePattern, ByVal inBackSpanSet As cStayCablePattern, ByVal inMainSpanSet As cStayCablePattern)
    m_Material = inMaterail
    m_DefDiameter = inDefDiameter
    m_DefSet = inDefSet
    m_BackSpanSet = inBackSpanSet
    m_MainSpanSet = inMainSpanSet
  End Sub

#End Region '' Constructor

  ''' <summary>
  ''' A Nothing input, or one that is not a cStayCablePatternSet, falls back to the defaults
  ''' below. A matching input has every field copied, and the pattern objects are cloned so the
  ''' copy does not share them with the input.
  ''' </summary>
  Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
    ' The base state is copied first, so the fields below, or the defaults, are applied on top of
    ' it.
    MyBase.InitializeMeFrom(inValue)
    Dim blnCreateDefault As Boolean = True

    If inValue Is Nothing Then
    Else
      Dim ipSet As cStayCablePatternSet = TryCast(inValue, cStayCablePatternSet)
      If ipSet Is Nothing Then
      Else
        blnCreateDefault = False
        m_PatternType = ipSet.m_PatternType
        m_Material = ipSet.m_Material
        m_DefDiameter = ipSet.m_DefDiameter
        ' A pattern is cloned only when the source has one, and a Nothing pattern stays Nothing in
        ' the copy.
        m_DefSet = If(ipSet.m_DefSet Is Nothing, Nothing, CType(ipSet.m_DefSet.Clone, cStayCablePattern))
        m_BackSpanSet = If(ipSet.m_BackSpanSet Is Nothing, Nothing, CType(ipSet.m_BackSpanSet.Clone, cStayCablePattern))
        m_MainSpanSet = If(ipSet.m_MainSpanSet Is Nothing, Nothing, CType(ipSet.m_MainSpanSet.Clone, cStayCablePattern))
      End If
    End If

    ' The default path sets the unit-dependent diameter first, then Harp, "Steel", three empty
    ' patterns and the image name.
    If blnCreateDefault Then
      InitializeDefaultValues()

      m_PatternType = StayCablePatternTypes.Harp
      m_Material = "Steel"
      m_DefSet = New cStayCablePattern
      m_BackSpanSet = New cStayCablePattern
      m_MainSpanSet = New cStayCablePattern
      Me.ImageName = "Cables_Harp"
    End If

  End Sub

  ''' <summary>
  ''' Sets the default diameter to 6 inches for imperial units and 0.1 m for metric units, expressed
  ''' in the database length unit. A unit outside the five listed cases leaves m_DefDiameter
  ''' unchanged.
  ''' </summary>
  Private Sub InitializeDefaultValues()
    Dim ipFactor As Double = 1.0#

    Select Case xApp.WorkUnits.DBLengthUnit
      Case eLengthUnitType.Inch, eLengthUnitType.Feet
        If xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Feet Then
          ' Example: in Feet the factor is 1/12, so the diameter becomes 6 × 1/12 = 0.5.
          ipFactor = 1.0# / 12.0#
        Else
          ipFactor = 1.0#
        End If
        m_DefDiameter = 6.0# * ipFactor
      Case eLengthUnitType.Millimeter, eLengthUnitType.Centimeter, eLengthUnitType.Meter
        If xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Meter Then
          ipFactor = 1.0#
        ElseIf xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Centimeter Then
          ' Example: in Centimeter the diameter becomes 0.1 × 100 = 10, and in Millimeter it
          ' becomes 0.1 × 1000 = 100.
          ipFactor = 100.0#
        Else
          ipFactor = 1000.0#
        End If
        m_DefDiameter = 0.1 * ipFactor
    End Select
  End Sub

  ''' <summary>
  ''' Goes through the copy constructor, so the returned set owns cloned patterns instead of sharing
  ''' them.
  ''' </summary>
  Public Overrides Function Clone() As cModelBase
    Return New cStayCablePatternSet(Me)
  End Function


  <Browsable(False)> Public Property PatternType As StayCablePatternTypes
    Get
      Return m_PatternType
    End Get
    Set(ByVal value As StayCablePatternTypes)
      m_PatternType = value
    End Set
  End Property

  <Browsable(False)> Public Property Material As String
    Get
      Return m_Material
    End Get
    Set(ByVal value As String)
      m_Material = value
    End Set
  End Property

  <Browsable(False)> Public Property DefDiameter As Double
    Get
      Return m_DefDiameter
    End Get
    Set(ByVal value As Double)
      m_DefDiameter = value
    End Set
  End Property

  <Browsable(False)> Public Property DefSet As cStayCablePattern
    Get
      Return m_DefSet
    End Get
    Set(ByVal value As cStayCablePattern)
      m_DefSet = value
    End Set
  End Property

  <Browsable(False)> Public Property BackSpanSet As cStayCablePattern
    Get
      Return m_BackSpanSet
    End Get
    Set(ByVal value As cStayCablePattern)
      m_BackSpanSet = value
    End Set
  End Property

  <Browsable(False)> Public Property MainSpanSet As cStayCablePattern
    Get
      Return m_MainSpanSet
    End Get
    Set(ByVal value As cStayCablePattern)
      m_MainSpanSet = value
    End Set
  End Property

  ''' <summary>
  ''' Reads in exactly the order that WriteSelf writes: the version, this class's six fields, the
  ''' base data, then the end marker.
  ''' </summary>
  Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)

    If stream Is Nothing Then Throw New cException(cException.eType.BadInput)
    With stream
      .ReadStart()
      Dim ipClassVersion As Integer
      .Read("s_ClassVersion", ipClassVersion)

      If ipClassVersion <= 0 OrElse ipClassVersion > s_ClassVersion Then Throw New cException(cException.eType.VersionNotSupported)

      ' The six fields exist only in version 2 streams. A version 1 stream skips them, so the
      ' fields keep whatever values the instance already had.
      If ipClassVersion >= 2 Then
        .Read("PatternType", m_PatternType)
        .Read("Material", m_Material)
        .Read("DefDiameter", m_DefDiameter)
        .Read("DefSet", m_DefSet)
        .Read("BackSpanSet", m_BackSpanSet)
        .Read("MainSpanSet", m_MainSpanSet)
      End If
      ' The base data comes after this class's fields, the same order WriteSelf uses.
      If ipClassVersion <= 2 Then
        MyBase.ReadSelf(stream)
      Else
        Throw New cException(cException.eType.VersionNotSupported)
      End If

      .ReadEnd()
    End With

  End Sub

  ''' <summary>
  ''' Writes the start tag with the runtime type name, then the version, the six fields, the base
  ''' data and the end marker. ReadSelf depends on this order.
  ''' </summary>
  Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)

    If stream Is Nothing Then Throw New cException(cException.eType.BadInput)
    ' GetType returns the runtime type even when called through MyBase, so a derived instance
    ' writes its own type name here.
    stream.WriteStart(MyBase.GetType.ToString)
    stream.Write("s_ClassVersion", s_ClassVersion)

    With stream
      .Write("PatternType", m_PatternType)
      .Write("Material", m_Material)
      .Write("DefDiameter", m_DefDiameter)
      .Write("DefSet", m_DefSet)
      .Write("BackSpanSet", m_BackSpanSet)
      .Write("MainSpanSet", m_MainSpanSet)
      MyBase.WriteSelf(stream)

      .WriteEnd()
    End With

  End Sub

  ''' <summary>
  ''' Joins the back span mesh and then the main span mesh, so both patterns must be set. DefSet
  ''' draws nothing.
  ''' </summary>
  Public Overrides Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities
    Dim ipList As New cGMEntities
    ipList.Add(m_BackSpanSet.GetGeometicMesh(inDS))
    ipList.Add(m_MainSpanSet.GetGeometicMesh(inDS))

    Return ipList

  End Function

  ''' <summary>
  ''' Frames come from the back span first and the main span second, so the list order follows that
  ''' span order.
  ''' </summary>
  Public Overrides Function GetFrameObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSAPFrames
    Dim ipList As New cSAPFrames
    ipList.AddRange(m_BackSpanSet.GetFrameObjects(inOpts, inMod))
    ipList.AddRange(m_MainSpanSet.GetFrameObjects(inOpts, inMod))
    Return ipList
  End Function

  ''' <summary>
  ''' Built the same way as the frames: back span cables are added first, then main span cables.
  ''' </summary>
  Public Overrides Function GetCableObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSAPCables
    Dim ipList As New cSAPCables
    ipList.AddRange(m_BackSpanSet.GetCableObjects(inOpts, inMod))
    ipList.AddRange(m_MainSpanSet.GetCableObjects(inOpts, inMod))
    Return ipList
  End Function

  ''' <summary>
  ''' Each read builds a new list holding one tab that wraps this object, and the setter discards
  ''' whatever value it is given.
  ''' </summary>
  <Browsable(False)> _
   Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
    Get
      Dim ipTabs As New List(Of cSubProperyObject)
      ipTabs.Add(New cTabProperties(Me, "Properties"))
      Return ipTabs
    End Get
    Set(value As List(Of cSubProperyObject))

    End Set
  End Property

  ''' <summary>
  ''' Class to sort property names without Browsable Attribute
  ''' </summary>
  Public Class PropertyNameSorter
    Inherits cPropertyNameSorterBase
    ''' <summary>
    ''' The empty sort order means no property order is set for the outer class itself.
    ''' </summary>
    Public Sub New()
      SortOrder = New String() {}
    End Sub
  End Class

#Region "cAttributes"
  ''' <summary>
  ''' These attribute classes report this type through MyType, which ties attribute text on this
  ''' class's members to this type.
  ''' </summary>
  Public Class cDescriptionAttribute
    Inherits cDescriptionAttributeBase

    Public Sub New(ByVal Description As String)
      MyBase.New(Description)
    End Sub

    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cStayCablePatternSet)
      End Get
    End Property
  End Class

  Public Class cCategoryAttribute
    Inherits cCategoryAttributeBase

    Public Sub New(ByVal CategoryData As String)
      MyBase.New(CategoryData)
    End Sub

    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cStayCablePatternSet)
      End Get
    End Property

    Public ReadOnly Property Description() As String
      Get
        ' Passes the category text together with this type's full name to cI18N.GT and returns the
        ' result.
        Return cI18N.GT(MyBase.Category, MyType.FullName)
      End Get
    End Property

  End Class

  Public Class cDisplayNameAttribute
    Inherits cDisplayNameAttributeBase

    Public Sub New(ByVal DisplayText As String)
      MyBase.New(DisplayText)
    End Sub

    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cStayCablePatternSet)
      End Get
    End Property
  End Class

  Public Class cUserTableAttribute
    Inherits cUserTableAttributeBase

    Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
      MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
    End Sub

    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cStayCablePatternSet)
      End Get
    End Property
  End Class
#End Region 'cAttributes

#Region " Tab Properties "
  ''' <summary>
  ''' Property-grid wrapper whose properties all read and write Parent directly, so grid edits
  ''' change the live object immediately, with no copy or commit step.
  ''' </summary>
  <TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
Private Class cTabProperties
    Inherits cSubProperyObject

    Protected Const CategoryGeneral As String = "General\4"
    Protected Const CategoryDefaultCablesPattern As String = "Default Cables Pattern\3"
    Protected Const CategoryBackSpanCablesPattern As String = "Back Span Cables Pattern\2"
    Protected Const CategoryMainSpanCablesPattern As String = "Main Span Cables Pattern\1"

    <Browsable(False)> _
Public Property Parent As cStayCablePatternSet

    Public Sub New(ByVal inObj As cStayCablePatternSet, ByVal inCap As String)
      ' Parent must be set before UpdateBrowsableProperties runs, because every property getter
      ' reads through it.
      Me.Parent = inObj
      Me.Caption = inCap
      UpdateBrowsableProperties()
    End Sub

    ''' <summary>
    ''' Unlike the other five properties, this one has no cCategory attribute.
    ''' </summary>
    <Browsable(True), [ReadOnly](False), _
cDisplayName("Pattern Type"), _
cDescription("Pattern Type.")> _
    <TypeConverter(GetType(cEnumTypeConverter))> _
    Public Property PatternType As StayCablePatternTypes
      Get
        Return Me.Parent.PatternType
      End Get
      Set(value As StayCablePatternTypes)
        Me.Parent.PatternType = value
      End Set
    End Property

    ''' <summary>
    ''' By the PropertyGrid's ShouldSerialize naming convention, returning False means the grid
    ''' never treats this value as changed from a default. The other ShouldSerialize methods below
    ''' work the same way.
    ''' </summary>
    Private Function ShouldSerializePatternType() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False), _
cCategory(CategoryGeneral), _
cDisplayName("Material Type"), _
cDescription("Material Type to be used for this Pier.")>
    Public Property Material As String
      Get
        Return Me.Parent.Material
      End Get
      Set(value As String)
        Me.Parent.Material = value
      End Set
    End Property

    Private Function ShouldSerializeMaterial() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' The editor and converter types control how the grid edits and shows the diameter. Changing
    ''' it later does not update cable diameters that were already set in the patterns.
    ''' </summary>
    <Browsable(True), [ReadOnly](False), _
cCategory(CategoryGeneral), _
cDisplayName("Default Cable Diameter"), _
cDescription("Used to initialize all cable diameters."), _
Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
TypeConverter(GetType(cGlobalConverter))> _
    Public Property DefDiameter As Double
      Get
        Return Me.Parent.DefDiameter
      End Get
      Set(value As Double)
        Me.Parent.DefDiameter = value
      End Set
    End Property

    Private Function ShouldSerializeDefDiameter() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Setting this replaces only the default pattern reference. Neither span pattern is re-cloned
    ''' from it.
    ''' </summary>
    <Browsable(True), [ReadOnly](False), _
cCategory(CategoryDefaultCablesPattern), _
cDisplayName("Default Cable Pattern"), _
cDescription("Used to define and initialize cable pattern for both sides of the pylon.")> _
    Public Property DefSet As cStayCablePattern
      Get
        Return Me.Parent.DefSet
      End Get
      Set(value As cStayCablePattern)
        Me.Parent.DefSet = value
      End Set
    End Property

    Private Function ShouldSerializeDefSet() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Assigns the grid's object itself to the parent without cloning it.
    ''' </summary>
    <Browsable(True), [ReadOnly](False), _
cCategory(CategoryBackSpanCablesPattern), _
cDisplayName("Back Span Cables Pattern"), _
cDescription("Used to edit the cable pattern on back span side.")> _
    Public Property BackSpanSet As cStayCablePattern
      Get
        Return Me.Parent.BackSpanSet
      End Get
      Set(value As cStayCablePattern)
        Me.Parent.BackSpanSet = value
      End Set
    End Property

    Private Function ShouldSerializeBackSpanSet() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False), _
cCategory(CategoryMainSpanCablesPattern), _
cDisplayName("Main Span Cables Pattern"), _
cDescription("Used to edit the cable pattern on main span side.")> _
    Public Property MainSpanSet As cStayCablePattern
      Get
        Return Me.Parent.MainSpanSet
      End Get
      Set(value As cStayCablePattern)
        Me.Parent.MainSpanSet = value
      End Set
    End Property

    Private Function ShouldSerializeMainSpanSet() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Adds nothing beyond the base behaviour and is kept only as an override point.
    ''' </summary>
    Friend Overrides Sub UpdateBrowsableProperties()
      MyBase.UpdateBrowsableProperties()
    End Sub

    ''' <summary>
    ''' Nested here so that display names on this tab's properties resolve against cTabProperties
    ''' through MyType.
    ''' </summary>
    Public Class cDisplayNameAttribute
      Inherits cDisplayNameAttributeBase

      Public Sub New(ByVal DisplayText As String)
        MyBase.New(DisplayText)
      End Sub

      Protected Overrides ReadOnly Property MyType() As Type
        Get
          Return GetType(cTabProperties)
        End Get
      End Property
    End Class

    ''' <summary>
    ''' Class to sort property names without Browsable Attribute
    ''' </summary>
    Public Class PropertyNameSorter
      Inherits cPropertyNameSorterBase
      ''' <summary>
      ''' Fixes the grid order to match the declarations. The names come from lambdas instead of
      ''' literal strings, so they follow any property rename.
      ''' </summary>
      Public Sub New()
        SortOrder = New String() {GetPropertyName(Of cTabProperties, StayCablePatternTypes)(Function(obj) obj.PatternType), _
                                  GetPropertyName(Of cTabProperties, String)(Function(obj) obj.Material), _
                                  GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.DefDiameter), _
                                  GetPropertyName(Of cTabProperties, cStayCablePattern)(Function(obj) obj.DefSet), _
                                  GetPropertyName(Of cTabProperties, cStayCablePattern)(Function(obj) obj.BackSpanSet), _
                                  GetPropertyName(Of cTabProperties, cStayCablePattern)(Function(obj) obj.MainSpanSet)}
      End Sub
    End Class


  End Class

#End Region '' Tab Properties

End Class
