Imports System.Drawing
Imports System.ComponentModel

Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.NAUtil.Common


''' <summary>
''' Pile group foundation: a rectangular pile cap (shells) over an NPilesX by NPilesY grid of
''' vertical piles (frames with soil springs), centred on the group origin. The pile cap, pile
''' pier and (through PileGroupShaft and PileGroupBatter) the shaft and batter pile templates
''' build their foundation from it.
''' </summary>
Public Class PileGroup : Inherits FoundationBase

  ''' <summary>
  ''' This is the material of the pile frames. The cap uses the base's FootingMaterialGUID.
  ''' </summary>
  Public PileMaterialGUID As String
  ''' <summary>
  ''' OverhangX and OverhangY are the distances from the outer pile line to the cap edge.
  ''' UpdateLengths adds each overhang twice, once per side.
  ''' </summary>
  Public OverhangX As Double
  Public OverhangY As Double
  Public PileDiameter As Double
  Public PileLength As Double
  ''' <summary>
  ''' With NPilesX = 1 the single pile line sits at 0. With 0 there are no piles in that direction,
  ''' and the cap is just 2 * OverhangX wide.
  ''' </summary>
  Public NPilesX As Integer
  Public NPilesY As Integer
  Public PileSpacingX As Double
  Public PileSpacingY As Double

  Public Sub New()
    Me.New(True)
  End Sub

  ''' <summary>
  ''' The base is built with False, so it does no set-up of its own. When DoInitialize is True,
  ''' Initialize runs only after the base constructor has finished.
  ''' </summary>
  Public Sub New(ByVal DoInitialize As Boolean)
    MyBase.New(False)
    If DoInitialize Then Initialize()
  End Sub

  ''' <summary>
  ''' The base is built bare, and then InitializeMeFrom copies every field from the given group.
  ''' </summary>
  Public Sub New(ByVal value As PileGroup)
    MyBase.New(False)
    Me.InitializeMeFrom(value)
  End Sub

  Public Sub New(ByVal inName As String, _
                 ByVal inFootingMaterialGUID As String, _
                 ByVal inTotalThickness As Double, _
                 ByVal inOverhangX As Double, _
                 ByVal inOverhangY As Double, _
                 ByVal inMaximumMeshSize As Double, _
                 ByVal inPileMaterialGUID As String, _
                 ByVal inPileDia As Double, _
                 ByVal inPileLength As Double, _
                 ByVal inNPilesx As Integer, _
                 ByVal inNPilesY As Integer, _
                 ByVal inPileSpacingX As Double, _
                 ByVal inPileSpacingY As Double, _
                 ByVal inSpring As FoundationSpring, _
                 ByVal inSoilCover As Double, _
                 ByVal inAverageKs As Double, _
                 ByVal inNKZones As Integer, _
                 ByVal inSoilData As cSoilDataForK)
    ' Me.New() loads the defaults first, and Update then overwrites them. ShearKFactor has no
    ' parameter here, so the value left by the defaults is passed back in.
    Me.New()
    Name = inName
    Update(inFootingMaterialGUID, inTotalThickness, inOverhangX, inOverhangY, inMaximumMeshSize, inPileMaterialGUID, _
           inPileDia, inPileLength, inNPilesx, inNPilesY, inPileSpacingX, inPileSpacingY, inSpring, _
           inSoilCover, inAverageKs, inNKZones, inSoilData, ShearKFactor)
  End Sub

  ''' <summary>
  ''' A PileGroup argument has its fields copied. Any other value, including Nothing, takes the
  ''' default branch, which sets the type, the image and unit-dependent sizes.
  ''' </summary>
  Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
    MyBase.InitializeMeFrom(inValue)
    Dim pVal As PileGroup = TryCast(inValue, PileGroup)
    If pVal IsNot Nothing Then
      PileMaterialGUID = pVal.PileMaterialGUID
      OverhangX = pVal.OverhangX
      OverhangY = pVal.OverhangY
      PileDiameter = pVal.PileDiameter
      PileLength = pVal.PileLength
      NPilesX = pVal.NPilesX
      NPilesY = pVal.NPilesY
      PileSpacingX = pVal.PileSpacingX
      PileSpacingY = pVal.PileSpacingY
      ' The cap size and mesh lines are recomputed from the copied values, not copied, so XMeshes
      ' and YMeshes always match the copied grid.
      UpdateLengths()
    Else
      FoundationType = FoundationTypes.PileGroup
      ImageName = "Footing_Pile_Group"
      ' There are two default sets, one for feet and inch work units and one for metric units,
      ' each scaled by GetLengthFactor. A unit type that matches no Case leaves these sizes unset.
      Select Case xApp.WorkUnits.DBLengthUnit
        Case eLengthUnitType.Feet, eLengthUnitType.Inch
          Dim LF As Double = xApp.GetLengthFactor
          Thickness = 60 * LF : OverhangX = 42 * LF : OverhangY = 42 * LF : MaximumMeshSize = 36 * LF
          PileDiameter = 48 * LF : PileLength = 1584 * LF : PileSpacingX = 162 * LF : PileSpacingY = 162 * LF
          SoilCover = 42 * LF
        Case eLengthUnitType.cm, eLengthUnitType.m, eLengthUnitType.mm
          Dim LF As Double = xApp.GetLengthFactor
          Thickness = 1.5 * LF : OverhangX = 1 * LF : OverhangY = 1 * LF : MaximumMeshSize = 1 * LF
          PileDiameter = 1.2 * LF : PileLength = 40 * LF : PileSpacingX = 4 * LF : PileSpacingY = 4 * LF
          SoilCover = 1 * LF
      End Select
      NPilesX = 2
      NPilesY = 2
      NKZones = 5
      ' UpdateSoilData reads the PileLength, SoilCover and NKZones just set, so it must come after
      ' them. For example, metric with factor 1 gives zones of (40 + 1) / 5 = 8.2.
      UpdateSoilData()
      UpdateLengths()
    End If
  End Sub

  Public Overrides Function Clone() As cModelBase
    Return New PileGroup(Me)
  End Function

  ''' <summary>
  ''' Sets every input (the name stays) and rebuilds the cap size and its mesh lines.
  ''' </summary>
  Public Sub Update(ByVal inFootingMaterialGUID As String, _
                    ByVal inTotalThickness As Double, _
                    ByVal inOverhangX As Double, _
                    ByVal inOverhangY As Double, _
                    ByVal inMaximumMeshSize As Double, _
                    ByVal inPileMaterialGUID As String, _
                    ByVal inPileDia As Double, _
                    ByVal inPileLength As Double, _
                    ByVal inNPilesx As Integer, _
                    ByVal inNPilesY As Integer, _
                    ByVal inPileSpacingX As Double, _
                    ByVal inPileSpacingY As Double, _
                    ByVal inSpring As FoundationSpring, _
                    ByVal inSoilCover As Double, _
                    ByVal inAverageKs As Double, _
                    ByVal inNKZones As Integer, _
                    ByVal inSoilData As cSoilDataForK, _
                    ByVal inShearKFactor As Double)
    ' Every field is set before the soil data is rebuilt, because UpdateSoilData reads PileLength,
    ' SoilCover, NKZones and AverageKs.
    FootingMaterialGUID = inFootingMaterialGUID
    PileMaterialGUID = inPileMaterialGUID
    Thickness = inTotalThickness
    OverhangX = inOverhangX
    OverhangY = inOverhangY
    MaximumMeshSize = inMaximumMeshSize
    PileDiameter = inPileDia
    PileLength = inPileLength
    NPilesX = inNPilesx
    NPilesY = inNPilesY
    PileSpacingX = inPileSpacingX
    PileSpacingY = inPileSpacingY
    Spring = inSpring
    SoilCover = inSoilCover
    AverageKs = inAverageKs
    NKZones = inNKZones
    ShearKFactor = inShearKFactor
    ' A supplied soil data object is kept as given. Only Nothing makes the zones be rebuilt from
    ' the fields above.
    If inSoilData IsNot Nothing Then
      SoilData = inSoilData
    Else
      Me.UpdateSoilData()
    End If
    UpdateLengths()
  End Sub

  ''' <summary>
  ''' Soil zones run along the pile: (PileLength + SoilCover) / NKZones each.
  ''' </summary>
  Protected Overrides Sub UpdateSoilData()
    ' Example: PileLength 40, SoilCover 1 and NKZones 5 give five zones of 41 / 5 = 8.2 each.
    Me.SoilData = New cSoilDataForK(2.0, Me.NKZones, (Me.PileLength + Me.SoilCover) / Me.NKZones, Me.AverageKs, Me.ShearFactor)
  End Sub

  ''' <summary>
  ''' Cap size from the pile grid and the overhangs, and the cap's mesh lines: the cap edges,
  ''' every pile line and 0, each gap split into parts no longer than MaximumMeshSize.
  ''' </summary>
  Protected Sub UpdateLengths()
    ' Math.Max keeps a count of 0 from giving a negative span. Example: 2 piles at spacing 4 with
    ' overhang 1 give 1 * 4 + 2 * 1 = 6.
    LengthLx = Math.Max(NPilesX - 1, 0) * PileSpacingX + 2 * OverhangX
    LengthLy = Math.Max(NPilesY - 1, 0) * PileSpacingY + 2 * OverhangY
    XMeshes = MeshLines(LengthLx, NPilesX, PileSpacingX)
    YMeshes = MeshLines(LengthLy, NPilesY, PileSpacingY)
  End Sub

  Private Function MeshLines(ByVal inLength As Double, ByVal inNPiles As Integer, ByVal inSpacing As Double) As List(Of Double)
    ' The centre 0 and both cap edges are always lines, so IndexOf(0.0) in GetFrameObjects always
    ' finds the centre.
    Dim Lines As New List(Of Double) From {0.0, -inLength / 2, inLength / 2}
    ' dS is half the grid span, so the pile lines lie symmetric about 0. Example: 2 piles at
    ' spacing 4 give -2 and 2.
    Dim dS As Double = ((inNPiles - 1) * inSpacing) / 2
    For i As Integer = 1 To inNPiles
      Dim V As Double = (i - 1) * inSpacing - dS
      ' Contains compares exactly, so a centre pile at 0 in an odd count is not added twice.
      If Not Lines.Contains(V) Then Lines.Add(V)
    Next
    Lines.Sort()
    Dim Extra As New List(Of Double)
    ' Each gap is split into Ceiling(gap / MaximumMeshSize) equal parts. Example: lines -3, -2, 2,
    ' 3 with size 1 gain -1 and 1 from the 2-wide gaps between -2, 0 and 2, ending as -3 to 3 in
    ' steps of 1. A size of 0 or less skips subdivision.
    If MaximumMeshSize > 0 Then
      For J As Integer = 1 To Lines.Count - 1
        Dim nParts As Integer = CInt(Math.Ceiling(Math.Abs(Lines(J) - Lines(J - 1)) / MaximumMeshSize))
        For k As Integer = 1 To nParts - 1
          Extra.Add(Lines(J - 1) + (Lines(J) - Lines(J - 1)) * k / nParts)
        Next
      Next
    End If
    ' New points are gathered in Extra rather than added to Lines inside the loop, which reads
    ' Lines by index. The list is then sorted again.
    Lines.AddRange(Extra)
    Lines.Sort()
    Return Lines
  End Function

  ''' <summary>
  ''' Plan offset and direction of pile (i, j), counted from 1. Vertical piles go straight down;
  ''' PileGroupBatter tilts them.
  ''' </summary>
  Protected Overridable Function PileAxis(ByVal i As Integer, ByVal j As Integer) As sPoint3D
    ' The base axis is straight down, so PilePointAt gives the pile top's X and Y at every depth.
    Return New sPoint3D(0, 0, -1)
  End Function

  ''' <summary>
  ''' The grid is centred on the group origin at Z 0, the plane of the cap's shells. Example: pile 1
  ''' of 2 at spacing 4 gives 0 - 2 = -2.
  ''' </summary>
  Protected Function PileTop(ByVal i As Integer, ByVal j As Integer) As sPoint3D
    Return New sPoint3D((i - 1) * PileSpacingX - ((NPilesX - 1) * PileSpacingX) / 2, _
                        (j - 1) * PileSpacingY - ((NPilesY - 1) * PileSpacingY) / 2, 0)
  End Function

  ''' <summary>
  ''' Point of pile (i, j) at depth Z below the cap (Z negative), along its axis.
  ''' </summary>
  Protected Function PilePointAt(ByVal i As Integer, ByVal j As Integer, ByVal Z As Double) As cSAPPoint
    Dim T As sPoint3D = PileTop(i, j)
    Dim A As sPoint3D = PileAxis(i, j)
    ' s is the distance along the axis needed to reach depth Z. Since A.Z is -1 in both classes, s
    ' = -Z. Example: Z = -40 with A.X = -1 moves X by -40.
    Dim s As Double = Z / A.Z
    Return New cSAPPoint(T.X + A.X * s, T.Y + A.Y * s, Z)
  End Function

  Public Overloads Overrides Sub UpdateBounds(ByRef inB As sBounds3D)
    inB.UpdateFromValue(+LengthLx / 2.0 + X0, +LengthLy / 2.0 + Y0, Z0)
    ' The bottom is the deeper of the cap thickness and the pile length below Z0.
    inB.UpdateFromValue(-LengthLx / 2.0 + X0, -LengthLy / 2.0 + Y0, Z0 - Math.Max(Thickness, PileLength))
  End Sub

  Public Overrides Function GetGeometicMesh(ByVal inDS As cDisplaySettings) As cGMEntities
    ' This sets ParentType on the caller's MeshPrefs, and the change stays on inDS after the call.
    inDS.MeshPrefs.ParentType = "PileCap"
    Dim GME As New cGMEntities
    Dim P1 As New sPlateRectangle(LengthLx, LengthLy, Thickness, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 1), 0)
    Dim PC As cGMEntities = P1.GetLocalMesh(inDS.MeshPrefs)
    ' The cap plate is built about Z 0 and moved down by half its thickness, relative to the pile
    ' tops at Z 0.
    PC.Move(0, 0, -Thickness / 2)
    PC.AssignColor(xApp.DisplayOptions.GetSystemColorOf(eStandardMatUsage.PileCap).ToArgb)
    PC.AssignDispTag("FOOTING")
    GME.Add(PC)
    For i As Integer = 1 To NPilesX
      For j As Integer = 1 To NPilesY
        Dim Tip As cSAPPoint = PilePointAt(i, j, -PileLength)
        ' The cylinder runs from the pile top to the tip from PilePointAt, so battered piles are
        ' drawn tilted.
        Dim C1 As New sCylinder(PileDiameter / 2, PileTop(i, j), New sPoint3D(Tip.X, Tip.Y, Tip.Z))
        Dim PS As cGMEntities = C1.GetGlobalMesh(inDS.MeshPrefs)
        PS.AssignColor(xApp.DisplayOptions.GetSystemColorOf(eStandardMatUsage.Piles).ToArgb)
        PS.AssignDispTag("PILE")
        GME.Add(PS)
      Next j
    Next i
    ' Everything is built in local coordinates and moved to X0, Y0, Z0 once, at the end.
    GME.Move(X0, Y0, Z0)
    Return GME
  End Function

  ''' <summary>
  ''' One frame per pile and soil layer (the layers start at SoilCover), from the cap to the pile
  ''' tip, each with the layer's lateral spring K * D and skin spring
  ''' ShearFactor * K * pi * D; then the four dummy frames that tie the cap's centre node.
  ''' </summary>
  Public Overrides Function GetFrameObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPFrames
    Dim Frms As New cSAPFrames
    SoilData.FixLayers(PileLength)
    ' iCount runs across all piles, so each frame name Name-Pile<count>-<layer> is unique within
    ' the group.
    Dim iCount As Integer = 0

    For i As Integer = 1 To NPilesX
      For j As Integer = 1 To NPilesY
        Dim Zi As Double = 0
        ' Zi is the top of the next frame, starting at the cap plane. Ztop is the top of the
        ' current soil layer, starting at +SoilCover. Example: SoilCover 1, five layers of 8.2 and
        ' PileLength 40 give frames ending at -7.2, -15.4, -23.6, -31.8 and -40.
        Dim Ztop As Double = SoilCover
        Dim nLayers As Integer = If(SoilData.Layers Is Nothing, 0, SoilData.Layers.Count)
        Dim L As Integer = 0
        Do
          Dim Zj As Double
          Dim K As Double = 0
          Dim KS As Double = 0
          If L < nLayers Then
            Zj = Ztop - SoilData.Layers(L).Thickness
            K = SoilData.Layers(L).KVal * PileDiameter
            KS = SoilData.Layers(L).ShearFactor * SoilData.Layers(L).KVal * PileDiameter * Math.PI
          Else
            ' Below the last layer (or without soil) the pile runs on to its tip, with the
            ' last layer's springs.
            Zj = -PileLength
            If nLayers > 0 Then
              K = SoilData.Layers(nLayers - 1).KVal * PileDiameter
              KS = SoilData.Layers(nLayers - 1).ShearFactor * SoilData.Layers(nLayers - 1).KVal * PileDiameter * Math.PI
            End If
          End If
          ' Ztop moves on by the full layer thickness before Zj is clipped to the tip, so layer
          ' bottoms deeper than the tip are cut off at the tip.
          Ztop = Zj
          If Zj < -PileLength Then Zj = -PileLength
          ' A layer whose bottom is still at or above Zi makes no frame. Example: SoilCover 10 and
          ' a first layer of 8.2 give Zj = 1.8 above the cap, so that layer is skipped, but Ztop
          ' still moves down.
          If Zj < Zi Then
            iCount += 1
            Dim F As New cSAPFrame
            With F
              .Name = Name & "-Pile" & iCount & "-" & L
              .Pt1 = PilePointAt(i, j, Zi)
              .Pt2 = PilePointAt(i, j, Zj)
              .StartXs = New cFrameSection(Name & "-Piles", eStandardMatUsage.Piles, PileDiameter)
              .EndXs = .StartXs
              .FrameProp = inMod.GetFrameProperty(PileMaterialGUID, eStandardMatUsage.Piles, .StartXs, .EndXs)
              .KSpring = K
              .ShearSpring = KS
              .AddGroup(StageGroup.Name)
            End With
            F.Move(X0, Y0, Z0)
            Frms.Add(F)
            Zi = Zj
          End If
          L += 1
        Loop While Zi > -PileLength AndAlso L <= nLayers
      Next j
    Next i

    ' The dummy frames, like the shells, exist only when the cap has a thickness.
    If Thickness > 0 Then
      Dim iX As Integer = XMeshes.IndexOf(0.0)
      Dim iY As Integer = YMeshes.IndexOf(0.0)
      ' Each dummy runs from the cap centre to the neighbouring mesh line on one side. Example:
      ' XMeshes -3 to 3 in steps of 1 gives ends at -1 and 1. The Max and Min clamps keep the
      ' index inside the list.
      Dim Ends() As sPoint2D = {New sPoint2D(XMeshes(Math.Max(iX - 1, 0)), 0), New sPoint2D(XMeshes(Math.Min(iX + 1, XMeshes.Count - 1)), 0), _
                                New sPoint2D(0, YMeshes(Math.Max(iY - 1, 0))), New sPoint2D(0, YMeshes(Math.Min(iY + 1, YMeshes.Count - 1)))}
      Dim Tags() As String = {"-DummyX1", "-DummyX2", "-DummyY1", "-DummyY2"}
      For k As Integer = 0 To 3
        Dim F As New cSAPFrame
        ' The two X dummies use the full thickness and the two Y dummies use half of it.
        Dim T As Double = If(k < 2, Thickness, Thickness / 2)
        With F
          .Name = Name & Tags(k)
          .Pt1 = New cSAPPoint(0, 0, 0)
          .Pt2 = New cSAPPoint(Ends(k).X, Ends(k).Y, 0)
          .StartXs = New cFrameSection(Name & Tags(k), eStandardMatUsage.PileCap, T, T)
          .EndXs = .StartXs
          .FrameProp = inMod.GetFrameProperty(FootingMaterialGUID, eStandardMatUsage.PileCap, .StartXs, .EndXs)
          .AddGroup(StageGroup.Name)
          .II = New Boolean(5) {}
          .JJ = New Boolean(5) {True, True, False, True, True, True}
          .StartValue = New Double(5) {}
          .EndValue = New Double(5) {}
        End With
        F.Move(X0, Y0, Z0)
        Frms.Add(F)
      Next
    End If
    Return Frms
  End Function

  Public Overrides Function GetShellObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSapAreas
    Dim Areas As New cSapAreas
    If Thickness > 0 Then
      ' Each rectangle between neighbouring sorted X and Y lines becomes one shell, with corners
      ' running counter-clockwise seen from +Z. Example: 7 lines each way give 6 * 6 = 36 shells.
      For I As Integer = 1 To XMeshes.Count - 1
        For J As Integer = 1 To YMeshes.Count - 1
          Dim PtList As New List(Of sPoint3D)
          PtList.Add(New sPoint3D(XMeshes(I - 1), YMeshes(J - 1), 0))
          PtList.Add(New sPoint3D(XMeshes(I), YMeshes(J - 1), 0))
          PtList.Add(New sPoint3D(XMeshes(I), YMeshes(J), 0))
          PtList.Add(New sPoint3D(XMeshes(I - 1), YMeshes(J), 0))
          Dim A As New cSapArea(PtList, New Double() {Thickness, Thickness, Thickness, Thickness}, FootingMaterialGUID, eStandardMatUsage.PileCap, "Pilecap")
          A.Move(X0, Y0, Z0)
          Areas.Add(A)
        Next J
      Next I
    End If
    Return Areas
  End Function

  ''' <summary>
  ''' One support per pile, at its tip, with the six spring values of Spring.
  ''' </summary>
  Public Overrides Function GetRestraints(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPRestraints
    Dim Rs As New cSAPRestraints
    For i As Integer = 1 To NPilesX
      For j As Integer = 1 To NPilesY
        ' Supports sit at the tips from PilePointAt, so a battered pile's support moves outward
        ' with its tip.
        Dim Tip As cSAPPoint = PilePointAt(i, j, -PileLength)
        Dim R As New cSAPRestraint(Tip.X, Tip.Y, Tip.Z, Spring.Dx, Spring.Dy, Spring.Dz, Spring.Rx, Spring.Ry, Spring.Rz)
        R.Point.Move(X0, Y0, Z0)
        Rs.Add(R)
      Next j
    Next i
    Return Rs
  End Function

  ''' <summary>
  ''' Spring, ShearKFactor and the soil layers are not written. On reading, the soil data is rebuilt
  ''' from PileLength, SoilCover, NKZones and AverageKs.
  ''' </summary>
  Public Overrides Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)
    inStream.WriteNodeStart(inTag, inTab)
    With inStream
      .WriteValueLine("Name", Name, inTab + inStream.Tab)
      .WriteValueLine("FootingMaterialGUID", FootingMaterialGUID, inTab + inStream.Tab)
      .WriteValueLine("Thickness", Thickness, inTab + inStream.Tab)
      .WriteValueLine("OverhangX", OverhangX, inTab + inStream.Tab)
      .WriteValueLine("OverhangY", OverhangY, inTab + inStream.Tab)
      .WriteValueLine("MaximumMeshSize", MaximumMeshSize, inTab + inStream.Tab)
      .WriteValueLine("PileMaterialGUID", PileMaterialGUID, inTab + inStream.Tab)
      .WriteValueLine("PileDiameter", PileDiameter, inTab + inStream.Tab)
      .WriteValueLine("PileLength", PileLength, inTab + inStream.Tab)
      .WriteValueLine("NPilesX", NPilesX, inTab + inStream.Tab)
      .WriteValueLine("NPilesY", NPilesY, inTab + inStream.Tab)
      .WriteValueLine("PileSpacingX", PileSpacingX, inTab + inStream.Tab)
      .WriteValueLine("PileSpacingY", PileSpacingY, inTab + inStream.Tab)
      .WriteValueLine("SoilCover", SoilCover, inTab + inStream.Tab)
      .WriteValueLine("AverageKs", AverageKs, inTab + inStream.Tab)
      .WriteValueLine("NKZones", NKZones, inTab + inStream.Tab)
    End With
    inStream.WriteNodeEnd(inTag, inTab)
  End Sub

  ''' <summary>
  ''' Reads what AddToXMLStream writes; at the end tag the soil data and the cap's mesh lines are
  ''' rebuilt from it.
  ''' </summary>
  Public Overrides Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)
    ' Unknown tags are passed over. If the stream ends before the end tag, the soil data and mesh
    ' lines are not rebuilt.
    Do While Not inStream.EOF
      inStream.ReadNextLine()
      Select Case inStream.TagText
        Case "Name" : Name = inStream.ValString
        Case "FootingMaterialGUID" : FootingMaterialGUID = inStream.ValString
        Case "Thickness" : Thickness = inStream.ValDouble
        Case "OverhangX" : OverhangX = inStream.ValDouble
        Case "OverhangY" : OverhangY = inStream.ValDouble
        Case "MaximumMeshSize" : MaximumMeshSize = inStream.ValDouble
        Case "PileMaterialGUID" : PileMaterialGUID = inStream.ValString
        Case "PileDiameter" : PileDiameter = inStream.ValDouble
        Case "PileLength" : PileLength = inStream.ValDouble
        Case "NPilesX" : NPilesX = inStream.ValInteger
        Case "NPilesY" : NPilesY = inStream.ValInteger
        Case "PileSpacingX" : PileSpacingX = inStream.ValDouble
        Case "PileSpacingY" : PileSpacingY = inStream.ValDouble
        Case "SoilCover" : SoilCover = inStream.ValDouble
        Case "AverageKs" : AverageKs = inStream.ValDouble
        Case "NKZones" : NKZones = inStream.ValInteger
        Case inEndTag
          UpdateSoilData()
          UpdateLengths()
          Exit Sub
      End Select
    Loop
  End Sub

End Class

''' <summary>
''' Pile group whose piles are battered outwards: a pile left of (below) the centre line leans
''' by PileBatterAngleX (PileBatterAngleY) degrees from the vertical towards -X (-Y), one right
''' of (above) it towards +X (+Y); piles on the centre line stay vertical in that direction.
''' </summary>
Public Class PileGroupBatter : Inherits PileGroup

  ''' <summary>
  ''' The angles are in degrees and are converted in PileAxis. As Double fields they start at 0, so
  ''' piles are vertical until an angle is set.
  ''' </summary>
  Public PileBatterAngleX As Double
  Public PileBatterAngleY As Double

  Public Sub New()
    Me.New(True)
  End Sub

  Public Sub New(ByVal DoInitialize As Boolean)
    MyBase.New(DoInitialize)
  End Sub

  Public Sub New(ByVal value As PileGroupBatter)
    ' InitializeMeFrom runs the base copy first, since TryCast to PileGroup succeeds, and then
    ' copies both angles.
    MyBase.New(False)
    Me.InitializeMeFrom(value)
  End Sub

  Public Sub New(ByVal inName As String, ByVal inFootingMaterialGUID As String, ByVal inTotalThickness As Double, _
                 ByVal inOverhangX As Double, ByVal inOverhangY As Double, ByVal inMaximumMeshSize As Double, _
                 ByVal inPileMaterialGUID As String, ByVal inPileDia As Double, ByVal inPileLength As Double, _
                 ByVal inNPilesx As Integer, ByVal inNPilesY As Integer, ByVal inPileSpacingX As Double, ByVal inPileSpacingY As Double, _
                 ByVal inBatterAngleX As Double, ByVal inBatterAngleY As Double, _
                 ByVal inSpring As FoundationSpring, ByVal inSoilCover As Double, ByVal inAverageKs As Double, _
                 ByVal inNKZones As Integer, ByVal inSoilData As cSoilDataForK)
    MyBase.New(inName, inFootingMaterialGUID, inTotalThickness, inOverhangX, inOverhangY, inMaximumMeshSize, inPileMaterialGUID, _
               inPileDia, inPileLength, inNPilesx, inNPilesY, inPileSpacingX, inPileSpacingY, inSpring, inSoilCover, inAverageKs, inNKZones, inSoilData)
    ' The base constructor has already run Update before the angles are set. This is harmless,
    ' because they are read only in PileAxis when meshing.
    PileBatterAngleX = inBatterAngleX
    PileBatterAngleY = inBatterAngleY
  End Sub

  Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
    MyBase.InitializeMeFrom(inValue)
    Dim pVal As PileGroupBatter = TryCast(inValue, PileGroupBatter)
    If pVal IsNot Nothing Then
      PileBatterAngleX = pVal.PileBatterAngleX
      PileBatterAngleY = pVal.PileBatterAngleY
    End If
  End Sub

  Public Overrides Function Clone() As cModelBase
    Return New PileGroupBatter(Me)
  End Function

  ''' <summary>
  ''' This is an overload, so the base Update can still be called and leaves the angles as they are.
  ''' </summary>
  Public Overloads Sub Update(ByVal inFootingMaterialGUID As String, ByVal inTotalThickness As Double, _
                              ByVal inOverhangX As Double, ByVal inOverhangY As Double, ByVal inMaximumMeshSize As Double, _
                              ByVal inPileMaterialGUID As String, ByVal inPileDia As Double, ByVal inPileLength As Double, _
                              ByVal inNPilesx As Integer, ByVal inNPilesY As Integer, ByVal inPileSpacingX As Double, ByVal inPileSpacingY As Double, _
                              ByVal inBatterAngleX As Double, ByVal inBatterAngleY As Double, _
                              ByVal inSpring As FoundationSpring, ByVal inSoilCover As Double, ByVal inAverageKs As Double, _
                              ByVal inNKZones As Integer, ByVal inSoilData As cSoilDataForK, ByVal inShearKFactor As Double)
    PileBatterAngleX = inBatterAngleX
    PileBatterAngleY = inBatterAngleY
    MyBase.Update(inFootingMaterialGUID, inTotalThickness, inOverhangX, inOverhangY, inMaximumMeshSize, inPileMaterialGUID, _
                  inPileDia, inPileLength, inNPilesx, inNPilesY, inPileSpacingX, inPileSpacingY, inSpring, inSoilCover, _
                  inAverageKs, inNKZones, inSoilData, inShearKFactor)
  End Sub

  Protected Overrides Function PileAxis(ByVal i As Integer, ByVal j As Integer) As sPoint3D
    Dim T As sPoint3D = PileTop(i, j)
    ' Rounding to 9 decimals makes centre-line piles with tiny nonzero offsets count as 0, so they
    ' stay vertical. Example: 3 piles at spacing 4 lie at -4, 0 and 4. With 45 degrees, tan is 1,
    ' so at depth 40 the outer tips reach -44 and 44.
    Return New sPoint3D(Math.Sign(Math.Round(T.X, 9)) * Math.Tan(PileBatterAngleX * Math.PI / 180), _
                        Math.Sign(Math.Round(T.Y, 9)) * Math.Tan(PileBatterAngleY * Math.PI / 180), -1)
  End Function

End Class
