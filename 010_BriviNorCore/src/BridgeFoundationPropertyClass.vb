' Holds the footing, pile and overhang geometry, material GUIDs, an optional spring and optional
' soil layer data for a bridge foundation, and can deep-copy itself or be written to and read from
' a line-based XML stream. Save writes a BridgeFoundationProperty node whose first child is
' ClassVersion 1, followed by one tagged value per field. Open must start just before that node;
' it checks the version, then fills fields tag by tag until the closing tag. FoundationSpring
' keeps six doubles that travel as one pipe-joined string inside the Spring tag and can be copied
' onto a cSAPRestraint.
Imports System.Globalization
Imports CSSAUtil
Imports ZENLELIX.ZenvoTia

Public Class BridgeFoundationProperty
  '20190618
  Public TemplateType As Templates
  Public FootingMaterialGUID As String
  Public FootingLeftCantilever As Double 'left side
  Public FootingRightCantilever As Double
  Public FootingLx As Double
  Public FootingLy As Double
  Public FootingTh As Double
  Public MaximumMeshSize As Double '20190602
  Public PileMaterialGUID As String
  Public PileDiameter As Double
  Public PileLength As Double
  Public NPilesX As Integer
  Public NPilesY As Integer
  Public PileSpacingX As Double
  Public PileSpacingY As Double
  Public PileLengthAboveSoil As Double '20190702
  Public PileBatterAngleX As Double '20190702
  Public PileBatterAngleY As Double '20190702
  Public PileBaseDiameter As Double '20190702
  Public PileBaseLength As Double '20190702
  Public PileWallThickness As Double 'If zero, then it is solid
  Public ShaftIsHollow As Boolean '20190718
  Public OverhangX As Double
  Public OverhangY As Double '20190702

  '20191024
  Public Spring As FoundationSpring
  Public SoilCover As Double
  Public AverageKs As Double
  Public NKZones As Integer
  Public SoilData As cSoilDataForK '20191025

  '20211209
  Public Function Clone() As BridgeFoundationProperty
    Clone = New BridgeFoundationProperty
    With Clone
      .TemplateType = TemplateType
      .FootingMaterialGUID = FootingMaterialGUID
      .FootingLeftCantilever = FootingLeftCantilever
      .FootingRightCantilever = FootingRightCantilever
      .FootingLx = FootingLx
      .FootingLy = FootingLy
      .FootingTh = FootingTh
      .MaximumMeshSize = MaximumMeshSize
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
      .ShaftIsHollow = ShaftIsHollow
      .PileWallThickness = PileWallThickness
      .PileBaseDiameter = PileBaseDiameter
      .PileBaseLength = PileBaseLength
      .OverhangX = OverhangX
      .OverhangY = OverhangY
      If Not Spring Is Nothing Then
        .Spring = Spring.Clone
      End If
      .SoilCover = SoilCover
      .AverageKs = AverageKs
      .NKZones = NKZones
      If Not SoilData Is Nothing Then
        .SoilData = SoilData.Clone
      End If
    End With
  End Function
  ''' <summary>
  ''' Fills the existing instance in place rather than resetting it, so any tag absent from the
  ''' stream leaves that field at its current value; tags it does not recognise are skipped.
  ''' </summary>
  Public Function Open(ByVal inXML As cXMLStream) As Boolean
    If inXML Is Nothing Then Throw New cException(cException.eType.kNullThisPointer)
    '~~~~
    Dim i As Integer = 0
    ' The first read is expected to consume the BridgeFoundationProperty start line written by
    ' Save, and the second the ClassVersion line, so the stream position on entry matters.
    inXML.ReadNextLine()
    inXML.ReadNextLine()
    If inXML.TagText = "ClassVersion" Then i = inXML.ValInteger
    ' Only version 1 gets through; if the second line is not ClassVersion, i stays 0 and this also
    ' throws.
    If i <= 0 OrElse i > 1 Then Throw New cException(cException.eType.kVersionNeedsUpdating)
    If i <= 1 Then
      Do Until inXML.EOF
        inXML.ReadNextLine()
        Select Case inXML.TagText
          Case "/BridgeFoundationProperty" : Exit Do
          ' On a parse failure Enum.TryParse writes the enum's zero value into TemplateType rather
          ' than leaving it unchanged.
          Case "TemplateType" : System.Enum.TryParse(inXML.ValString, TemplateType)
          Case "FootingMaterialGUID" : FootingMaterialGUID = inXML.ValString
          Case "FootingLeftCantilever" : FootingLeftCantilever = inXML.ValDouble
          Case "FootingRightCantilever" : FootingRightCantilever = inXML.ValDouble
          Case "FootingLx" : FootingLx = inXML.ValDouble
          Case "FootingLy" : FootingLy = inXML.ValDouble
          Case "FootingTh" : FootingTh = inXML.ValDouble
          Case "MaximumMeshSize" : MaximumMeshSize = inXML.ValDouble
          Case "PileMaterialGUID" : PileMaterialGUID = inXML.ValString
          Case "PileDiameter" : PileDiameter = inXML.ValDouble
          Case "PileLength" : PileLength = inXML.ValDouble
          Case "NPilesX" : NPilesX = inXML.ValInteger
          Case "NPilesY" : NPilesY = inXML.ValInteger
          Case "PileSpacingX" : PileSpacingX = inXML.ValDouble
          Case "PileSpacingY" : PileSpacingY = inXML.ValDouble
          Case "PileLengthAboveSoil" : PileLengthAboveSoil = inXML.ValDouble
          Case "PileBatterAngleX" : PileBatterAngleX = inXML.ValDouble
          Case "PileBatterAngleY" : PileBatterAngleY = inXML.ValDouble
          Case "PileBaseDiameter" : PileBaseDiameter = inXML.ValDouble
          Case "PileBaseLength" : PileBaseLength = inXML.ValDouble
          Case "PileWallThickness" : PileWallThickness = inXML.ValDouble
          Case "ShaftIsHollow" : ShaftIsHollow = inXML.ValBoolean '20190718
          Case "OverhangX" : OverhangX = inXML.ValDouble
          Case "OverhangY" : OverhangY = inXML.ValDouble
          ' A fresh FoundationSpring replaces any earlier one, so positions missing from the
          ' stored string stay 0.
          Case "Spring" : Spring = New FoundationSpring : Spring.UpdateFrom(inXML.ValString)
          Case "SoilCover" : SoilCover = inXML.ValDouble
          Case "AverageKs" : AverageKs = inXML.ValDouble
          Case "NKZones" : NKZones = inXML.ValInteger
          ' Both soil tags create SoilData on demand, so either tag may come first; Layers appends
          ' to any list already present.
          Case "UseAsDefult"
            If SoilData Is Nothing Then SoilData = New cSoilDataForK
            SoilData.UseAsDefult = inXML.ValBoolean
          Case "Layers"
            If SoilData Is Nothing Then SoilData = New cSoilDataForK
            If SoilData.Layers Is Nothing Then SoilData.Layers = New List(Of cSoilKVal)
            ' For example, "5000,1.5,0.1|8000,2,0.1" gives two layers, and a segment that does not
            ' split into exactly three parts is dropped; an empty value gives one empty segment,
            ' which is dropped, leaving an empty list.
            Dim strLayers() As String = inXML.ValString.Split("|")
            For Each str As String In strLayers
              Dim strVals() As String = str.Split(",")
              If strVals.Count = 3 Then
                Dim sk As New cSoilKVal(0, 0, 0.1)
                ' InvariantCulture matches the formatting in Save, so "." is the decimal separator
                ' on any machine; a part that fails to parse becomes 0, overriding the constructor
                ' value.
                Double.TryParse(strVals(0), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, sk.KVal)
                Double.TryParse(strVals(1), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, sk.Thickness)
                Double.TryParse(strVals(2), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, sk.ShearFactor)
                SoilData.Layers.Add(sk)
              End If
            Next
        End Select
      Loop
    Else
      Throw New cException(cException.eType.kVersionNeedsUpdating)
    End If
    '~~~~
    Return True
  End Function
  ''' <summary>
  ''' Tab indents the node lines and T indents child values one level deeper; the order of fields
  ''' after ClassVersion does not matter to Open.
  ''' </summary>
  Public Function Save(ByVal inXML As cXMLStream, ByVal inTab As String) As Boolean
    Dim Tab As String = inXML.Tab & inTab
    Dim T As String = inXML.Tab & Tab
    '~~~~
    inXML.WriteNodeStart("BridgeFoundationProperty", Tab)
    ' Must remain the first child line, because Open reads it by position rather than by searching
    ' for it.
    inXML.WriteValueLine("ClassVersion", 1, T)
    inXML.WriteValueLine("TemplateType", TemplateType.ToString, T)
    inXML.WriteValueLine("FootingMaterialGUID", FootingMaterialGUID, T)
    inXML.WriteValueLine("FootingLeftCantilever", FootingLeftCantilever, T)
    inXML.WriteValueLine("FootingRightCantilever", FootingRightCantilever, T)
    inXML.WriteValueLine("FootingLx", FootingLx, T)
    inXML.WriteValueLine("FootingLy", FootingLy, T)
    inXML.WriteValueLine("FootingTh", FootingTh, T)
    inXML.WriteValueLine("MaximumMeshSize", MaximumMeshSize, T)
    inXML.WriteValueLine("PileMaterialGUID", PileMaterialGUID, T)
    inXML.WriteValueLine("PileDiameter", PileDiameter, T)
    inXML.WriteValueLine("PileLength", PileLength, T)
    inXML.WriteValueLine("NPilesX", NPilesX, T)
    inXML.WriteValueLine("NPilesY", NPilesY, T)
    inXML.WriteValueLine("PileSpacingX", PileSpacingX, T)
    inXML.WriteValueLine("PileSpacingY", PileSpacingY, T)
    inXML.WriteValueLine("PileLengthAboveSoil", PileLengthAboveSoil, T)
    inXML.WriteValueLine("PileBatterAngleX", PileBatterAngleX, T)
    inXML.WriteValueLine("PileBatterAngleY", PileBatterAngleY, T)
    inXML.WriteValueLine("PileBaseDiameter", PileBaseDiameter, T)
    inXML.WriteValueLine("PileBaseLength", PileBaseLength, T)
    inXML.WriteValueLine("PileWallThickness", PileWallThickness, T)
    inXML.WriteValueLine("ShaftIsHollow", ShaftIsHollow, T) '20190718
    inXML.WriteValueLine("OverhangX", OverhangX, T)
    inXML.WriteValueLine("OverhangY", OverhangY, T)
    ' When Spring is Nothing its tag is left out, as with SoilData.
    If Not Spring Is Nothing Then
      inXML.WriteValueLine("Spring", Spring.AsString, T)
    End If
    inXML.WriteValueLine("SoilCover", SoilCover, T)
    inXML.WriteValueLine("AverageKs", AverageKs, T)
    inXML.WriteValueLine("NKZones", NKZones, T)
    If Not SoilData Is Nothing Then
      inXML.WriteValueLine("UseAsDefult", SoilData.UseAsDefult, T)
      ' When Layers is Nothing the tag is omitted; when the list is empty an empty Layers value is
      ' written.
      If Not SoilData.Layers Is Nothing Then
        Dim lStr As New List(Of String)
        For Each sk As cSoilKVal In SoilData.Layers
          ' Each layer is written as "KVal,Thickness,ShearFactor" with invariant culture and
          ' joined with "|", the form that the Layers case in Open splits apart.
          lStr.Add(String.Format(CultureInfo.InvariantCulture, "{0},{1},{2}", sk.KVal, sk.Thickness, sk.ShearFactor))
        Next
        inXML.WriteValueLine("Layers", String.Join("|", lStr), T)
      End If
    End If
    '~~~~
    inXML.WriteNodeEnd("BridgeFoundationProperty", Tab)
    '~~~~
    Return True
  End Function
End Class

'20191024
Public Class FoundationSpring
  ''' <summary>
  ''' All members handle these six in the same order: Dx, Dy, Dz, Rx, Ry, Rz. UpdateFrom depends on
  ''' that order matching the one in AsString.
  ''' </summary>
  Public Dx As Double '20210518
  Public Dy As Double '20210518
  Public Dz As Double '20210518
  Public Rx As Double '20210518
  Public Ry As Double '20210518
  Public Rz As Double '20210518

  ''' <summary>
  ''' Leaves all six at 0; Open and Clone create the object this way and then fill it.
  ''' </summary>
  Public Sub New()
  End Sub

  Public Sub New(inDx As Double, inDy As Double, inDz As Double, inRx As Double, inRy As Double, inRz As Double)
    Dx = inDx
    Dy = inDy
    Dz = inDz
    Rx = inRx
    Ry = inRy
    Rz = inRz
  End Sub
  Public Function Clone() As FoundationSpring
    Clone = New FoundationSpring
    With Clone
      .Dx = Dx
      .Dy = Dy
      .Dz = Dz
      .Rx = Rx
      .Ry = Ry
      .Rz = Rz
    End With
  End Function
  ''' <summary>
  ''' Overwrites the six matching members of an existing restraint and does nothing when it is
  ''' passed Nothing; the reference itself is never reassigned.
  ''' </summary>
  Public Sub UpdateTo(ByRef tObj As cSAPRestraint)
    If tObj Is Nothing = False Then
      With tObj
        .Dx = Dx
        .Dy = Dy
        .Dz = Dz
        .Rx = Rx
        .Ry = Ry
        .Rz = Rz
      End With
    End If
  End Sub
  ''' <summary>
  ''' Returns fixed prompt text instead of the values, so it cannot serve as a storage form;
  ''' AsString does that.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return String.Format("<Click to Modify...>")
  End Function
  ''' <summary>
  ''' Missing trailing positions keep their current values, while a position that fails to parse is
  ''' set to 0 by TryParse. Parsing uses the current culture, as does AsString, unlike the
  ''' invariant-culture Layers values.
  ''' </summary>
  Public Sub UpdateFrom(ByVal str As String)
    Dim strVals() As String = str.Split("|")
    If strVals.Length > 0 Then Double.TryParse(strVals(0), Dx)
    If strVals.Length > 1 Then Double.TryParse(strVals(1), Dy)
    If strVals.Length > 2 Then Double.TryParse(strVals(2), Dz)
    If strVals.Length > 3 Then Double.TryParse(strVals(3), Rx)
    If strVals.Length > 4 Then Double.TryParse(strVals(4), Ry)
    If strVals.Length > 5 Then Double.TryParse(strVals(5), Rz)
  End Sub
  ''' <summary>
  ''' For example, Dx = 1000 with the other five at 0 gives "1000|0|0|0|0|0".
  ''' </summary>
  Public Function AsString() As String
    Return String.Join("|", New Object() {Dx, Dy, Dz, Rx, Ry, Rz})
  End Function

End Class
