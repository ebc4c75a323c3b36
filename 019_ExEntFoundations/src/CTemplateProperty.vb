' Holds one foundation template's footing, pile and soil values as public fields. It converts them
' to and from BridgeFoundationProperty, copies them, and reads or writes them as tagged value
' lines through cXMLStream. Open and Save use the same tag names, so values written by Save read
' back through Open. Soil layers travel as a single delimited string. Clone and both conversion
' methods copy every field one by one and give the target its own SoilData clone instead of the
' source's reference.
Imports BriviNor.Core
Imports System.Globalization


Public Class CTemplateProperty

  Public Sub New()
  End Sub

  Public TemplateType As Templates
  Public FootingMaterialGUID As String

  Public FootingLeftCantilever As Double
  Public FootingRightCantilever As Double
  Public FootingLx As Double
  Public FootingLy As Double
  Public FootingTh As Double

  Public PileMaterialGUID As String
  Public PileDiameter As Double
  Public PileLength As Double
  Public NPilesX As Integer
  Public NPilesY As Integer
  Public PileSpacingX As Double
  Public PileSpacingY As Double
  Public PileLengthAboveSoil As Double
  Public PileBatterAngleX As Double
  Public PileBatterAngleY As Double

  Public PileBaseDiameter As Double
  Public PileBaseLength As Double
  Public PileWallThickness As Double
  Public ShaftIsHollow As Boolean

  Public AverageKs As Double
  Public NKZones As Integer
  ''' <summary>
  ''' Optional soil description that may stay Nothing. Each copy method below clones it, so the
  ''' source and the copy do not share one soil object. Open creates it only when a UseAsDefult or
  ''' Layers tag arrives.
  ''' </summary>
  Public SoilData As BriviNor.Core.cSoilDataForK

  ''' <summary>
  ''' Value fields and strings are assigned directly. Only SoilData needs its own Clone call, and
  ''' when it is Nothing the copy's SoilData stays Nothing.
  ''' </summary>
  Public Function Clone() As CTemplateProperty
    Dim ans As New CTemplateProperty
    With ans
      .TemplateType = TemplateType
      .FootingMaterialGUID  = FootingMaterialGUID
      .FootingLeftCantilever = FootingLeftCantilever
      .FootingRightCantilever = FootingRightCantilever
      .FootingLx   = FootingLx
      .FootingLy   = FootingLy
      .FootingTh   = FootingTh
      .PileMaterialGUID   = PileMaterialGUID
      .PileDiameter  = PileDiameter
      .PileLength   = PileLength
      .NPilesX    = NPilesX
      .NPilesY    = NPilesY
      .PileSpacingX  = PileSpacingX
      .PileSpacingY  = PileSpacingY
      .PileLengthAboveSoil = PileLengthAboveSoil
      .PileBatterAngleX = PileBatterAngleX
      .PileBatterAngleY = PileBatterAngleY
      .PileBaseDiameter = PileBaseDiameter
      .PileBaseLength  = PileBaseLength
      .PileWallThickness = PileWallThickness
      .ShaftIsHollow  = ShaftIsHollow
      .AverageKs   = AverageKs
      .NKZones    = NKZones
      If Not SoilData Is Nothing Then
        .SoilData = SoilData.Clone()
      End If
    End With
    Clone = ans
  End Function

  ''' <summary>
  ''' Overwrites each field from inObj. When inObj has no SoilData, this object's current SoilData
  ''' is kept rather than cleared, so this is not an exact mirror of inObj in that case.
  ''' </summary>
  Public Sub FromBridgeFoundationProperty( ByVal inObj As BriviNor.Core.BridgeFoundationProperty)
    With inObj
      TemplateType = .TemplateType
      FootingMaterialGUID = .FootingMaterialGUID
      FootingLeftCantilever = .FootingLeftCantilever
      FootingRightCantilever = .FootingRightCantilever
      FootingLx = .FootingLx
      FootingLy = .FootingLy
      FootingTh = .FootingTh
      PileMaterialGUID = .PileMaterialGUID
      PileDiameter = .PileDiameter
      PileLength = .PileLength
      NPilesX = .NPilesX
      NPilesY = .NPilesY
      PileSpacingX = .PileSpacingX
      PileSpacingY = .PileSpacingY
      PileLengthAboveSoil = .PileLengthAboveSoil

      PileBatterAngleX = .PileBatterAngleX
      PileBatterAngleY = .PileBatterAngleY
      PileBaseDiameter = .PileBaseDiameter
      PileBaseLength = .PileBaseLength
      PileWallThickness = .PileWallThickness
      ShaftIsHollow = .ShaftIsHollow

      AverageKs = .AverageKs
      NKZones = .NKZones
      If Not .SoilData Is Nothing Then
        SoilData = .SoilData.Clone()
      End If
    End With

  End Sub

  ''' <summary>
  ''' Copies the same field list as FromBridgeFoundationProperty in the other direction. A field
  ''' added to the class must also be added here, in FromBridgeFoundationProperty, in Clone, in Open
  ''' and in Save, or it will be lost on some path.
  ''' </summary>
  Function ToBridgeFoundationProperty() As BriviNor.Core.BridgeFoundationProperty
    Dim ans As New BriviNor.Core.BridgeFoundationProperty
    With ans
      .TemplateType = TemplateType
      .FootingMaterialGUID = FootingMaterialGUID
      .FootingLeftCantilever = FootingLeftCantilever
      .FootingRightCantilever = FootingRightCantilever
      .FootingLx = FootingLx
      .FootingLy = FootingLy
      .FootingTh = FootingTh
      .PileMaterialGUID = PileMaterialGUID
      .PileDiameter = PileDiameter
      .PileLength = PileLength
      .NPilesX = NPilesX
      .NPilesY = NPilesY
      .PileSpacingX = PileSpacingX
      .PileSpacingY = PileSpacingY
      .PileLengthAboveSoil = PileLengthAboveSoil

      .PileBatterAngleX = PileBatterAngleX
      .PileBatterAngleY = PileBatterAngleY
      .PileBaseDiameter = PileBaseDiameter
      .PileBaseLength = PileBaseLength
      .PileWallThickness = PileWallThickness
      .ShaftIsHollow = ShaftIsHollow

      .AverageKs = AverageKs
      .NKZones = NKZones
      If Not SoilData Is Nothing Then
        .SoilData = SoilData.Clone()
      End If
    End With
    ToBridgeFoundationProperty = ans
  End Function

  ''' <summary>
  ''' Reads tags until the closing "/BridgeFoundationProperty" or "/CTemplateProperty" tag or the end of the stream. Unknown
  ''' tags are skipped, and the result is always True.
  ''' </summary>
  Function Open(inXML As cXMLStream) As Boolean

    While (Not inXML.EOF())
      inXML.ReadNextLine()
      Select Case inXML.TagText
        Case "TemplateType"
          ' When the text names no member of Templates, Enum.TryParse writes the enum's default
          ' value into TemplateType. A bad value therefore resets the field rather than keeping
          ' the earlier one.
          System.Enum.TryParse(inXML.ValString, TemplateType)
        Case "FootingMaterialGUID"
          FootingMaterialGUID = inXML.ValString
        Case "FootingLeftCantilever"
          FootingLeftCantilever = inXML.ValDouble
        Case "FootingRightCantilever"
          FootingRightCantilever = inXML.ValDouble
        Case "FootingLx"
          FootingLx = inXML.ValDouble
        Case "FootingLy"
          FootingLy = inXML.ValDouble
        Case "FootingTh"
          FootingTh = inXML.ValDouble

        Case "PileMaterialGUID"
          PileMaterialGUID = inXML.ValString
        Case "PileDiameter"
          PileDiameter = inXML.ValDouble
        Case "PileLength"
          PileLength = inXML.ValDouble
        Case "NPilesX"
          NPilesX = inXML.ValInteger
        Case "NPilesY"
          NPilesY = inXML.ValInteger
        Case "PileSpacingX"
          PileSpacingX = inXML.ValDouble
        Case "PileSpacingY"
          PileSpacingY = inXML.ValDouble
        Case "PileLengthAboveSoil"
          PileLengthAboveSoil = inXML.ValDouble
        Case "PileBatterAngleX"
          PileBatterAngleX = inXML.ValDouble
        Case "PileBatterAngleY"
          PileBatterAngleY = inXML.ValDouble

        Case "PileBaseDiameter"
          PileBaseDiameter = inXML.ValDouble
        Case "PileBaseLength"
          PileBaseLength = inXML.ValDouble
        Case "PileWallThickness"
          PileWallThickness = inXML.ValDouble
        Case "ShaftIsHollow"
          ShaftIsHollow = inXML.ValBoolean

        Case "AverageKs"
          AverageKs = inXML.ValDouble
        Case "NKZones"
          NKZones = inXML.ValInteger

        Case "UseAsDefult"
          ' SoilData is created on the first soil tag. A stream with neither UseAsDefult nor
          ' Layers leaves it as it was, which is Nothing on a new instance.
          If SoilData Is Nothing Then SoilData = New BriviNor.Core.cSoilDataForK
          SoilData.UseAsDefult = inXML.ValBoolean

        Case "Layers"
          If SoilData Is Nothing Then SoilData = New BriviNor.Core.cSoilDataForK
          If SoilData.Layers Is Nothing Then SoilData.Layers = New List(Of BriviNor.Core.cSoilKVal)

          ' Entries are separated by bars and their parts by commas, in the order KVal, Thickness,
          ' ShearFactor, matching Save. For example, "100,2.5,0.1|200,3,0.2" yields two layers:
          ' the first has KVal 100, Thickness 2.5 and ShearFactor 0.1.
          Dim layerVals As String() = inXML.ValString.Split("|"c)
          For Each ls As String In layerVals
            Dim lsi As String() = ls.Split(","c)
            ' An entry without exactly three parts is skipped without error. An empty value splits
            ' into one empty piece, so it adds no layers. New layers are appended to any already
            ' in the list, not put in their place.
            If lsi.Count = 3 Then
              Dim cv As New BriviNor.Core.cSoilKVal(0, 0, 0.1)
              ' A part that fails to parse sets its member to 0, replacing the value given by the
              ' constructor.
              Double.TryParse(lsi(0), NumberStyles.Float, CultureInfo.InvariantCulture, cv.KVal)
              Double.TryParse(lsi(1), NumberStyles.Float, CultureInfo.InvariantCulture, cv.Thickness)
              Double.TryParse(lsi(2), NumberStyles.Float, CultureInfo.InvariantCulture, cv.ShearFactor)
              SoilData.Layers.Add(cv)
            End If
          Next

        ' Stopping at either name lets this method read data written under both node names.
        ' Without this case the loop would run on and consume tags that belong to whatever follows
        ' in the stream.
        Case "/BridgeFoundationProperty", "/CTemplateProperty"
          Exit While

      End Select
    End While

    Return True
  End Function
  Function Save(inXML As cXMLStream, inTab As String) As Boolean
    ' The node line is indented by one stream tab plus inTab, and each value line by one further
    ' stream tab.
    Dim firstTab As String = inXML.Tab + inTab
    Dim tab As String = inXML.Tab + firstTab

    inXML.WriteNodeStart("CTemplateProperty", firstTab)

    inXML.WriteValueLine("TemplateType", TemplateType.ToString(), tab)
    inXML.WriteValueLine("FootingMaterialGUID", FootingMaterialGUID, tab)
    inXML.WriteValueLine("FootingLeftCantilever", FootingLeftCantilever, tab)
    inXML.WriteValueLine("FootingRightCantilever", FootingRightCantilever, tab)
    inXML.WriteValueLine("FootingLx", FootingLx, tab)
    inXML.WriteValueLine("FootingLy", FootingLy, tab)
    inXML.WriteValueLine("FootingTh", FootingTh, tab)

    inXML.WriteValueLine("PileMaterialGUID", PileMaterialGUID, tab)
    inXML.WriteValueLine("PileDiameter", PileDiameter, tab)
    inXML.WriteValueLine("PileLength", PileLength, tab)
    inXML.WriteValueLine("NPilesX", NPilesX, tab)
    inXML.WriteValueLine("NPilesY", NPilesY, tab)
    inXML.WriteValueLine("PileSpacingX", PileSpacingX, tab)
    inXML.WriteValueLine("PileSpacingY", PileSpacingY, tab)
    inXML.WriteValueLine("PileLengthAboveSoil", PileLengthAboveSoil, tab)
    inXML.WriteValueLine("PileBatterAngleX", PileBatterAngleX, tab)
    inXML.WriteValueLine("PileBatterAngleY", PileBatterAngleY, tab)

    inXML.WriteValueLine("PileBaseDiameter", PileBaseDiameter, tab)
    inXML.WriteValueLine("PileBaseLength", PileBaseLength, tab)
    inXML.WriteValueLine("PileWallThickness", PileWallThickness, tab)
    inXML.WriteValueLine("ShaftIsHollow", ShaftIsHollow, tab)

    inXML.WriteValueLine("AverageKs", AverageKs, tab)
    inXML.WriteValueLine("NKZones", NKZones, tab)

    ' With SoilData Nothing, neither soil tag is written, so Open on this output leaves SoilData
    ' Nothing. An empty Layers list is written as an empty value, which Open reads back as an
    ' empty list.
    If Not SoilData Is Nothing Then
      inXML.WriteValueLine("UseAsDefult", SoilData.UseAsDefult, tab)
      If Not SoilData.Layers Is Nothing Then
        Dim slist As New List(Of String)
        For Each ev As BriviNor.Core.cSoilKVal In SoilData.Layers
          ' This formatting and the parsing in Open both use the invariant culture. The comma and
          ' bar separators assume neither character appears inside a number.
          slist.Add(String.Format(CultureInfo.InvariantCulture, "{0},{1},{2}", ev.KVal, ev.Thickness, ev.ShearFactor))
        Next
        inXML.WriteValueLine("Layers", String.Join("|", slist), tab)
      End If
    End If

    inXML.WriteNodeEnd("CTemplateProperty", firstTab)
    Return True
  End Function

End Class
