' Models a single-cell concrete box-girder bridge deck: six box-section dimensions sit on top of
' the base deck data and are defaulted, copied, streamed and shown for editing. GetGeometicMesh
' builds a nine-point outline from these dimensions and extrudes it along the straight line
' between the first and last centreline points. The cable paths are the centreline shifted
' sideways to each web. The fields are hidden from the property grid directly and are edited
' through cTabProperties, which SubPropertyObjects builds fresh on each read and which reads and
' writes straight through to the deck. WriteSelf and ReadSelf must keep the same field order,
' gated by s_ClassVersion.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D
Imports System.Math

''' <summary>
''' The outer sorter has an empty sort order; the ordered, editable view of the deck is the nested
''' cTabProperties.
''' </summary>
<TypeConverter(GetType(cSingleCellBoxDeck.PropertyNameSorter))>
<cClassID("ad6bdf1c-4de7-4a77-8012-30e3b2c96d61")>
Public Class cSingleCellBoxDeck
  Inherits cBridgeDeck

  ''' <summary>
  ''' Written into every stream; ReadSelf accepts versions 1 to this value, and version 1 streams
  ''' carry no box-section fields, so raise this whenever WriteSelf gains fields.
  ''' </summary>
  Private Const s_ClassVersion As Integer = 2

  ''' <summary>
  ''' Distance from the deck edge to the web centre; it sets the web's x position in the mesh
  ''' outline and the sideways offset of both cable paths.
  ''' </summary>
  Private m_WebFromEdge As Double
  ''' <summary>
  ''' Horizontal inset of the web bottom relative to its top; the outline moves from point 3 to
  ''' point 4 by this amount.
  ''' </summary>
  Private m_GirderSlope As Double
  ''' <summary>
  ''' Slab depth at the outer edges, used as the y of outline points 2 and 7.
  ''' </summary>
  Private m_TopThickness1 As Double
  ''' <summary>
  ''' Slab depth where the slab meets the web, used as the y of outline points 3 and 6.
  ''' </summary>
  Private m_TopThickness2 As Double
  ''' <summary>
  ''' Web width; half of it is added to the web-centre position to place the outer face of each web.
  ''' </summary>
  Private m_GirderWidth As Double
  Private m_BotThickness As Double


  ''' <summary>
  ''' Delegates with DoInitialize True, so a plain New() yields a fully defaulted deck.
  ''' </summary>
  Sub New()
    Me.New(True)
  End Sub

  ''' <summary>
  ''' The base is built with False so that initialization runs once, here; with DoInitialize False
  ''' the box fields stay at zero until something assigns them.
  ''' </summary>
  Public Sub New(DoInitialize As Boolean)
    MyBase.New(False)
    If DoInitialize Then Initialize()
  End Sub

  ''' <summary>
  ''' Base data and then the six box fields come from value through InitializeMeFrom.
  ''' </summary>
  Public Sub New(value As cSingleCellBoxDeck)
    MyBase.New(False)

    'Initialize Me From value
    InitializeMeFrom(value)
  End Sub

  ''' <summary>
  ''' Me.New() runs first so all defaults are in place, and the arguments then overwrite them;
  ''' nothing here checks that the dimensions form a valid outline.
  ''' </summary>
  Public Sub New(inName As String, inMat As String, inWidth As Double, inDepth As Double, inWebFromEdge As Double,
             inGirderSlope As Double, inTopThickness1 As Double, inTopThickness2 As Double, inGirderWidth As Double,
             inBotThickness As Double, inPath As sPoints3D)

    'Initialize the object
    Me.New()
    'Set values
    Name = inName
    m_Material = inMat
    m_Width = inWidth
    m_Depth = inDepth
    m_WebFromEdge = inWebFromEdge
    m_GirderSlope = inGirderSlope
    m_TopThickness1 = inTopThickness1
    m_TopThickness2 = inTopThickness2
    m_GirderWidth = inGirderWidth
    m_BotThickness = inBotThickness
    m_CLPath = inPath

  End Sub

  ''' <summary>
  ''' The base copies its own data first; the box fields are copied only when inValue is a
  ''' cSingleCellBoxDeck, and in every other case, including Nothing or another deck type, the
  ''' defaults below apply.
  ''' </summary>
  Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
    MyBase.InitializeMeFrom(inValue)

    Dim oDefault As Boolean = True
    If Not inValue Is Nothing Then
      Dim lVal As cSingleCellBoxDeck = TryCast(inValue, cSingleCellBoxDeck)
      If Not lVal Is Nothing Then
        oDefault = False

        'assign all values (or create new values) from the other object.
        m_WebFromEdge = lVal.m_WebFromEdge
        m_GirderSlope = lVal.m_GirderSlope
        m_TopThickness1 = lVal.m_TopThickness1
        m_TopThickness2 = lVal.m_TopThickness2
        m_GirderWidth = lVal.m_GirderWidth
        m_BotThickness = lVal.m_BotThickness

      End If
    End If

    'If we want to assign defaults use this code block
    If oDefault Then
      ' ImageName and m_DeckType are set only on this default branch, never on the copy branch.
      m_WebFromEdge = 2.0
      m_GirderSlope = 0.5
      m_TopThickness1 = 0.25
      m_TopThickness2 = 0.25
      m_GirderWidth = 0.75
      m_BotThickness = 0.25
      ImageName = "Deck_Single_Box"
      m_DeckType = BridgeDeckXSTypes.BoxGirderRC
    End If

  End Sub

  ''' <summary>
  ''' Goes through the copy constructor, so the clone gets the base data and all six box fields.
  ''' </summary>
  Public Overrides Function Clone() As cModelBase
    Return New cSingleCellBoxDeck(Me)
  End Function

  ''' <summary>
  ''' All six dimension properties are hidden from the grid and store values without checks;
  ''' cTabProperties exposes them for editing.
  ''' </summary>
  <Browsable(False)> _
  Public Property WebFromEdge As Double
    Get
      Return m_WebFromEdge
    End Get
    Set(value As Double)
      m_WebFromEdge = value
    End Set
  End Property

  <Browsable(False)> _
  Public Property GirderSlope As Double
    Get
      Return m_GirderSlope
    End Get
    Set(value As Double)
      m_GirderSlope = value
    End Set
  End Property

  <Browsable(False)> _
  Public Property TopThickness1 As Double
    Get
      Return m_TopThickness1
    End Get
    Set(value As Double)
      m_TopThickness1 = value
    End Set
  End Property

  <Browsable(False)> _
  Public Property TopThickness2 As Double
    Get
      Return m_TopThickness2
    End Get
    Set(value As Double)
      m_TopThickness2 = value
    End Set
  End Property

  <Browsable(False)> _
  Public Property GirderWidth As Double
    Get
      Return m_GirderWidth
    End Get
    Set(value As Double)
      m_GirderWidth = value
    End Set
  End Property

  <Browsable(False)> _
  Public Property BotThickness As Double
    Get
      Return m_BotThickness
    End Get
    Set(value As Double)
      m_BotThickness = value
    End Set
  End Property

  Protected Overrides Sub ReadSelf(stream As IStreamRead)

    ' A missing stream is rejected before any read.
    If stream Is Nothing Then Throw New cException(cModelBase.EZeroError)
    With stream
      .ReadStart()

      Dim lClassVersion As Integer
      .Read("s_ClassVersion", lClassVersion)
      ' Zero, negative and newer-than-known versions are all refused here, so the Select below
      ' only ever sees 1 or 2.
      If lClassVersion <= 0 OrElse lClassVersion > s_ClassVersion Then Throw New cException(cModelBase.EFutureVersion)

      ' Every accepted version reads the base deck data, then (from version 2) the box section
      ' fields, in the same order WriteSelf writes them.
      Select Case lClassVersion
        Case Is <= s_ClassVersion
          MyBase.ReadSelf(stream)
          ' A version 1 stream stops after the base data, so the box fields keep whatever values
          ' they held before the read, for example 2.0 for WebFromEdge on a deck created with
          ' New().
          If lClassVersion >= 2 Then
            .Read("WebFromEdge", m_WebFromEdge) : .Read("GirderSlope", m_GirderSlope) : .Read("TopThickness1", m_TopThickness1) : .Read("TopThickness2", m_TopThickness2)
            .Read("GirderWidth", m_GirderWidth) : .Read("BotThickness", m_BotThickness)
          End If
        Case Else
          Throw New cException(cModelBase.EFutureVersion)
      End Select

      .ReadEnd()
    End With

  End Sub

  ''' <summary>
  ''' Order is start tag with the runtime type name, version, base data, the six box fields, end
  ''' tag; ReadSelf reads the same sequence.
  ''' </summary>
  Protected Overrides Sub WriteSelf(stream As IStreamWrite)
    If stream Is Nothing Then Throw New cException(cModelBase.EZeroError)
    stream.WriteStart(Me.[GetType]().ToString())
    stream.Write("s_ClassVersion", s_ClassVersion)

    With stream
      MyBase.WriteSelf(stream)
      .Write("WebFromEdge", m_WebFromEdge) : .Write("GirderSlope", m_GirderSlope) : .Write("TopThickness1", m_TopThickness1) : .Write("TopThickness2", m_TopThickness2)
      .Write("GirderWidth", m_GirderWidth) : .Write("BotThickness", m_BotThickness)
      .WriteEnd()
    End With

  End Sub

  ''' <summary>
  ''' Sets ParentType on the caller's MeshPrefs as a side effect, then returns one mesh group for
  ''' the whole deck.
  ''' </summary>
  Public Overrides Function GetGeometicMesh(inDS As cDisplaySettings) As cGMEntities

    'Set design meshing options
    inDS.MeshPrefs.ParentType = "Deck"

    'Initialize the object
    GetGeometicMesh = New cGMEntities

    'Get path length
    Dim lCount As Integer

    ' The path is indexed from 1 to Count, so it needs at least one point; only the first and last
    ' points count, and any bends between them are ignored.
    lCount = m_CLPath.Count
    Dim lPathLen As Double = New sLine3D(m_CLPath(1), m_CLPath(lCount)).Length

    'Get the cross-section location points
    Dim PtArr(9) As sPoint3D
    ' Element 0 of PtArr is never set; points 1 to 9 trace the outline clockwise from the top-left
    ' corner, with y = 0 at the deck top and depth downward.
    PtArr(1) = New sPoint3D(x:=-m_Width / 2.0, y:=0, Z:=0)
    PtArr(2) = New sPoint3D(x:=-m_Width / 2.0, y:=-m_TopThickness1, Z:=0)
    ' Worked example with Width 10, Depth 2 and the defaults: point 3 is at x = -5 + 2 - 0.375 =
    ' -3.375, y = -0.25, and point 4 is at x = -3.375 + 0.5 = -2.875, y = -2.
    PtArr(3) = New sPoint3D(x:=-m_Width / 2.0 + m_WebFromEdge - m_GirderWidth / 2.0, y:=-m_TopThickness2, Z:=0)
    PtArr(4) = New sPoint3D(x:=-m_Width / 2.0 + m_WebFromEdge - m_GirderWidth / 2.0 + m_GirderSlope, y:=-m_Depth, Z:=0)
    ' Mirror of point 4 about x = 0; in the example this gives (2.875, -2), so the bottom flange
    ' spans 5.75.
    PtArr(5) = New sPoint3D(x:=m_Width / 2.0 - m_WebFromEdge + m_GirderWidth / 2.0 - m_GirderSlope, y:=-m_Depth, Z:=0)
    PtArr(6) = New sPoint3D(x:=m_Width / 2.0 - m_WebFromEdge + m_GirderWidth / 2.0, y:=-m_TopThickness2, Z:=0)
    PtArr(7) = New sPoint3D(x:=m_Width / 2.0, y:=-m_TopThickness1, Z:=0)
    PtArr(8) = New sPoint3D(x:=m_Width / 2.0, y:=0, Z:=0)
    ' Repeats point 1 so the outline closes on itself.
    PtArr(9) = New sPoint3D(x:=-m_Width / 2.0, y:=0, Z:=0)

    ' Mid-depth of the section on its vertical axis.
    Dim Center As New sPoint3D(x:=0, y:=-m_Depth / 2.0, Z:=0)

    ' The section runs from z = 0 to z = lPathLen in local axes; the resulting mesh is then
    ' aligned with the first-to-last path line and coloured with the deck's display colour before
    ' it is added.
    Dim CrossSection As New sPolygonXS(PtArr, Center,
                                       New sPoint3D(x:=0, y:=0, Z:=0),
                                       New sPoint3D(x:=0, y:=0, Z:=lPathLen))

    'Add wall mesh
    Dim lEnts As cGMEntities = CrossSection.GetLocalMesh(inDS.MeshPrefs)

    'align mesh
    lEnts.AlignWithLine(m_CLPath(1), m_CLPath(lCount))

    'assign color
    lEnts.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Deck))

    'Add mesh
    GetGeometicMesh.Add(lEnts)


  End Function

  ''' <summary>
  ''' Shifts every centreline point by -lY in the second coordinate, where lY = Width / 2 -
  ''' WebFromEdge is the web centre's distance from the centreline; with Width 10 and WebFromEdge 2
  ''' the shift is -3.
  ''' </summary>
  Public Overrides Function GetRightCablePath() As sPoints3D

    ' If WebFromEdge exceeds half the width, lY turns negative and the two side paths swap sides.
    Dim lY As Double = m_Width / 2.0 - m_WebFromEdge
    GetRightCablePath = New sPoints3D
    GetRightCablePath.Points = DirectCast(m_CLPath.Points.Clone, sPoint3D())

    Dim lCount As Integer = GetRightCablePath.Count
    For i As Integer = 1 To lCount
      GetRightCablePath.Points(i).Move(0, -lY, 0)
    Next i

  End Function

  ''' <summary>
  ''' Same as the right path with the opposite sign, so in the example every point moves by +3.
  ''' </summary>
  Public Overrides Function GetLeftCablePath() As sPoints3D

    Dim lY As Double = m_Width / 2.0 - m_WebFromEdge
    GetLeftCablePath = New sPoints3D
    GetLeftCablePath.Points = DirectCast(m_CLPath.Points.Clone, sPoint3D())

    Dim lCount As Integer = GetLeftCablePath.Count
    For i As Integer = 1 To lCount
      GetLeftCablePath.Points(i).Move(0, lY, 0)
    Next i

  End Function

  ''' <summary>
  ''' Hands back the stored centreline itself with no offset, unlike the side paths, which are built
  ''' as new collections.
  ''' </summary>
  Public Overrides Function GetCenterCablePath() As sPoints3D
    GetCenterCablePath = m_CLPath
  End Function

  ''' <summary>
  ''' This deck provides no shell objects; the result is always an empty collection.
  ''' </summary>
  Public Overrides Function GetShellObjects() As cSAPShells
    Return New cSAPShells
  End Function

  ''' <summary>
  ''' Returns an empty collection whatever range is passed.
  ''' </summary>
  Private Function GetAreaObjectsInRange(inX1 As Double, inX2 As Double, inDL As Double) As cSAPShells
    Return New cSAPShells

  End Function

  ''' <summary>
  ''' Every Get builds a new cTabProperties wrapping this deck, and assignments are ignored, so
  ''' edits reach the deck only through the wrapper's pass-through setters.
  ''' </summary>
  <Browsable(False)>
  Public Overrides Property SubPropertyObjects() As List(Of cSubProperyObject)
    Get
      Return New List(Of cSubProperyObject) From {New cTabProperties(Me, "Properties")}
    End Get
    Set(value As List(Of cSubProperyObject))
      'do nothing
    End Set
  End Property
End Class

Partial Class cSingleCellBoxDeck
  Inherits cBridgeDeck

  Public Class PropertyNameSorter
    Inherits cPropertyNameSorterBase

    Public Sub New()
      ' An empty order is given for the outer class.
      SortOrder = {}
    End Sub

  End Class

  ''' <summary>
  ''' This attribute and the ones below report cSingleCellBoxDeck as MyType, which their base
  ''' classes receive for resolving texts.
  ''' </summary>
  Public Class cDescriptionAttribute
    Inherits cDescriptionAttributeBase

    Public Sub New(Description As String)
      MyBase.New(Description)
    End Sub

    Protected Overrides ReadOnly Property MyType As Type
      Get
        Return GetType(cSingleCellBoxDeck)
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
        Return GetType(cSingleCellBoxDeck)
      End Get
    End Property

    ''' <summary>
    ''' Passes the category text and this class's full type name to cI18N.GT.
    ''' </summary>
    Public ReadOnly Property Description As String
      Get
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
        Return GetType(cSingleCellBoxDeck)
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
        Return GetType(cSingleCellBoxDeck)
      End Get
    End Property

  End Class

End Class

Partial Class cSingleCellBoxDeck

  ''' <summary>
  ''' Property-grid view of one deck: it holds no values of its own, and each property reads and
  ''' writes straight through Parent.
  ''' </summary>
  <TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
  Private Class cTabProperties
    Inherits cSubProperyObject

    ''' <summary>
    ''' These texts are repeated literally in the cCategory attributes below, so change both places
    ''' together.
    ''' </summary>
    Protected Const CategoryGeneral As String = "General\3"
    Protected Const CategoryOverallDimensions As String = "Overall Dimensions\2"
    Protected Const CategoryBoxSection As String = "Box Section\1"

    <Browsable(False)>
    Public Property Parent As cSingleCellBoxDeck

    Public Sub New(inObj As cSingleCellBoxDeck, ByVal inCap As String)
      Parent = inObj
      Caption = inCap
      UpdateBrowsableProperties()
    End Sub

    ''' <summary>
    ''' Shown but read-only in this grid; the same holds for Width and Depth, while the box-section
    ''' values below can be edited.
    ''' </summary>
    <Browsable(True)>
    <[ReadOnly](True)>
    <cCategory("General\3")>
    <cDisplayName("Deck Type")>
    <cDescription("Type of deck.")>
    <TypeConverter(GetType(cEnumTypeConverter))>
    Public Property DeckType As BridgeDeckXSTypes
      Get
        Return Parent.DeckType
      End Get
      Set(value As BridgeDeckXSTypes)
        Parent.DeckType = value
      End Set
    End Property
    ''' <summary>
    ''' Returning False makes the grid treat the value as not changed from its default; every
    ''' property here follows the same pattern.
    ''' </summary>
    Private Function ShouldSerializeDeckType() As Boolean
      Return False
    End Function

    'Overall Dimensions
    ''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''
    <Browsable(True)>
    <[ReadOnly](True)>
    <cCategory("Overall Dimensions\2")>
    <cDisplayName("Total Width, W")>
    <cDescription("Total width of the deck.")>
    <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property Width As Double
      Get
        Return Parent.Width
      End Get
      Set(value As Double)
        Parent.Width = value
      End Set
    End Property
    Private Function ShouldSerializeWidth() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](True)>
    <cCategory("Overall Dimensions\2")>
    <cDisplayName("Total Depth, D")>
    <cDescription("Total depth of the deck.")>
    <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property Depth As Double
      Get
        Return Parent.Depth
      End Get
      Set(value As Double)
        Parent.Depth = value
      End Set
    End Property
    Private Function ShouldSerializeDepth() As Boolean
      Return False
    End Function
    'Box Section
    ''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''
    <Browsable(True)>
    <[ReadOnly](False)>
    <cCategory("Box Section\1")>
    <cDisplayName("Girder From Edge, L1")>
    <cDescription("Center distance of girder web from edge of the deck. Cables are connected to the main web.")>
    <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property WebFromEdge As Double
      Get
        Return Parent.WebFromEdge
      End Get
      Set(value As Double)
        Parent.WebFromEdge = value
      End Set
    End Property
    Private Function ShouldSerializeWebFromEdge() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cCategory("Box Section\1")>
    <cDisplayName("Girder Slope, L2")>
    <cDescription("Slope distance of the girder from top.")>
    <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property GirderSlope As Double
      Get
        Return Parent.GirderSlope
      End Get
      Set(value As Double)
        Parent.GirderSlope = value
      End Set
    End Property
    Private Function ShouldSerializeGirderSlope() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cCategory("Box Section\1")>
    <cDisplayName("Top Thickness, t1")>
    <cDescription("Thickness of deck slab at edge.")>
    <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property TopThickness1 As Double
      Get
        Return Parent.TopThickness1
      End Get
      Set(value As Double)
        Parent.TopThickness1 = value
      End Set
    End Property
    Private Function ShouldSerializeTopThickness1() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cCategory("Box Section\1")>
    <cDisplayName("Top Thickness, t2")>
    <cDescription("Thickness of deck slab at girder.")>
    <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property TopThickness2 As Double
      Get
        Return Parent.TopThickness2
      End Get
      Set(value As Double)
        Parent.TopThickness2 = value
      End Set
    End Property
    Private Function ShouldSerializeTopThickness2() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cCategory("Box Section\1")>
    <cDisplayName("Girder Width, t3")>
    <cDescription("The web width of the main girder.")>
    <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property GirderWidth As Double
      Get
        Return Parent.GirderWidth
      End Get
      Set(value As Double)
        Parent.GirderWidth = value
      End Set
    End Property
    Private Function ShouldSerializeGirderWidth() As Boolean
      Return False
    End Function

    <Browsable(True)>
    <[ReadOnly](False)>
    <cCategory("Box Section\1")>
    <cDisplayName("Bottom Thickness, t4")>
    <cDescription("Thickness of bottom slab.")>
    <Editor(GetType(cCalculatorEditor), GetType(UITypeEditor))>
    <TypeConverter(GetType(cGlobalConverter))>
    Public Property BotThickness As Double
      Get
        Return Parent.BotThickness
      End Get
      Set(value As Double)
        Parent.BotThickness = value
      End Set
    End Property
    Private Function ShouldSerializeBotThickness() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Adds nothing to the base behaviour; the constructor calls it once.
    ''' </summary>
    Friend Overrides Sub UpdateBrowsableProperties()
      MyBase.UpdateBrowsableProperties()

    End Sub

    ''' <summary>
    ''' Inside cTabProperties, cDisplayName binds to this nested class, which reports
    ''' cTabProperties, while cCategory and cDescription bind to the outer class's attributes, which
    ''' report cSingleCellBoxDeck.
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

    Public Class PropertyNameSorter
      Inherits cPropertyNameSorterBase

      Public Sub New()
        ' The grid order is deck type, then overall width and depth, then the box fields; names
        ' come from lambdas, so renaming a property keeps this list in step.
        SortOrder = {GetPropertyName(Of cTabProperties, BridgeDeckXSTypes)(Function(obj) obj.DeckType),
                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Width),
                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Depth),
                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.WebFromEdge),
                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.GirderSlope),
                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TopThickness1),
                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TopThickness2),
                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.GirderWidth),
                     GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.BotThickness)}
      End Sub
    End Class
  End Class
End Class
