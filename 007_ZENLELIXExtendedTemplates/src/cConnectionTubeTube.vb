' Describes a tube-to-tube connection component: a main tube given by width, height, two lengths
' and a wall thickness, a branch given by width, height, length and wall thickness, and an angle.
' The dimensions live in private fields. Their setters silently reject values that would break the
' wall-to-side relations, so the order of edits matters. InitializeMeFrom either copies the fields
' from another instance or fills in defaults scaled by xApp.ApproxLFactor, and ReadSelf/WriteSelf
' stream them after the base data. The nested cTabProperties wraps one instance for a property
' grid, forwards every property to it, fixes the display order and shows or hides the
' end-thickening fields.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia

<TypeConverter(GetType(cConnectionTubeTube.PropertyNameSorter))>
<cClassID("75002bc3-86a7-4063-a746-5538997c597b")>
Public Class cConnectionTubeTube : Inherits cTemplateComponent

  ''' <summary>
  ''' Written ahead of the base data by WriteSelf. ReadSelf accepts any stored version from 1 up to
  ''' this value, so raising it needs a matching read branch for the new fields.
  ''' </summary>
  Private Const s_ClassVersion As Integer = 2

  ''' <summary>
  ''' Always runs Initialize, by delegating with True.
  ''' </summary>
  Public Sub New()
    Me.New(True)
  End Sub
  ''' <summary>
  ''' The base is built with False, so Initialize runs only when DoInitialize is True. With False
  ''' the fields here keep the Double default of zero until something else fills them.
  ''' </summary>
  Public Sub New(ByVal DoInitialize As Boolean)
    MyBase.New(False)
    If DoInitialize Then
      Initialize()
    End If
  End Sub

  ''' <summary>
  ''' Copy constructor. The base is built without initialization, and InitializeMeFrom then copies
  ''' the base data followed by this class's fields.
  ''' </summary>
  Public Sub New(ByVal value As cConnectionTubeTube)
    MyBase.New(False)
    InitializeMeFrom(value)
  End Sub

  ''' <summary>
  ''' Base data is copied first. The ten dimension fields are then taken from inValue only when it
  ''' is a cConnectionTubeTube. A Nothing source or a source of another type falls through to the
  ''' defaults.
  ''' </summary>
  Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
    MyBase.InitializeMeFrom(inValue)

    ' True here means "defaults still to be applied". It is cleared only when a typed source was
    ' found.
    Dim bDidAssignment = True
    If inValue IsNot Nothing Then
      Dim inTyped = TryCast(inValue, cConnectionTubeTube)
      If inTyped IsNot Nothing Then
        bDidAssignment = False

        m_MainA = inTyped.m_MainA
        m_MainB = inTyped.m_MainB
        m_MainLen1 = inTyped.m_MainLen1
        m_MainLen2 = inTyped.m_MainLen2
        m_MainThickness = inTyped.m_MainThickness
        m_BranchA = inTyped.m_BranchA
        m_BranchB = inTyped.m_BranchB
        m_BranchThickness = inTyped.m_BranchThickness
        m_Branch1Len = inTyped.m_Branch1Len
        m_Angle = inTyped.m_Angle

      End If
    End If
    If bDidAssignment Then
      ' The defaults are assigned to the fields directly, bypassing the guarded setters, so no
      ' check depends on assignment order. With a factor of 1 this gives a 12 x 16 main tube with
      ' lengths 24 and 36 and a 0.4 wall, and a 6 x 8 branch of length 24 with a 0.4 wall. These
      ' values satisfy every setter rule.
      m_MainA = 12.0 * xApp.ApproxLFactor
      m_MainB = 16.0 * xApp.ApproxLFactor
      m_MainLen1 = 24.0 * xApp.ApproxLFactor
      m_MainLen2 = 36.0 * xApp.ApproxLFactor
      m_MainThickness = 0.4 * xApp.ApproxLFactor

      m_BranchA = 6.0 * xApp.ApproxLFactor
      m_BranchB = 8.0 * xApp.ApproxLFactor
      m_BranchThickness = 0.4 * xApp.ApproxLFactor
      m_Branch1Len = 24.0 * xApp.ApproxLFactor
      ' The angle is not multiplied by the length factor.
      m_Angle = 90.0

      ' End thickness and thickened length derive from the main wall: with a 0.4 wall both become
      ' 0.8. Like m_MeshSizeLong and m_Category, they are set only on this default path, not in
      ' the copy branch above.
      m_EndThickness = 2.0 * m_MainThickness
      m_ThickenedLength = 2.0 * m_MainThickness

      ' The mesh size along the length is a tenth of the branch length: 24 gives 2.4.
      m_MeshSizeLong = m_Branch1Len * 0.1
      m_Category = eComponentCategories.Connections
    End If

  End Sub

  ''' <summary>
  ''' Goes through the copy constructor, so the clone's fields come from InitializeMeFrom's typed
  ''' branch.
  ''' </summary>
  Public Overrides Function Clone() As cModelBase
    Return New cConnectionTubeTube(Me)
  End Function

  ''' <summary>
  ''' Hidden from the grid itself; the user edits it through cTabProperties, which forwards to this
  ''' setter. A rejected value is dropped without any error, and the old value stays.
  ''' </summary>
  <Browsable(False)>
  Property MainA As Double
    Get
      Return m_MainA
    End Get
    Set(ByVal value As Double)
      Dim minDim = Math.Min(m_BranchA, m_BranchB)
      ' The value must be more than twice the main wall and no smaller than the smaller branch
      ' side. With a 0.4 wall and a 6 x 8 branch, the value must be above 0.8 and at least 6.
      If value > m_MainThickness * 2.0 AndAlso value >= minDim Then
        m_MainA = value
      End If
    End Set
  End Property
  Private m_MainA As Double

  <Browsable(False)>
  Property MainB As Double
    Get
      Return m_MainB
    End Get
    Set(ByVal value As Double)
      ' Uses the same rule as MainA: more than twice the main wall and no smaller than the smaller
      ' branch side.
      Dim minDim = Math.Min(m_BranchA, m_BranchB)
      If value > m_MainThickness * 2.0 AndAlso value >= minDim Then
        m_MainB = value
      End If
    End Set
  End Property
  Private m_MainB As Double

  <Browsable(False)>
  Property MainLen1 As Double
    Get
      Return m_MainLen1
    End Get
    Set(ByVal value As Double)
      ' Unchecked: zero or negative lengths are stored as given, as for MainLen2, Branch1Len and
      ' Angle.
      m_MainLen1 = value
    End Set
  End Property
  Private m_MainLen1 As Double

  <Browsable(False)>
  Property MainLen2 As Double
    Get
      Return m_MainLen2
    End Get
    Set(ByVal value As Double)
      m_MainLen2 = value
    End Set
  End Property
  Private m_MainLen2 As Double

  <Browsable(False)>
  Property MainThickness As Double
    Get
      Return m_MainThickness
    End Get
    Set(ByVal value As Double)
      ' The wall must be under half the smaller main side. With a 12 x 16 main tube, any value
      ' below 6 is accepted and 6 itself is rejected.
      Dim minDim = Math.Min(m_MainA, m_MainB)
      If value * 2.0 < minDim Then
        m_MainThickness = value
      End If
    End Set
  End Property
  Private m_MainThickness As Double

  <Browsable(False)>
  Property BranchA As Double
    Get
      Return m_BranchA
    End Get
    Set(ByVal value As Double)
      ' The branch width may not exceed the main height and must be over twice the branch wall.
      ' With MainB 16 and a 0.4 wall, the value must be above 0.8 and at most 16. To widen the
      ' branch past the main tube, raise MainB first, or this setter ignores the value.
      If value <= m_MainB AndAlso value > m_BranchThickness * 2.0 Then
        m_BranchA = value
      End If
    End Set
  End Property
  Private m_BranchA As Double

  <Browsable(False)>
  Property BranchB As Double
    Get
      Return m_BranchB
    End Get
    Set(ByVal value As Double)
      ' Only the wall rule applies here; unlike BranchA, the branch height is not bounded by the
      ' main tube.
      If value > m_BranchThickness * 2.0 Then
        m_BranchB = value
      End If
    End Set
  End Property
  Private m_BranchB As Double


  <Browsable(False)>
  Property BranchThickness As Double
    Get
      Return m_BranchThickness
    End Get
    Set(ByVal value As Double)
      ' The wall must be under half the smaller branch side: with a 6 x 8 branch, it must be below
      ' 3.
      Dim minDim = Math.Min(m_BranchA, m_BranchB)
      If value * 2.0 < minDim Then
        m_BranchThickness = value
      End If
    End Set
  End Property
  Private m_BranchThickness As Double
  <Browsable(False)>
  Property Branch1Len As Double

    Get
      Return m_Branch1Len
    End Get
    Set(ByVal value As Double)
      m_Branch1Len = value
    End Set
  End Property
  Private m_Branch1Len As Double

  <Browsable(False)>
  Property Angle As Double
    Get
      Return m_Angle
    End Get
    Set(ByVal value As Double)
      m_Angle = value
    End Set
  End Property
  Private m_Angle As Double

  ''' <summary>
  ''' The read order must mirror WriteSelf: start, version, base data, own fields (from version
  ''' 2), end.
  ''' </summary>
  Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
    ' A Nothing stream is reported as invalid arguments before anything is read.
    If stream Is Nothing Then Throw New cException(cException.eType.InvalidArguments)
    With stream
      .ReadStart()
      Dim ClassVersion As Integer
      .Read("s_ClassVersion", ClassVersion)
      ' Versions 1 and 2 pass. Zero, negative or newer numbers raise InvalidVersion, so a stream
      ' from a later class version is refused rather than misread.
      If ClassVersion <= 0 OrElse ClassVersion > s_ClassVersion Then Throw New cException(cException.eType.InvalidVersion)

      If (ClassVersion <= 2) Then
        MyBase.ReadSelf(stream)
        ' Version 1 streams carry only base data. The dimension fields then keep whatever they
        ' held before the read, such as constructor defaults.
        If ClassVersion >= 2 Then
          ' Names and order match the Write calls in WriteSelf field for field.
          .Read("MainA", m_MainA) : .Read("MainB", m_MainB) : .Read("MainLen1", m_MainLen1) : .Read("MainLen2", m_MainLen2)
          .Read("MainThickness", m_MainThickness) : .Read("BranchA", m_BranchA) : .Read("BranchB", m_BranchB) : .Read("BranchThickness", m_BranchThickness)
          .Read("Branch1Len", m_Branch1Len) : .Read("Angle", m_Angle)
        End If
      Else
        Throw New cException(cException.eType.InvalidVersion)
      End If
      .ReadEnd()
    End With
  End Sub

  Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
    If stream Is Nothing Then Throw New cException(cException.eType.InvalidArguments)
    ' The start tag carries the runtime type name. The version follows immediately, so ReadSelf
    ' can check it before touching any base data.
    stream.WriteStart(Me.GetType().ToString())
    stream.Write("s_ClassVersion", s_ClassVersion)
    With stream
      ' The base data goes between the version and this class's fields, mirroring ReadSelf.
      MyBase.WriteSelf(stream)
      .Write("MainA", m_MainA) : .Write("MainB", m_MainB) : .Write("MainLen1", m_MainLen1) : .Write("MainLen2", m_MainLen2)
      .Write("MainThickness", m_MainThickness) : .Write("BranchA", m_BranchA) : .Write("BranchB", m_BranchB) : .Write("BranchThickness", m_BranchThickness)
      .Write("Branch1Len", m_Branch1Len) : .Write("Angle", m_Angle)
      .WriteEnd()
    End With
  End Sub


  ''' <summary>
  ''' Each nested attribute class only passes its text to its base class and reports
  ''' cConnectionTubeTube as MyType, tying the attribute to this component type.
  ''' </summary>
  Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase
    Sub New(ByVal Description As String)
      MyBase.New(Description)
    End Sub
    Protected Overrides ReadOnly Property MyType As System.Type
      Get
        Return GetType(cConnectionTubeTube)
      End Get
    End Property
  End Class

  Public Class cCategoryAttribute : Inherits cCategoryAttributeBase
    Sub New(ByVal CategoryData As String)
      MyBase.New(CategoryData)
    End Sub
    Protected Overrides ReadOnly Property MyType As System.Type
      Get
        Return GetType(cConnectionTubeTube)
      End Get
    End Property
    ReadOnly Property Description As String
      Get
        ' Passes the category text and the component type's full name to cI18N.GT and returns its
        ' result.
        Return Global.ZENLELIX.ZenvoTia.cI18N.GT(Me.Category, (Me.MyType.FullName))
      End Get
    End Property
  End Class

  Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase
    Sub New(ByVal DisplayText As String)
      MyBase.New(DisplayText)
    End Sub
    Protected Overrides ReadOnly Property MyType As System.Type
      Get
        Return GetType(cConnectionTubeTube)
      End Get
    End Property
  End Class

  Public Class cUserTableAttribute : Inherits cUserTableAttributeBase
    Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
      MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
    End Sub
    Protected Overrides ReadOnly Property MyType As System.Type
      Get
        Return GetType(cConnectionTubeTube)
      End Get
    End Property
  End Class


  ''' <summary>
  ''' Each read builds a new list holding one new cTabProperties tab, and the setter discards
  ''' whatever it is given. Changes made to a returned list are therefore not kept, while edits made
  ''' through the tab still reach this object.
  ''' </summary>
  <Browsable(False)>
  Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
    Get
      Return New List(Of cSubProperyObject) From {
        New cTabProperties(Me, "Properties")}
    End Get
    Set(value As List(Of cSubProperyObject))
    End Set
  End Property

  ''' <summary>
  ''' A grid-facing wrapper. Every property reads and writes Parent, so the parent's setter rules
  ''' decide what is stored. The nested PropertyNameSorter sets the order in which the properties
  ''' appear.
  ''' </summary>
  <TypeConverter(GetType(cConnectionTubeTube.cTabProperties.PropertyNameSorter))>
  Private Class cTabProperties : Inherits cSubProperyObjectPiping

    <Browsable(False)>
    Property Parent() As cConnectionTubeTube
    ''' <summary>
    ''' Parent must be assigned before UpdateBrowsableProperties runs, because that method reads
    ''' HaveEndThickining through Parent.
    ''' </summary>
    Sub New(ByVal inObj As cConnectionTubeTube, ByVal inCap As String)
      Parent = inObj
      Caption = inCap
      UpdateBrowsableProperties()
    End Sub

    <Browsable(True), _
      Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("General\4"), _
      cDisplayNameAttribute("Name"), _
      Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Name to identify the component in the sub model."), _
      [ReadOnly](False)> _
    Public Overrides Property Name() As String
      Get
        ' Reaches the name through Parent viewed as a cModelNamed.
        Return DirectCast(Parent, cModelNamed).Name
      End Get
      Set(ByVal value As String)
        DirectCast(Parent, cModelNamed).Name = value
      End Set
    End Property
    ''' <summary>
    ''' By the ComponentModel naming convention, returning False marks the value as not needing
    ''' serialization. Every ShouldSerialize method in this class does the same.
    ''' </summary>
    Private Function ShouldSerializeName() As Boolean
      Return False
    End Function

    <Browsable(True), _
     Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
     cDisplayNameAttribute("Main Width, A1"), _
     Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Width of the main tube."), _
     [ReadOnly](False), _
     Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     TypeConverter(GetType(cGlobalConverter))> _
    Public Property MainA As Double
      Get
        Return Parent.MainA
      End Get
      Set(ByVal value As Double)
        ' A value the parent rejects leaves it unchanged, with no error shown. The same holds for
        ' every dimension setter below that has a rule in the parent.
        Parent.MainA = value
      End Set
    End Property
    Private Function ShouldSerializeMainA() As Boolean
      Return False
    End Function
    <Browsable(True), _
     Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
     cDisplayNameAttribute("Main Width, B1"), _
     Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Height of the main tube."), _
     [ReadOnly](False), _
     Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     TypeConverter(GetType(cGlobalConverter))> _
    Public Property MainB As Double
      Get
        Return Parent.MainB
      End Get
      Set(ByVal value As Double)
        Parent.MainB = value
      End Set
    End Property
    Private Function ShouldSerializeMainB() As Boolean
      Return False
    End Function
    <Browsable(True), _
     Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
     cDisplayNameAttribute("Main Length1, L1"), _
     Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Length from the starting end of the main line to the connection point."), _
     [ReadOnly](False), _
     Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     TypeConverter(GetType(cGlobalConverter))> _
    Public Property MainLen1 As Double
      Get
        Return Parent.MainLen1
      End Get
      Set(ByVal value As Double)
        Parent.MainLen1 = value
      End Set
    End Property
    Private Function ShouldSerializeMainLen1() As Boolean
      Return False
    End Function
    <Browsable(True), _
     Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
     cDisplayNameAttribute("Main Length2, L2"), _
     Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Length from the connection point to the end of the main line."), _
     [ReadOnly](False), _
     Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     TypeConverter(GetType(cGlobalConverter))> _
    Public Property MainLen2 As Double
      Get
        Return Parent.MainLen2
      End Get
      Set(ByVal value As Double)
        Parent.MainLen2 = value
      End Set
    End Property
    Private Function ShouldSerializeMainLen2() As Boolean
      Return False
    End Function
    <Browsable(True), _
     Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
     cDisplayNameAttribute("Main Thickness"), _
     Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Thickness of the main tube."), _
     [ReadOnly](False), _
     Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     TypeConverter(GetType(cGlobalConverter))> _
    Public Property MainThickness As Double
      Get
        Return Parent.MainThickness
      End Get
      Set(ByVal value As Double)
        ' The parent compares against the current main sides, so raising the wall may first
        ' require enlarging MainA or MainB.
        Parent.MainThickness = value
      End Set
    End Property
    Private Function ShouldSerializeMainThickness() As Boolean
      Return False
    End Function
    <Browsable(True), _
    Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
    cDisplayNameAttribute("Branch Width, A"), _
    Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Width of the branch."), _
    [ReadOnly](False), _
    Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    TypeConverter(GetType(cGlobalConverter))> _
    Public Property BranchA As Double
      Get
        Return Parent.BranchA
      End Get
      Set(ByVal value As Double)
        Parent.BranchA = value
      End Set
    End Property
    Private Function ShouldSerializeBranchA() As Boolean
      Return False
    End Function
    <Browsable(True), _
      Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
      cDisplayNameAttribute("Branch Height, B"), _
      Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Height of the branch."), _
      [ReadOnly](False), _
      Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
      TypeConverter(GetType(cGlobalConverter))> _
    Public Property BranchB As Double
      Get
        Return Parent.BranchB
      End Get
      Set(ByVal value As Double)
        Parent.BranchB = value
      End Set
    End Property
    Private Function ShouldSerializeBranchB() As Boolean
      Return False
    End Function
    <Browsable(True), _
      Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
      cDisplayNameAttribute("Branch Thickness"), _
      Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Thickness of the branch."), _
      [ReadOnly](False), _
      Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
      TypeConverter(GetType(cGlobalConverter))> _
    Public Property BranchThickness As Double
      Get
        Return Parent.BranchThickness
      End Get
      Set(ByVal value As Double)
        ' The parent accepts the value only if it is below half the smaller current branch side.
        Parent.BranchThickness = value
      End Set
    End Property
    Private Function ShouldSerializeBranchThickness() As Boolean
      Return False
    End Function
    <Browsable(True), _
      Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
      cDisplayNameAttribute("Branch1 Length, L3"), _
      Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Length of the first branch."), _
      [ReadOnly](False), _
      Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
      TypeConverter(GetType(cGlobalConverter))> _
    Public Property Branch1Len As Double
      Get
        Return Parent.Branch1Len
      End Get
      Set(ByVal value As Double)
        Parent.Branch1Len = value
      End Set
    End Property
    Private Function ShouldSerializeBranch1Len() As Boolean
      Return False
    End Function
    <Browsable(True), _
      Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Dimensions\2"), _
      cDisplayNameAttribute("Angle, T"), _
      Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Angle of the main pipe."), _
      [ReadOnly](False), _
      Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
      TypeConverter(GetType(cGlobalConverter)), _
      cUnitAttribute(cDisplayUnit.eType.AngleUnits)> _
    Public Property Angle As Double
      Get
        Return Parent.Angle
      End Get
      Set(ByVal value As Double)
        Parent.Angle = value
      End Set
    End Property
    Private Function ShouldSerializeAngle() As Boolean
      Return False
    End Function
    <Browsable(True), _
       Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), _
       cDisplayNameAttribute("Number of Radial Meshes"), _
       Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Number of radial meshes. Must be at least 4 but not more than 64."), _
       [ReadOnly](False), _
       Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
       TypeConverter(GetType(cGlobalConverter))> _
     Public Property NumMeshRadial As Integer
      Get
        ' No range check happens in this wrapper; the value goes straight to Parent.NumMeshRadial.
        Return Parent.NumMeshRadial
      End Get
      Set(ByVal value As Integer)
        Parent.NumMeshRadial = value
      End Set
    End Property
    Private Function ShouldSerializeNumMeshRadial() As Boolean
      Return False
    End Function
    <Browsable(True), _
     Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), _
     cDisplayNameAttribute("Mesh Size Along Length"), _
     Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Mesh size along length."), _
     [ReadOnly](False), _
     Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     TypeConverter(GetType(cGlobalConverter))> _
    Public Property MeshSizeLong As Double
      Get
        Return Parent.MeshSizeLong
      End Get
      Set(ByVal value As Double)
        Parent.MeshSizeLong = value
      End Set
    End Property
    Private Function ShouldSerializeMeshSizeLong() As Boolean
      Return False
    End Function
    ''' <summary>
    ''' Declared hidden. It stays out of the grid unless UpdateBrowsableProperties in a base class
    ''' or elsewhere changes that.
    ''' </summary>
    <Browsable(False), _
    Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), _
    cDisplayNameAttribute("Has End Thickening"), _
    Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Has end thickening."), _
    [ReadOnly](False), _
    Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    TypeConverter(GetType(cYesNoTypeConverter)), _
    cUnitAttribute(cDisplayUnit.eType.Bool)> _
    Public Property HaveEndThickining As Boolean
      Get
        Return Parent.HaveEndThickining
      End Get
      Set(ByVal value As Boolean)
        Parent.HaveEndThickining = value
      End Set
    End Property
    Private Function ShouldSerializeHaveEndThickining() As Boolean
      Return False
    End Function
    ''' <summary>
    ''' Declared hidden. UpdateBrowsableProperties makes it visible only while HaveEndThickining is
    ''' True, and ThickenedLength below is handled the same way.
    ''' </summary>
    <Browsable(False), _
         Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), _
         cDisplayNameAttribute("End Thickness"), _
         Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("End thickness."), _
         [ReadOnly](False), _
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
         TypeConverter(GetType(cGlobalConverter))> _
      Public Property EndThickness As Double
      Get
        Return Parent.EndThickness
      End Get
      Set(ByVal value As Double)
        Parent.EndThickness = value
      End Set
    End Property
    Private Function ShouldSerializeEndThickness() As Boolean
      Return False
    End Function
    <Browsable(False), _
         Global.ZENLELIX.ZenvoTia.cModelNamed.cCategoryAttribute("Meshing Options\1"), _
         cDisplayNameAttribute("Thickened Length"), _
         Global.ZENLELIX.ZenvoTia.cModelNamed.cDescriptionAttribute("Thickened length."), _
         [ReadOnly](False), _
         Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
         TypeConverter(GetType(cGlobalConverter))> _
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
    ''' <summary>
    ''' The base update runs first, and then the two end-thickening properties follow the current
    ''' HaveEndThickining value. The names are passed as strings, so they must match the property
    ''' names exactly.
    ''' </summary>
    Friend Overrides Sub UpdateBrowsableProperties()
     MyBase.UpdateBrowsableProperties()
      If Me.HaveEndThickining Then
        Me.SetBrowsable("EndThickness", True)
        Me.SetBrowsable("ThickenedLength", True)
      Else
        Me.SetBrowsable("EndThickness", False)
        Me.SetBrowsable("ThickenedLength", False)
      End If
    End Sub


    ''' <summary>
    ''' Inside cTabProperties this class takes precedence over the outer cDisplayNameAttribute, so
    ''' the display names above are tied to cTabProperties instead of the component type.
    ''' </summary>
    Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase
      Sub New(ByVal DisplayText As String)
        MyBase.New(DisplayText)
      End Sub
      Protected Overrides ReadOnly Property MyType As System.Type
        Get
          Return GetType(cConnectionTubeTube.cTabProperties)
        End Get
      End Property
    End Class
    Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
      Sub New()
        MyBase.New()
        ' The names are taken from lambdas rather than written as text, so a renamed property
        ' shows up as a compile error here. Name is not in the list.
        SortOrder = New String() _
          {
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.MainA),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.MainB),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.MainLen1),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.MainLen2),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.MainThickness),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.BranchA),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.BranchB),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.BranchThickness),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.Branch1Len),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.Angle),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Integer)(Function(obj) obj.NumMeshRadial),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.MeshSizeLong),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Boolean)(Function(obj) obj.HaveEndThickining),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.EndThickness),
            GetPropertyName(Of cConnectionTubeTube.cTabProperties, Double)(Function(obj) obj.ThickenedLength)
          }
      End Sub
    End Class
  End Class

  ''' <summary>
  ''' Attached to the outer class through its TypeConverter attribute. Its empty SortOrder names no
  ''' property.
  ''' </summary>
  Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
    Sub New()
      MyBase.New()
      SortOrder = New String() {}
    End Sub
  End Class
End Class
