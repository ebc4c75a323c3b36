' Models a rectangular pile cap carrying a grid of piles, each with a straight shaft (solid or
' hollow) over a base portion that changes from the shaft diameter to PileBaseDiameter, and turns
' that description into display meshes, analysis frames, cap shell areas and tip restraints. Pile
' positions are centred on the cap's local origin and each generated object is shifted by X0, Y0,
' Z0 afterwards. The constructors and Update assign the fields, rebuild the soil data when none is
' supplied, and call UpdateLengths last. GetFrameObjects and GetShellObjects both read the XMeshes
' and YMeshes grids, so the frames can find the shell nodes at the cap centre.
Imports System.Drawing
Imports System.ComponentModel

Imports BelvoTec
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.NAUtil.Common


Public Class PileGroupShaft : Inherits PileGroup

  ''' <summary>
  ''' The base diameter below the bottom of the shaft
  ''' </summary>
  ''' <remarks></remarks>
  Public PileBaseDiameter As Double
  ''' <summary>
  ''' The length of the base portion of the shaft
  ''' </summary>
  Public PileBaseLength As Double
  ''' <summary>
  ''' Indicates a hollow shaft
  ''' </summary>
  ''' <remarks></remarks>
  Public IsHollow As Boolean = True
  ''' <summary>
  ''' The wall thickness of a hollow shaft
  ''' </summary>
  ''' <remarks></remarks>
  Public WallThikness As Double


  ''' <summary>
  ''' Minimal Constructor
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
    ' Delegates with DoInitialize set to True, so Initialize runs and a parameterless object
    ' starts from its defaults.
    Me.New(True)
  End Sub

  ''' <summary>
  ''' Construcotr used by other constructors
  ''' </summary>
  ''' <param name="DoInitialize"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal DoInitialize As Boolean)
    ' The base always receives False; whether Initialize runs is decided only by DoInitialize.
    MyBase.New(False)

    If DoInitialize Then Initialize()
  End Sub

  ''' <summary>
  ''' Copy Constructor
  ''' </summary>
  ''' <param name="value"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal value As PileGroupShaft)
    MyBase.New(False)
    ' InitializeMeFrom copies the base state and then the four shaft fields; if value is Nothing,
    ' the unit-dependent defaults are applied instead.
    Me.InitializeMeFrom(value)
  End Sub

  ''' <summary>
  ''' Full Constructor
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New(ByVal inName As String, _
                 ByVal inFootingMaterialGUID As String, _
                 ByVal inTotalThickness As Double, _
                 ByVal inOverhangX As Double, _
                 ByVal inOverhangY As Double, _
                 ByVal inMaximumMeshSize As Double, _
                 ByVal inPileMaterialGUID As String, _
                 ByVal inPileDia As Double, _
                 ByVal inPileLength As Double, _
                 ByVal inPileBaseDia As Double, _
                 ByVal inPileBaseLength As Double, _
                 ByVal inHollow As Boolean, _
                 ByVal inWallThickness As Double, _
                 ByVal inNPilesx As Integer, _
                 ByVal inNPilesY As Integer, _
                 ByVal inPileSpacingX As Double, _
                 ByVal inPileSpacingY As Double, _
                 ByVal inSpring As FoundationSpring, _
                 ByVal inSoilCover As Double, _
                 ByVal inAverageKs As Double, _
                 ByVal inNKZones As Integer, _
                 ByVal inSoilData As cSoilDataForK)

    ' Running the parameterless constructor first means Initialize has set every value before the
    ' arguments below overwrite them.
    Me.New()

    Name = inName
    FootingMaterialGUID = inFootingMaterialGUID
    PileMaterialGUID = inPileMaterialGUID
    Thickness = inTotalThickness
    OverhangX = inOverhangX
    OverhangY = inOverhangY
    MaximumMeshSize = inMaximumMeshSize
    PileDiameter = inPileDia
    PileLength = inPileLength
    PileBaseDiameter = inPileBaseDia
    PileBaseLength = inPileBaseLength
    NPilesX = inNPilesx
    NPilesY = inNPilesY
    PileSpacingX = inPileSpacingX
    PileSpacingY = inPileSpacingY
    IsHollow = inHollow
    WallThikness = inWallThickness
    Spring = inSpring
    SoilCover = inSoilCover
    AverageKs = inAverageKs
    NKZones = inNKZones
    ' A supplied soil object is used as is. Otherwise UpdateSoilData is called, and only after
    ' every dimension above has been assigned.
    If Not inSoilData Is Nothing Then
      SoilData = inSoilData
    Else
      Me.UpdateSoilData()
    End If
    ' UpdateLengths is called last, once every pile and cap dimension has its final value.
    UpdateLengths()
  End Sub

  ''' <summary>
  ''' Initializes a Shaft from another object
  ''' </summary>
  ''' <param name="inValue"></param>
  ''' <remarks></remarks>
  Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
    ' The base copies its own fields first, so only the four shaft fields remain to be handled
    ' here.
    MyBase.InitializeMeFrom(inValue)

    ' True means "apply defaults". It becomes False only when the source is a PileGroupShaft whose
    ' shaft fields can be copied; a Nothing source or a different cModelBase type falls through to
    ' the defaults.
    Dim bInitDone As Boolean = True
    If inValue IsNot Nothing Then

      Dim pVal As PileGroupShaft
      pVal = TryCast(inValue, PileGroupShaft)
      If pVal IsNot Nothing Then

        bInitDone = False

        'Copy base specific values
        PileBaseDiameter = pVal.PileBaseDiameter
        PileBaseLength = pVal.PileBaseLength
        IsHollow = pVal.IsHollow
        WallThikness = pVal.WallThikness

      End If
    End If

    'Initialize the model without a copy source
    If bInitDone Then Me.InitializeDefaultValues()


  End Sub

  ''' <summary>
  ''' Default Values
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub InitializeDefaultValues()
    ' The defaults depend on the database length unit. Feet and Inch use the US set; cm, m and mm
    ' use the SI set. Any other unit leaves the three fields unchanged.
    Select Case xApp.WorkUnits.DBLengthUnit
      Case eLengthUnitType.Feet, eLengthUnitType.Inch
        InitializeDefaultValuesInUS()
      Case eLengthUnitType.cm, eLengthUnitType.m, eLengthUnitType.mm
        InitializeDefaultValuesInSI()
    End Select
  End Sub

  Private Sub InitializeDefaultValuesInUS()

    Dim LF As Double = xApp.GetLengthFactor
    Dim FF As Double = xApp.GetForceFactor

    ' Each literal is scaled by the application's length factor; for example, with a factor of 1
    ' the base diameter becomes 90.
    PileBaseDiameter = 90 * LF
    PileBaseLength = 120 * LF
    WallThikness = 24 * LF
  End Sub

  Private Sub InitializeDefaultValuesInSI()

    Dim LF As Double = xApp.GetLengthFactor
    Dim FF As Double = xApp.GetForceFactor

    ' Same scaling as the US set; for example, with a factor of 1000 the wall thickness becomes
    ' 600.
    PileBaseDiameter = 2 * LF
    PileBaseLength = 3 * LF
    WallThikness = 0.6 * LF
  End Sub

  Public Overrides Function Clone() As cModelBase
    ' Cloning goes through the copy constructor, so a clone gets the same base copy plus the four
    ' shaft fields.
    Return New PileGroupShaft(Me)
  End Function
  ''' <summary>
  ''' Updates data within the model
  ''' </summary>
  ''' <remarks></remarks>
  Public Overloads Sub Update( _
         ByVal inFootingMaterialGUID As String, _
         ByVal inTotalThickness As Double, _
         ByVal inOverhangX As Double, _
         ByVal inOverhangY As Double, _
         ByVal inMaximumMeshSize As Double, _
         ByVal inPileMaterialGUID As String, _
         ByVal inPileDia As Double, _
         ByVal inPileLength As Double, _
         ByVal inPileBaseDia As Double, _
         ByVal inPileBaseLength As Double, _
         ByVal inHollow As Boolean, _
         ByVal inWallThickness As Double, _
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

    ' Writes the same fields as the full constructor except Name, and Initialize is not re-run, so
    ' fields not listed keep their current values. Soil data is rebuilt when inSoilData is
    ' Nothing, and UpdateLengths runs last, as in the constructor.
    FootingMaterialGUID = inFootingMaterialGUID
    PileMaterialGUID = inPileMaterialGUID
    Thickness = inTotalThickness
    OverhangX = inOverhangX
    OverhangY = inOverhangY
    MaximumMeshSize = inMaximumMeshSize
    PileDiameter = inPileDia
    PileLength = inPileLength
    PileBaseDiameter = inPileBaseDia
    PileBaseLength = inPileBaseLength
    IsHollow = inHollow
    WallThikness = inWallThickness
    NPilesX = inNPilesx
    NPilesY = inNPilesY
    PileSpacingX = inPileSpacingX
    PileSpacingY = inPileSpacingY
    Spring = inSpring
    SoilCover = inSoilCover
    AverageKs = inAverageKs
    NKZones = inNKZones
    If Not inSoilData Is Nothing Then
      SoilData = inSoilData
    Else
      Me.UpdateSoilData()
    End If
    UpdateLengths()
  End Sub

  ''' <summary>
  ''' Sets ParentType on the caller's mesh preferences before meshing, so the passed settings object
  ''' is changed.
  ''' </summary>
  Public Overrides Function GetGeometicMesh(ByVal inDS As cDisplaySettings) As cGMEntities
    inDS.MeshPrefs.ParentType = "PileCap"

    Dim GME As New cGMEntities

    'Pile cap
    Dim P1 As New sPlateRectangle(LengthLx, LengthLy, Thickness, _
                                  New sPoint3D(0, 0, 0), _
                                  New sPoint3D(0, 0, 1), _
                                  0)
    ' The cap plate is meshed about the origin with a +Z normal and is then lowered by half its
    ' thickness.
    Dim PC As cGMEntities = P1.GetLocalMesh(inDS.MeshPrefs)
    PC.Move(0, 0, -Thickness / 2)
    PC.AssignColor(xApp.DisplayOptions.GetSystemColorOf(eStandardMatUsage.PileCap).ToArgb)
    PC.AssignDispTag("FOOTING")
    GME.Add(PC)

    'Piles
    Dim dxS As Double = ((NPilesX - 1) * PileSpacingX) / 2
    ' Half the total spread of the pile grid. Subtracting it centres the grid on the origin: for 3
    ' piles at spacing 2, dxS = 2 and the offsets are -2, 0 and 2. A single pile gives 0.
    Dim dyS As Double = ((NPilesY - 1) * PileSpacingY) / 2


    For i As Integer = 1 To NPilesX
      Dim dx As Double = (i - 1) * PileSpacingX

      For j As Integer = 1 To NPilesY
        Dim dy As Double = (j - 1) * PileSpacingY

        'Pile shaft
        Dim C1 As New sCylinder(PileDiameter / 2, _
                                New sPoint3D(0, 0, 0), _
                                New sPoint3D(0, 0, -PileLength + PileBaseLength))
        ' The shaft runs from z = 0 down to the top of the base; for PileLength 20 and
        ' PileBaseLength 3 that is 0 to -17.
        Dim PS As cGMEntities = C1.GetGlobalMesh(inDS.MeshPrefs)
        PS.Move(dx - dxS, dy - dyS, 0)
        PS.AssignColor(xApp.DisplayOptions.GetSystemColorOf(eStandardMatUsage.Piles).ToArgb)
        PS.AssignDispTag("PILE")
        GME.Add(PS)

        'Base
        Dim C2 As New sCone(PileDiameter / 2, PileBaseDiameter / 2, _
                            New sPoint3D(0, 0, -PileLength + PileBaseLength), _
                            New sPoint3D(0, 0, -PileLength))
        ' The base cone continues from -17 to -20 in that example, widening or narrowing from the
        ' shaft radius to the base radius.
        PS = C2.GetGlobalMesh(inDS.MeshPrefs)
        PS.Move(dx - dxS, dy - dyS, 0)
        PS.AssignColor(xApp.DisplayOptions.GetSystemColorOf(eStandardMatUsage.Piles).ToArgb)
        PS.AssignDispTag("PILE")
        GME.Add(PS)

      Next j
    Next i

    'Move to Global coords
    GME.Move(X0, Y0, Z0)

    ' Every part was built about the local origin, and the whole set was shifted by X0, Y0, Z0
    ' just before this return.
    Return GME
  End Function

  ''' <summary>
  ''' For each pile, splits the shaft into one frame per soil layer between SoilCover and the top of
  ''' the base, adds a variable-section frame for the base, and then adds four released frames at
  ''' the cap centre. Frame names carry a running counter shared by all piles, so each name is
  ''' distinct within this group.
  ''' </summary>
  Public Overrides Function GetFrameObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPFrames
    Dim Frms As New cSAPFrames

    'Fix existing layer boundries
    SoilData.FixLayers(PileLength)

    ' The same grid centring as in GetGeometicMesh, so the frames line up with the displayed
    ' piles.
    Dim dxS As Double = ((NPilesX - 1) * PileSpacingX) / 2
    Dim dyS As Double = ((NPilesY - 1) * PileSpacingY) / 2

    'Pile count
    Dim iCount As Integer = 0
    ' L is declared outside the layer loop so that, after the loop, it equals Layers.Count and L -
    ' 1 indexes the last layer in the extension block.
    Dim L As Integer = 0


    For i As Integer = 1 To NPilesX
      Dim dx As Double = (i - 1) * PileSpacingX

      For j As Integer = 1 To NPilesY
        Dim dy As Double = (j - 1) * PileSpacingY

        'Pile using soopport springs
        Dim Zi As Double = SoilCover
        ' Zi starts at SoilCover with z measured upward from the cap at 0. With SoilCover 1 and
        ' layer thicknesses 2 and 5, the first segment runs from 1 (clamped to 0) down to -1 and
        ' the second from -1 down to -6.
        Dim Zj As Double = 0

        Dim S1 As cFrameSection
        Dim S2 As cFrameSection

        Dim F As cSAPFrame

        'Full pile length
        If SoilData.Layers IsNot Nothing AndAlso SoilData.Layers.Count > 0 Then

          'Going down so j > i

          For L = 0 To SoilData.Layers.Count - 1

            'Compute Zj
            Zj = Zi - SoilData.Layers(L).Thickness

            'Fix zj
            If Zj < -PileLength + PileBaseLength Then Zj = -PileLength + PileBaseLength

            ' Zero-length segments and segments that end at or above z = 0 are skipped. Once Zj is
            ' clamped to the top of the base, each later layer gives Zi = Zj and is skipped.
            If System.Math.Abs(Zi - Zj) > 0 And Zj < 0 Then

              'Increment count
              iCount += 1

              F = New cSAPFrame
              With F
                .Name = Name & "-Pile" & iCount & "-" & L

                .Offseti = 0
                .Offsetj = 0

                ' Clamping Zi here also changes the loop variable, which is overwritten by Zi = Zj
                ' at the end of the pass.
                If Zi > 0 Then Zi = 0

                .Pt1 = New cSAPPoint(0, 0, Zi)
                .Pt2 = New cSAPPoint(0, 0, Zj)

                ' A hollow section is used only when the flag is set and the wall thickness is
                ' positive; otherwise a solid circular section of PileDiameter is used.
                If IsHollow And WallThikness > 0 Then
                  .StartXs = New cFrameSection(Name & "-Shaft Hollow", _
                                               eStandardMatUsage.Piles, _
                                               eFrameSectionTypes.CircularHollow, _
                                               PileDiameter, WallThikness)
                  .EndXs = .StartXs

                Else

                  .StartXs = New cFrameSection(Name & "-Shaft", _
                                               eStandardMatUsage.Piles, _
                                               PileDiameter)
                  .EndXs = .StartXs

                End If

                .FrameProp = inMod.GetFrameProperty(PileMaterialGUID, eStandardMatUsage.Piles, .StartXs, .EndXs)

                'Pile spring - based on diameter only
                .KSpring = SoilData.Layers(L).KVal * PileDiameter
                ' Both springs scale with the layer's KVal. The shear spring also uses the shaft
                ' perimeter, π times the diameter. For example, KVal 1000, diameter 0.6 and
                ' ShearFactor 0.5 give KSpring 600 and ShearSpring about 942.5.
                .ShearSpring = SoilData.Layers(L).ShearFactor * SoilData.Layers(L).KVal * PileDiameter * System.Math.PI

                ' Every frame generated for this group is placed in the stage group, so it belongs
                ' to the same construction stage.
                .AddGroup(StageGroup.Name)

              End With

              ' The first move places the segment at its grid position; the second shifts it by
              ' the group origin.
              F.Move(dx - dxS, dy - dyS, 0)
              F.Move(X0, Y0, Z0)
              Frms.Add(F)

            End If

            ' The next layer starts where this one ended, so the segments are contiguous.
            Zi = Zj
          Next L

          'Extend last layer to match pile length extension into pile cap
          If Zj > -PileLength + PileBaseLength Then
            ' When the layers end above the top of the base, one more segment fills the gap and
            ' uses the last layer's springs. For SoilCover 0, layers 2 and 3, PileLength 10 and
            ' base length 2, the loop stops at -5 and this segment spans -5 to -8.
            Zj = -PileLength + PileBaseLength

            If System.Math.Abs(Zi - Zj) > 0 Then

              'Increment count
              iCount += 1

              F = New cSAPFrame
              With F
                .Name = Name & "-Pile" & iCount & "-" & L

                .Pt1 = New cSAPPoint(0, 0, Zi)
                .Pt2 = New cSAPPoint(0, 0, Zj)

                If IsHollow And WallThikness > 0 Then
                  .StartXs = New cFrameSection(Name & "-Shaft Hollow", _
                                               eStandardMatUsage.Piles, _
                                               eFrameSectionTypes.CircularHollow, _
                                               PileDiameter, WallThikness)
                Else
                  .StartXs = New cFrameSection(Name & "-Piles", _
                                               eStandardMatUsage.Piles, _
                                               PileDiameter)
                End If
                .EndXs = .StartXs

                .FrameProp = inMod.GetFrameProperty(PileMaterialGUID, eStandardMatUsage.Piles, .StartXs, .EndXs)

                'Pile spring - based on diameter only
                .KSpring = SoilData.Layers(L - 1).KVal * PileDiameter
                .ShearSpring = SoilData.Layers(L - 1).ShearFactor * SoilData.Layers(L - 1).KVal * PileDiameter * System.Math.PI

                .AddGroup(StageGroup.Name)

              End With

              F.Move(dx - dxS, dy - dyS, 0)
              F.Move(X0, Y0, Z0)
              Frms.Add(F)
            End If

          End If

        Else

          'No soil

          Zj = -PileLength + PileBaseLength

          ' With no soil layers, one segment runs from SoilCover (clamped to 0) down to the top of
          ' the base.
          If System.Math.Abs(Zi - Zj) > 0 And Zj < 0 Then

            'Increment count
            iCount += 1

            F = New cSAPFrame
            With F
              .Name = Name & "-Pile" & iCount

              .Offseti = 0
              .Offsetj = 0

              If Zi > 0 Then Zi = 0

              .Pt1 = New cSAPPoint(0, 0, Zi)
              .Pt2 = New cSAPPoint(0, 0, Zj)

              If IsHollow And WallThikness > 0 Then
                .StartXs = New cFrameSection(Name & "-Shaft Hollow", _
                                             eStandardMatUsage.Piles, _
                                             eFrameSectionTypes.CircularHollow, _
                                             PileDiameter, WallThikness)
                .EndXs = .StartXs

              Else

                .StartXs = New cFrameSection(Name & "-Shaft", _
                                             eStandardMatUsage.Piles, _
                                             PileDiameter)
                .EndXs = .StartXs

              End If

              .FrameProp = inMod.GetFrameProperty(PileMaterialGUID, eStandardMatUsage.Piles, .StartXs, .EndXs)

              'Pile spring - based on diameter only
              .KSpring = 0
              ' Without soil layers there is no KVal to use, so the segment gets zero spring
              ' stiffness.
              .ShearSpring = 0
              .AddGroup(StageGroup.Name)

            End With

            F.Move(dx - dxS, dy - dyS, 0)
            F.Move(X0, Y0, Z0)
            Frms.Add(F)

          End If

        End If

        'Pile base - add dummy XNP frame - assign size and make spring XNP
        S1 = New cFrameSection(Name & "Piles-XS1", eStandardMatUsage.Piles, PileDiameter)
        ' The base is one frame from the top of the base down to the tip. Its property is built
        ' from two sections, shaft diameter at one end and base diameter at the other, with
        ' PileBaseLength passed as the only entry of the length array.
        S2 = New cFrameSection(Name & "Piles-XS2", eStandardMatUsage.Piles, PileBaseDiameter)

        ' The shared counter keeps the dummy frame names distinct across all piles.
        iCount += 1

        F = New cSAPFrame
        With F
          .Name = Name & "-Dummy" & iCount

          .Pt1 = New cSAPPoint(0, 0, -PileLength + PileBaseLength)
          .Pt2 = New cSAPPoint(0, 0, -PileLength)

          .FrameProp = inMod.GetFrameProperty(PileMaterialGUID, eStandardMatUsage.Piles, _
                                              Name & "-Dummy-XNP", 5, New Double(2) {}, New Double(2) {}, New cFrameSection() {S1, S2}, New Double() {PileBaseLength})

          .AddGroup(StageGroup.Name)
        End With

        F.Move(dx - dxS, dy - dyS, 0)
        F.Move(X0, Y0, Z0)
        Frms.Add(F)

      Next j
    Next i


    'Dummy frames to ensure single dowels are attached
    If Thickness > 0 Then

      ' Fallback ends for the centre frames, used when no interior mesh line equals 0. For Lx 6
      ' and mesh size 0.5, they reach -12 and +12.
      Dim dXMinus As Double = -LengthLx / MaximumMeshSize
      Dim dXPlus As Double = LengthLx / MaximumMeshSize
      Dim dYMinus As Double = -LengthLy / MaximumMeshSize
      Dim dYPlus As Double = LengthLy / MaximumMeshSize
      ' The centre frames lie at z = 0, the same level as the cap shell nodes built in
      ' GetShellObjects.
      Dim ZDummy As Double = 0

      Dim F As cSAPFrame

      ' Only interior entries are tested, so that I - 1 and I + 1 exist. For XMeshes of -3, -1.5,
      ' 0, 1.5 and 3, the X frames span the centre to -1.5 and to 1.5.
      For I As Integer = 1 To XMeshes.Count - 2

        If XMeshes(I) = 0 Then
          dXMinus = XMeshes(I - 1)
          dXPlus = XMeshes(I + 1)

          Exit For
        End If

      Next

      ' The same search along Y. Only the first interior entry equal to 0 is used.
      For I As Integer = 1 To YMeshes.Count - 2

        If YMeshes(I) = 0 Then
          dYMinus = YMeshes(I - 1)
          dYPlus = YMeshes(I + 1)

          Exit For
        End If

      Next

      F = New cSAPFrame
      With F
        .Name = Name & "-DummyX1"
        .Pt1 = New cSAPPoint(0, 0, ZDummy)
        .Pt2 = New cSAPPoint(dXMinus, 0, ZDummy)

        ' The X frames use a Thickness by Thickness section made of the cap material.
        .StartXs = New cFrameSection(Name & "-DummyX1", _
                                     eStandardMatUsage.PileCap, _
                                     Thickness, Thickness)
        .EndXs = .StartXs

        .FrameProp = inMod.GetFrameProperty(FootingMaterialGUID, eStandardMatUsage.PileCap, .StartXs, .EndXs)
        .AddGroup(StageGroup.Name)

        'Release both ends from joint 
        .II = New Boolean(5) {}
        ' II is all False, so the start end is not released. JJ releases every component at the
        ' far end except index 2.
        .JJ = New Boolean(5) {True, True, False, True, True, True}

        ' Zero-filled six-element value arrays that go with the six release flags.
        .StartValue = New Double(5) {}
        .EndValue = New Double(5) {}

      End With
      ' The centre frames are shifted only by the group origin, never by pile offsets, so they sit
      ' at the cap centre.
      F.Move(X0, Y0, Z0)
      Frms.Add(F)

      F = New cSAPFrame
      With F
        .Name = Name & "-DummyX2"
        .Pt1 = New cSAPPoint(0, 0, ZDummy)
        .Pt2 = New cSAPPoint(dXPlus, 0, ZDummy)

        .StartXs = New cFrameSection(Name & "-DummyX2", _
                                     eStandardMatUsage.PileCap, _
                                     Thickness, Thickness)
        .EndXs = .StartXs

        .FrameProp = inMod.GetFrameProperty(FootingMaterialGUID, eStandardMatUsage.PileCap, .StartXs, .EndXs)
        .AddGroup(StageGroup.Name)

        'Release both ends from joint 
        .II = New Boolean(5) {}
        .JJ = New Boolean(5) {True, True, False, True, True, True}

        .StartValue = New Double(5) {}
        .EndValue = New Double(5) {}

      End With
      F.Move(X0, Y0, Z0)
      Frms.Add(F)


      F = New cSAPFrame
      With F
        .Name = Name & "-DummyY1"
        .Pt1 = New cSAPPoint(0, 0, ZDummy)
        .Pt2 = New cSAPPoint(0, dYMinus, ZDummy)

        ' The Y frames use a section of half the cap thickness in both directions, unlike the X
        ' frames.
        .StartXs = New cFrameSection(Name & "-DummyY1", _
                                     eStandardMatUsage.PileCap, _
                                     Thickness / 2, Thickness / 2)
        .EndXs = .StartXs

        .FrameProp = inMod.GetFrameProperty(FootingMaterialGUID, eStandardMatUsage.PileCap, .StartXs, .EndXs)
        .AddGroup(StageGroup.Name)

        'Release both ends from joint 
        .II = New Boolean(5) {}
        .JJ = New Boolean(5) {True, True, False, True, True, True}

        .StartValue = New Double(5) {}
        .EndValue = New Double(5) {}

      End With
      F.Move(X0, Y0, Z0)
      Frms.Add(F)

      F = New cSAPFrame
      With F
        .Name = Name & "-DummyY2"
        .Pt1 = New cSAPPoint(0, 0, ZDummy)
        .Pt2 = New cSAPPoint(0, dYPlus, ZDummy)

        .StartXs = New cFrameSection(Name & "-DummyY2", _
                                     eStandardMatUsage.PileCap, _
                                     Thickness / 2, Thickness / 2)
        .EndXs = .StartXs

        .FrameProp = inMod.GetFrameProperty(FootingMaterialGUID, eStandardMatUsage.PileCap, .StartXs, .EndXs)
        .AddGroup(StageGroup.Name)

        'Release both ends from joint 
        .II = New Boolean(5) {}
        .JJ = New Boolean(5) {True, True, False, True, True, True}

        .StartValue = New Double(5) {}
        .EndValue = New Double(5) {}

      End With
      F.Move(X0, Y0, Z0)
      Frms.Add(F)

    End If

    Return Frms
  End Function

  Public Overrides Function GetShellObjects(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSapAreas
    Dim Areas As New cSapAreas

    'Pile cap
    If Thickness > 0 Then

      ' One quadrilateral per cell of the mesh grid: 5 X lines and 3 Y lines give 4 × 2 = 8 areas.
      ' When Thickness is 0 or less, the list stays empty.
      Dim nX As Integer = XMeshes.Count - 1
      Dim nY As Integer = YMeshes.Count - 1

      For I As Integer = 1 To nX
        Dim xStart As Double = XMeshes(I - 1)
        Dim xEnd As Double = XMeshes(I)
        For J As Integer = 1 To nY

          Dim yStart As Double = YMeshes(J - 1)
          Dim yEnd As Double = YMeshes(J)

          Dim PtList As New List(Of sPoint3D)
          Dim Thk(3) As Double

          ' Corners are added in order around the cell at z = 0, and all four corners get the full
          ' cap thickness.
          PtList.Add(New sPoint3D(xStart, yStart, 0))
          PtList.Add(New sPoint3D(xEnd, yStart, 0))
          PtList.Add(New sPoint3D(xEnd, yEnd, 0))
          PtList.Add(New sPoint3D(xStart, yEnd, 0))

          Thk(0) = Thickness
          Thk(1) = Thickness
          Thk(2) = Thickness
          Thk(3) = Thickness

          ' The mesh lines are coordinates about the cap centre, which is why each area is then
          ' moved by the group origin.
          Dim A As New cSapArea(PtList, Thk, FootingMaterialGUID, eStandardMatUsage.PileCap, "Pilecap")

          A.Move(X0, Y0, Z0)
          Areas.Add(A)

        Next J
      Next I
    End If


    Return Areas
  End Function

  Public Overrides Function GetRestraints(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPRestraints
    Dim Rs As New cSAPRestraints

    Dim dxS As Double = ((NPilesX - 1) * PileSpacingX) / 2
    Dim dyS As Double = ((NPilesY - 1) * PileSpacingY) / 2

    For i As Integer = 1 To NPilesX
      Dim dx As Double = (i - 1) * PileSpacingX

      For j As Integer = 1 To NPilesY
        Dim dy As Double = (j - 1) * PileSpacingY

        ' One restraint per pile, at the tip (z = -PileLength) under the same centred grid
        ' position as the frames, using all six components of Spring.
        Dim R As New cSAPRestraint(dx - dxS, dy - dyS, _
                                   -PileLength, _
                                   Spring.Dx, Spring.Dy, Spring.Dz, _
                                   Spring.Rx, Spring.Ry, Spring.Rz)

        R.Point.Move(X0, Y0, Z0)
        Rs.Add(R)

      Next j
    Next i


    Return Rs
  End Function

  ''' <summary>
  ''' Writes only the opening and closing tags, with nothing between them.
  ''' </summary>
  Public Overrides Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)
    inStream.WriteNodeStart(inTag, inTab)

    inStream.WriteNodeEnd(inTag, inTab)
  End Sub


  Public Overrides Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)
    ' Reads and discards lines until a tag equals inEndTag or the stream ends, leaving the stream
    ' past this record.
    Do While Not inStream.EOF
      inStream.ReadNextLine()

      'Is the current line the end of the record - if so then done
      If inStream.TagText = inEndTag Then Exit Do
    Loop
  End Sub

  Public Overrides Function SubPropertyObject() As cSubProperyObject
    ' The property-sheet helper gets this object as Parent and "Properties" as its caption.
    Return New cTabProperties(Me, "Properties")
  End Function

  ''' <summary>
  ''' Helper class for exposing properties to browser in the same way toolkit code assigns to a GUI property
  ''' </summary>
  ''' <remarks></remarks>
  <TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
  Private Class cTabProperties : Inherits cSubProperyObject


    ''' <summary>
    ''' Back-reference to the group whose properties are shown.
    ''' </summary>
    Public Parent As PileGroupShaft

    Protected Const CategoryGeneral As String = "General\11"
    Protected Const CategoryType As String = "Type\10"


    Friend Overrides Function GetGrapicModel(ByVal UseLargeImage As Boolean) As cGraphicModel
      Dim GrModel As New cGraphicModel

      ' The schematic does not read Parent; all sizes come from MinDia. For example, the cap is 1
      ' by 1, the pile height is 1.5 and the pile circles sit ±0.25 from the centre.
      Dim MinDia As Double = 0.25
      Dim BRLx As Double = 4 * MinDia
      Dim BRLy As Double = 4 * MinDia
      Dim BRSx As Double = 1 * MinDia
      Dim BRSy As Double = 0.6 * MinDia
      Dim PileL As Double = 6 * MinDia
      Dim PileBL As Double = 2 * MinDia
      Dim PileBD As Double = 2 * MinDia
      Dim DimOffset As Double = 0.3

      Dim [Dim] As cDimLine2D
      Dim GrObjs As New cGraphicObjects

      'Foundation
      Dim BR As New cGrEntRectangle(0, 0, BRLx, BRLy)
      ' Four pile circles at the corners of a 0.5 by 0.5 square inside the plan rectangle.
      Dim PS1 As New cGrEntCircleInRect(-PileBL / 2, PileBD / 2, BRSy)
      Dim PS2 As New cGrEntCircleInRect(-PileBL / 2, -PileBD / 2, BRSy)
      Dim PS3 As New cGrEntCircleInRect(PileBL / 2, -PileBD / 2, BRSy)
      Dim PS4 As New cGrEntCircleInRect(PileBL / 2, PileBD / 2, BRSy)

      GrObjs.Add(BR)
      GrObjs.Add(PS1)
      GrObjs.Add(PS2)
      GrObjs.Add(PS3)
      GrObjs.Add(PS4)

      ' The plan view is shifted left by BRLx. Each dimension line below is built in unshifted
      ' coordinates and moved by the same amount so that it stays attached.
      GrObjs.Move(-BRLx, 0, 0)

      'Dimension lines
      [Dim] = New cDimLine2D("Lx", New sPoint2D(-BRLx / 2, BRLy / 2), _
                             New sPoint2D(BRLx / 2, BRLy / 2), _
                             New sPoint2D(0, BRLy / 2 + DimOffset))
      [Dim].Move(-BRLx, 0)
      GrObjs.Add(New cGrEntDimLine([Dim]))

      [Dim] = New cDimLine2D("Ly", New sPoint2D(-BRLx / 2, -BRLy / 2), _
                             New sPoint2D(-BRLx / 2, BRLy / 2), _
                             New sPoint2D(-BRLx / 2 - DimOffset, 0))
      [Dim].Move(-BRLx, 0)
      GrObjs.Add(New cGrEntDimLine([Dim]))

      ' The spacing dimensions are measured between circle centres and placed outside the cap
      ' outline.
      [Dim] = New cDimLine2D("Sx", New sPoint2D(-PileBL / 2, -PileBD / 2), _
                             New sPoint2D(PileBL / 2, -PileBD / 2), _
                             New sPoint2D(0, -BRLy / 2 - DimOffset))
      [Dim].Move(-BRLx, 0)
      GrObjs.Add(New cGrEntDimLine([Dim]))

      [Dim] = New cDimLine2D("Sy", New sPoint2D(PileBL / 2, -PileBD / 2), _
                             New sPoint2D(PileBL / 2, PileBD / 2), _
                             New sPoint2D(BRLx / 2 + DimOffset, 0))
      [Dim].Move(-BRLx, 0)
      GrObjs.Add(New cGrEntDimLine([Dim]))

      ' The diameter dimension spans BRSy across the top-left circle.
      [Dim] = New cDimLine2D("D", New sPoint2D(-PileBL / 2 - BRSy / 2, PileBD / 2), _
                             New sPoint2D(-PileBL / 2 + BRSy / 2, PileBD / 2), _
                             New sPoint2D(0, PileBD / 2 + BRSy / 2 + DimOffset))
      [Dim].Move(-BRLx, 0)
      GrObjs.Add(New cGrEntDimLine([Dim]))

      GrModel.GrObjects.AddRange(GrObjs)

      'Pile
      Dim GrObjsP As New cGraphicObjects

      Dim PC As New cGrEntRectangle(0, 0, BRLx, BRSx)
      Dim PS As New cGrEntRectangle(0, 0, BRSy, PileL)
      ' Each shaft is BRSy wide and PileL tall. It is lowered by PileL/2 + BRSx/2 = 0.875, which
      ' puts it just under the 0.25-high cap, with rectangles centred on their first two arguments
      ' as the dimension points here assume.
      PS.Move(-PileBL / 2, -(PileL / 2 + BRSx / 2), 0)
      Dim PS2b As New cGrEntRectangle(0, 0, BRSy, PileL)
      PS2b.Move(PileBL / 2, -(PileL / 2 + BRSx / 2), 0)

      GrObjsP.Add(PC)
      GrObjsP.Add(PS)
      GrObjsP.Add(PS2b)

      ' The elevation view is shifted right by BRLx, mirroring the plan's shift left, so the two
      ' views sit side by side.
      GrObjsP.Move(BRLx, 0, 0)

      [Dim] = New cDimLine2D("Lx", New sPoint2D(-BRLx / 2, BRSx / 2), _
                             New sPoint2D(BRLx / 2, BRSx / 2), _
                             New sPoint2D(0, BRSx / 2 + DimOffset))
      [Dim].Move(BRLx, 0)
      GrObjsP.Add(New cGrEntDimLine([Dim]))

      [Dim] = New cDimLine2D("T", New sPoint2D(BRLx / 2, BRSx / 2), _
                             New sPoint2D(BRLx / 2, -BRSx / 2), _
                             New sPoint2D(BRLx / 2 + DimOffset, 0))
      [Dim].Move(BRLx, 0)
      GrObjsP.Add(New cGrEntDimLine([Dim]))

      ' H1 measures the shaft height from the underside of the cap down by PileL.
      [Dim] = New cDimLine2D("H1", New sPoint2D(BRLx / 2, -BRSx / 2), _
                             New sPoint2D(BRLx / 2, -BRSx / 2 - PileL), _
                             New sPoint2D(BRLx / 2 + DimOffset, 0))
      [Dim].Move(BRLx, 0)
      GrObjsP.Add(New cGrEntDimLine([Dim]))


      GrModel.GrObjects.AddRange(GrObjsP)

      Return GrModel
    End Function


    Public Sub New(ByVal inObj As PileGroupShaft, ByVal inCap As String)
      Parent = inObj
      Caption = inCap
      ' Refreshes the browsable set once Parent is assigned.
      UpdateBrowsableProperties()
    End Sub

    Friend Overrides Sub UpdateBrowsableProperties()
      MyBase.UpdateBrowsableProperties()

    End Sub

    '****************************************************************************************************
    '****************************************************************************************************
    '*                                                                                                  *
    '*    Custom editor attribute classes specific for SubProperty
    '*                                                                                                  *
    '****************************************************************************************************
    '****************************************************************************************************

    Public Class cDisplayNameAttribute : Inherits cDisplayNameAttributeBase

      Public Sub New(ByVal DisplayText As String)
        MyBase.New(DisplayText)
      End Sub

      Protected Overrides ReadOnly Property MyType() As System.Type
        Get
          ' Ties display-name lookups to this helper type.
          Return GetType(cTabProperties)
        End Get
      End Property
    End Class


    '*****************************************************************************************************************
    '*****************************************************************************************************************
    '*                                                                                                               *
    '*    Property sorter to handel categories - similar to custom code in CommonResources.vb but specific for type  *
    '*                                                                                                               *
    '*****************************************************************************************************************
    '*****************************************************************************************************************
    Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase
      Public Sub New()
        ' The sort order is empty, so no category ordering is specified for this type.
        Me.SortOrder = New String() {}

      End Sub
    End Class

  End Class

End Class
