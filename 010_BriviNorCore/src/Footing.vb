' Models a rectangular footing that is displayed as a solid plate and exported to an analysis
' model as meshed shell areas on soil springs, plus short stub frames at each connection point.
' The constructors and Update assign the geometry and soil fields and then call UpdateMeshes,
' which fills XMeshes and YMeshes with sorted grid lines. GetShellObjects builds one plate per
' grid cell from those lists, and GetFrameObjects looks up each connection point among the same
' lines, so the mesh must be rebuilt whenever geometry changes. Default values depend on the
' database length unit, and the nested cTabProperties class provides the property-page view.
Imports ZENLELIX.NAUtil
Imports ZENLELIX.ZenvoTia
Public Class Footing
    Inherits FoundationBase

    ''' <summary>
    ''' Distance along local X from the footing origin to the footing's near edge. The plate spans
    ''' StartOffset to StartOffset + LengthLx.
    ''' </summary>
    Public StartOffset As Double
    ''' <summary>
    ''' Only the X of each point is used for meshing and frames, and GetFrameObjects forces Y to
    ''' zero. Nothing means no connection points were given.
    ''' </summary>
    Public ConnectionPoints As List(Of Gr2D.sPoint2D)

    Public Sub New()

        ' Chains to the flag constructor, so a parameterless footing is always fully initialized.
        Me.New(True)
    End Sub

    Public Sub New(ByVal DoInitialize As Boolean)
        ' The base is built without its own initialization, so this class controls when Initialize
        ' runs and with which defaults.
        MyBase.New(False)
        Me.StartOffset = 0.0
        If DoInitialize = True Then
            Initialize()
        End If


    End Sub


    Public Sub New(ByVal value As Footing)
        MyBase.New(False)
        StartOffset = 0.0
        ' InitializeMeFrom copies the base fields and then this class's fields from value.
        ' FoundationType and ImageName are then set explicitly, so a copy always reports itself as
        ' a single footing.
        InitializeMeFrom(value)
        FoundationType = FoundationTypes.Footing
        ImageName = "Footing_Single"
    End Sub


    Public Sub New(ByVal inName As String,
                   ByVal inFootingMaterialGUID As String,
                   ByVal inLengthX As Double,
                   ByVal inLengthY As Double,
                   ByVal inThickness As Double,
                   ByVal inStartOffset As Double,
                   ByVal inMaximumMeshSize As Double,
                   ByVal inConnectionPoints As List(Of Gr2D.sPoint2D),
                   ByVal inSpring As FoundationSpring,
                   ByVal inSoilCover As Double,
                   ByVal inAverageKs As Double,
                   ByVal inNKZones As Integer,
                   ByVal inSoilData As cSoilDataForK
                   )
        ' Runs the full default initialization first. Every field below then overwrites a default,
        ' so any field not listed here keeps its unit-dependent default.
        Me.New()

        Name = inName
        FootingMaterialGUID = inFootingMaterialGUID
        LengthLx = inLengthX
        LengthLy = inLengthY
        Thickness = inThickness
        StartOffset = inStartOffset
        MaximumMeshSize = inMaximumMeshSize
        ' The caller's list object itself is stored, so later changes to that list are seen here.
        ' The copy path in InitializeMeFrom builds its own list instead.
        ConnectionPoints = inConnectionPoints
        Spring = inSpring
        SoilCover = inSoilCover
        AverageKs = inAverageKs
        NKZones = inNKZones
        ' Supplied soil data wins. Otherwise UpdateSoilData is called only after all other fields
        ' have been set.
        If Not (inSoilData Is Nothing) Then
            SoilData = inSoilData
        Else
            UpdateSoilData()
        End If
        ' Must come last, because the mesh lines are computed from StartOffset, LengthLx,
        ' LengthLy, MaximumMeshSize and ConnectionPoints.
        UpdateMeshes()
    End Sub

#Region "Shared Methods"
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
        MyBase.InitializeMeFrom(inValue)
        ' Stays True unless inValue is an actual Footing. That includes Nothing and other model
        ' types, which fall through to the unit-based defaults.
        Dim lDefault As Boolean = True


        If Not (inValue Is Nothing) Then
            Dim mco As Footing = TryCast(inValue, Footing)
            If Not (mco Is Nothing) Then
                StartOffset = mco.StartOffset
                ' Each point is re-created, so the copy shares no list with the source. When the
                ' source has no list, ConnectionPoints is left as it was.
                If Not (mco.ConnectionPoints Is Nothing) Then
                    ConnectionPoints = New List(Of Gr2D.sPoint2D)
                    For Each mCPt In mco.ConnectionPoints
                        ConnectionPoints.Add(New Gr2D.sPoint2D(mCPt.X, mCPt.Y))
                    Next

                End If

                lDefault = False
            End If
        End If

        If lDefault Then
            FoundationType = FoundationTypes.Footing
            ImageName = "Footing_Single"
            InitializeDefaultValues()
        End If

    End Sub

    Private Sub InitializeDefaultValues()
        ' Only the five listed units are handled. Any other DBLengthUnit leaves the dimensions at
        ' whatever the base class set.
        Select Case Common.xApp.WorkUnits.DBLengthUnit
            Case Common.eLengthUnitType.Feet, Common.eLengthUnitType.Inches
                InitializeDefaultValuesInUS()
            Case Common.eLengthUnitType.Millimeters, Common.eLengthUnitType.Centimeters, Common.eLengthUnitType.Meters
                InitializeDefaultValuesInSI()
        End Select
    End Sub

    Private Sub InitializeDefaultValuesInUS()
        ' The defaults are written in base units and scaled by the application's factors, so they
        ' end up in the current working units.
        Dim mLenFact As Double = xApp.GetLengthFactor
        Dim mForceFact As Double = xApp.GetForceFactor
        LengthLx = 400.0 * mLenFact
        LengthLy = 400.0 * mLenFact
        Thickness = 400.0 * mLenFact

        ' Puts the near edge at half the footing length. For the US defaults that is 200 times the
        ' length factor.
        StartOffset = LengthLx / 2.0
        MaximumMeshSize = 36.0 * mLenFact
        SoilCover = 42.0 * mLenFact
        ' Subgrade modulus is force per volume, so it scales by the force factor divided by the
        ' cube of the length factor.
        AverageKs = 0.1 * mForceFact / (mLenFact ^ 3.0)
        NKZones = 5
        UpdateSoilData()

    End Sub

    Private Sub InitializeDefaultValuesInSI()
        Dim mLenFact As Double = xApp.GetLengthFactor
        Dim mForceFact As Double = xApp.GetForceFactor
        LengthLx = 10.0 * mLenFact
        LengthLy = 10.0 * mLenFact
        Thickness = 10.0 * mLenFact
        StartOffset = LengthLx / 2.0
        MaximumMeshSize = 1.0 * mLenFact
        SoilCover = 1.0 * mLenFact
        AverageKs = 27000.0 * mForceFact / (mLenFact ^ 3.0)
        NKZones = 5
        UpdateSoilData()

    End Sub
#End Region   'Shared Methods

    Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase


        ' Cloning goes through the copy constructor, so the clone gets its own ConnectionPoints
        ' list.
        Return New Footing(Me)
    End Function


    ''' <summary>
    ''' Same assignment order as the full constructor, but it keeps the existing Name and does not
    ''' reapply defaults. The mesh is rebuilt at the end, as there.
    ''' </summary>
    Public Sub Update(ByVal inFootingMaterialGUID As String,
                      ByVal inLengthX As Double,
                      ByVal inLengthY As Double,
                      ByVal inThickness As Double,
                      ByVal inStartOffset As Double,
                      ByVal inMaximumMeshSize As Double,
                      ByVal inConnectionPoints As List(Of Gr2D.sPoint2D),
                      ByVal inSpring As FoundationSpring,
                      ByVal inSoilCover As Double,
                      ByVal inAverageKs As Double,
                      ByVal inNKZones As Integer,
                      ByVal inSoilData As cSoilDataForK
                      )

        FootingMaterialGUID = inFootingMaterialGUID
        LengthLx = inLengthX
        LengthLy = inLengthY
        Thickness = inThickness
        StartOffset = inStartOffset
        MaximumMeshSize = inMaximumMeshSize
        ConnectionPoints = inConnectionPoints
        Spring = inSpring
        SoilCover = inSoilCover
        AverageKs = inAverageKs
        NKZones = inNKZones
        If Not (inSoilData Is Nothing) Then
            SoilData = inSoilData
        Else
            UpdateSoilData()
        End If
        UpdateMeshes()

    End Sub

    ''' <summary>
    ''' The bounding box spans X0 + StartOffset to X0 + StartOffset + LengthLx in X, is
    ''' centred on Y0, with the top at Z0 and the bottom at Z0 - Thickness.
    ''' </summary>
    Public Overloads Overrides Sub UpdateBounds(ByRef inB As Gr3D.sBounds3D)

        ' The two calls pass opposite corners, the top far corner and then the bottom near corner,
        ' so the bounds cover the whole box.
        inB.UpdateFromValue(LengthLx + StartOffset + X0, +LengthLy / 2.0 + Y0, Z0)
        inB.UpdateFromValue(StartOffset + X0, -LengthLy / 2.0 + Y0, Z0 - Thickness)
    End Sub

    Public Overrides Function GetGeometicMesh(inDS As Gr3D.cDisplaySettings) As Gr3D.cGMEntities

        Dim mList As New Gr3D.cGMEntities
        Dim mPlate As New Gr3D.sPlateRectangle(LengthLx, LengthLy, thickness, _
                                            New Gr3D.sPoint3D(0.0, 0.0, 0.0), New Gr3D.sPoint3D(0.0, 0.0, 1.0), 0.0)

        Dim mPrefs As Gr3D.cMeshPreferences = inDS.MeshPrefs
        Dim mItem As Gr3D.cGMEntities = mPlate.GetLocalMesh(mPrefs)
        ' The plate is first shifted by half its length and minus half its thickness, then by
        ' StartOffset, then by the footing origin. For a plate centred on its local origin, this
        ' places it inside the box UpdateBounds reports.
        mItem.Move(LengthLx / 2.0, 0, -Thickness / 2.0)
        mItem.Move(StartOffset, 0, 0)
        mItem.Move(X0, Y0, Z0)
        mItem.AssignColor(xApp.DisplayOptions.GetSystemColorOf(eStandardMatUsage.PileCap).ToArgb)
        mItem.AssignDispTag("FOOTING")
        mList.Add(mItem)

        Return mList
    End Function

    ''' <summary>
    ''' For each connection point, builds four stub frames from the point to its neighbouring mesh
    ''' lines in -X, +X, -Y and +Y. Nothing is produced when Thickness is zero or negative.
    ''' </summary>
    Public Overrides Function GetFrameObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSAPFrames

        Dim mObj As New cSAPFrames
        If Thickness > 0 Then
            Dim lCPts As New List(Of Gr2D.sPoint2D)

            ' Connection points are projected onto the footing centre line (Y = 0). Without any
            ' connection points, a single point at the local origin is used.
            If Not (Me.ConnectionPoints Is Nothing) AndAlso (ConnectionPoints.Count > 0) Then
                For Each mCPt In ConnectionPoints
                    lCPts.Add(New Gr2D.sPoint2D(mCPt.X, 0.0))

                Next
            Else
                lCPts.Add(New Gr2D.sPoint2D(0, 0))
            End If


            For Each lCPT In lCPts
                ' Fallback stub ends one MaximumMeshSize away, used when the point does not lie
                ' exactly on a mesh line.
                Dim lx1 As Double = lCPT.X - MaximumMeshSize
                Dim lx2 As Double = lCPT.X + MaximumMeshSize
                Dim ly1 As Double = lCPT.Y - MaximumMeshSize
                Dim ly2 As Double = lCPT.Y + MaximumMeshSize
                Dim lz As Double = 0
                ' Only interior indices are searched, so j - 1 and j + 1 always exist. The match
                ' is exact Double equality. Example: XMeshes -5, -4, ..., 5 with X = 0 matches at
                ' index 5, giving lx1 = -1 and lx2 = 1.
                For j As Integer = 1 To XMeshes.Count - 2

                    If XMeshes(j) = lCPT.X Then
                        lx1 = XMeshes(j - 1)
                        lx2 = XMeshes(j + 1)

                        Exit For 'out of for loop
                    End If


                Next

                ' Same neighbour search in Y. The point's Y is always 0 here, and 0 is always one
                ' of the base YMeshes lines, so with LengthLy = 10 and mesh size 1 this yields ly1
                ' = -1 and ly2 = 1.
                For j As Integer = 1 To YMeshes.Count - 2

                    If YMeshes(j) = lCPT.Y Then
                        ly1 = YMeshes(j - 1)
                        ly2 = YMeshes(j + 1)

                        Exit For 'out of for loop
                    End If

                Next

                Dim mBeamDummyx1 As New cSAPFrame
                With mBeamDummyx1
                    .Name = Me.Name & "-DummyX1"
                    .Pt1 = New cSAPPoint(lCPT.X, lCPT.Y, lz)
                    .Pt2 = New cSAPPoint(lx1, lCPT.Y, lz)
                    ' The X stubs use a square Thickness by Thickness section, while the Y stubs
                    ' below use half of that in each direction.
                    .StartXs = New cFrameSection(Name & "-DummyXsX", eStandardMatUsage.PileCap, Thickness, Thickness)
                    .EndXs = .StartXs
                    .FrameProp = inMod.GetFrameProperty(FootingMaterialGUID, eStandardMatUsage.PileCap, .StartXs, .EndXs)
                    .AddGroup(StageGroup.Name)
                    .II = New Boolean(5) {}
                    .JJ = New Boolean(5) {}
                    .JJ(0) = True
                    .JJ(1) = True
                    .JJ(2) = False 'release plane-normal displacement
                    .JJ(3) = True
                    .JJ(4) = True
                    .JJ(5) = True
                    .StartValue = New Double(5) {}
                    .EndValue = New Double(5) {}
                End With

                ' Points are defined in local coordinates and moved to the footing origin
                ' afterwards, like the shells.
                mBeamDummyx1.Move(X0, Y0, Z0)

                mObj.Add(mBeamDummyx1)

                Dim mBeamDummyx2 As New cSAPFrame
                With mBeamDummyx2
                    .Name = Me.Name & "-DummyX2"
                    .Pt1 = New cSAPPoint(lCPT.X, lCPT.Y, lz)
                    .Pt2 = New cSAPPoint(lx2, lCPT.Y, lz)

                    .StartXs = New cFrameSection(Name & "-DummyXsX", eStandardMatUsage.PileCap, Thickness, Thickness)
                    .EndXs = .StartXs
                    .FrameProp = inMod.GetFrameProperty(FootingMaterialGUID, eStandardMatUsage.PileCap, .StartXs, .EndXs)
                    .AddGroup(StageGroup.Name)
                    .II = New Boolean(5) {}
                    .JJ = New Boolean(5) {}
                    .JJ(0) = True
                    .JJ(1) = True
                    .JJ(2) = False 'release plane-normal displacement
                    .JJ(3) = True
                    .JJ(4) = True
                    .JJ(5) = True
                    .StartValue = New Double(5) {}
                    .EndValue = New Double(5) {}


                End With

                mBeamDummyx2.Move(X0, Y0, Z0)

                mObj.Add(mBeamDummyx2)


                Dim mBeamDummyy1 As New cSAPFrame
                With mBeamDummyy1
                    .Name = Me.Name & "-DummyY1"
                    .Pt1 = New cSAPPoint(lCPT.X, lCPT.Y, lz)
                    .Pt2 = New cSAPPoint(lCPT.X, ly1, lz)

                    .StartXs = New cFrameSection(Name & "-DummyXsY", eStandardMatUsage.PileCap, Thickness / 2, Thickness / 2)
                    .EndXs = .StartXs
                    .FrameProp = inMod.GetFrameProperty(FootingMaterialGUID, eStandardMatUsage.PileCap, .StartXs, .EndXs)
                    .AddGroup(StageGroup.Name)
                    .II = New Boolean(5) {}
                    .JJ = New Boolean(5) {}
                    .JJ(0) = True
                    .JJ(1) = True
                    .JJ(2) = False 'release plane-normal displacement
                    .JJ(3) = True
                    .JJ(4) = True
                    .JJ(5) = True
                    .StartValue = New Double(5) {}
                    .EndValue = New Double(5) {}

                End With

                mBeamDummyy1.Move(X0, Y0, Z0)

                mObj.Add(mBeamDummyy1)

                Dim mBeamDummyy2 As New cSAPFrame
                With mBeamDummyy2
                    .Name = Me.Name & "-DummyY2"
                    .Pt1 = New cSAPPoint(lCPT.X, lCPT.Y, lz)
                    .Pt2 = New cSAPPoint(lCPT.X, ly2, lz)
                    .StartXs = New cFrameSection(Name & "-DummyXsY", eStandardMatUsage.PileCap, Thickness / 2, Thickness / 2)
                    .EndXs = .StartXs
                    .FrameProp = inMod.GetFrameProperty(FootingMaterialGUID, eStandardMatUsage.PileCap, .StartXs, .EndXs)
                    .AddGroup(StageGroup.Name)
                    .II = New Boolean(5) {}
                    .JJ = New Boolean(5) {}
                    .JJ(0) = True
                    .JJ(1) = True
                    .JJ(2) = False 'release plane-normal displacement
                    .JJ(3) = True
                    .JJ(4) = True
                    .JJ(5) = True
                    .StartValue = New Double(5) {}
                    .EndValue = New Double(5) {}

                End With
                mBeamDummyy2.Move(X0, Y0, Z0)

                mObj.Add(mBeamDummyy2)
            Next


        End If

        Return mObj

    End Function
    ''' <summary>
    ''' Produces one shell per grid cell, all carrying the same spring stiffness derived from the
    ''' soil layers over the footing's depth.
    ''' </summary>
    Public Overrides Function GetShellObjects(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSapAreas

        Dim mObj As New cSapAreas

        ' Any nonzero value is treated as True by the If below, selecting the depth-weighted
        ' average. Zero selects the single layer at the footing bottom.
        Dim ldoKlayers As Integer = 1 'set 0 for use single KVal

        SoilData.FixLayers(Thickness)

        Dim nx As Integer = XMeshes.Count - 1
        Dim ny As Integer = YMeshes.Count - 1

        ' TA and TB track the top and bottom elevation of each soil layer relative to the footing
        ' top (z = 0). The first layer starts SoilCover above it, and the footing occupies 0 down
        ' to -Thickness.
        Dim TA As Double = SoilCover
        Dim TB As Double = 0.0
        Dim KValue As Double = -1.0
        Dim CA As Double = 0.0
        Dim CB As Double = 0.0
        Dim sumV As Double = 0.0

        If ldoKlayers Then
            For iL As Integer = 0 To SoilData.Layers.Count - 1
                TB = TA - SoilData.Layers(iL).Thickness
                ' The four cases clip each layer to the band 0 to -Thickness and add KVal times
                ' the clipped depth. Example: SoilCover 1, Thickness 2, layers 2 thick with K 10
                ' and then 5 thick with K 20. The first adds 10 × 1, the second adds 20 × 1, so
                ' KValue = 30 / 2 = 15.
                If TA >= 0 And TB <= -Thickness Then
                    sumV = sumV + SoilData.Layers(iL).KVal * Thickness
                    Exit For
                ElseIf TA >= 0 And (TB <= 0 And TB >= -Thickness) Then
                    CA = 0.0
                    CB = TB
                    sumV = sumV + SoilData.Layers(iL).KVal * (CA - CB)
                ElseIf TA <= 0 And TA >= -Thickness And (TB <= 0 And TB >= -Thickness) Then
                    CA = TA
                    CB = TB
                    sumV = sumV + SoilData.Layers(iL).KVal * (CA - CB)
                ElseIf TA <= 0 And TA >= -Thickness And TB <= -Thickness Then
                    CA = TA
                    CB = -Thickness
                    sumV = sumV + SoilData.Layers(iL).KVal * (CA - CB)
                End If
                TA = TB
            Next
            ' Divides by the full thickness, so any depth not reached by the listed layers counts
            ' as zero stiffness in the average.
            KValue = sumV / Thickness
        Else
            For iL As Integer = 0 To SoilData.Layers.Count - 1
                TB = TA - SoilData.Layers(iL).Thickness
                ' Picks the first layer whose span contains the footing bottom. KValue stays -1 if
                ' no layer reaches that depth.
                If TA >= -Thickness And TB <= -Thickness Then
                    KValue = SoilData.Layers(iL).KVal

                    Exit For
                End If
                TA = TB
            Next
        End If 'ldoKlayers

        ' nx by ny cells come from consecutive grid lines, so the cell edges always fall on the
        ' mesh lines GetFrameObjects uses for its stub ends.
        For iX As Integer = 1 To nx
            Dim XB As Double = XMeshes(iX - 1)
            Dim XE As Double = XMeshes(iX)

            For iY As Integer = 1 To ny
                Dim YB As Double = YMeshes(iY - 1)
                Dim YE As Double = YMeshes(iY)

                Dim lPts As New List(Of Gr3D.sPoint3D)
                Dim lThickAtP(3) As Double

                ' The corners go in order around the cell at z = 0, each with the full footing
                ' thickness.
                lPts.Add(New Gr3D.sPoint3D(XB, YB, 0.0))
                lThickAtP(0) = Thickness
                lPts.Add(New Gr3D.sPoint3D(XE, YB, 0.0))
                lThickAtP(1) = Thickness
                lPts.Add(New Gr3D.sPoint3D(XE, YE, 0.0))
                lThickAtP(2) = Thickness
                lPts.Add(New Gr3D.sPoint3D(XB, YE, 0.0))
                lThickAtP(3) = Thickness

                Dim mPlt As New cSapArea(lPts, lThickAtP, FootingMaterialGUID, eStandardMatUsage.PierFooting, "Footing")


                ' Every cell gets the bottom spring. Edge springs are added only on cells at the
                ' boundary, KF4 and KF2 at the first and last X strip, KF1 and KF3 at the first
                ' and last Y strip, so corner cells get two.
                mPlt.Spring.KBot = KValue
                If iX = 1 Then mPlt.Spring.KF4 = KValue

                If iX = nx Then mPlt.Spring.KF2 = KValue

                If iY = 1 Then mPlt.Spring.KF1 = KValue
                If iY = ny Then mPlt.Spring.KF3 = KValue

                mPlt.Move(X0, Y0, Z0)

                mPlt.AddGroup(StageGroup.Name)

                mObj.Add(mPlt)
            Next
        Next

        Return mObj

    End Function

    Public Overrides Function GetRestraints(inOpts As sSAPMeshOptions, inMod As cSapModel) As cSAPRestraints


        Dim mObj As New cSAPRestraints

        Return mObj

    End Function
    ''' <summary>
    ''' Rebuilds both grids from scratch. It starts with the footing outline and the centre lines,
    ''' then subdivides each gap into equal parts no longer than MaximumMeshSize.
    ''' </summary>
    Private Sub UpdateMeshes()
        Me.XMeshes = New List(Of Double)
        XMeshes.Add(0.0)
        Me.YMeshes = New List(Of Double)
        YMeshes.Add(0.0)
        YMeshes.Add(-LengthLy / 2)
        YMeshes.Add(LengthLy / 2)

        ' With connection points, the X outline runs from StartOffset to StartOffset + LengthLx.
        ' Without them, it is centred on zero. Entries already present are not added twice.
        If Not (ConnectionPoints Is Nothing) Then
            XMeshes.Add(StartOffset)
            XMeshes.Add(StartOffset + LengthLx)

            ' The loop starts at index 1, so the X of the first connection point is not added as a
            ' mesh line by this loop.
            For J As Integer = 1 To Me.ConnectionPoints.Count - 1
                Dim lX As Double = ConnectionPoints(J).X
                If Not (XMeshes.Contains(lX)) Then
                    XMeshes.Add(lX)
                End If
            Next

        Else
            XMeshes.Add(-LengthLx / 2)
            XMeshes.Add(LengthLx / 2)
        End If

        Dim zList As List(Of Double) = New List(Of Double)
        XMeshes.Sort()
        For J As Integer = 1 To Me.XMeshes.Count - 1
            Dim m1 As Double = XMeshes(J - 1)
            Dim m2 As Double = XMeshes(J)
            ' A gap always gets at least two divisions. A gap of 5 with mesh size 1 gives 5 parts
            ' and adds 4 interior lines, while a gap of 0.6 still gets a midpoint at 0.3. New
            ' lines are collected separately so the list being walked is not changed mid-loop.
            Dim ldoThickAt As Integer = CInt(Math.Ceiling(Math.Abs(m2 - m1) / MaximumMeshSize))
            If ldoThickAt < 2 Then ldoThickAt = 2
            Dim lDelLI As Double = (m2 - m1) / ldoThickAt
            For lnJ As Integer = 1 To ldoThickAt - 1
                Dim zV As Double = m1 + lDelLI * lnJ
                ' Exact equality checks prevent a subdivision point from duplicating an existing
                ' line or one already queued.
                If Not (zList.Contains(zV)) AndAlso Not (Me.XMeshes.Contains(zV)) Then
                    zList.Add(zV)
                End If
            Next
        Next
        Me.XMeshes.AddRange(zList)

        Dim zList2 As List(Of Double) = New List(Of Double)
        YMeshes.Sort()
        For J As Integer = 1 To Me.YMeshes.Count - 1
            Dim m1 As Double = YMeshes(J - 1)
            Dim m2 As Double = YMeshes(J)
            Dim ldoThickAt As Integer = CInt(Math.Ceiling(Math.Abs(m2 - m1) / MaximumMeshSize))
            If ldoThickAt < 2 Then ldoThickAt = 2
            Dim lDelLI As Double = (m2 - m1) / ldoThickAt
            For lnJ As Integer = 1 To ldoThickAt - 1
                Dim zV As Double = m1 + lDelLI * lnJ
                If Not (zList2.Contains(zV)) AndAlso Not (Me.YMeshes.Contains(zV)) Then
                    zList2.Add(zV)
                End If
            Next
        Next
        Me.YMeshes.AddRange(zList2)

        ' The final sort merges the interior lines into order, which the cell loops and the
        ' neighbour search both rely on.
        Me.XMeshes.Sort()
        Me.YMeshes.Sort()

    End Sub


    Public Overrides Function SubPropertyObject() As cSubProperyObject
        ' Exposes this footing through the nested property class under the caption "Properties".
        Return New cTabProperties(Me, "Properties")

    End Function

    Public Overrides Sub AddToXMLStream(inStream As cXMLStream, inTag As String, inTab As String)
        inStream.WriteNodeStart(inTag, inTab)

        inStream.WriteNodeEnd(inTag, inTab)

    End Sub
    Public Overrides Sub ExtractFromXMLStream(inStream As cXMLStream, inEndTag As String)

        ' Reads lines until the end tag or the end of the stream, so the whole element is consumed
        ' and the caller resumes after it.
        Do While Not inStream.EOF
            inStream.ReadNextLine()
            If inStream.TagText = inEndTag Then Exit Do



        Loop
    End Sub

    ''' <summary>
    ''' The sorter attribute lets the property grid order entries using PropertyNameSorter.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(cTabProperties.PropertyNameSorter))>
    Private Class cTabProperties
        Inherits cSubProperyObject

        ''' <summary>
        ''' The trailing number after the backslash is part of the category string, passed unchanged
        ''' to the base property-grid machinery.
        ''' </summary>
        Protected Const CategoryGeneral As String = "General\11"
        Protected Const CategoryType As String = "Type\10"


        Public Parent As Footing
        Public Sub New(ByVal inObj As Footing, ByVal inCap As String)
            Parent = inObj
            Me.Caption = inCap
            ' Refreshes which properties are shown, once Parent is set so the refresh can see the
            ' footing.
            UpdateBrowsableProperties()
        End Sub

        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()


        End Sub


        Public Class cDisplayNameAttribute
            Inherits cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub

            ''' <summary>
            ''' Ties this display-name attribute to cTabProperties, so the base class resolves names
            ''' for this property page.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        Public Class PropertyNameSorter
            Inherits cPropertyNameSorterBase

            Public Sub New()

                ' An empty sort order, leaving the ordering to the base sorter's handling.
                SortOrder = {}
            End Sub
        End Class

    End Class

End Class
