Imports System.ComponentModel
Imports ZENLELIX.CSINABase32
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil

''' <summary>
''' Rectangular Hollow Pier
''' </summary>
''' <remarks></remarks>
<TypeConverter(GetType(cPierRectHollow.PropertyNameSorter)), cClassIDAttribute("77e8087f-66c0-4d6b-8f89-4a7f3c14365f")> Public Class cPierRectHollow
   Inherits cPierRectSolid

   ''' <summary>
   ''' Version written with every object; ReadSelf rejects zero, negatives and anything above
   ''' this value, so raise it whenever the stream layout changes and add a matching Case there.
   ''' </summary>
   Const s_ClassVersion As Integer = 2
   '
   ' Data
   '
   Protected m_ThicknessBot As Double
   Protected m_ThicknessTop As Double
   '
#Region " Constructors/Initialization "
   ''' <summary>
   ''' Construct a new rectangular pier
   ''' </summary>
   ''' <remarks></remarks>
   Public Sub New()
      Me.New(True)
   End Sub
   '
   ''' <summary>
   ''' Do not call this function unless constructing a derived class. All consumers should create using 
   ''' New cPierRectHollow()
   ''' </summary>
   ''' <param name="DoInitialize"></param>
   ''' <remarks></remarks>
   Public Sub New(ByVal DoInitialize As Boolean)
      ' The base is built with False so it does not initialize on its own. Initialization then
      ' runs here only once, and only when DoInitialize is True, so a derived class that passes
      ' False can initialize after its own setup.
      MyBase.New(False)
      If (DoInitialize) Then
         MyBase.Initialize()
      End If
   End Sub
   '
   ''' <summary>
   ''' Copy
   ''' </summary>
   ''' <param name="value"></param>
   ''' <remarks></remarks>
   Public Sub New(ByVal value As cPierRectHollow)
      ' The base is built without initializing, so every value of the copy comes from
      ' InitializeMeFrom.
      MyBase.New(False)
      InitializeMeFrom(value)
   End Sub
   '
   ''' <summary>
   ''' Convenience constructor
   ''' </summary>
   ''' <param name="inName"></param>
   ''' <param name="inTotalHeight"></param>
   ''' <param name="inXSWidthBot"></param>
   ''' <param name="inXSDepthBot"></param>
   ''' <param name="inXSWidthTop"></param>
   ''' <param name="inXSDepthTop"></param>
   ''' <remarks></remarks>
   Public Sub New(ByVal inName As String, ByVal inTotalHeight As Double, ByVal inXSWidthBot As Double, ByVal inXSDepthBot As Double, ByVal inXSWidthTop As Double, ByVal inXSDepthTop As Double)
      Name = inName ' Set name first to ensure a valid structure (will repair name if not unique)
      m_TotalHeight = inTotalHeight
      m_XSWidthBot = inXSWidthBot
      m_XSDepthBot = inXSDepthBot
      m_XSWidthTop = inXSWidthTop
      m_XSDepthTop = inXSDepthTop
      m_PierType = BridgePierType.eRectHollow
   End Sub
   '
   ''' <summary>
   ''' Clear and Copy the value
   ''' </summary>
   ''' <param name="inValue">The value to be copied</param>
   ''' <remarks></remarks>
   Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
      ' Base data is copied first, then this class's own sizes are applied on top of it.
      MyBase.InitializeMeFrom(inValue)

      ' Stays True when inValue is Nothing or is not a cPierRectHollow; in both cases the
      ' default sizes for the current units are used instead of a copy.
      Dim bInitializeDefaults As Boolean = True

      If inValue IsNot Nothing Then

         '
         ' Make sure the inValue is of a the same type as this
         '
         Dim inValueAsType As cPierRectHollow = TryCast(inValue, cPierRectHollow)
         If inValueAsType IsNot Nothing Then

            ' Assign data
            bInitializeDefaults = False
            m_ThicknessBot = inValueAsType.m_ThicknessBot
            m_XSWidthBot = inValueAsType.m_XSWidthBot
            m_XSDepthBot = inValueAsType.m_XSDepthBot

            m_ThicknessTop = inValueAsType.m_ThicknessTop
            m_XSWidthTop = inValueAsType.m_XSWidthTop
            m_XSDepthTop = inValueAsType.m_XSDepthTop

         End If
      End If

      ' Set on both the copy path and the default path.
      ImageName = "Pier_Hollow_Rectangle"

      '
      'Initialize default values
      '
      If True = bInitializeDefaults Then
         InitializeDefaultValues()
         ' The pier type is set here only when defaults are used.
         m_PierType = BridgePierType.eRectHollow
      End If
   End Sub

   '
   ' Initialize to some default values
   '
   Private Sub InitializeDefaultValues()
      ' Defaults are written in inches for British units and in meters for metric units, and
      ' factor converts them to the current length unit. For any other unit the Case Else
      ' leaves all six sizes at their current values.
      Dim factor As Double = 1.0

      Select Case Common.xApp.WorkUnits.DBLengthUnit

         Case Common.eLengthUnitType.eInches, Common.eLengthUnitType.eFeet

            ' Use British units
            If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.eFeet Then
               ' Inches to feet: 18 in becomes 1.5 ft, 60 in becomes 5 ft and 84 in becomes 7
               ' ft.
               factor = (1.0# / 12.0#)
            Else
               factor = 1.0#
            End If

            ' Set to default values
            m_ThicknessBot = 18.0# * factor
            m_XSWidthBot = 60.0# * factor
            m_XSDepthBot = 84.0# * factor

            m_ThicknessTop = 18.0# * factor
            m_XSWidthTop = 60.0# * factor
            m_XSDepthTop = 84.0# * factor

         Case Common.eLengthUnitType.eMillimeters, Common.eLengthUnitType.eCentimeters, Common.eLengthUnitType.eMeters

            ' Use metric units
            If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.eMeters Then
               factor = 1.0
            ElseIf Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.eCentimeters Then
               ' Meters to centimeters: 0.4 m becomes 40 cm and 1.5 m becomes 150 cm. The Else
               ' branch below is millimeters, so 2.0 m becomes 2000 mm.
               factor = 100.0#
            Else
               factor = 1000.0#
            End If

            ' Set to default values
            m_ThicknessBot = 0.4 * factor
            m_XSWidthBot = 1.5 * factor
            m_XSDepthBot = 2.0 * factor

            m_ThicknessTop = 0.4 * factor
            m_XSWidthTop = 1.5 * factor
            m_XSDepthTop = 2.0 * factor

         ' No sizes are changed here.
         Case Else
            ' Use default values
      End Select

   End Sub

   ''' <summary>
   ''' Clones copy of this object
   ''' </summary>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public Overrides Function Clone() As cModelBase
      ' The copy constructor builds a new object, so the clone does not share this instance.
      Clone = New cPierRectHollow(Me)
   End Function
#End Region ' Constructors/Initialization
#Region " Properties "

   ''' <summary>
   ''' Thickness from outside to inside dimension.
   ''' </summary>
   ''' <value></value>
   ''' <returns></returns>
   ''' <remarks></remarks>
   <Browsable(False)> Public Property ThicknessBot() As Double
      Get
         ThicknessBot = m_ThicknessBot
      End Get
      Set(ByVal Value As Double)
         m_ThicknessBot = Value
      End Set
   End Property
   ''' <summary>
   ''' Thickness from outside to inside dimension.
   ''' </summary>
   ''' <value></value>
   ''' <returns></returns>
   ''' <remarks></remarks>
   <Browsable(False)> Public Property ThicknessTop() As Double
      Get
         ThicknessTop = m_ThicknessTop
      End Get
      Set(ByVal Value As Double)
         m_ThicknessTop = Value
      End Set
   End Property

#End Region ' Properties
#Region " Streaming "
   ''' <summary>
   ''' Read the data for this object from the stream
   ''' </summary>
   ''' <param name="stream"></param>
   ''' <remarks></remarks>
   Protected Overrides Sub ReadSelf(ByVal stream As ZenvoTia.IStreamRead)
      ' A null stream is rejected before anything is read.
      If stream Is Nothing Then
         Throw New ZenvoTia.cException(cException.eType.eNullArgument)
      End If

      With stream

         .ReadStart()

         Dim version As Integer

         ' Version information
         .Read("s_ClassVersion", version)

         ' Only versions 1 through s_ClassVersion are accepted; any other value throws
         ' eVersionNotSupported.
         If (version <= 0) OrElse (version > s_ClassVersion) Then
            Throw New ZenvoTia.cException(cException.eType.eVersionNotSupported)
         Else
            Select Case version
               Case 1
                  ' Version 1 reads only the base data inside this object's start/end block, in
                  ' the same order that WriteSelf writes it.
                  MyBase.ReadSelf(stream)
               Case 2
                  .Read("ThicknessBot", m_ThicknessBot)
                  .Read("ThicknessTop", m_ThicknessTop)
                  MyBase.ReadSelf(stream)
               Case Else
                  Throw New ZenvoTia.cException(cException.eType.eVersionNotSupported)
            End Select
         End If

         ' ReadStart and ReadEnd must stay paired, just like WriteStart and WriteEnd.
         .ReadEnd()
      End With
   End Sub
   '
   ''' <summary>
   ''' Write data for this object
   ''' </summary>
   ''' <param name="stream"></param>
   ''' <remarks></remarks>
   Protected Overrides Sub WriteSelf(ByVal stream As ZenvoTia.IStreamWrite)
      If stream Is Nothing Then
         Throw New ZenvoTia.cException(cException.eType.eNullArgument)
      End If

      ' The block starts with the runtime type name, followed by the version, the thicknesses
      ' and then the base data. ReadSelf reads in this same order, so the two methods must
      ' change together.
      stream.WriteStart(Me.GetType().ToString)

      stream.Write("s_ClassVersion", s_ClassVersion)

      ' Output my data
      With stream
         .Write("ThicknessBot", m_ThicknessBot)
         .Write("ThicknessTop", m_ThicknessTop)
         MyBase.WriteSelf(stream)

         .WriteEnd()

      End With
   End Sub
#End Region ' Streaming
   ''' <summary>
   ''' Builds the pier from z = 0 up to TotalHeight, rotates it by AngZ about the Z axis, and
   ''' then moves it down by TotalHeight so its top sits at Z0.
   ''' </summary>
   Public Overrides Function GetGeometicMesh(ByVal inDS As Gr3D.cDisplaySettings) As Gr3D.cGMEntities
      ' Set the pier type
      inDS.MeshPrefs.ParentType = "Pylon"

      ' Create new GMEntites to hold our scalar mesh results
      Dim gms As New Gr3D.cGMEntities(0)

      ' Get the section data
      Dim points() As Gr3D.sPoint3D = GetPointsForXSSection(m_XSDepthBot, m_XSWidthBot)

      ' Create en XS and extrude over heights
      Dim xs As New sPolygonXS(points, New Gr3D.sPoint3D(0, 0, 0), New Gr3D.sPoint3D(0.0, 0.0, 0.0), New Gr3D.sPoint3D(0.0, 0.0, m_TotalHeight))
      ' Two stations at 0 and 1 of the height. The top sizes enter as scale factors of the
      ' bottom ones; for example, a bottom width of 60 and a top width of 45 give 0.75. The
      ' bottom width and depth must be nonzero, because Double division by zero yields Infinity
      ' or NaN rather than an error.
      Dim sExtrude As New Gr3D.sExtrudeParams(2, New Double() {0.0, 1.0}, New Double() {1.0, m_XSDepthTop / m_XSDepthBot}, New Double() {1.0, m_XSWidthTop / m_XSWidthBot}, True)

      ' The section points come from the bottom sizes; the extrusion scales them toward the top
      ' sizes.
      Dim gmeRet As Gr3D.cGMEntities = xs.GetGlobalMesh(inDS.MeshPrefs, sExtrude)

      ' Add to the retruned global mesh object
      gms.Add(gmeRet)

      ' Assign color
      gms.AssignColor(xApp.DisplaySettings.GetColorForObjectTag(Me, BridgeObjectDisplayTags.Pier))

      ' Rotate
      gms.Transform(Gr3D.sMatrix.RotationZ(xApp.DegToRad(m_AngZ)))

      ' Move to correct position
      gms.Move(m_X0, m_Y0, m_Z0 - m_TotalHeight)

      ' Return the result
      Return gms
   End Function
   '
   Public Overrides Function GetFrameObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPFrames
      ' Make new frame array
      Dim frames As New cSAPFrames

      ' One frame runs from the bottom (Z0 minus TotalHeight) to the top (Z0). The start
      ' section uses the bottom sizes and thickness, and the end section uses the top ones.
      Dim sapFr As New cSAPFrame
      With sapFr
         .Name = Name
         .Pt1 = New cSAPPoint(m_X0, m_Y0, m_Z0 - m_TotalHeight)
         .Pt2 = New cSAPPoint(m_X0, m_Y0, m_Z0)
         ' The start and end sections share the name Name & "-XS" and differ only in sizes and
         ' thickness.
         .StartXs = New cFrameSection(Name & "-XS", eStandardMatUsage.Pier, eFrameSectionTypes.RectangularHollow, m_XSDepthBot, m_XSWidthBot, m_ThicknessBot)
         .EndXs = New cFrameSection(Name & "-XS", eStandardMatUsage.Pier, eFrameSectionTypes.RectangularHollow, m_XSDepthTop, m_XSWidthTop, m_ThicknessTop)

         ' Get the corresponding property
         .FrameProp = inMod.GetFrameProperty(eStandardMatUsage.Pier, .StartXs, .EndXs)

         ' Add to the pier group
         .AddGroup(StageGroup.Name)

         .XSAngle = 90
      End With

      ' Add the column
      frames.Add(sapFr)

      ' Create our beam elements if needed
      If True = HasTransom Then
         ' Transom frames are appended after the column, so the column is always the first
         ' entry.
         frames.AddRange(GetTransomAsFrames(inMod))
      End If

      ' Return the array
      Return frames
   End Function
#Region " Properties for the Property Grid (Streaming Not Needed) "
   ''' <summary>
   ''' Sub property objects. Derived templates should override this property to add any parent properties
   ''' to this list. The property "Name" MUST be returned.
   ''' </summary>
   ''' <remarks></remarks>
   <Browsable(False)> Public Overrides Property SubPropertyObjects() As System.Collections.Generic.List(Of cSubProperyObject)
      Get
         ' A new list is built on each get, so changes made to the returned list are not kept;
         ' the setter ignores any value it is given.
         Dim subPropObjs As New System.Collections.Generic.List(Of cSubProperyObject)

         ' Get the sub property object for this object
         subPropObjs.Add(New cTabProperties(Me, "Properties"))

         Return subPropObjs
      End Get
      Set(ByVal value As System.Collections.Generic.List(Of cSubProperyObject))
         ' Do nothing - required for serialization
      End Set
   End Property
#End Region ' Properties for the Property Grid (Streaming Not Needed)

#Region " Classes for Dynamic Attributes, Must be Defined for Each Class "
   ''' <summary>
   ''' The sort order is empty at this level; the grid order comes from the sorter in
   ''' cTabProperties.
   ''' </summary>
   Public Class PropertyNameSorter
      Inherits cPropertyNameSorterBase

      Public Sub New()
         SortOrder = New String() {
           }
      End Sub
   End Class

   ''' <summary>
   ''' ToolTip (read from resource file)
   ''' </summary>
   ''' <remarks></remarks>
   Public Class cDescriptionAttribute
      Inherits cDescriptionAttributeBase

      Sub New(ByVal Description As String)
         MyBase.New(Description)
      End Sub

      ''' <summary>
      ''' MyType ties the attribute lookup to cPierRectHollow, so each attribute class must
      ''' return this class's type.
      ''' </summary>
      Protected Overrides ReadOnly Property MyType() As System.Type
         Get
            Return GetType(cPierRectHollow)
         End Get
      End Property
   End Class

   ''' <summary>
   ''' Category String (read from resource file)
   ''' </summary>
   ''' <remarks></remarks>
   Public Class cCategoryAttribute
      Inherits cCategoryAttributeBase

      Sub New(ByVal CategoryData As String)
         MyBase.New(CategoryData)
      End Sub

      Protected Overrides ReadOnly Property MyType() As System.Type
         Get
            Return GetType(cPierRectHollow)
         End Get
      End Property

      Public Overloads ReadOnly Property Description() As String
         Get
            ' The category text is looked up with this type's full name.
            Return cI18N.GT(MyBase.Category, MyType.FullName)
         End Get
      End Property
   End Class

   ''' <summary>
   ''' Display name (read from resource file)
   ''' </summary>
   ''' <remarks></remarks>
   Public Class cDisplayNameAttribute
      Inherits cDisplayNameAttributeBase
      Sub New(ByVal DisplayText As String)
         MyBase.New(DisplayText)
      End Sub

      Protected Overrides ReadOnly Property MyType() As System.Type
         Get
            Return GetType(cPierRectHollow)
         End Get
      End Property
   End Class

   ''' <summary>
   ''' Display name in User Tables (read from resource file)
   ''' </summary>
   ''' <remarks></remarks>
   Public Class cUserTableAttribute
      Inherits cUserTableAttributeBase
      Sub New(ByVal DefaultUserFieldName As String, ByVal ShowField As Boolean, Optional ByVal RepeatFieldAtTableBreaks As Boolean = False)
         MyBase.New(DefaultUserFieldName, ShowField, RepeatFieldAtTableBreaks)
      End Sub

      Protected Overrides ReadOnly Property MyType() As System.Type
         Get
            Return GetType(cPierRectHollow)
         End Get
      End Property
   End Class

#End Region ' Classes for Dynamic Attributes, Must be Defined for Each Class

   ''' <summary>
   ''' A grid view of the parent pier. Every property reads and writes the Parent directly, so
   ''' edits take effect at once. Every ShouldSerialize function returns False, so the grid never
   ''' shows a value as changed from a default.
   ''' </summary>
   <TypeConverter(GetType(cTabProperties.PropertyNameSorter))> Private Class cTabProperties
      Inherits cSubProperyObject

      ' Property Categories
      Protected Const CategoryGeneral As String = "General\3"
      Protected Const CategorySizeAtBottom As String = "Size at Bottom\2"
      Protected Const CategorySizeAtTop As String = "Size at Top\1"

      <Browsable(False)> Public Property Parent As cPierRectHollow

      'Initialization
      Public Sub New(ByVal inObj As cPierRectHollow, ByVal inCap As String)
         ' Parent must be set before UpdateBrowsableProperties runs.
         Parent = inObj
         Caption = inCap

         UpdateBrowsableProperties()
      End Sub

#Region "Properties - Must be present in each template"
      ''' <summary>
      ''' DisplayColor is not browsable here, but it stays in the sort order.
      ''' </summary>
      <Browsable(False), cCategory(CategoryGeneral), cDisplayName("Color"), cDescription("Display Color."), [ReadOnly](False)> Public Overloads Property DisplayColor() As System.Drawing.Color
         Get
            DisplayColor = Parent.DisplayColor
         End Get
         Set(ByVal Value As System.Drawing.Color)
            Parent.DisplayColor = Value
         End Set
      End Property
      Private Function ShouldSerializeDisplayColor() As Boolean
         ShouldSerializeDisplayColor = False
      End Function

      ''' <summary>
      ''' PierType is shown read-only in the grid. The setter is still reachable from code.
      ''' </summary>
      <Browsable(True), cCategory(CategoryGeneral), cDisplayName("Pier Type"), cDescription("Section type of the pier."), [ReadOnly](True), TypeConverter(GetType(cEnumTypeConverter))> Public Overloads Property PierType() As BridgePierType
         Get
            PierType = Parent.PierType
         End Get
         Set(ByVal Value As BridgePierType)
            Parent.PierType = Value
         End Set
      End Property
      Private Function ShouldSerializePierType() As Boolean
         ShouldSerializePierType = False
      End Function

      ' Public section properties 
      <Browsable(True), [ReadOnly](False), cCategory(CategoryGeneral), cDisplayName("Total Height, H"), cDescription("Total Height of the Pier from the Top of the Deck."), Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter)), cUnit(cDisplayUnit.eType.LengthL)> Public Overloads Property TotalHeight() As Double
         Get
            TotalHeight = Parent.TotalHeight
         End Get
         Set(ByVal Value As Double)
            Parent.TotalHeight = Value
         End Set
      End Property
      Private Function ShouldSerializeTotalHeight() As Boolean
         ShouldSerializeTotalHeight = False
      End Function
      '
      '
      <Browsable(True), cCategory(CategorySizeAtBottom), cDisplayName("Thickness, t"), cDescription("Thickness of the pier."), [ReadOnly](False), Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter)), cUnit(cDisplayUnit.eType.LengthL)> Public Property ThicknessBot() As Double
         Get
            ThicknessBot = Parent.ThicknessBot
         End Get
         Set(ByVal Value As Double)
            Parent.ThicknessBot = Value
         End Set
      End Property
      Private Function ShouldSerializeThicknessBot() As Boolean
         ShouldSerializeThicknessBot = False
      End Function
      <Browsable(True), cCategory(CategoryGeneral), cDisplayName("Distance from Start, X"), cDescription("Distance of the Pier center from the start of the bridge deck."), [ReadOnly](False), Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter))> Public Overloads Property X0() As Double
         Get
            X0 = CType(Parent, cBridgePier).X0
         End Get
         Set(ByVal Value As Double)
            CType(Parent, cBridgePier).X0 = Value
         End Set
      End Property
      Private Function ShouldSerializeX0() As Boolean
         ShouldSerializeX0 = False
      End Function
      '
      <Browsable(True), cCategory(CategorySizeAtBottom), cDisplayName("Total Width, B"), cDescription("Total section width along local axis-2, at the bottom of the pier (along bridge axis)."), [ReadOnly](False), Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter)), cUnit(cDisplayUnit.eType.LengthL)> Public Overloads Property XSWidthBot() As Double
         Get
            XSWidthBot = Parent.XSWidthBot
         End Get
         Set(ByVal Value As Double)
            Parent.XSWidthBot = Value
         End Set
      End Property
      Private Function ShouldSerializeXSWidthBot() As Boolean
         ShouldSerializeXSWidthBot = False
      End Function
      '
      <Browsable(True), cCategory(CategorySizeAtTop), cDisplayName("Thickness, t"), cDescription("Thickness of the pier."), [ReadOnly](False), Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter)), cUnit(cDisplayUnit.eType.LengthL)> Public Property ThicknessTop() As Double
         Get
            ThicknessTop = Parent.ThicknessTop
         End Get
         Set(ByVal Value As Double)
            Parent.ThicknessTop = Value
         End Set
      End Property
      Private Function ShouldSerializeThicknessTop() As Boolean
         ShouldSerializeThicknessTop = False
      End Function
      '
      <Browsable(True), cCategory(CategorySizeAtBottom), cDisplayName("Total Depth, D"), cDescription("Total section depth along local axis-3, at the bottom of the pier (normal to bridge axis)."), [ReadOnly](False), Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter)), cUnit(cDisplayUnit.eType.LengthL)> Public Overloads Property XSDepthBot() As Double
         Get
            XSDepthBot = Parent.XSDepthBot
         End Get
         Set(ByVal Value As Double)
            Parent.XSDepthBot = Value
         End Set
      End Property
      Private Function ShouldSerializeXSDepthBot() As Boolean
         ShouldSerializeXSDepthBot = False
      End Function
      '
      <Browsable(True), cCategory(CategorySizeAtTop), cDisplayName("Total Width, B"), cDescription("Total section width along local axis-2, at the top of the pier (along bridge axis)."), [ReadOnly](False), Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter)), cUnit(cDisplayUnit.eType.LengthL)> Public Overloads Property XSWidthTop() As Double
         Get
            XSWidthTop = Parent.XSWidthTop
         End Get
         Set(ByVal Value As Double)
            Parent.XSWidthTop = Value
         End Set
      End Property
      Private Function ShouldSerializeXSWidthTop() As Boolean
         ShouldSerializeXSWidthTop = False
      End Function
      '
      <Browsable(True), cCategory(CategorySizeAtTop), cDisplayName("Total Depth, D"), cDescription("Total section depth along local axis-3, at the top of the pier (normal to bridge axis)."), [ReadOnly](False), Editor(GetType(cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(cGlobalConverter)), cUnit(cDisplayUnit.eType.LengthL)> Public Overloads Property XSDepthTop() As Double
         Get
            XSDepthTop = Parent.XSDepthTop
         End Get
         Set(ByVal Value As Double)
            Parent.XSDepthTop = Value
         End Set
      End Property
      Private Function ShouldSerializeXSDepthTop() As Boolean
         ShouldSerializeXSDepthTop = False
      End Function
#End Region ' Properties - Must be present in each template
#Region " Dynamic Properties in Property Grid (Streaming Not Needed)"
      ''' <summary>
      ''' Update the browsability of the properties;  set the array of browsable properties
      ''' </summary>
      ''' <remarks></remarks>
      Friend Overrides Sub UpdateBrowsableProperties()
         ' Nothing is added to the base browsability rules.
         MyBase.UpdateBrowsableProperties()
      End Sub
#End Region 'Dynamic Properties in Property Grid 
#Region " Classes for Dynamic Attributes, Must be Defined for Each Class "
      Public Shadows Class cDisplayNameAttribute
         Inherits cDisplayNameAttributeBase
         Sub New(ByVal DisplayText As String)
            MyBase.New(DisplayText)
         End Sub

         Protected Overrides ReadOnly Property MyType() As System.Type
            Get
               Return GetType(cPierRectHollow.cTabProperties)
            End Get
         End Property
      End Class

      Public Shadows Class PropertyNameSorter
         Inherits cPropertyNameSorterBase

         ''' <summary>
         ''' Each section is listed as width, depth and then thickness, which differs from the
         ''' declaration order where thickness comes first. Any new grid property must be added
         ''' here to get a place in this order.
         ''' </summary>
         Public Sub New()
            ' Sort in same order as declared above
            SortOrder = New String() {
              GetPropertyName(Function(obj As cPierRectHollow.cTabProperties) obj.DisplayColor),
              GetPropertyName(Function(obj As cPierRectHollow.cTabProperties) obj.PierType),
              GetPropertyName(Function(obj As cPierRectHollow.cTabProperties) obj.TotalHeight),
              GetPropertyName(Function(obj As cPierRectHollow.cTabProperties) obj.XSWidthBot),
              GetPropertyName(Function(obj As cPierRectHollow.cTabProperties) obj.XSDepthBot),
              GetPropertyName(Function(obj As cPierRectHollow.cTabProperties) obj.ThicknessBot),
              GetPropertyName(Function(obj As cPierRectHollow.cTabProperties) obj.XSWidthTop),
              GetPropertyName(Function(obj As cPierRectHollow.cTabProperties) obj.XSDepthTop),
              GetPropertyName(Function(obj As cPierRectHollow.cTabProperties) obj.ThicknessTop)
              }
         End Sub
      End Class
#End Region ' Classes for Dynamic Attributes, Must be Defined for Each Class

   End Class

End Class
