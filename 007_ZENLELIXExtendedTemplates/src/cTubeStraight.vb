' Models a straight rectangular tube as a template component whose four dimensions (width A,
' height B, length and wall thickness) live in private fields. InitializeMeFrom either copies
' those fields from another tube or sets defaults scaled by xApp.ApproxLFactor, and ReadSelf and
' WriteSelf persist them behind a class version number. GetLocalMesh turns the fields into four
' quad-meshed walls running from x = 0 to x = Length, adds end caps when m_CloseEnds is set, and
' rebuilds the two end planes. The property grid reaches the fields only through the private
' cTabProperties wrapper returned by SubPropertyObjects, which forwards each edit to the outer
' setters so their range checks still apply. Because Thickness is checked against the current A
' and B, and A and B against the current thickness, the order of edits decides which values are
' accepted.
Option Strict Off

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D

Imports System.ComponentModel

Imports VB = Microsoft.VisualBasic

''' <summary>
''' The order of the visible rows comes from cTabProperties.PropertyNameSorter, because this class's
''' own sorter is given an empty SortOrder.
''' </summary>
<TypeConverter(GetType(cTubeStraight.PropertyNameSorter))>
<cClassID("fddf9a81-c928-4660-94db-3a6a8a032e98")>
Public Class cTubeStraight
    Inherits cTemplateComponent

#Region "Class Version"
  ''' <summary>
  ''' WriteSelf stores this number and ReadSelf rejects any stream whose stored number is zero,
  ''' negative or above it. Raise it and add a read branch whenever the persisted field list
  ''' changes.
  ''' </summary>
  Private Const s_ClassVersion As Integer = 2   ' The version of this class
#End Region

#Region "Initialization/Termination"


  ''' <summary>
  ''' Default constructor.
  ''' </summary>
  ''' <remarks></remarks>
  Sub New()
    ' Passing True makes the defaults in InitializeMeFrom apply to a newly created tube.
    Me.New(True)        ' Allow initialization
  End Sub

  ''' <summary>
  ''' For preventing initialization (used when loading from disk).
  ''' </summary>
  ''' <param name="DoInitialize"></param>
  ''' <remarks></remarks>
  Sub New(ByVal DoInitialize As Boolean)
    MyBase.New(False)      ' Prevent initialization so that variables are not set to default values when Initialize is called by Read
    ' With False the four dimension fields keep the Double default of zero until ReadSelf fills
    ' them.
    If DoInitialize = True Then Me.Initialize()
  End Sub

  ''' <summary>
  ''' Copy constructor.
  ''' </summary>
  ''' <param name="value"></param>
  ''' <remarks></remarks>
  Sub New(ByVal value As cTubeStraight)
    MyBase.New(False)      ' Prevent initialization so that variables are not set to default values when Initialize is called by Read
    ' The dimensions come from value instead of from the defaults.
    Me.InitializeMeFrom(value)
  End Sub

  ''' <summary>
  ''' Make this a copy of another object.
  ''' </summary>
  ''' <param name="inValue"></param>
  ''' <remarks></remarks>
  Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
    ' The base state is copied first, so the defaults below overwrite inherited values only when
    ' inValue is not a cTubeStraight.
    MyBase.InitializeMeFrom(inValue)

    ' Stays True when inValue is Nothing or another model type, and then the defaults below are
    ' applied instead of a copy.
    Dim DoSetupValues As Boolean = True

    If inValue IsNot Nothing Then
      Dim value2 As cTubeStraight = TryCast(inValue, cTubeStraight)
      If value2 IsNot Nothing Then
        DoSetupValues = False

        ' Only the four dimension fields are copied in this branch.
        Me.m_DimA = value2.m_DimA
        Me.m_DimB = value2.m_DimB
        Me.m_Length = value2.m_Length
        Me.m_Thickness = value2.m_Thickness
      End If
    End If

    If DoSetupValues Then
      ' The component name and the image key are both set to the enum member's name.
      Me.Name = eComponentTubes.TubeStraight.ToString()
      Me.m_Image = eComponentTubes.TubeStraight.ToString()

      ' With a factor of 1 the defaults are A = 8, B = 12, L = 24 and t = 0.4. These meet both
      ' setter rules: t < min(8, 12) / 2 = 4, and A and B > 2t = 0.8.
      Me.m_DimA = (8.0# * xApp.ApproxLFactor)
      Me.m_DimB = (12.0# * xApp.ApproxLFactor)
      Me.m_Length = (24.0# * xApp.ApproxLFactor)
      Me.m_Thickness = (0.4 * xApp.ApproxLFactor)
      Me.m_HaveEndThickining = False
      ' End thickness and thickened length default to twice the wall (0.8 for t = 0.4). They are
      ' written to the fields directly, so no range check runs.
      Me.m_EndThickness = (2.0# * Me.m_Thickness)
      Me.m_ThickenedLength = (2.0# * Me.m_Thickness)
      Me.m_Category = eComponentCategories.Tubes

      ' The section mesh size is 20% of the smaller side, so the defaults give 0.2 * 8 = 1.6. It
      ' is set only here, so later edits to A or B do not update it.
      If Me.m_DimA < Me.m_DimB Then
        Me.MaxMeshSizeAve = (0.2 * Me.m_DimA)
      Else
        Me.MaxMeshSizeAve = (0.2 * Me.m_DimB)
      End If
      ' With the default length of 24 this gives 2.4.
      Me.MeshSizeLong = (0.1 * Me.m_Length)
    End If
  End Sub

  ''' <summary>
  ''' Make a deep copy of this object.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides Function Clone() As cModelBase
    ' The copy constructor routes through InitializeMeFrom, so the clone carries this tube's
    ' dimensions rather than the defaults.
    Dim NewObject As New cTubeStraight(Me)

    Return NewObject
  End Function
#End Region 'Initialization/Termination

#Region "Public Interface"

#Region "Properties"
#Region "Restore Needed"
  ''' <summary> Gets or sets the width of the cross section. </summary>
  <Browsable(False)> _
  Property DimA() As Double
    Get
      Return Me.m_DimA
    End Get
    Set(ByVal Value As Double)
      ' A is accepted only when it is strictly greater than twice the current wall, and a rejected
      ' value is dropped without error. With t = 0.4, 0.8 is ignored and 0.81 is stored. A is
      ' never compared with B, so either side may be the larger.
      If Value > (Me.m_Thickness * 2.0#) Then Me.m_DimA = Value
    End Set
  End Property

  ''' <summary> Gets or sets the height of the cross section. </summary>
  <Browsable(False)> _
  Property DimB() As Double
    Get
      Return Me.m_DimB
    End Get
    Set(ByVal Value As Double)
      ' Same rule as DimA. To shrink a side close to the wall, thin the wall first.
      If Value > (Me.m_Thickness * 2.0#) Then Me.m_DimB = Value
    End Set
  End Property

  <Browsable(False)> _
  Property Length() As Double
    Get
      Return Me.m_Length
    End Get
    Set(ByVal Value As Double)
      ' Stored without any check, so zero or negative lengths are accepted here.
      Me.m_Length = Value
    End Set
  End Property

  <Browsable(False)> _
  Property Thickness() As Double
    Get
      Return Me.m_Thickness
    End Get
    Set(ByVal Value As Double)
      Dim G As Double = System.Math.Min(Me.m_DimA, Me.m_DimB)
      ' A wall of zero or less, or of half the smaller side or more, is ignored without error.
      ' With A = 8 and B = 12 the limit is 4, so 3.9 is stored and 4 keeps the old
      ' value. Thinning the wall first lets a later, smaller A or B pass its own check.
      If Value > 0 AndAlso Value < G / 2.0# Then Me.m_Thickness = Value
    End Set
  End Property

#End Region 'Restore Needed

#End Region 'Properties

#End Region ' Public Interface

#Region "Private Variables"

  ''' <summary>
  ''' GetLocalMesh places the walls at y = ±A/2 and z = ±B/2, so A is the extent along Y and B the
  ''' extent along Z.
  ''' </summary>
  Private m_DimA As Double      ' Smaller cross section dimension
  Private m_DimB As Double      ' Larger cross section dimension
  Private m_Length As Double    ' Length
  Private m_Thickness As Double    ' Wall thickness
#End Region 'Private Variables

#Region "Class Specific"
#Region "PropertyNameSorter Class"
  Class PropertyNameSorter
    Inherits cPropertyNameSorterBase

    Public Sub New()
      MyBase.New()
      ' The empty order leaves the outer type without a listed property order.
      ReDim Me.SortOrder(-1)                                       ' Start with an empty array
    End Sub
  End Class
#End Region 'PropertyNameSorter Class
#End Region ' Class Specific

#Region "Localization"
  ''' <summary>
  ''' Each attribute class below overrides MyType so that its base class looks up localized text
  ''' under cTubeStraight.
  ''' </summary>
  Public Class cDescriptionAttribute
    Inherits cDescriptionAttributeBase

    ''' <summary>
    ''' Description of a property for the browser
    ''' </summary>
    ''' <param name="Description">Description of the property to be obtained from the string table.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Description As String)
      MyBase.New(Description)
    End Sub

    Protected Overrides ReadOnly Property MyType() As System.Type
      Get
        Return GetType(cTubeStraight)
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
        Return GetType(cTubeStraight)
      End Get
    End Property

    ''' <summary>
    ''' Looks up Category through cI18N.GT with this type's full name as the second argument. It is
    ''' declared without Shadows and hides the base member by name.
    ''' </summary>
    Public ReadOnly Property Description() As String   ' Hides the one in the base class
      Get
        Return cI18N.GT(Me.Category, Me.MyType.FullName)
      End Get
    End Property

  End Class

  ''' <summary>
  ''' Provides localization for the property names.
  ''' </summary>
  ''' <remarks></remarks>
  Public Class cDisplayNameAttribute
    Inherits cDisplayNameAttributeBase

    Public Sub New(ByVal DisplayText As String)
      MyBase.New(DisplayText)
    End Sub

    ''' <summary>
    ''' The name of this particular type.  Used to pass to the base class.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property MyType() As System.Type
      Get
        Return GetType(cTubeStraight)
      End Get
    End Property

  End Class

  Public Class cUserTableAttribute
    Inherits cUserTableAttributeBase

    ''' <summary>
    ''' All arguments are passed through unchanged, and RepeatFieldAtTableBreaks is False when
    ''' omitted.
    ''' </summary>
    Public Sub New(ByVal DefaultUserFieldName As String, ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
      MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
    End Sub

    ''' <summary>
    ''' The name of this particular type.  Used to pass to the base class.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property MyType() As System.Type
      Get
        Return GetType(cTubeStraight)
      End Get
    End Property

  End Class

#End Region 'Localization

#Region "Properties Tab"
  ''' <summary>
  ''' Class for 'Customized Tab'.
  ''' </summary>
  ''' <remarks></remarks>
  <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
  Private Class cTabProperties
    Inherits cSubProperyObjectPiping

    ''' <summary>
    ''' Reference to the object that contains the properties
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False)>
    Public Property Parent() As cTubeStraight
      Get
        Return Me._Parent
      End Get
      Set(ByVal value As cTubeStraight)
        Me._Parent = value
      End Set
    End Property
    ''' <summary>
    ''' Every property of this wrapper reads and writes through this reference, so it must be set
    ''' before any of them is used.
    ''' </summary>
    Private _Parent As cTubeStraight

    Public Sub New(ByVal inObj As cTubeStraight, ByVal inCap As String)
      ' Parent must be assigned before UpdateBrowsableProperties, because that method reads
      ' HaveEndThickining through Parent.
      Me.Parent = inObj
      Me.Caption = inCap
      Me.UpdateBrowsableProperties()
    End Sub

    <Browsable(True)>
    <[ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("General\4")>
    <cDisplayNameAttribute("Name")>
    <cModelNamed.cDescriptionAttribute("Name to identify the component in the sub model.")>
  Public Overrides Property Name() As String
      Get
        ' The name is held by the outer component, so renaming here renames the tube itself.
        Return Me.Parent.Name
      End Get
      Set(ByVal Value As String)
        Me.Parent.Name = Value
      End Set
    End Property
    ''' <summary>
    ''' Each ShouldSerialize method here returns False, so under the PropertyDescriptor convention
    ''' the grid treats the value as unchanged and designer serialization skips it. Persistence
    ''' comes from the outer WriteSelf instead.
    ''' </summary>
    Private Function ShouldSerializeName() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Dimensions\2")>
    <cDisplayNameAttribute("Width, A")>
    <cModelNamed.cDescriptionAttribute("Width of the rectangular tube. Limited by the tube thickness.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
  <TypeConverter(GetType(cGlobalConverter))>
    Public Property DimA() As Double
      Get
        Return Me.Parent.DimA
      End Get
      Set(ByVal Value As Double)
        ' The value is forwarded only when it differs from the current one. The outer setter may
        ' still drop it, and the grid then reads back the old width through the getter.
        Dim NewValue As Double = Value
        Dim OldValue As Double = Me.Parent.DimA
        If NewValue <> OldValue Then
          Me.Parent.DimA = Value
        End If
      End Set
    End Property
    Private Function ShouldSerializeDimA() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Dimensions\2")>
    <cDisplayNameAttribute("Height, B")>
    <cModelNamed.cDescriptionAttribute("Height of the rectangular tube. Limited by the tube thickness.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
  <TypeConverter(GetType(cGlobalConverter))>
  Public Property DimB() As Double
      Get
        Return Me.Parent.DimB
      End Get
      Set(ByVal Value As Double)
        ' Same forwarding as DimA. The outer setter drops heights that are not above twice the
        ' wall.
        Dim NewValue As Double = Value
        Dim OldValue As Double = Me.Parent.DimB
        If NewValue <> OldValue Then
          Me.Parent.DimB = Value
        End If
      End Set
    End Property
    Private Function ShouldSerializeDimB() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Dimensions\2")>
    <cDisplayNameAttribute("Length, L")>
    <cModelNamed.cDescriptionAttribute("Length of the tube.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
  <TypeConverter(GetType(cGlobalConverter))>
  Public Property Length() As Double
      Get
        Return Me.Parent.Length
      End Get
      Set(ByVal Value As Double)
        ' Forwarded as is, because the outer Length setter has no range check.
        Dim NewValue As Double = Value
        Dim OldValue As Double = Me.Parent.Length
        If NewValue <> OldValue Then
          Me.Parent.Length = Value
        End If
      End Set
    End Property
    Private Function ShouldSerializeLength() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Dimensions\2")>
    <cDisplayNameAttribute("Tube Thickness")>
    <cModelNamed.cDescriptionAttribute("Thickness of the tube. Limited by the width and height.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
  <TypeConverter(GetType(cGlobalConverter))>
  Public Property Thickness() As Double
      Get
        Return Me.Parent.Thickness
      End Get
      Set(ByVal Value As Double)
        ' The outer setter checks this against the current A and B. For example, with A = 8 the
        ' wall must stay below 4 or the edit is dropped.
        Dim NewValue As Double = Value
        Dim OldValue As Double = Me.Parent.Thickness
        If NewValue <> OldValue Then
          Me.Parent.Thickness = Value
        End If
      End Set
    End Property
    Private Function ShouldSerializeThickness() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Meshing Options\1")>
    <cDisplayNameAttribute("Mesh Size Along Section")>
    <cModelNamed.cDescriptionAttribute("Mesh size along section. Default is 20% of width (A) or height (B), whichever is less.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
  <TypeConverter(GetType(cGlobalConverter))>
  Public Property MeshSizeXS() As Double
      Get
        ' Shown as MeshSizeXS but backed by MaxMeshSizeAve, the single spacing GetLocalMesh uses
        ' to divide both A and B.
        Return Me.Parent.MaxMeshSizeAve
      End Get
      Set(ByVal Value As Double)
        Dim NewValue As Double = Value
        Dim OldValue As Double = Me.Parent.MaxMeshSizeAve
        If NewValue <> OldValue Then
          Me.Parent.MaxMeshSizeAve = Value
        End If
      End Set
    End Property
    Private Function ShouldSerializeMeshSizeXS() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Meshing Options\1")>
    <cDisplayNameAttribute("Mesh Size Along Length")>
    <cModelNamed.cDescriptionAttribute("Mesh size along length. Default is 10% of length, L.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
  <TypeConverter(GetType(cGlobalConverter))>
  Public Property MeshSizeLong() As Double
      Get
        ' GetLocalMesh uses this value to split the tube length into axial layers.
        Return Me.Parent.MeshSizeLong
      End Get
      Set(ByVal Value As Double)
        Dim NewValue As Double = Value
        Dim OldValue As Double = Me.Parent.MeshSizeLong
        If NewValue <> OldValue Then
          Me.Parent.MeshSizeLong = Value
        End If
      End Set
    End Property
    Private Function ShouldSerializeMeshSizeLong() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' This flag and the two rows after it start out hidden. UpdateBrowsableProperties reveals
    ''' EndThickness and ThickenedLength when the flag is set, but the flag itself stays marked
    ''' Browsable(False) here.
    ''' </summary>
    <Browsable(False)>
    <[ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Meshing Options\1")>
    <cDisplayNameAttribute("Has End Thickening")>
    <cModelNamed.cDescriptionAttribute("Has end thickening.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cYesNoTypeConverter))>
    <cUnit(cDisplayUnit.eType.Boolean)>
    Public Property HaveEndThickining() As Boolean
      Get
        Return Me.Parent.HaveEndThickining
      End Get
      Set(ByVal Value As Boolean)
        ' Forwarded without comparing against the old value. The visibility of the dependent rows
        ' is recalculated only in UpdateBrowsableProperties.
        Me.Parent.HaveEndThickining = Value
      End Set
    End Property
    Private Function ShouldSerializeHaveEndThickining() As Boolean
      Return False
    End Function

    <Browsable(False)>
    <[ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Meshing Options\1")>
    <cDisplayNameAttribute("End Thickness")>
    <cModelNamed.cDescriptionAttribute("End thickness.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property EndThickness() As Double
      Get
        Return Me.Parent.EndThickness
      End Get
      Set(ByVal Value As Double)
        Dim NewValue As Double = Value
        Dim OldValue As Double = Me.Parent.EndThickness
        If NewValue <> OldValue Then
          Me.Parent.EndThickness = Value
        End If
      End Set
    End Property
    Private Function ShouldSerializeEndThickness() As Boolean
      Return False
    End Function

    <Browsable(False)>
    <[ReadOnly](False)>
    <cModelNamed.cCategoryAttribute("Meshing Options\1")>
    <cDisplayNameAttribute("Thickened Length")>
    <cModelNamed.cDescriptionAttribute("Thickened length.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property ThickenedLength() As Double
      Get
        Return Me.Parent.ThickenedLength
      End Get
      Set(ByVal Value As Double)
        Dim NewValue As Double = Value
        Dim OldValue As Double = Me.Parent.ThickenedLength
        If NewValue <> OldValue Then
          Me.Parent.ThickenedLength = Value
        End If
      End Set
    End Property
    Private Function ShouldSerializeThickenedLength() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Makes browsable properties viewable.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Overrides Sub UpdateBrowsableProperties()
      ' The base class runs first, so the two end-thickening rows end up following the flag: both
      ' are shown when it is True and both are hidden when it is False.
      MyBase.UpdateBrowsableProperties()

      Dim Flag As Boolean = Me.HaveEndThickining
      If Flag = True Then
        Me.SetBrowsable("EndThickness", True)
        Me.SetBrowsable("ThickenedLength", True)

      Else
        Me.SetBrowsable("EndThickness", False)
        Me.SetBrowsable("ThickenedLength", False)
      End If
    End Sub

#Region "Localization"
    ''' <summary>
    ''' Provides localization for the Properties Tab.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class cDisplayNameAttribute '// Change this to match the parent class.
      Inherits cDisplayNameAttributeBase

      Public Sub New(ByVal DisplayText As String)
        MyBase.New(DisplayText)
      End Sub

      ''' <summary>
      ''' The name of this particular type.  Used to pass to the base class.
      ''' </summary>
      ''' <remarks></remarks>
      Protected Overrides ReadOnly Property MyType() As System.Type
        Get
          ' Points at cTabProperties, so the display names used on this tab are resolved against
          ' the wrapper type rather than cTubeStraight.
          Return GetType(cTabProperties) '// Change this to match the parent class.
        End Get
      End Property

    End Class

#End Region 'Localization

#Region "PropertyNameSorter Class"
    Class PropertyNameSorter
      Inherits cPropertyNameSorterBase

      Public Sub New()
        MyBase.New()
        ' Rows are listed as A, B, L, thickness, axial mesh size, then the end-thickening trio.
        ' Name and MeshSizeXS do not appear in this list.
        Me.SortOrder = New String() {Me.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.DimA), _
                                     Me.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.DimB), _
                                     Me.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Length), _
                                     Me.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Thickness), _
                                     Me.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MeshSizeLong), _
                                     Me.GetPropertyName(Of cTabProperties, Boolean)(Function(obj) obj.HaveEndThickining), _
                                     Me.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.EndThickness), _
                                     Me.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.ThickenedLength)}
      End Sub
    End Class
#End Region 'PropertyNameSorter Class

  End Class '// Tab Properties.
#End Region 'Properties Tab

#Region "Overrides"

  Protected Overrides Sub ReadSelf(stream As ZenvoTia.IStreamRead)
    ' A null stream is rejected before anything is read.
    If stream Is Nothing Then Throw New ZenvoTia.cException(ZenvoTia.cException.eType.BadNullValue)

    With stream
      .ReadStart()
      Dim Version As Integer = 0
      ' The key must match the one WriteSelf uses. The read order (start, version, base data, fields, end)
      ' must mirror WriteSelf.
      .Read("s_ClassVersion", Version)
      ' Only versions 1 and 2 get past this check.
      If Version <= 0 OrElse Version > s_ClassVersion Then Throw New ZenvoTia.cException(ZenvoTia.cException.eType.BadVersion)

      ' A version-1 stream holds only the base data. The four dimensions then keep their prior
      ' values, which are zero for an object built with New(False).
      If Version <= 2 Then
        MyBase.ReadSelf(stream)
        If Version >= 2 Then
          .Read("DimA", m_DimA) : .Read("DimB", m_DimB) : .Read("Length", m_Length) : .Read("Thickness", m_Thickness)
        End If
      Else
        Throw New ZenvoTia.cException(ZenvoTia.cException.eType.BadVersion)
      End If

      .ReadEnd()
    End With
  End Sub

  Protected Overrides Sub WriteSelf(stream As ZenvoTia.IStreamWrite)
    If stream Is Nothing Then Throw New ZenvoTia.cException(ZenvoTia.cException.eType.BadNullValue)

    With stream
      ' The runtime type name opens the record, followed by the class version, the base data and
      ' then the four dimensions.
      .WriteStart(Me.GetType.ToString)
      .Write("s_ClassVersion", s_ClassVersion)

      MyBase.WriteSelf(stream)
      .Write("DimA", m_DimA) : .Write("DimB", m_DimB) : .Write("Length", m_Length) : .Write("Thickness", m_Thickness)

      .WriteEnd()
    End With
  End Sub

#Region "Access The Mesh"
  ''' <summary>
  ''' Get A Mesh To Display and Ultimately save to disk.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Overrides Function GetLocalMesh() As cGMEntities
    Dim Face As cGMEntities
    Dim TheMesh As New cGMEntities

    ' Each count comes from GetLinearMeshNumber with bounds 1 and 100000. Both A and B are divided
    ' using the same section size, MaxMeshSizeAve.
    Dim NumAxialLayers As Integer = ZENLELIX.ExtendedTemplates.xMeshing.GetLinearMeshNumber(Me.m_Length, Me.m_MeshSizeLong, 1, 100000)
    Dim NumRadialLayers As Integer = ZENLELIX.ExtendedTemplates.xMeshing.GetLinearMeshNumber(Me.m_DimA, Me.m_MaxMeshSizeAve, 1, 100000)
    Dim NumTangentialLayers As Integer = ZENLELIX.ExtendedTemplates.xMeshing.GetLinearMeshNumber(Me.m_DimB, Me.m_MaxMeshSizeAve, 1, 100000)

    ' Face1
    Face = ZENLELIX.ExtendedTemplates.xMeshing.MeshRectangleInQuads(Me.m_Length, Me.m_DimA, NumAxialLayers, NumRadialLayers,
                                                        Me.m_Thickness)
    ' The first A-wide wall lies at z = +B/2.
    Face.Move(0.0#, 0.0#, 0.5 * Me.m_DimB)
    TheMesh.Add(Face)

    Face = ZENLELIX.ExtendedTemplates.xMeshing.MeshRectangleInQuads(Me.m_Length, Me.m_DimA, NumAxialLayers, NumRadialLayers,
                                                        Me.m_Thickness)
    ' The second A-wide wall is rotated about Y before it is moved to z = -B/2, so its orientation
    ' differs from the top wall.
    Face.Rotate(eAxisDirections.Y, -1.0#, 0.0#)
    Face.Move(0.0#, 0.0#, -0.5 * Me.m_DimB)
    TheMesh.Add(Face)

    Face = ZENLELIX.ExtendedTemplates.xMeshing.MeshRectangleInQuads(Me.m_Length, Me.m_DimB, NumAxialLayers, NumTangentialLayers,
                                                        Me.m_Thickness)
    ' The B-wide walls are rotated about X and then placed at y = +A/2 and y = -A/2.
    Face.Rotate(eAxisDirections.X, 0.0#, -1.0#)
    Face.Move(0.0#, 0.5 * Me.m_DimA, 0.0#)
    TheMesh.Add(Face)

    Face = ZENLELIX.ExtendedTemplates.xMeshing.MeshRectangleInQuads(Me.m_Length, Me.m_DimB, NumAxialLayers, NumTangentialLayers,
                                                        Me.m_Thickness)
    Face.Rotate(eAxisDirections.X, 0.0#, 1.0#)
    Face.Move(0.0#, -0.5 * Me.m_DimA, 0.0#)
    TheMesh.Add(Face)

    ' Shifts the four walls by half the length so that they run from x = 0 to x = Length, matching
    ' the end-plane centers below.
    TheMesh.Move(0.5 * Me.m_Length, 0.0#, 0.0#)

    ' Do the ends.
    If Me.m_CloseEnds Then

      ' The caps are added after that shift, so the first cap stays at x = 0 and the second is
      ' moved explicitly to x = Length.
      Face = ZENLELIX.ExtendedTemplates.xMeshing.MeshRectangleInQuads(Me.m_DimA, Me.m_DimB, NumRadialLayers, NumTangentialLayers,
                                                          Me.m_Thickness)
      Face.Rotate(eAxisDirections.Y, 0.0#, -1.0#)
      TheMesh.Add(Face)

      Face = ZENLELIX.ExtendedTemplates.xMeshing.MeshRectangleInQuads(Me.m_DimA, Me.m_DimB, NumRadialLayers, NumTangentialLayers,
                                                          Me.m_Thickness)
      Face.Rotate(eAxisDirections.Y, -1.0#, 0.0#)
      Face.Move(Me.m_Length, 0.0#, 0.0#)
      TheMesh.Add(Face)

    End If

    ' The end planes are cleared and rebuilt on every mesh request. Both use the YZ plane through
    ' the origin and differ only in Center, at 0 and at Length.
    With Me.m_EndPlanes
      .Clear()
      '' Add end planes
      Dim G As cComponentEndPlane = New cComponentEndPlane
      G.Center = New sPoint3D(0, 0, 0)
      G.Plane = New sPlane(New sPoint3D(0, 0, 0), New sPoint3D(0, 1, 0), New sPoint3D(0, 0, 1))
      .Add(G)
      G = New cComponentEndPlane
      G.Center = New sPoint3D(Me.m_Length, 0, 0)
      G.Plane = New sPlane(New sPoint3D(0, 0, 0), New sPoint3D(0, 1, 0), New sPoint3D(0, 0, 1))
      .Add(G)
    End With

    Return TheMesh
  End Function
#End Region 'Access The Mesh

  <Browsable(False)>
  Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
    Get
      ' Each read builds a fresh wrapper, so the hidden or shown state of its rows reflects the
      ' current end-thickening flag. The setter ignores whatever is assigned.
      Dim L As New List(Of cSubProperyObject)
      L.Add(New cTabProperties(Me, "Properties"))
      Return L
    End Get
    Set(value As List(Of cSubProperyObject))
      '' do nothing.
    End Set
  End Property
#End Region 'Overrides

End Class
