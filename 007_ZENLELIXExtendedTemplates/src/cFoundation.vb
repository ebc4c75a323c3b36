' Models a bridge foundation footing as five values (material, footing type, length, width,
' thickness) on top of cBridgeComponent, with defaults, copying, versioned stream serialization
' and property-grid editing. Construction and Clone both go through InitializeMeFrom, which either
' copies another cFoundation's fields or falls back to fixed defaults. WriteSelf and ReadSelf put
' the base data and then the five fields between start and end markers, under a version number,
' and the two must keep the same field order. The grid does not show cFoundation's own properties;
' SubPropertyObjects hands it a cTabProperties page whose properties read and write straight
' through to the owning cFoundation.
Imports ZENLELIX.ZenvoTia

''' <summary>
''' Provides Properties/Sub-Properties to define a Pile and/or Spread Footing in a bridge model.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(cFoundation.PropertyNameSorter)),
cClassIDAttribute("4a6d609e-9fb4-4b70-9cf0-eadef8deb0f3")>
Public Class cFoundation
Inherits cBridgeComponent

   ''' <summary>
   ''' Written right after the start marker. ReadSelf rejects any stream whose version is above this
   ''' value, so it must be raised when fields are appended, and older versions must still be
   ''' handled in ReadSelf.
   ''' </summary>
   Const s_ClassVersion As Integer = 2

   '------------------------------------------------------------
   ' Define Variables
   '------------------------------------------------------------

   Protected m_Material As String
   ''' <summary>
   ''' The footing state lives in these five fields. A new field has to be added in InitializeMeFrom
   ''' (copy and default), in WriteSelf and ReadSelf, and in cTabProperties to be editable.
   ''' </summary>
   Protected m_FootingType As FootingTypes
   Protected m_TotalLength As Double
   Protected m_TotalWidth As Double
   Protected m_TotalThickness As Double

#Region "Constructors and Initialization"

   '''<summary> Construct a new cFoundation with Default values. </summary>
   Public Sub New()
      ' MyClass makes this call the overload declared in this class, passing True so the
      ' Initialize call runs.
      MyClass.New(True)
   End Sub
   ''' <summary>
   ''' Construct a new cFoundation optionally providing Default values..
   ''' </summary>
   ''' <param name="DoInitialize"></param>
   Public Sub New(DoInitialize As Boolean)

      ' False is passed to the base in every constructor here, and this class decides for itself
      ' whether Initialize runs.
      MyBase.New(False)

      If DoInitialize Then Initialize()

   End Sub
   ''' <summary>
   ''' Construct a new cFoundation with values taken from Value parameter.
   ''' </summary>
   ''' <param name="value"></param>
   Public Sub New(value As cFoundation)
      ' The copy constructor does not call Initialize; InitializeMeFrom alone fills the fields, so
      ' passing Nothing yields the defaults set below.
      MyBase.new(false)
      Me.InitializeMeFrom(value)
   End Sub
   ''' <summary>
   ''' Copy member data from a given cFoundation.
   ''' </summary>
   ''' <param name="inValue"></param>
   Protected Overrides Sub InitializeMeFrom(inValue As ZENLELIX.ZenvoTia.cModelBase)
      ' The base part is copied first, and then the footing fields are either copied or defaulted.
      MyBase.InitializeMeFrom(inValue)

      'If inValue was nothing or not a cFoundation set Me to an Empty object.
      Dim bSetDefaults As Boolean = True
      If inValue IsNot Nothing Then
         'Attempt to cast inValue object Type to cFoundation, 
         '   if result is Nothing then inValue was not a cFoundation so we can't  copy from it
         '   if a ValidObject then grab its member data
         Dim Value As cFoundation = TryCast(inValue, cFoundation)
         ' Example: a cModelBase that is not a cFoundation makes TryCast return Nothing, so
         ' bSetDefaults stays True and the object gets "Concrete", Individual, 10.0, 10.0 and 1.5.
         If Value IsNot Nothing Then
            bSetDefaults = False

            ' Strings are immutable in .NET, so sharing the reference does not link the two
            ' objects; the other four fields are value types.
            Me.m_Material = Value.m_Material
            Me.m_FootingType = Value.m_FootingType
            Me.m_TotalLength = Value.m_TotalLength
            Me.m_TotalWidth = Value.m_TotalWidth
            Me.m_TotalThickness = Value.m_TotalThickness
         End If

      End If
      ' Reached for a Nothing or non-cFoundation argument. These are the only default values
      ' defined in this class.
      If bSetDefaults Then
         m_Material = "Concrete"
         m_FootingType = FootingTypes.Individual
         m_TotalLength = 10.0
         m_TotalWidth = 10.0
         m_TotalThickness = 1.5
      End If
   End Sub
#End Region

#Region "Overridable cModelBase Functions Clone, Serialize and Deserialize"
   ''' <summary>
   ''' Make a copy of Me
   ''' </summary>
   Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
      ' Cloning goes through the copy constructor, so the clone gets the base data and the five
      ' footing fields by way of InitializeMeFrom.
      Return New cFoundation(Me)
   End Function
#End Region

#Region "Properties"

   ''' <summary>
   ''' Hidden from the property grid; cTabProperties exposes a browsable property of the same name
   ''' that forwards here.
   ''' </summary>
   <System.ComponentModel.Browsable(False)>
   Public Property Material As String
      Get
         Return m_Material
      End Get
      Set(value As String)
         m_Material = value
      End Set
   End Property

   <System.ComponentModel.Browsable(False)>
   Public Property FootingType As FootingTypes
      Get
         Return m_FootingType
      End Get
      Set(value As FootingTypes)
         m_FootingType = value
      End Set
   End Property

   <System.ComponentModel.Browsable(False)>
   Public Property TotalLength As Double
      Get
         Return m_TotalLength
      End Get
      Set(value As Double)
         m_TotalLength = value
      End Set
   End Property

   <System.ComponentModel.Browsable(False)>
   Public Property TotalWidth As Double
      Get
         Return m_TotalWidth
      End Get
      Set(value As Double)
         m_TotalWidth = value
      End Set
   End Property

   <System.ComponentModel.Browsable(False)>
   Public Property TotalThickness As Double
      Get
         Return m_TotalThickness
      End Get
      Set(value As Double)
         m_TotalThickness = value
      End Set
   End Property

#End Region

#Region "Serialization"
   Protected Overrides Sub ReadSelf(stream As ZENLELIX.ZenvoTia.IStreamRead)
      ' A Nothing stream is rejected before any reading starts.
      If stream Is Nothing Then Throw New ZENLELIX.ZenvoTia.cException(cException.eType.InvalidStream)
      With stream
         .ReadStart()

         Dim lVersion As Integer
         .Read("s_ClassVersion", lVersion)
         ' Only versions 1 and 2 are accepted. For example, a stream written with version 3 or 0
         ' throws here.
         If lVersion <= 0 OrElse lVersion > s_ClassVersion Then Throw New ZENLELIX.ZenvoTia.cException(cException.eType.ReadingFromStream)
         If lVersion <= 2 Then
            ' The base data sits before the footing fields in every accepted version.
            MyBase.ReadSelf(stream)
            ' A version 1 stream holds no footing fields, so those fields keep whatever values the
            ' object already had.
            If lVersion >= 2 Then
               ' Field names and order match WriteSelf exactly: Material, FootingType,
               ' TotalLength, TotalWidth, TotalThickness.
               .Read("Material", m_Material) : .Read("FootingType", m_FootingType) : .Read("TotalLength", m_TotalLength) : .Read("TotalWidth", m_TotalWidth)
               .Read("TotalThickness", m_TotalThickness)
            End If
         Else
            Throw New ZENLELIX.ZenvoTia.cException(cException.eType.ReadingFromStream)
         End If

         .ReadEnd()
      End With
   End Sub
   Protected Overrides Sub WriteSelf(stream As ZENLELIX.ZenvoTia.IStreamWrite)
      ' A Nothing stream is rejected before any marker is written.
      If stream Is Nothing Then Throw New ZENLELIX.ZenvoTia.cException(cException.eType.InvalidStream)
      With stream
         ' GetType returns the runtime type, so a derived class writes its own type name as the
         ' start marker.
         .WriteStart(Me.GetType.ToString)
         .Write("s_ClassVersion", s_ClassVersion)

         With stream
            ' Base data and then the footing's fields sit between this class's start and end
            ' markers, after the version.
            ' ReadSelf must read in the same order.
            MyBase.WriteSelf(stream)
            .Write("Material", m_Material) : .Write("FootingType", m_FootingType) : .Write("TotalLength", m_TotalLength) : .Write("TotalWidth", m_TotalWidth)
            .Write("TotalThickness", m_TotalThickness)
         End With
         .WriteEnd()
      End With
   End Sub
#End Region

#Region "Main Properties"

#Region "Property Page Members"

#Region "Sub-Properties"
   <System.ComponentModel.Browsable(False)>
   Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
      Get
         Dim lColl As List(Of cSubProperyObject)
         ' Each read builds a new list holding one new cTabProperties page bound to Me, so pages
         ' from earlier reads are separate objects.
         lColl = New List(Of cSubProperyObject) From {
            New cTabProperties(Me, "Properties")
         }
         Return lColl
      End Get
      Set(value As List(Of cSubProperyObject))

      End Set
   End Property
#End Region 'Sub-Properties

#Region "   Sorters, Describers and Decorators "

#Region "Sorter"
   Public Class PropertyNameSorter
      Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase

      Public Sub New()
         ' No order is given for cFoundation's own properties, all of which are marked not
         ' browsable.
         SortOrder = Array.Empty(Of String)()
      End Sub

   End Class
#End Region 'Sorter

#Region "Attributes"
   Public Class cDescriptionAttribute
      Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase
      Public Sub New(Description As String)
         MyBase.New(Description)
      End Sub
      Protected Overrides ReadOnly Property MyType As Type
         Get
            ' Each attribute class here ties its base attribute to cFoundation through MyType.
            Return GetType(cFoundation)
         End Get
      End Property
   End Class
   Public Class cCategoryAttribute
      Inherits ZENLELIX.ZenvoTia.cCategoryAttributeBase
      Public Sub New(categoryData As String)
         MyBase.New(categoryData)
      End Sub
      Protected Overrides ReadOnly Property MyType As Type
         Get
            Return GetType(cFoundation)
         End Get
      End Property
      Public ReadOnly Property Description As String
         Get
            ' Looks the text up through cI18N.GT, passing the category text and cFoundation's full
            ' type name.
            Return cI18N.GT(Category, MyType.FullName)
         End Get
      End Property
   End Class
   Public Class cDisplayNameAttribute : Inherits ZENLELIX.ZenvoTia.cDisplayNameAttributeBase
      Public Sub New(DisplayText As String)
         MyBase.New(DisplayText)
      End Sub

      Protected Overrides ReadOnly Property MyType As Type
         Get
            Return GetType(cFoundation)
         End Get
      End Property
   End Class
   Public Class cUserTableAttribute
      Inherits ZENLELIX.ZenvoTia.cUserTableAttributeBase
      Public Sub New(DefaultUserFieldName As String, ShowField As Boolean, Optional RepeatFieldAtTableBreaks As Boolean = False)
         MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
      End Sub
      Protected Overrides ReadOnly Property MyType As Type
         Get
            Return GetType(cFoundation)
         End Get
      End Property
   End Class
#End Region 'Attributes

#End Region 'Sorters, Describers and Decorators

#End Region

#Region "TAB, Properties Class Definition"
   ''' <summary>
   ''' Manages the Foundation details found on the Properties Tab.
   ''' </summary>
   <System.ComponentModel.TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
   Private Class cTabProperties : Inherits cSubProperyObject
      ''' <summary>
      ''' These two category names group the page's properties: Material goes under the first, and
      ''' the four footing values go under the second.
      ''' </summary>
      Protected Const CategoryGeneral As String = "General\2"
      Protected Const CategoryPileCap As String = "Pile Cap\1"

      ''' <summary>
      ''' Every property on this page reads and writes through this reference, so it must be set
      ''' before any property is used; the constructor sets it first.
      ''' </summary>
      Private _Parent As cFoundation
      <System.ComponentModel.Browsable(False)>
      Public Property Parent As cFoundation
         Get
            Return _Parent
         End Get
         Set(value As cFoundation)
            _Parent = value
         End Set
      End Property

      ''' <summary>
      ''' Constructor
      ''' </summary>
      Public Sub New(inObj As cFoundation, inCap As String)
         Parent = inObj
         Caption = inCap
         ' Runs after Parent and Caption are set, so the base update sees a fully bound page.
         UpdateBrowsableProperties()
      End Sub

      <System.ComponentModel.Browsable(True),
      System.ComponentModel.ReadOnly(False),
      cModelNamed.cCategoryAttribute(CategoryGeneral),
      cDisplayName("Material Type"),
      cModelNamed.cDescription("Material Type to be used for this Pier.")>
      Public Property Material As String
         Get
            ' Edits made in the grid land directly in the cFoundation's fields; the page keeps no
            ' copy of its own.
            Return Parent.Material
         End Get
         Set(value As String)
            Parent.Material = value
         End Set
      End Property

      Private Function ShouldSerializeMaterial() As Boolean
         ' Under the System.ComponentModel ShouldSerialize convention, returning False reports the
         ' value as never differing from its default. The grid then does not show it in bold, and
         ' designer serialization skips it. The other four ShouldSerialize functions here do the
         ' same.
         Return False
      End Function

      <System.ComponentModel.Browsable(True),
      System.ComponentModel.ReadOnly(False),
      cModelNamed.cCategoryAttribute(CategoryPileCap),
      cDisplayName("Footing Type"),
      cModelNamed.cDescription("Select the type of footing to be used."),
      System.ComponentModel.TypeConverter(GetType(cEnumTypeConverter))>
      Public Property FootingType As FootingTypes
         Get
            Return Parent.FootingType
         End Get
         Set(value As FootingTypes)
            Parent.FootingType = value
         End Set
      End Property

      Private Function ShouldSerializeFootingType() As Boolean
         Return False
      End Function

      <System.ComponentModel.Browsable(True),
      System.ComponentModel.ReadOnly(False),
      cModelNamed.cCategoryAttribute(CategoryPileCap),
      cDisplayName("Total Length, Lx"),
      cModelNamed.cDescription("Total length of footing along the bridge axis."),
      System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
      System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
      Public Property TotalLength As Double
         Get
            Return Parent.TotalLength
         End Get
         Set(value As Double)
            Parent.TotalLength = value
         End Set
      End Property

      Private Function ShouldSerializeTotalLength() As Boolean
         Return False
      End Function

      <System.ComponentModel.Browsable(True),
      System.ComponentModel.ReadOnly(False),
      cModelNamed.cCategoryAttribute(CategoryPileCap),
      cDisplayName("Total Width, Ly"),
      cModelNamed.cDescription("Total length of footing transverse to the bridge axis."),
      System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
      System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
      Public Property TotalWidth As Double
         Get
            Return Parent.TotalWidth
         End Get
         Set(value As Double)
            Parent.TotalWidth = value
         End Set
      End Property

      Private Function ShouldSerializeTotalWidth() As Boolean
         Return False
      End Function

      <System.ComponentModel.Browsable(True),
      System.ComponentModel.ReadOnly(False),
      cModelNamed.cCategoryAttribute(CategoryPileCap),
      cDisplayName("Thickness, T"),
      cModelNamed.cDescription("Total thickness of footing."),
      System.ComponentModel.Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)),
      System.ComponentModel.TypeConverter(GetType(cGlobalConverter))>
      Public Property TotalThickness As Double
         Get
            Return Parent.TotalThickness
         End Get
         Set(value As Double)
            Parent.TotalThickness = value
         End Set
      End Property

      Private Function ShouldSerializeTotalThickness() As Boolean
         Return False
      End Function

      Friend Overrides Sub UpdateBrowsableProperties()
         ' Adds nothing beyond the base behaviour; it is kept as the place for page-specific
         ' visibility rules.
         MyBase.UpdateBrowsableProperties()
      End Sub

      ''' <summary>
      ''' Inside cTabProperties, the cDisplayName attributes above resolve to this nested class
      ''' before cFoundation's one, so the display names are tied to cTabProperties.
      ''' </summary>
      Public Class cDisplayNameAttribute : Inherits ZENLELIX.ZenvoTia.cDisplayNameAttributeBase
         Public Sub New(DisplayText As String)
            MyBase.New(DisplayText)
         End Sub

         Protected Overrides ReadOnly Property MyType As Type
            Get
               Return GetType(cTabProperties)
            End Get
         End Property
      End Class

      Public Class PropertyNameSorter
         Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase
         Public Sub New()
            ' Sets the grid order of the five page properties. Each entry comes from a lambda that
            ' selects the property, and a new page property needs an entry here.
            SortOrder = {
               GetPropertyName(Of cTabProperties, String)(Function(obj) obj.Material),
               GetPropertyName(Of cTabProperties, FootingTypes)(Function(obj) obj.FootingType),
               GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TotalLength),
               GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TotalWidth),
               GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TotalThickness)
            }
         End Sub

      End Class

   End Class 'TAB, Properties

#End Region

#End Region 'Main Properties

End Class 'cFoundation, BridgeComponent
