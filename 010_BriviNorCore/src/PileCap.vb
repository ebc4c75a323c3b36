' Models a bridge pier frame made of one column standing on a rectangular pile cap over a grid of
' piles, with dimensions, materials, pile layout and soil stiffness held as public fields. Those
' fields drive everything else. CreateMainObjectsFromProperties turns them into a ColumnGroup
' holding one column and a FoundationGroup holding one PileGroup, and
' UpdateMainObjectsFromProperties pushes later field values into that PileGroup. Fields are filled
' by unit-dependent defaults, by copying another PileCap, by reading an XML stream or from a
' BridgeFoundationProperty template; the copy, stream and template paths finish by rebuilding the
' main objects. A nested cTabProperties class exposes the fields to a property grid.
Imports BelvoTec
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Common

Imports ZENLELIX.ZenvoTia
Imports System.Drawing.Design   'for editors
Imports ZENLELIX.NAUtil.Gr2D

Imports System.ComponentModel
Imports System.Windows

''' <summary>
''' Class defining a Pile cap.
''' </summary>
Public Class PileCap
  Inherits BridgePierFrame

#Region " Class Variables "
  ''' <summary>
  ''' Column sizes are set only by the default routines and by copying, and are fed to the single
  ''' ColumnUniform built in CreateMainObjectsFromProperties. None of the three is written to the
  ''' XML stream or shown in the property tab, so a reload keeps whatever values the instance
  ''' already held.
  ''' </summary>
  Private ColumnHeight As Double
  Public ColumnWidth As Double
  Public ColumnDepth As Double

  Public FootingMaterialGUID As String
  Public FootingTh As Double
  Public OverhangX As Double
  Public OverhangY As Double
  Public MaximumMeshSize As Double

  Public PileMaterialGUID As String

  Public PileDiameter As Double
  Public PileLength As Double

  Public NPilesX As Integer
  Public NPilesY As Integer

  Public PileSpacingX As Double
  Public PileSpacingY As Double

  Public SoilCover As Double    'Height of soil cover
  Public AverageKs As Double    'average subgrade modulus of soil in kN/m3/m times PileSpacingL squared.

  ''' <summary>
  ''' Number of soil zones that UpdateSoilData splits PileLength into; it is also handed to the
  ''' PileGroup.
  ''' </summary>
  Public NKZones As Integer
  Public SoilData As cSoilDataForK   'Used by Pile group and by templates

  ''' <summary>
  ''' Passed as the last argument when UpdateSoilData builds cSoilDataForK. It is set to 0.1 by the
  ''' defaults and copied by InitializeMeFrom, but it is neither streamed nor carried by the
  ''' template conversion.
  ''' </summary>
  Public ShearFactor As Double

  ''' <summary>
  ''' May be Nothing; AddToXMLStream writes it only when set, and the tab's Spring property reads
  ''' and writes this same reference.
  ''' </summary>
  Public Spring As FoundationSpring


#End Region

#Region " File Methods "
  ''' <summary> Writes class data to XMLStream </summary>
  Public Overrides Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)

    ' The closing node written with the same inTag is what ExtractFromXMLStream waits for as its
    ' inEndTag before it rebuilds derived data.
    inStream.WriteNodeStart(inTag, inTab)

    With inStream
      .WriteValueLine("Name", Name, inTab + inStream.Tab)
      .WriteValueLine("FootingTh", FootingTh, inTab + inStream.Tab)

      .WriteValueLine("PileDiameter", PileDiameter, inTab + inStream.Tab)
      .WriteValueLine("PileLength", PileLength, inTab + inStream.Tab)

      ' Counts go through the Double overload for writing, and ExtractFromXMLStream reads them
      ' back with ValInteger.
      .WriteValueLine("NPilesX", CDbl(NPilesX), inTab + inStream.Tab)
      .WriteValueLine("NPilesY", CDbl(NPilesY), inTab + inStream.Tab)

      .WriteValueLine("PileSpacingX", PileSpacingX, inTab + inStream.Tab)
      .WriteValueLine("PileSpacingY", PileSpacingY, inTab + inStream.Tab)

      .WriteValueLine("AverageKs", AverageKs, inTab + inStream.Tab)

      .WriteValueLine("NKZones", CDbl(NKZones), inTab + inStream.Tab)

      .WriteValueLine("FootingMaterialGUID", FootingMaterialGUID, inTab + inStream.Tab)
      .WriteValueLine("PileMaterialGUID", PileMaterialGUID, inTab + inStream.Tab)
      .WriteValueLine("OverhangX", OverhangX, inTab + inStream.Tab)
      .WriteValueLine("OverhangY", OverhangY, inTab + inStream.Tab)
      .WriteValueLine("MaximumMeshSize", MaximumMeshSize, inTab + inStream.Tab)
      .WriteValueLine("SoilCover", SoilCover, inTab + inStream.Tab)
      ' Spring and soil layers are optional entries: each is written only when its object, and for
      ' the soil its Layers list, exists.
      If Spring IsNot Nothing Then .WriteValueLine("Spring", Spring.AsString, inTab + inStream.Tab)
      If SoilData IsNot Nothing AndAlso SoilData.Layers IsNot Nothing Then .WriteValueLine("Layers", SoilData.LayersText(), inTab + inStream.Tab)

    End With

    inStream.WriteNodeEnd(inTag, inTab)

  End Sub

  ''' <summary> Extracts class data from XMLStream </summary>
  Public Overrides Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)

    ' Saved layers are parked here rather than stored at once, because reaching the end tag
    ' regenerates SoilData and would otherwise overwrite them.
    Dim SoilLayers As List(Of cSoilKVal) = Nothing
    ' Reads line by line until the end tag; if the stream runs out first, the sub returns without
    ' regenerating SoilData or the main objects.
    Do While inStream.EOF = False
      inStream.ReadNextLine()

      ' Tags may come in any order and unknown tags are ignored, since all derived data is built
      ' only once the end tag is reached. Fields whose tags are absent keep their current values.
      Select Case inStream.TagText

        Case "Name" : Name = inStream.ValString
        Case "FootingTh" : FootingTh = inStream.ValDouble

        Case "PileDiameter" : PileDiameter = inStream.ValDouble
        Case "PileLength" : PileLength = inStream.ValDouble

        Case "NPilesX" : NPilesX = inStream.ValInteger
        Case "NPilesY" : NPilesY = inStream.ValInteger

        Case "PileSpacingX" : PileSpacingX = inStream.ValDouble
        Case "PileSpacingY" : PileSpacingY = inStream.ValDouble

        Case "AverageKs" : AverageKs = inStream.ValDouble

        Case "NKZones" : NKZones = inStream.ValInteger

        Case "FootingMaterialGUID" : FootingMaterialGUID = inStream.ValString
        Case "PileMaterialGUID" : PileMaterialGUID = inStream.ValString
        Case "OverhangX" : OverhangX = inStream.ValDouble
        Case "OverhangY" : OverhangY = inStream.ValDouble
        Case "MaximumMeshSize" : MaximumMeshSize = inStream.ValDouble
        Case "SoilCover" : SoilCover = inStream.ValDouble
        ' A fresh FoundationSpring is created for each Spring tag, so a loaded object never shares
        ' its spring with a previous one.
        Case "Spring" : Spring = New FoundationSpring : Spring.UpdateFrom(inStream.ValString)
        Case "Layers" : SoilLayers = cSoilDataForK.LayersFrom(inStream.ValString)

        ' SoilData is rebuilt here from AverageKs, NKZones and PileLength; the saved per-zone
        ' values, when the stream holds them, then replace its layers.
        Case inEndTag
          'update other variables
          UpdateSoilData()
          ' The saved list replaces the generated zones as is, even if its length differs from
          ' NKZones.
          If SoilLayers IsNot Nothing Then SoilData.Layers = SoilLayers
          ' Rebuilt last so the column and pile group see the final fields and the restored soil
          ' layers.
          CreateMainObjectsFromProperties()
          Exit Sub

          'Case Else not handled

      End Select
    Loop

  End Sub

#End Region

#Region " SubProperyObject "

  ''' <summary>
  ''' A new tab object is built on each call. It holds a reference to this PileCap, so grid edits
  ''' land directly in the fields; the column and pile group objects take them up only when
  ''' CreateMainObjectsFromProperties or UpdateMainObjectsFromProperties runs.
  ''' </summary>
  Public Overrides Function SubPropertyObject() As cSubProperyObject
    Return New cTabProperties(Me, "Properties")
  End Function

  ''' <summary>
  ''' Class to define visible properties of this object
  ''' </summary>
  <TypeConverter(GetType(PileCap.cTabProperties.PropertyNameSorter))>
  Private Class cTabProperties

    Inherits cSubProperyObject

    Protected Const CategoryGeneral As String = "General\11"
    Protected Const CategoryType As String = "Type\10"

    Protected Const CategoryPileCap As String = "Pile Cap\4"
    Protected Const CategoryPileGroup As String = "Pile Group\3"

    Protected Const CategorySoilProperties As String = "Soil Properties\2"

    ''' <summary>
    ''' Every property below reads and writes through this reference, so the tab keeps no values of
    ''' its own.
    ''' </summary>
    Public Parent As PileCap

    ''' <summary>
    ''' Builds a one-view model showing the pile group bitmap, picking the XL or L resource by
    ''' UseLargeImage, with a transparent outline of the same size.
    ''' </summary>
    Friend Overrides Function GetGrapicModel(UseLargeImage As Boolean) As cGraphicModel

      Dim GrModel = New cGraphicModel()

      Dim ViewNamePile As String = "Pile Cap"
      Dim RectPile As cGrEntImage
      If UseLargeImage Then
        RectPile = New cGrEntImage(My.Resources._2_Pile_Group_XL, ViewNamePile)
      Else
        RectPile = New cGrEntImage(My.Resources._2_Pile_Group_L, ViewNamePile)
      End If
      ' The entity takes the bitmap's pixel size, so the outline lines below match the image
      ' exactly.
      RectPile.Width = RectPile.Image.Size.Width
      RectPile.Height = RectPile.Image.Size.Height

      'define colors
      Dim DrwProp = New sDrawProperties(Color.Transparent)

      Dim View2D = New sView2D(ViewNamePile)
      View2D.Caption.Visible = False

      ' The four lines trace the left, top, right and bottom edges of a rectangle centred on the
      ' origin. For a 200 by 100 image the corners sit at (±100, ±50). The lines are transparent,
      ' so they add extent for ComputeBounds without showing.
      Dim LinePl = New cLine2D(-RectPile.Width / 2, -RectPile.Height / 2, -RectPile.Width / 2, RectPile.Height / 2)
      LinePl.DrawProperties = DrwProp
      View2D.Lines.Add(LinePl)

      LinePl = New cLine2D(-RectPile.Width / 2, RectPile.Height / 2, RectPile.Width / 2, RectPile.Height / 2)
      LinePl.DrawProperties = DrwProp
      View2D.Lines.Add(LinePl)

      LinePl = New cLine2D(RectPile.Width / 2, RectPile.Height / 2, RectPile.Width / 2, -RectPile.Height / 2)
      LinePl.DrawProperties = DrwProp
      View2D.Lines.Add(LinePl)

      LinePl = New cLine2D(RectPile.Width / 2, -RectPile.Height / 2, -RectPile.Width / 2, -RectPile.Height / 2)
      LinePl.DrawProperties = DrwProp
      View2D.Lines.Add(LinePl)

      Dim GrView2D = New cGrView2D(" ", "SI", 1.0, 0.18, 0.18, 0.01)

      GrView2D.IsCurrent = True

      GrView2D.DrawnEntities.Add(RectPile, "")

      GrView2D.View2D = View2D
      ' The entity list is refreshed before bounds are computed, so the bounds include the lines
      ' just added.
      GrView2D.View2D.UpdateEntitiesList()
      GrView2D.ComputeBounds()

      GrModel.GrObjects.Add(GrView2D, "")

      Return GrModel

    End Function

    ''' <summary>
    ''' Returns the same resources as GetGrapicModel without building a view.
    ''' </summary>
    Friend Overrides Function GetGrapicImage(UseLargeImage As Boolean) As Bitmap
      If UseLargeImage Then
        Return My.Resources._2_Pile_Group_XL
      Else
        Return My.Resources._2_Pile_Group_L
      End If
    End Function

    ''' <summary>
    ''' Draws a sample plan of the pile cap beside an elevation of the bent from fixed sizes scaled
    ''' by factor, and labels each dimension by its symbol rather than by the parent's values.
    ''' </summary>
    Private Function DrawnGrapicModel() As cGraphicModel
      Const factor = 0.25

      Dim GrModel = New cGraphicModel()

      Dim T As Double = 1.0 * factor
      Dim D As Double = 0.6 * factor
      Dim H As Double = 6.0 * factor
      Dim S1 As Double = 2.0 * factor
      Dim S2 As Double = 2.0 * factor

      Dim Nx As Integer = 3
      Dim Ny As Integer = 2

      ' With factor 0.25, S1 = S2 = 0.5, so Lx = 3 × 0.5 = 1.5 and Ly = 2 × 0.5 = 1.0. Here the
      ' footing is a whole number of spacings wide, unlike LengthLx on the tab.
      Dim Lx As Double = Nx * S1
      Dim Ly As Double = Ny * S2

      Dim Offset As Double = 0.3                          'spacing between member outline and start of dimension line

      Dim MyLineDim As cDimLine2D

      Dim GrBridge = New cGraphicObjects()

      'draw footing

      'draw concrete footing
      Dim EntPile = New cGrEntRectangle(0.0, 0.0, Lx, Ly)
      GrBridge.Add(EntPile, "")

      'draw piles
      Dim Dx As Double = (Nx - 1) * S1 / 2
      ' Dx and Dy are half the centre-to-centre span of the pile grid: (3 − 1) × 0.5 / 2 = 0.5 and
      ' (2 − 1) × 0.5 / 2 = 0.25. Subtracting them puts the pile centres at x = −0.5, 0, 0.5 and y
      ' = ±0.25, symmetric about zero and S1/2 inside the 1.5 × 1.0 footing.
      Dim Dy As Double = (Ny - 1) * S2 / 2

      For ix As Integer = 1 To Nx
        Dim xo As Double = (ix - 1) * S1

        For iy As Integer = 1 To Ny
          Dim yo As Double = (iy - 1) * S2

          Dim EntPile2 = New cGrEntCircleInRect(xo - Dx, yo - Dy, D)
          GrBridge.Add(EntPile2, "")
        Next

      Next

      'move
      GrBridge.Move(-Lx / 2, 0.0, 0.0)

      'draw dimensions
      'length of pile cap
      MyLineDim = New cDimLine2D("Lx", New sPoint2D(-Lx / 2, Ly / 2), New sPoint2D(Lx / 2, Ly / 2), New sPoint2D(0.0, Ly / 2 + Offset))
      ' Each dimension line gets the same −Lx/2 shift as the plan objects so it stays aligned with
      ' them; the bent drawn next is shifted +Lx, which places the two drawings side by side.
      MyLineDim.Move(-Lx / 2, 0.0)
      GrBridge.Add(New cGrEntDimLine(MyLineDim), "")

      'width of pile cap
      MyLineDim = New cDimLine2D("Ly", New sPoint2D(-Lx / 2, -Ly / 2), New sPoint2D(-Lx / 2, Ly / 2), New sPoint2D(-Lx / 2 - Offset, 0.0))
      MyLineDim.Move(-Lx / 2, 0.0)
      GrBridge.Add(New cGrEntDimLine(MyLineDim), "")

      'spacing of piles
      MyLineDim = New cDimLine2D("Sx", New sPoint2D((-Lx + S1) / 2, (S2 - Ly) / 2), New sPoint2D((-Lx + 3 * S1) / 2, (S2 - Ly) / 2), New sPoint2D(0.0, -Ly / 2 - Offset))
      ' The Sx line just built runs from x = (−1.5 + 0.5)/2 = −0.5 to (−1.5 + 1.5)/2 = 0 at y =
      ' (0.5 − 1.0)/2 = −0.25, that is, between the first two piles of the lower row, and is
      ' offset below the footing.
      MyLineDim.Move(-Lx / 2, 0.0)
      GrBridge.Add(New cGrEntDimLine(MyLineDim), "")

      ' Sy sits on the last pile column, x = (1.5 − 0.5)/2 = 0.5, and runs from y = (−1.0 + 1.5)/2
      ' = 0.25 down to −0.25, one spacing between the two rows.
      MyLineDim = New cDimLine2D("Sy", New sPoint2D((Lx - S1) / 2, (-Ly + 3 * S2) / 2), New sPoint2D((Lx - S1) / 2, (S2 - Ly) / 2), New sPoint2D(Lx / 2 + Offset, 0.0))
      MyLineDim.Move(-Lx / 2, 0.0)
      GrBridge.Add(New cGrEntDimLine(MyLineDim), "")

      'diameter of pile
      MyLineDim = New cDimLine2D("D", New sPoint2D((-Lx + 3 * S1) / 2 - D / 2, (Ly - S2 - D) / 2), New sPoint2D((-Lx + 3 * S1) / 2 + D / 2, (Ly - S2 - D) / 2), New sPoint2D(0.0, (Ly - S2) / 2 + D / 2 + Offset))
      ' The D line just built spans x = 0 ± D/2 (D = 0.15) at y = (1.0 − 0.5 − 0.15)/2 = 0.175,
      ' which is the upper-row pile centre 0.25 minus D/2. It therefore measures the middle pile
      ' of that row.
      MyLineDim.Move(-Lx / 2, 0.0)
      GrBridge.Add(New cGrEntDimLine(MyLineDim), "")

      GrModel.GrObjects.AddRange(GrBridge)

      'draw bent
      Dim GrBent = New cGraphicObjects()

      'draw bent cap beam
      Dim EntBeam = New cGrEntRectangle(0.0, 0.0, Lx, T)
      GrBent.Add(EntBeam, "")

      'draw columns
      For ix As Integer = 1 To Nx
        Dim xo As Double = (ix - 1) * S1

        Dim EntCol = New cGrEntRectangle(0.0, 0.0, D, H)
        ' Column x positions are (ix − 1) × 0.5 + 0.25 − 0.75, giving −0.5, 0 and 0.5, the same as
        ' the pile columns in the plan. The vertical shift of H/2 + T/2 hangs each column below
        ' the cap beam.
        EntCol.Move(xo + S1 / 2 - Lx / 2, -(H / 2 + T / 2), 0.0)

        GrBent.Add(EntCol, "")

      Next

      'move
      GrBent.Move(Lx, 0.0, 0.0)

      'draw dimensions
      'length of bent cap
      MyLineDim = New cDimLine2D("Lx", New sPoint2D(-Lx / 2, T / 2), New sPoint2D(Lx / 2, T / 2), New sPoint2D(0.0, T / 2 + Offset))
      ' Bent dimensions take the same +Lx shift as the bent objects so they stay attached to them.
      MyLineDim.Move(Lx, 0.0)
      GrBent.Add(New cGrEntDimLine(MyLineDim), "")

      'thickness of bent cap
      MyLineDim = New cDimLine2D("T", New sPoint2D(Lx / 2, T / 2), New sPoint2D(Lx / 2, -T / 2), New sPoint2D(Lx / 2 + Offset, 0.0))
      MyLineDim.Move(Lx, 0.0)
      GrBent.Add(New cGrEntDimLine(MyLineDim), "")

      'height of columns
      MyLineDim = New cDimLine2D("H1", New sPoint2D(Lx / 2, -T / 2), New sPoint2D(Lx / 2, -T / 2 - H), New sPoint2D(Lx / 2 + Offset, 0.0))
      MyLineDim.Move(Lx, 0.0)
      GrBent.Add(New cGrEntDimLine(MyLineDim), "")

      GrModel.GrObjects.AddRange(GrBent)

      Return GrModel
    End Function

    ''' <summary>
    ''' UpdateBrowsableProperties runs after Parent is set, since the property getters dereference
    ''' Parent.
    ''' </summary>
    Public Sub New(inObj As PileCap, inCap As String)
      MyBase.New()

      'set parent
      Parent = inObj

      'set tab caption
      Caption = inCap

      'initialize objects
      UpdateBrowsableProperties()

    End Sub

    <Browsable(True), [ReadOnly](False),
   cModelNamed.cCategory(CategoryGeneral),
   cDisplayName("Name"),
   cModelNamed.cDescription("Name of Bridge Pile Group.")>
    Public Overrides Property Name() As String
      Get
        Return Parent.Name
      End Get
      Set(ByVal Value As String)
        Parent.Name = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeName() As Boolean
      ' The property grid finds ShouldSerialize methods by the name pattern ShouldSerialize plus
      ' the property name, so renaming a property requires renaming its matching method.
      Return False
    End Function

    'footing properties
    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileCap),
                         cDisplayName("Footing Material"),
                         cModelNamed.cDescription("The material used for the footing."),
                         Editor(GetType(cComboBoxEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cComboBoxConverter)),
                         cUnit(cDisplayUnit.eType.Material)>
    Public Property FootingMat() As String
      Get
        ' The grid shows a material name while the parent stores only the GUID; MaterialsHandler
        ' maps between the two in both directions.
        Return MaterialsHandler.GetMaterialName(Parent.FootingMaterialGUID)
      End Get
      Set(ByVal Value As String)
        MaterialsHandler.SetMaterial(Parent.FootingMaterialGUID, Value)
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeFootingMat() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](True),
             cModelNamed.cCategory(CategoryPileCap),
                         cDisplayName("Total Length, Lx"),
                         cModelNamed.cDescription("Total length of footing along the bridge bent cap beam."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public ReadOnly Property LengthLx() As Double
      Get
        ' Footing length is both overhangs plus the span between outer piles. With OverhangX 0.5,
        ' NPilesX 3 and PileSpacingX 1.5 this gives 0.5 × 2 + 2 × 1.5 = 4.0. With a single pile it
        ' is just 2 × OverhangX, and with zero piles the spacing term becomes negative.
        Return Parent.OverhangX * 2 + (Parent.NPilesX - 1) * Parent.PileSpacingX
      End Get
    End Property

    'To supress the property.
    Private Function ShouldSerializeLengthLx() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](True),
             cModelNamed.cCategory(CategoryPileCap),
                         cDisplayName("Total Width, Ly"),
                         cModelNamed.cDescription("Total length of footing transverse to the bridge bent cap beam."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public ReadOnly Property LengthLy() As Double
      Get
        ' Same rule transverse to the cap: with OverhangY 0.5, NPilesY 2 and PileSpacingY 1.5 the
        ' result is 1.0 + 1.5 = 2.5. Being read-only, it changes only through its three inputs.
        Return Parent.OverhangY * 2 + (Parent.NPilesY - 1) * Parent.PileSpacingY
      End Get
    End Property

    'To supress the property.
    Private Function ShouldSerializeLengthLy() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileCap),
                         cDisplayName("Thickness, T"),
                         cModelNamed.cDescription("Total thickness of footing."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public Property Thickness() As Double
      Get
        Return Parent.FootingTh
      End Get
      Set(ByVal Value As Double)
        Parent.FootingTh = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeThickness() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileCap),
                         cDisplayName("Overhang, Ox"),
                         cModelNamed.cDescription("Length of overhang along the bridge bent cap beam."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public Property OverhangX() As Double
      Get
        Return Parent.OverhangX
      End Get
      Set(ByVal Value As Double)
        Parent.OverhangX = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeOverhangX() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileCap),
                         cDisplayName("Overhang, Oy"),
                         cModelNamed.cDescription("Length of overhang transverse to the bridge bent cap beam."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public Property OverhangY() As Double
      Get
        Return Parent.OverhangY
      End Get
      Set(ByVal Value As Double)
        Parent.OverhangY = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeOverhangY() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileCap),
                         cDisplayName("Max Mesh Size"),
                         cModelNamed.cDescription("Maximum size of mesh."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public Property MaximumMeshSize() As Double
      Get
        Return Parent.MaximumMeshSize
      End Get
      Set(ByVal Value As Double)
        Parent.MaximumMeshSize = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeMaximumMeshSize() As Boolean
      Return False
    End Function

    'pile group properties
    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileGroup),
                         cDisplayName("Pile Material"),
                         cModelNamed.cDescription("The material used for the piles."),
                         Editor(GetType(cComboBoxEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cComboBoxConverter)),
                         cUnit(cDisplayUnit.eType.Material)>
    Public Property PileMat() As String
      Get
        Return MaterialsHandler.GetMaterialName(Parent.PileMaterialGUID)
      End Get
      Set(ByVal Value As String)
        MaterialsHandler.SetMaterial(Parent.PileMaterialGUID, Value)
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializePileMat() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileGroup),
                         cDisplayName("Number of Piles - Nx"),
                         cModelNamed.cDescription("Number of Piles along the bridge bent cap beam."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public Property NPilesX() As Integer
      Get
        Return Parent.NPilesX
      End Get
      Set(ByVal Value As Integer)
        ' Only the field changes here; LengthLx is recomputed from it on the next read, and the
        ' pile group is not rebuilt by this setter.
        Parent.NPilesX = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeNPilesX() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileGroup),
                         cDisplayName("Number of Piles - Ny"),
                         cModelNamed.cDescription("Number of Piles transverse to the bridge bent cap beam."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public Property NPilesY() As Integer
      Get
        Return Parent.NPilesY
      End Get
      Set(ByVal Value As Integer)
        Parent.NPilesY = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeNPilesY() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileGroup),
                         cDisplayName("Pile Diameter, D"),
                         cModelNamed.cDescription("Diameter of each Pile."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public Property PileDia() As Double
      Get
        Return Parent.PileDiameter
      End Get
      Set(ByVal Value As Double)
        Parent.PileDiameter = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializePileDia() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileGroup),
                         cDisplayName("Pile Length, H"),
                         cModelNamed.cDescription("Total Pile Length, from insertion point to tip of pile."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public Property PileLength() As Double
      Get
        Return Parent.PileLength
      End Get
      Set(ByVal Value As Double)
        ' Changing the length here does not regenerate SoilData, so zone thicknesses keep the old
        ' PileLength / NKZones until AverageKs or NKZones is edited or the object is reloaded.
        Parent.PileLength = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializePileLength() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileGroup),
                         cDisplayName("Pile Spacing - Sx"),
                         cModelNamed.cDescription("Pile spacing along the bridge bent cap beam."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public Property PileSpacingX() As Double
      Get
        Return Parent.PileSpacingX
      End Get
      Set(ByVal Value As Double)
        Parent.PileSpacingX = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializePileSpacingX() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileGroup),
                         cDisplayName("Pile Spacing - Sy"),
                         cModelNamed.cDescription("Pile spacing transverse to the bridge bent cap beam."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public Property PileSpacingY() As Double
      Get
        Return Parent.PileSpacingY
      End Get
      Set(ByVal Value As Double)
        Parent.PileSpacingY = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializePileSpacingY() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategoryPileGroup),
                         cDisplayName("Pile End Spring"),
                         cModelNamed.cDescription("Values of lateral and vertical subgrade modulus of soil."),
                         Editor(GetType(FoundationSpringEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(TypeConverter))>
    Public Property Spring() As FoundationSpring
      Get
        ' The getter returns the parent's own instance, so the FoundationSpringEditor may change
        ' it in place as well as assign a new one.
        Return Parent.Spring
      End Get
      Set(ByVal Value As FoundationSpring)
        Parent.Spring = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeSpring() As Boolean
      Return False
    End Function

    'soil properties
    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategorySoilProperties),
                         cDisplayName("Soil Cover, Sc"),
                         cModelNamed.cDescription("Heigh of soil cover from insertion point."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public Property SoilCover() As Double
      Get
        Return Parent.SoilCover
      End Get
      Set(ByVal Value As Double)
        Parent.SoilCover = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeSoilCover() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategorySoilProperties),
                         cDisplayName("Average Ks"),
                         cModelNamed.cDescription("Average lateral modulus of subgrade reaction."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter)),
                         cUnit(cDisplayUnit.eType.WithDensity)>
    Public Property AverageKs() As Double
      Get
        Return Parent.AverageKs

      End Get
      Set(ByVal Value As Double)
        ' Writing AverageKs rebuilds SoilData with uniform zones, replacing any per-zone values
        ' entered through the Ks Values editor.
        Parent.AverageKs = Value
        Parent.UpdateSoilData()

      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeAverageKs() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
             cModelNamed.cCategory(CategorySoilProperties),
                         cDisplayName("Total Number of Ks Zones, N"),
                         cModelNamed.cDescription("Number zones of different values lateral modulus of subgrade reaction."),
                         Editor(GetType(cCalculatorEditor), GetType(UITypeEditor)),
                         TypeConverter(GetType(cGlobalConverter))>
    Public Property NKZones() As Integer
      Get
        Return Parent.NKZones

      End Get
      Set(ByVal Value As Integer)
        ' Changing the zone count also regenerates SoilData, with zone thickness PileLength /
        ' NKZones and every zone reset to AverageKs.
        Parent.NKZones = Value
        Parent.UpdateSoilData()

      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeNKZones() As Boolean
      Return False
    End Function

    <Browsable(True), [ReadOnly](False),
     cModelNamed.cCategory(CategorySoilProperties),
                 cDisplayName("Ks Values in Zones"),
                 cModelNamed.cDescription("Values of values lateral modulus of subgrade reaction in zones."),
                 Editor(GetType(cSoilDataForKEditor), GetType(UITypeEditor)),
                 TypeConverter(GetType(TypeConverter))>
    Public Property SoilData() As cSoilDataForK
      Get
        ' Exposes the same cSoilDataForK object the parent passes to the PileGroup; it holds the
        ' per-zone values that UpdateSoilData resets.
        Return Parent.SoilData
      End Get
      Set(ByVal Value As cSoilDataForK)
        Parent.SoilData = Value
      End Set
    End Property

    'To supress the property.
    Private Function ShouldSerializeSoilData() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' Updates the visible property table
    ''' </summary>
    Friend Overrides Sub UpdateBrowsableProperties()
      ' No properties are hidden or shown conditionally for this tab, so only the base behaviour
      ' runs.
      MyBase.UpdateBrowsableProperties()

    End Sub

    Public Overrides Function ConvertTo(PropertyName As String, PropertyValue As Object, ConvertUnits As Boolean, _
                                        ShowFormatted As Boolean, Optional ByVal MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NoUnit) As Object

      ' Both material properties are matched case-insensitively through CompareMethod.Text, and
      ' only they go through MaterialsHandler; every other property value passes through
      ' unchanged, whatever the unit flags say.
      If StrComp("FootingMat", PropertyName, CompareMethod.Text) = 0 Or StrComp("PileMat", PropertyName, CompareMethod.Text) = 0 Then
        ConvertTo = MaterialsHandler.ConvertTo(PropertyValue)
      Else
        ConvertTo = PropertyValue
      End If

    End Function

    Public Overrides Function ConvertFrom(PropertyName As String, Value As Object, ConvertUnits As Boolean, _
                                          Optional ByVal MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NoUnit, _
                                          Optional ByVal MyEnumType As Type = Nothing) As Object

      ' Mirrors ConvertTo: grid text for either material property is converted by
      ' MaterialsHandler, and all other values are returned as given.
      If StrComp("FootingMat", PropertyName, CompareMethod.Text) = 0 Or StrComp("PileMat", PropertyName, CompareMethod.Text) = 0 Then
        ConvertFrom = MaterialsHandler.ConvertFrom(Value)
      Else
        ConvertFrom = Value
      End If

    End Function

    Public Overrides Sub GetDescriptionList(PropertyName As String, ByRef DescriptionList() As String, _
                                            Optional ByRef SortType As cComboBoxEditor.eSortType = cComboBoxEditor.eSortType.None)

      ' Only the two material combo boxes get a list; for any other property DescriptionList is
      ' left as it came in.
      If StrComp("FootingMat", PropertyName, CompareMethod.Text) = 0 Or StrComp("PileMat", PropertyName, CompareMethod.Text) = 0 Then
        MaterialsHandler.GetDescriptionList(DescriptionList)
      End If

    End Sub

#Region " Sorter "

    Public Class cDisplayNameAttribute
      Inherits cDisplayNameAttributeBase

      Public Sub New(ByVal DisplayText As String)

        MyBase.New(DisplayText)

      End Sub

      ''' <summary>
      ''' Get the Type of the object. 
      ''' This is overriden for each item to get the type of the object containing the property.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Protected Overrides ReadOnly Property MyType() As System.Type
        Get
          ' Returns the tab class whose properties carry this attribute, not PileCap itself.
          Return GetType(PileCap.cTabProperties)
        End Get
      End Property

    End Class

    ''' <summary>
    ''' Class to sort property table in order
    ''' </summary>
    ''' <remarks></remarks>
    Public Class PropertyNameSorter
      Inherits cPropertyNameSorterBase

      Public Sub New()
        MyBase.New()

        Dim S As Integer = 0
        ' ReDim with an upper bound of 19 gives 20 slots, exactly one per assignment below; adding
        ' a grid property means raising the bound as well as adding its line.
        ReDim SortOrder(19)

        ' S is advanced after each entry, so the sequence of these lines alone sets each
        ' property's position.
        SortOrder(S) = GetPropertyName(Of cTabProperties, String)(Function(obj) obj.Name) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, String)(Function(obj) obj.FootingMat) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.LengthLx) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.LengthLy) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.Thickness) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.OverhangX) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.OverhangY) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.MaximumMeshSize) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, String)(Function(obj) obj.PileMat) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NPilesX) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NPilesY) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PileDia) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PileLength) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PileSpacingX) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.PileSpacingY) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, FoundationSpring)(Function(obj) obj.Spring) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.SoilCover) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.AverageKs) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NKZones) : S = S + 1 'NO NAME
        SortOrder(S) = GetPropertyName(Of cTabProperties, cSoilDataForK)(Function(obj) obj.SoilData) : S = S + 1 'NO NAME

      End Sub

    End Class

#End Region

  End Class

#End Region

#Region " Constructor "

  Public Sub New()
    ' The base runs its own default initialization here, then Initialize fills the pile cap
    ' fields.
    MyBase.New()

    'initialize, i.e., new values and update dependent variables
    Initialize()

  End Sub

  'needed not to call initialize of BridgePierFrame twice.
  Public Sub New(ByVal DoInitialize As Boolean)
    MyBase.New(False)

    'initialize, i.e., new values and update dependent variables
    If DoInitialize = True Then
      Initialize()
    End If

  End Sub

  ''' <summary>
  ''' Copy constructor used by Clone. The base is created without initialization, and everything is
  ''' then taken from value by InitializeMeFrom.
  ''' </summary>
  Public Sub New(value As PileCap)
    MyBase.New(False)

    InitializeMeFrom(value)

  End Sub

  ''' <summary>
  ''' The base copies its part first, then the pile cap fields are copied. A Nothing argument or an
  ''' object that is not a PileCap falls through to the defaults instead.
  ''' </summary>
  Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
    MyBase.InitializeMeFrom(inValue)

    Dim MyDefault As Boolean = True

    If Not inValue Is Nothing Then
      Dim PileCap As PileCap = TryCast(inValue, PileCap)
      If Not PileCap Is Nothing Then
        MyDefault = False
        'copy data before updating data in BridgeObject

        ColumnHeight = PileCap.ColumnHeight
        ColumnWidth = PileCap.ColumnWidth
        ColumnDepth = PileCap.ColumnDepth

        FootingMaterialGUID = PileCap.FootingMaterialGUID
        FootingTh = PileCap.FootingTh
        OverhangX = PileCap.OverhangX
        OverhangY = PileCap.OverhangY
        MaximumMeshSize = PileCap.MaximumMeshSize

        PileMaterialGUID = PileCap.PileMaterialGUID
        PileDiameter = PileCap.PileDiameter
        PileLength = PileCap.PileLength

        NPilesX = PileCap.NPilesX
        NPilesY = PileCap.NPilesY

        PileSpacingX = PileCap.PileSpacingX
        PileSpacingY = PileCap.PileSpacingY

        SoilCover = PileCap.SoilCover
        AverageKs = PileCap.AverageKs

        NKZones = PileCap.NKZones
        ShearFactor = PileCap.ShearFactor

        ' SoilData and Spring are cloned rather than assigned, so editing the copy's soil zones or
        ' spring leaves the source untouched.
        If PileCap.SoilData IsNot Nothing Then SoilData = PileCap.SoilData.Clone()
        If PileCap.Spring IsNot Nothing Then Spring = PileCap.Spring.Clone()

        'update data in BridgeObject
        CreateMainObjectsFromProperties()

      End If

    End If


    ' Count, zone and shear defaults are set before InitializeDefaultValues, because its call to
    ' UpdateSoilData divides PileLength by NKZones and reads ShearFactor.
    If MyDefault Then
      'set the default values
      Name = "Pile Group"
      PierFrameType = Templates.PileCap

      NPilesX = 3
      NPilesY = 2
      NKZones = 5
      ShearFactor = 0.1

      ' Empty material GUIDs below leave both material properties for the user to pick.
      Spring = New FoundationSpring(-1.0, -1.0, -1.0, -1.0, 0.0, 0.0)

      FootingMaterialGUID = ""
      PileMaterialGUID = ""

      'initialize default values
      InitializeDefaultValues()

    End If

  End Sub

  ''' <summary>
  ''' Picks US or SI default sizes from the database length unit. A unit type not listed in either
  ''' case leaves the dimensions untouched and builds no main objects.
  ''' </summary>
  Private Sub InitializeDefaultValues()
    Select Case xApp.WorkUnits.DBLengthUnit

      Case eLengthUnitType.in_, eLengthUnitType.ft
        InitializeDefaultValuesInUS()

      Case eLengthUnitType.mm, eLengthUnitType.cm, eLengthUnitType.m


        InitializeDefaultValuesInSI()
    End Select

  End Sub

  Private Sub InitializeDefaultValuesInUS()
    ' Every default length is expressed in inches or in metres and multiplied by the application's
    ' length factor, so the stored value is in working units.
    Dim LengthFactor As Double = xApp.GetLengthFactor
    Dim ForceFactor As Double = xApp.GetForceFactor

    ColumnHeight = 30.0 * LengthFactor
    ColumnWidth = 40.0 * LengthFactor
    ColumnDepth = 40.0 * LengthFactor

    FootingTh = 42.0 * LengthFactor
    OverhangX = 20.0 * LengthFactor
    OverhangY = 20.0 * LengthFactor
    MaximumMeshSize = 36.0 * LengthFactor

    PileDiameter = 20.0 * LengthFactor
    PileLength = 600.0 * LengthFactor

    PileSpacingX = 60.0 * LengthFactor
    PileSpacingY = 60.0 * LengthFactor

    SoilCover = 42.0 * LengthFactor
    ' Ks is force per length cubed, so it scales by ForceFactor / LengthFactor³. With both factors
    ' equal to 1 it is 0.1; with LengthFactor 2 and ForceFactor 1 it becomes 0.1 / 8 = 0.0125.
    AverageKs = 0.1 * ForceFactor / Math.Pow(LengthFactor, 3)

    ' SoilData is regenerated before the main objects are built because the PileGroup receives it.
    ' With the default 5 zones, each zone is 600 / 5 = 120 length units thick, times the length
    ' factor.
    UpdateSoilData()

    ' Defaults also reset the insertion point and rotation, so ResetToDefaults moves the frame
    ' back to the origin.
    X0 = 0.0
    Y0 = 0.0
    Z0 = 0.0
    AngleAboutZ = 0.0

    CreateMainObjectsFromProperties()

  End Sub

  Private Sub InitializeDefaultValuesInSI()
    Dim LengthFactor As Double = xApp.GetLengthFactor
    Dim ForceFactor As Double = xApp.GetForceFactor

    ColumnHeight = 0.75 * LengthFactor
    ColumnWidth = 1.0 * LengthFactor
    ColumnDepth = 1.0 * LengthFactor

    FootingTh = 1.0 * LengthFactor
    OverhangX = 0.5 * LengthFactor
    OverhangY = 0.5 * LengthFactor
    MaximumMeshSize = 1.0 * LengthFactor

    PileDiameter = 0.5 * LengthFactor
    PileLength = 15 * LengthFactor

    PileSpacingX = 1.5 * LengthFactor
    PileSpacingY = 1.5 * LengthFactor

    SoilCover = 1.0 * LengthFactor
    ' The same scaling rule as the US branch applies to Ks. Here the default zones are 15 / 5 = 3
    ' length units thick, times the length factor.
    AverageKs = 27000.0 * ForceFactor / Math.Pow(LengthFactor, 3)

    UpdateSoilData()

    X0 = 0.0
    Y0 = 0.0
    Z0 = 0.0
    AngleAboutZ = 0.0

    CreateMainObjectsFromProperties()

  End Sub

  ''' <summary>
  ''' Re-runs only the unit-dependent defaults. The name, pile counts, zone count, spring and
  ''' material GUIDs keep their current values, and SoilData is regenerated from the current
  ''' NKZones.
  ''' </summary>
  Public Sub ResetToDefaults()
    InitializeDefaultValues()
  End Sub

  ''' <summary> Makes a copy of DataObject </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides Function Clone() As cModelBase
    ' Goes through the copy constructor, so the clone gets its own SoilData and Spring instances.
    Return New PileCap(Me)
  End Function

#End Region

#Region " CodeMath (doesn't serialize) "

  ''' <summary>
  ''' Discards and replaces both groups on every call, so references held to the old column or pile
  ''' group no longer belong to this frame.
  ''' </summary>
  Protected Overrides Sub CreateMainObjectsFromProperties()

    'create columns group
    Columns = New ColumnGroup()

    'create column
    Dim MyColumn = New ColumnUniform("C", ColumnWidth, ColumnDepth, 0.0, ColumnHeight, X0)
    ' The single column is placed at X0 with base level 0 and top at ColumnHeight.
    Columns.Add(MyColumn)

    'create footing group
    Foundation = New FoundationGroup()

    'create pile group
    Dim MyPileGroup = New PileGroup("PileGroup1", FootingMaterialGUID, FootingTh, OverhangX, OverhangY, MaximumMeshSize, PileMaterialGUID, PileDiameter, PileLength, NPilesX, NPilesY, PileSpacingX, PileSpacingY, Spring, SoilCover, AverageKs, NKZones, SoilData)
    ' The pile group is always the first and only foundation item, which is what
    ' UpdateMainObjectsFromProperties relies on when it reads index 0.
    Foundation.Add(MyPileGroup)

  End Sub

  ''' <summary>
  ''' Unlike CreateMainObjectsFromProperties, this keeps the existing PileGroup and passes the
  ''' current fields into it. It does nothing when there is no foundation or its first item is not a
  ''' PileGroup.
  ''' </summary>
  Public Overrides Sub UpdateMainObjectsFromProperties()

    If Foundation IsNot Nothing Then
      If Foundation.Count > 0 Then

        Dim MyPileGroup As PileGroup = TryCast(Foundation(0), PileGroup)

        If Not MyPileGroup Is Nothing Then
          'existing pile group is [SoilData] but simpified version needs [AverageKs]

          MyPileGroup.Update(FootingMaterialGUID, FootingTh, OverhangX, OverhangY, MaximumMeshSize, _
                             PileMaterialGUID, PileDiameter, PileLength, NPilesX, NPilesY, PileSpacingX, PileSpacingY, Spring, _
                             SoilCover, AverageKs, NKZones, SoilData, 0.0)


        End If

      End If

    End If

  End Sub

  ''' <summary>
  ''' Builds uniform zones: zone thickness is PileLength / NKZones, each taking AverageKs. For
  ''' PileLength 15 and NKZones 5, each zone is 3 long. Because the division is floating point,
  ''' NKZones = 0 gives an infinite thickness, or NaN when PileLength is also 0.
  ''' </summary>
  Protected Sub UpdateSoilData()
    'initialize average subgrade modulus of soil. This value is set by the user, but it has to be transferred to SoilData.
    SoilData = New cSoilDataForK(2.0, NKZones, PileLength / NKZones, AverageKs, ShearFactor)

  End Sub

#End Region

#Region " TemplatePierFrames "

  ''' <summary>
  ''' Copies template values field by field. It does not call UpdateSoilData, so SoilData is taken
  ''' as the template holds it, and ShearFactor and the column sizes are left as they were.
  ''' </summary>
  Public Overrides Sub FromBridgeFoundationProperty(ByVal obj As BridgeFoundationProperty)

    FootingMaterialGUID = obj.FootingMaterialGUID
    PileMaterialGUID = obj.PileMaterialGUID

    FootingTh = obj.FootingTh
    OverhangX = obj.OverhangX
    OverhangY = obj.OverhangY
    MaximumMeshSize = obj.MaximumMeshSize

    PileDiameter = obj.PileDiameter
    PileLength = obj.PileLength

    NPilesX = obj.NPilesX
    NPilesY = obj.NPilesY

    PileSpacingX = obj.PileSpacingX
    PileSpacingY = obj.PileSpacingY

    ' No Clone is taken here, so this frame and the template then refer to the same Spring and
    ' SoilData objects.
    Spring = obj.Spring

    SoilCover = obj.SoilCover
    AverageKs = obj.AverageKs

    NKZones = obj.NKZones
    SoilData = obj.SoilData

    'update bridge/pier properties in the data object
    CreateMainObjectsFromProperties()

  End Sub

  ''' <summary>
  ''' The result carries this frame's Spring and SoilData references rather than copies, so later
  ''' edits through one are visible through the other.
  ''' </summary>
  Public Overrides Function ToBridgeFoundationProperty() As BridgeFoundationProperty
    Return New BridgeFoundationProperty With {.TemplateType = Me.PierFrameType, _
                                              .FootingMaterialGUID = Me.FootingMaterialGUID, _
                                              .PileMaterialGUID = Me.PileMaterialGUID, _
                                              .FootingTh = Me.FootingTh, .OverhangX = Me.OverhangX, .OverhangY = Me.OverhangY, .MaximumMeshSize = Me.MaximumMeshSize, _
                                              .PileDiameter = Me.PileDiameter, .PileLength = Me.PileLength, _
                                              .NPilesX = Me.NPilesX, .NPilesY = Me.NPilesY, _
                                              .PileSpacingX = Me.PileSpacingX, .PileSpacingY = Me.PileSpacingY, _
                                              .Spring = Me.Spring, _
                                              .SoilCover = Me.SoilCover, .AverageKs = Me.AverageKs, _
                                              .NKZones = Me.NKZones, .SoilData = Me.SoilData}

  End Function

#End Region

End Class
