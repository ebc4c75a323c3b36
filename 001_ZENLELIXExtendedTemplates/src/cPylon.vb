Imports ZENLELIX
Imports System.ComponentModel
Imports ZENLELIX.NABase
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.BridgeEnums

<TypeConverter(GetType(cPylon.PropertyNameSorter)), cClassID("195bf294-1555-4d32-93b9-245554e536c0")> _
Public Class cPylon
  Inherits cBridgeComponent

  ''' <summary>
  ''' ReadSelf accepts stream versions 1 through this value, so raise it whenever the written
  ''' layout changes.
  ''' </summary>
  Private Const s_ClassVersion As Integer = 2

  'Model Data
  Protected m_HeightHA As Double
  Protected m_HeightHB As Double
  Protected m_HeightH1 As Double
  Protected m_HeightH2 As Double
  Protected m_PylonType As BridgePylonTypes

  Public Overrides Function Clone() As ZenvoTia.cModelBase
    Return New cPylon(Me)
  End Function
  Public Sub New()
    Me.New(True)
  End Sub

  Public Sub New(ByVal DoInitialize As Boolean)
    ' The base is built uninitialized, and this class runs Initialize itself only when
    ' DoInitialize is True.
    MyBase.New(False)
    If DoInitialize Then
      Initialize()
    End If
  End Sub

  Public Sub New(value As cPylon)
    MyBase.New(False)
    ' Passing Nothing here gives a pylon with default values instead of a copy.
    InitializeMeFrom(value)
  End Sub

  Protected Overrides Sub InitializeMeFrom(inValue As ZenvoTia.cModelBase)
    MyBase.InitializeMeFrom(inValue)
    Dim bInitializeDefaultValues As Boolean = True

    If inValue IsNot Nothing Then
      Dim oType As cPylon = TryCast(inValue, cPylon)
      If oType IsNot Nothing Then
        bInitializeDefaultValues = False
        With oType
          m_HeightHA = oType.m_HeightHA
          m_HeightHB = oType.m_HeightHB
          m_PylonType = oType.m_PylonType
          m_HeightH1 = oType.m_HeightH1
          m_HeightH2 = oType.m_HeightH2
          ' The copy gets its own Foundation list, so items added or removed through one pylon
          ' do not show up in the other.
          Foundation = If(oType.Foundation Is Nothing, Nothing, New List(Of cFoundation)(oType.Foundation))
          MainCable = oType.MainCable
          BackCable = oType.BackCable
        End With
      End If
    End If

    ' Reached when the source is Nothing or not a cPylon. Foundation becomes an empty list and
    ' only HeightAboveDeck gets a default. The other heights stay 0, and MainCable and BackCable
    ' stay Nothing.
    If bInitializeDefaultValues Then
      Foundation = New List(Of cFoundation)
      InitializeDefaultValues()
    End If
  End Sub

  ''' <summary>
  ''' Sets only m_HeightHA, scaled to the database length unit. Inches gives 4008 and feet
  ''' gives 4008 / 12 = 334. Meters gives 100, centimeters 100 * 100 = 10000, and millimeters
  ''' 100 * 1000 = 100000. Any other unit leaves m_HeightHA unchanged.
  ''' </summary>
  Private Sub InitializeDefaultValues()
    Dim DataFactor As Double = 1
    Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
      Case Is = NAUtil.Common.eLengthUnitType.Feet, NAUtil.Common.eLengthUnitType.Inches
        ' Inches and feet share one Case, so the unit is checked again here to pick the
        ' factor.
        If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Feet Then
          DataFactor = 1 / 12.0
        Else
          DataFactor = 1
        End If
        m_HeightHA = 4008 * DataFactor

      Case Is = NAUtil.Common.eLengthUnitType.Centimeters, NAUtil.Common.eLengthUnitType.Meters, NAUtil.Common.eLengthUnitType.Millimeters
        ' Centimeters, meters and millimeters share one Case; the unit is tested again to choose
        ' the factor.
        If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Meters Then
          DataFactor = 1
        ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = NAUtil.Common.eLengthUnitType.Centimeters Then
          DataFactor = 100
        Else
          DataFactor = 1000
        End If
        m_HeightHA = 100 * DataFactor
    End Select
  End Sub


#Region "Model Properties"
  <Browsable(False)>
  Public Overridable Property HeightAboveDeck() As Double
    Get
      Return m_HeightHA
    End Get
    Set(ByVal value As Double)
      m_HeightHA = value
    End Set
  End Property
  <Browsable(False)>
  Public Overridable Property HeightBelowDeck() As Double
    Get
      Return m_HeightHB
    End Get
    Set(ByVal value As Double)
      m_HeightHB = value
    End Set
  End Property
  <Browsable(False)>
  Public Overridable Property HeightH1() As Double
    Get
      Return m_HeightH1
    End Get
    Set(ByVal value As Double)
      m_HeightH1 = value
    End Set
  End Property
  <Browsable(False)>
  Public Overridable Property HeightH2() As Double
    Get
      Return m_HeightH2
    End Get
    Set(ByVal value As Double)
      m_HeightH2 = value
    End Set
  End Property

  <Browsable(False)>
  Public Property PylonType() As BridgePylonTypes
    Get
      Return m_PylonType
    End Get
    Set(ByVal value As BridgePylonTypes)
      m_PylonType = value
    End Set
  End Property

  Public Property Foundation As List(Of cFoundation)

  Public Property MainCable As cStayCablePattern

  Public Property BackCable As cStayCablePattern

#End Region

  ''' <summary>
  ''' The stream must hold a start block, then the class version, the heights and type (from
  ''' version 2), then the base-class data, then an end block. WriteSelf writes them in the same
  ''' order.
  ''' </summary>
  Protected Overrides Sub ReadSelf(ByVal Stream As IStreamRead)

    If (Stream Is Nothing) Then
      Throw New cException(cException.eType.eNullObjectError)
    End If

    With Stream
      ' Start with the standard Start Blocker
      .ReadStart()

      ' Version
      Dim n_ClassVersion As Integer
      .Read("s_ClassVersion", n_ClassVersion)

      ' If we don't support this version, throw an error
      If n_ClassVersion <= 0 OrElse n_ClassVersion > s_ClassVersion Then
        Throw New cException(cException.eType.eVersionOutOfDateError)
      End If

      ' Version 2 stores the heights and the type before the base class data
      If n_ClassVersion >= 2 Then
        .Read("HeightHA", m_HeightHA)
        .Read("HeightHB", m_HeightHB)
        .Read("HeightH1", m_HeightH1)
        .Read("HeightH2", m_HeightH2)
        .Read("PylonType", m_PylonType)
      End If

      ' Base class
      If n_ClassVersion <= 2 Then
        MyBase.ReadSelf(Stream)
      Else
        Throw New cException(cException.eType.eVersionOutOfDateError)
      End If
      ' End with the standard End Blocker
      .ReadEnd()
    End With

  End Sub

  Protected Overrides Sub WriteSelf(ByVal Stream As IStreamWrite)

    If (Stream Is Nothing) Then
      Throw New cException(cException.eType.eNullObjectError)
    End If

    ' The runtime type name opens the block, so a derived class that does not override this
    ' writes its own name.
    Stream.WriteStart(Me.GetType.ToString)
    Stream.Write("s_ClassVersion", s_ClassVersion)

    With Stream
      ' The heights, the type and then the base data must come after the version so that
      ' ReadSelf reads them back in the same order.
      .Write("HeightHA", m_HeightHA)
      .Write("HeightHB", m_HeightHB)
      .Write("HeightH1", m_HeightH1)
      .Write("HeightH2", m_HeightH2)
      .Write("PylonType", m_PylonType)
      MyBase.WriteSelf(Stream)

      '' End with the standard End Blocker
      .WriteEnd()
    End With

  End Sub

  ' Property: SubPropertyObjects
  '
  ''' <summary>
  ''' A collection of subobject which expose their properties within the main control.
  ''' </summary>
  ''' <value>the collection of subpropery objects to be exposed.</value>
  <Browsable(False)>
  Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
    Get
      ' Each read builds a new tab object over this pylon, and the setter discards its value, so
      ' nothing assigned here is kept.
      Return New List(Of cSubProperyObject) From {
                                New cTabProperties(Me, "Properties")
                                }
    End Get
    Set(ByVal value As List(Of cSubProperyObject))
    End Set
  End Property

  Public Class PropertyNameSorter
    Inherits cPropertyNameSorterBase

    Public Sub New()
      MyBase.New()
      ' The list is empty, so no ordering is imposed on the pylon's own properties.
      SortOrder = New String() {
      }
    End Sub

  End Class

  '------------------------------------------------------------------------------------------
  ' Class: cDescriptionAttribute
  '
  ''' <summary>
  ''' Provides a description attribute for the pylon.
  ''' </summary>
  ''' <remarks>This description attribute simply provides the text to the upstream description
  ''' query process in cBase.
  ''' </remarks>
  Public Class cDescriptionAttribute
    Inherits cDescriptionAttributeBase

    ''' <summary>
    ''' Create a new instance of the description attribute for the pylon with the
    ''' specified Description.
    ''' </summary>
    ''' <param name="Description">The Description text to be associated with this
    ''' instance of the Description attribute.</param>
    Public Sub New(ByVal Description As String)
      MyBase.New(Description)
    End Sub

    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cPylon)
      End Get
    End Property

  End Class   ' cDescriptionAttribute

  '------------------------------------------------------------------------------------------
  ' Class: cCategoryAttribute
  '
  ''' <summary>
  ''' Provides a category attribute for the pylon.
  ''' </summary>
  ''' <remarks>The category attribute will first query the resource translation process
  ''' to see if it is present in the resource files.  If not it will simply return the text
  ''' provided.
  ''' </remarks>
  Public Class cCategoryAttribute
    Inherits cCategoryAttributeBase

    ''' <summary>
    ''' Create a new instance of the category attribute for the pylon with the 
    ''' specified Category.
    ''' </summary>
    ''' <param name="CategoryData">The constant text to be associated with this instance.</param>
    ''' <remarks>If the Category is preceded with a "GM$", then the remainder will be 
    ''' intepreted as a resource id to be translated.</remarks>
    Public Sub New(ByVal CategoryData As String)
      MyBase.New(CategoryData)
    End Sub

    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cPylon)
      End Get
    End Property

    Public ReadOnly Property Description As String
      Get
        Return cI18N.GT(MyBase.Category, MyType.FullName)
      End Get
    End Property

  End Class   ' cCategoryAttribute

  '------------------------------------------------------------------------------------------
  ' Class: cDisplayNameAttribute
  '
  ''' <summary>
  ''' Provides a display name attribute for the pylon.
  ''' </summary>
  ''' <remarks>This display name attribute will simply returns either the text of the
  ''' resource target or the display text itself.
  ''' </remarks>
  Public Class cDisplayNameAttribute
    Inherits cDisplayNameAttributeBase

    ''' <summary>
    ''' Create a new instance of the display name attribute for the pylon with the 
    ''' specified display text.
    ''' </summary>
    ''' <param name="DisplayText">The constant text to be associated with this instance.
    ''' </param>
    ''' <remarks>If the Display Text is preceded with a "GM$", then the remainder will be 
    ''' interpreted as a resource id to be translated.</remarks>
    Public Sub New(ByVal DisplayText As String)
      MyBase.New(DisplayText)
    End Sub

    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cPylon)
      End Get
    End Property

  End Class   ' cDisplayNameAttribute

  '------------------------------------------------------------------------------------------
  ' Class: cUserTableAttribute
  '
  ''' <summary>
  ''' Provides an attribute marking the default setup for the User Table Designation.
  ''' </summary>
  Public Class cUserTableAttribute
    Inherits cUserTableAttributeBase

    ''' <summary>Specifies the setup of the masking feature.</summary>
    Public Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
      MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
    End Sub

    Protected Overrides ReadOnly Property MyType() As Type
      Get
        Return GetType(cPylon)
      End Get
    End Property

  End Class   ' cUserTableAttribute


#Region "Properties"

  <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
  Private Class cTabProperties
    Inherits cSubProperyObject

    'This refers to the "Main" is the Tab
    Protected Const CategoryGeneral As String = "General\1"

    <Browsable(False)>
    Public Property Parent As cPylon
    ''' <summary>
    ''' Parent is required; every grid property reads and writes through it.
    ''' </summary>
    Public Sub New(ByVal inObj As cPylon, ByVal inCap As String)
      Parent = inObj
      Caption = inCap
      UpdateBrowsableProperties()
    End Sub

    <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryGeneral)>
    <cDisplayName("Name")>
    <cModelNamed.cDescription("Name to identify the component in the sub model.")>
    Public Overrides Property Name As String
      Get
        ' The grid edits the pylon's own name; the tab object holds no copy.
        Return DirectCast(Parent, cModelNamed).Name
      End Get
      Set(Value As String)
        DirectCast(Parent, cModelNamed).Name = Value
      End Set
    End Property
    ''' <summary>
    ''' Returning False means the grid never shows Name as changed from a default and never offers
    ''' to reset it.
    ''' </summary>
    Private Function ShouldSerializeName() As Boolean
      Return False
    End Function


    ''' <summary>
    ''' The model property is hidden from the grid, so this tab is where the height above deck is
    ''' shown and edited.
    ''' </summary>
    <Browsable(True), [ReadOnly](False), cModelNamed.cCategory(CategoryGeneral)>
    <cDisplayName("Height Above Deck, Hp")>
    <cModelNamed.cDescription("Height from the deck to the tip of the pylon.")>
    <Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    <cUnit(cDisplayUnit.eType.eLength)>
    Public Property HeightAboveDeck As Double
      Get
        ' The value is held in the database length unit; cUnit marks it as a length for the
        ' grid.
        Return Parent.HeightAboveDeck
      End Get
      Set(Value As Double)
        Parent.HeightAboveDeck = Value
      End Set
    End Property

    ''' <summary>
    ''' Returning False keeps the height from being shown as modified or reset by the grid.
    ''' </summary>
    Private Function ShouldSerializeHeightAboveDeck() As Boolean
      Return False
    End Function


    Friend Overrides Sub UpdateBrowsableProperties()
      MyBase.UpdateBrowsableProperties()

    End Sub

    Public Class cDisplayNameAttribute
      Inherits cDisplayNameAttributeBase


      Public Sub New(ByVal DisplayText As String)
        MyBase.New(DisplayText)
      End Sub

      Protected Overrides ReadOnly Property MyType() As Type
        Get
          ' Resolves display text against the tab class rather than the pylon, which keeps the
          ' tab's names apart from the pylon's.
          Return GetType(cPylon.cTabProperties)
        End Get
      End Property
    End Class

    Public Class PropertyNameSorter
      Inherits cPropertyNameSorterBase

      Public Sub New()
        ' determined mostly by the tabbing order in the dialog...
        SortOrder = New String() {
                        GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.HeightAboveDeck)
                                  }
      End Sub
    End Class

  End Class
#End Region


End Class
